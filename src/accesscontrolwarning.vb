' A confirmation dialog shown over the MySAN form before a target's host access is changed. OK
' removes the previous host's access with rm_access and then grants the selected host with
' add_access, but only if the removal returned 0. Cancel and closing both put the dropdown back to
' the previously assigned host. Every exit hides the dialog rather than disposing it, then
' re-enables and activates MySAN. The focus handlers make Cancel the default button.
Option Strict Off
Option Explicit On
Imports System
Imports Microsoft.VisualBasic.Compatibility
Public Class accesscontrolwarning
    Inherits System.Windows.Forms.Form


    Private Sub CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click
        Me.Visible = False
        ' Puts back the previously assigned host so the discarded dropdown choice is not left
        ' showing.
        MySAN.hostDropDown.Text = MySAN.previouslyAssignedHost
        MySAN.Enabled = True
        MySAN.Refresh()
        MySAN.Activate()
    End Sub


    Private Sub accesscontrolwarning_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        CancelButton_Renamed.Focus()
        Me.ActiveControl = CancelButton_Renamed
        ' With Cancel as both AcceptButton and CancelButton, Enter and Escape both dismiss the
        ' dialog without changing access.
        Me.AcceptButton = CancelButton_Renamed
        Me.CancelButton = CancelButton_Renamed
    End Sub

    Private Sub accesscontrolwarning_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        VB6.SetDefault(OKButton, False)
        Me.Visible = False
        MySAN.hostDropDown.Text = MySAN.previouslyAssignedHost
        MySAN.Enabled = True
        MySAN.Refresh()
        MySAN.Activate()
    End Sub


    Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click

        Dim NewHostName As Object
        Dim selection As String
        Dim log As String
        Dim OldHostName As String
        Dim result As Object
        log = "0"
        selection = MySAN.hostDropDown.Text
        Dim previous As String

        previous = MySAN.previouslyAssignedHost
        If previous <> "None" Then
            ' The key is the host name, a space, and the lowercased first character of the focused
            ' target's text. For example, host "alpha" with target "Bxyz" gives "alpha b". A
            ' focused item is required.
            OldHostName = previous & " " & LCase(Trim(Microsoft.VisualBasic.Left(MySAN.targetsListView.FocusedItem.Text, 1)))
            result = rm_access(OldHostName)
            log = result.ToString
        End If
        If selection <> "None" Then
            NewHostName = MySAN.hostDropDown.Text & " " & LCase(Trim(Microsoft.VisualBasic.Left(MySAN.targetsListView.FocusedItem.Text, 1)))
            ' log stays "0" when there was no previous host. Option Strict Off lets the string
            ' compare numerically against 0.
            If log = 0 Then
                result = add_access(CStr(NewHostName))
                MySAN.selectedmysanhost.Text = MySAN.hostDropDown.Text
                MySAN.currentlyassignedhost.Text = MySAN.hostDropDown.Text
                MySAN.Refresh()
            End If
        ElseIf log = 0 Then
            ' The access was taken away, so no host is assigned any more.
            MySAN.selectedmysanhost.Text = selection
            MySAN.currentlyassignedhost.Text = selection
        End If
        ' A removal result of 1 returns the dropdown to the old host, because access was not
        ' changed.
        If log = 1 Then MySAN.hostDropDown.Text = previous
        Me.Visible = False
        MySAN.Enabled = True
        MySAN.Activate()

    End Sub
    Private Sub accesscontrolwarning_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        CancelButton_Renamed.Focus()
        Me.ActiveControl = CancelButton_Renamed
        Me.AcceptButton = CancelButton_Renamed
    End Sub

    Private Sub accesscontrolwarning_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        CancelButton_Renamed.Focus()
        Me.ActiveControl = CancelButton_Renamed
        Me.AcceptButton = CancelButton_Renamed
        Me.CancelButton = CancelButton_Renamed
    End Sub
End Class
