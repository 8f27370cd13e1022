' Dialog that collects a new host name, checks it, and adds it to the host list on the MySAN form.
' OKButton_Click requires the name to be 1 to 16 characters long, made only of allowed characters,
' and not "NONE" in any case. It then uses host_checking to reject names already in hostListView
' and calls add_init. Each path that closes the dialog re-enables MySAN and its buttons and calls
' cal_tbl before showing it again.
Option Strict Off
Option Explicit On

Imports ComctlLib
Imports Microsoft.VisualBasic.Compatibility
Friend Class AddHost
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set by host_checking and read by OKButton_Click right after that call.
    ''' </summary>
    Dim host_found As Boolean
    Private Sub CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click

        Me.Visible = False
        MySAN.Enabled = True
        MySAN.addHostButton.Enabled = True
        MySAN.Okbutton.Enabled = True
        hostNameText.Text = ""
        MySAN.cal_tbl()
        MySAN.Show()
        MySAN.Activate()

    End Sub

    Private Sub AddHost_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        Dim Width As Object
        Dim Left As Object
        Dim Top As Object
        Dim Height As Object
        Me.Width = VB6.TwipsToPixelsX(Width)
        Me.Height = VB6.TwipsToPixelsY(Height)
        Me.Top = VB6.TwipsToPixelsY(Top)
        Me.Left = VB6.TwipsToPixelsX(Left)
        ' Closing the dialog restores MySAN the same way Cancel does. Cancel is written back
        ' unchanged, so the close goes ahead.
        MySAN.Enabled = True
        MySAN.addHostButton.Enabled = True
        MySAN.Okbutton.Enabled = True
        MySAN.cal_tbl()
        MySAN.Show()
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Returns True only if every character is a lowercase letter (97–122), a digit (48–57), '.'
    ''' (46) or '-' (45). An empty string returns False because valid starts False. For example,
    ''' "db-1.x" passes, while "Db" fails at 'D' (68).
    ''' </summary>
    Private Function validName(ByRef txt As String) As Boolean
        Dim s As Char
        Dim valid As Boolean
        Dim i As Short
        Dim Ais As Integer
        valid = 0
        Ais = 0
        Dim txtLen As Short
        txtLen = Len(txt)
        For i = 1 To txtLen
            s = Mid(txt, i, 1)
            Ais = Convert.ToInt32(s)
            If (((Ais >= 97 And Ais <= 122) Or (Ais >= 48 And Ais < 58)) Or (Ais = 46 Or Ais = 45)) Then
                valid = True
            Else
                valid = False
                Exit For
            End If
        Next i
        validName = valid

    End Function

    Private Sub hostNameText_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles hostNameText.TextChanged
        VB6.SetDefault(OKButton, True)
    End Sub
    ''' <summary>
    ''' Compares the typed name with every list item, ignoring case, so "HostA" counts as a
    ''' duplicate of "hosta". host_found ends True only if a match is found, and an empty list gives
    ''' False.
    ''' </summary>
    Public Sub host_checking()
        Dim index As Object
        Dim lcount As Integer
        lcount = MySAN.hostListView.Items.Count
        Dim i As Integer
        If lcount = 0 Then
            host_found = False
            Exit Sub
        End If
        For i = 0 To MySAN.hostListView.Items.Count - 1
            index = StrComp(hostNameText.Text, MySAN.hostListView.Items.Item(i).Text, CompareMethod.Text)
            If index = 0 Then
                host_found = True
                Exit For
            Else
                host_found = False
            End If
        Next i
    End Sub
  
    Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click
        Dim name_len As Integer
        Dim Alphanumeric As Boolean, ec As Object

        Alphanumeric = validName(hostNameText.Text)
        name_len = Len(hostNameText.Text)
        ' "NONE" is refused in any letter case. Any failure clears the box and returns focus to
        ' it.
        If name_len > 16 Or name_len < 1 Or Alphanumeric = False Or UCase(hostNameText.Text) = "NONE" Then
            MsgBox("The name entered contains invalid characters or is too long.", MsgBoxStyle.OkOnly, "Invalid Name")
            hostNameText.Text = ""
            hostNameText.Focus()
        Else
            Me.Visible = False
            If MySAN.mysanTabStrip.SelectedItem._ObjectDefault = "Hosts" Then
                If Len(hostNameText.Text) > 0 Then
                    host_checking()
                    If host_found = False Then

                        ec = add_init(hostNameText.Text)
                        ' A result of 0 counts as success. Any other value leaves MySAN visible
                        ' but disabled and reopens this dialog with the box cleared so another
                        ' name can be tried.
                        If ec = 0 Then
                            MySAN.hostListView.Items.Add(hostNameText.Text)
                            hostNameText.Text = ""
                            Me.Visible = False
                            MySAN.addHostButton.Enabled = True
                            MySAN.Enabled = True
                            MySAN.cal_tbl()
                            MySAN.Show()
                            MySAN.Activate()
                        Else
                            MySAN.Show()
                            MySAN.Enabled = False
                            hostNameText.Text = ""
                            Me.Show()
                        End If
                    Else
                        MySAN.Show()
                        MySAN.Activate()
                        Me.Show()
                        Activate()
                        hostNameText.Text = ""
                        hostNameText.Focus()
                        MsgBox("Host name already exists. Please enter a new host name.", MsgBoxStyle.Exclamation, "Duplicate Name")
                        hostNameText.Text = ""
                        hostNameText.Focus()
                    End If
                Else
                    MsgBox("Initiator Node Name Missing.... ")
                    hostNameText.Text = ""
                    Me.Show()
                    MySAN.Enabled = False
                End If
            Else
                If MySAN.mysanTabStrip.SelectedItem._ObjectDefault = "Targets" Then

                End If
            End If
        End If
    End Sub
    Private Sub hostNameText_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles hostNameText.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            ' Enter (13) submits the dialog as if OK were clicked.
            OKButton_Click(OKButton, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
End Class
