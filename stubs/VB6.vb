' Stand-in for Microsoft.VisualBasic.Compatibility (the VB6 compatibility library, not to be had
' here): the members of VB6.Support and the GroupBoxArray control array that the program calls.
Imports System.ComponentModel

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support
        ' Twips per pixel at the 96 dpi of a standard screen.
        Private Const TwipsPerPixel As Double = 15

        ' Makes the button its form's default (accept) button, or takes that role from it.
        Public Sub SetDefault(ByVal btn As Button, ByVal Value As Boolean)
            Dim form As Form = btn.FindForm()
            If form Is Nothing Then Exit Sub
            If Value Then
                form.AcceptButton = btn
            ElseIf form.AcceptButton Is btn Then
                form.AcceptButton = Nothing
            End If
        End Sub

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * TwipsPerPixel
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * TwipsPerPixel
        End Function

        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Return X / TwipsPerPixel
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            Return Y / TwipsPerPixel
        End Function

        Public Function CopyArray(ByVal SourceArray As Array) As Array
            Return CType(SourceArray.Clone(), Array)
        End Function
    End Module

    ' A VB6 control array of frames: each GroupBox is reached by the Index it was given.
    Public Class GroupBoxArray
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly boxes As New Dictionary(Of Short, GroupBox)

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Public Sub SetIndex(ByVal o As GroupBox, ByVal Index As Short)
            boxes(Index) = o
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As GroupBox
            Get
                Return boxes(Index)
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
