' Stand-in for the ActiveX TabStrip control of Microsoft Windows Common Controls (ComctlLib and its
' AxComctlLib wrapper, not to be had here). Its saved OcxState can't be read here, so it always
' shows the tabs that state holds: General, Hosts, Targets, About, starting on General.
Imports System.ComponentModel

Namespace ComctlLib
    ' One tab; its default property is its caption.
    Public Class Tab
        Public ReadOnly Property Caption As String

        Public Sub New(ByVal Caption As String)
            Me.Caption = Caption
        End Sub

        Public ReadOnly Property _ObjectDefault As String
            Get
                Return Caption
            End Get
        End Property
    End Class
End Namespace

Namespace AxComctlLib
    Public Class AxTabStrip
        Inherits TabControl
        Implements ISupportInitialize

        ' Raised when the user picks a tab.
        Public Event ClickEvent As EventHandler

        Public Sub New()
            For Each caption As String In {"General", "Hosts", "Targets", "About"}
                TabPages.Add(caption)
            Next
        End Sub

        Public Property OcxState As AxHost.State

        Public ReadOnly Property SelectedItem As ComctlLib.Tab
            Get
                Return New ComctlLib.Tab(SelectedTab.Text)
            End Get
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent ClickEvent(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
