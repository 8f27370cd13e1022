' Confirms removal of the host or target selected on the MySAN form and hands control back to that
' form when the dialog goes away. OK picks its path from the selected tab name. Cancel,
' FormClosing, FormClosed and Resize all run the same restore steps: hide, re-enable MySAN,
' disable its Remove button and activate it.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Friend Class removewarning
    Inherits System.Windows.Forms.Form
    ' Purpose: Remove hosts and targets from warning dialog
    '      ID: callnota.frm
    '============================================================================================

    '--------------------------------------------------------------------------------------------
    ' rm_init.MODULE - deletes a host
    ' rm_target.MODULE - deletes a target
    '--------------------------------------------------------------------------------------------
    Private Declare Function rm_target Lib "mysan.dll" Alias "_rm_target@4" (ByVal X As String) As Short

    '--------------------------------------------------------------------------------------------
    ' Close form when user clicks Cancel button
    '--------------------------------------------------------------------------------------------
    Private Sub CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click
        ' The form is hidden rather than closed, so the form object survives. The MySAN form is
        ' re-enabled and activated so focus returns there, with its Remove button switched off.
        Me.Visible = False
        MySAN.Enabled = True
        MySAN.Remove.Enabled = False
        MySAN.Activate()
    End Sub

    '--------------------------------------------------------------------------------------------
    ' Load warning form; set cursor so that "cancel" button is selected by default
    '--------------------------------------------------------------------------------------------
    Private Sub removewarning_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Visible = True
        ' Cancel becomes both the focused control and the default button, and OK loses default
        ' status, so pressing Enter cancels instead of removing.
        Me.ActiveControl = CancelButton_Renamed
        VB6.SetDefault(OKButton, False)
        VB6.SetDefault(CancelButton_Renamed, True)
    End Sub
    Private Sub removewarning_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The Cancel flag is read and written back unchanged, so this handler never stops the
        ' close; it only restores the MySAN form first.
        Dim cancel As Boolean = eventArgs.Cancel
        Dim closeReason As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        Me.Visible = False
        MySAN.Enabled = True
        MySAN.Remove.Enabled = False
        MySAN.Activate()
        eventArgs.Cancel = cancel
    End Sub

    Private Sub removewarning_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Any resize, including minimizing, hides the dialog and returns control to the MySAN
        ' form.
        Me.Visible = False
        MySAN.Enabled = True
        MySAN.Remove.Enabled = False
        MySAN.Activate()
    End Sub

    Private Sub removewarning_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Visible = False
        MySAN.Enabled = True
        MySAN.Remove.Enabled = False
        MySAN.Activate()
    End Sub

    '--------------------------------------------------------------------------------------------
    ' Call a module to remove host; if a module returns 0, the host is removed; if selected object is a target, call a funtion to remove it
    ' Close warning form after selected object is removed; activate mysan form
    '--------------------------------------------------------------------------------------------
    Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click

        ' The tab caption chooses the path; any other caption skips both branches and just hides
        ' the dialog below.
        If MySAN.mysanTabStrip.SelectedItem._ObjectDefault = "Hosts" Then
            Dim rc As Short
            ' FocusedItem must be non-null here, otherwise reading .Text throws.
            With MySAN.hostListView.FocusedItem
                rc = rm_init(.Text)
            End With

            ' Zero from rm_init counts as success: the focused row is removed and the
            ' assigned-targets list emptied. Any other value leaves the list untouched and returns
            ' focus to it.
            If rc = 0 Then
                VB6.SetDefault(CancelButton_Renamed, True)
                VB6.SetDefault(OKButton, False)
                MySAN.hostListView.Items.RemoveAt(MySAN.hostListView.FocusedItem.Index)
                MySAN.assignedTargetsListView.Items.Clear()
                MySAN.Remove.Enabled = False
                MySAN.addHostButton.Enabled = True
            Else
                MySAN.hostListView.Focus()
            End If
        ElseIf MySAN.mysanTabStrip.SelectedItem._ObjectDefault = "Targets" Then
            Call MySAN.removeTarget()
            VB6.SetDefault(CancelButton_Renamed, True)
            VB6.SetDefault(OKButton, False)
        End If
        Me.Visible = False
        MySAN.Enabled = True
        MySAN.Activate()
    End Sub

End Class
