' Collects a new target name in a small dialog, checks it, and passes the user on to the Warning
' form before a drive is formatted. OKButton_Click runs the checks in order: validName for the
' allowed characters, a length of 1 to 16, and then listview_checking. listview_checking sets the
' shared targetFound flag by scanning MySAN's target list. Cancel and closing the form both hide
' this dialog and hand control back to MySAN by re-enabling its buttons, calling cal_tbl and
' reactivating it. Pressing Enter in the text box runs the same OK path as a click.
Option Strict Off
Option Explicit On
Imports System.Net.Dns
Imports Microsoft.VisualBasic.Compatibility
Friend Class ADDTARGET
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set by listview_checking and read right after it in OKButton_Click; True means the typed
	''' name matches an existing target.
	''' </summary>
	Dim targetFound As Boolean
	Private Declare Function add_target Lib "mysan.dll" Alias "_add_target@4" (ByRef X As String) As Short

	Private Sub CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click

        targetNameText.Text = "" 'Clears that txt box
        Me.Visible = False
        MySAN.Enabled = True 'stops this form from being disbaled
        MySAN.addHostButton.Enabled = True
        MySAN.Okbutton.Enabled = True
        MySAN.cal_tbl()
        MySAN.Show()
        MySAN.Activate()
		
	End Sub
	
	''' <summary>
	''' Returns True only if every character is a lowercase ASCII letter (97-122), a digit (48-57),
	''' '.' (46) or '-' (45); the first other character sets False and stops the scan. An empty
	''' string never enters the loop, so the result stays at the default False. Example: "san-1.a"
	''' passes, while "San1" fails at 'S' (83).
	''' </summary>
	Private Function validName(ByRef txt As String) As Boolean
        Dim i As Short
        Dim ch1 As Char
        Dim intAsciiCode As Integer = 0
        For i = 1 To Len(txt)
            ch1 = CChar(Mid(txt, i, 1))
            intAsciiCode = Convert.ToInt32(ch1)
            If 97 <= intAsciiCode And intAsciiCode <= 122 Or 48 <= intAsciiCode And intAsciiCode < 58 Or intAsciiCode = 46 Or intAsciiCode = 45 Then 'or i=(.)
                validName = True
            Else
                validName = False
                Exit For
            End If
        Next i
	End Function
	
	
	Private Sub ADDTARGET_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		' OK starts out as not the default button; targetNameText_TextChanged makes it the default
		' once text is typed.
		VB6.SetDefault(OKButton, False)
		
	End Sub
	
	Private Sub ADDTARGET_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' Same restore sequence as the Cancel handler; eventArgs.Cancel is not set, so the close
        ' goes ahead.
        targetNameText.Text = "" 'Instead of Unload Called Clear function of this Form and Show of My_San form
        Me.Visible = False
        MySAN.Enabled = True 'stops this form from being disbaled
        MySAN.addHostButton.Enabled = True
        MySAN.Okbutton.Enabled = True
        MySAN.cal_tbl()
        MySAN.Show()
        MySAN.Activate()

    End Sub
	
	Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click
		
		Dim msg1, hostname As String
		Dim letter, ret As Object
		Dim len_text As Integer
        Dim msg2 As String
		Dim good As Boolean ' when passing text to function always pass text variable as string (or thing you want to change in the function)
		
        '''''''''''
        'function to test alphanumeric changes(lowercase letters,numbers & symbols like . -)
        good = validName(targetNameText.Text)
		len_text = Len(targetNameText.Text)
		
        ' A name must be 1 to 16 characters and pass validName, otherwise the box is cleared and
        ' nothing else runs.
        If len_text > 16 Or len_text < 1 Or Not good Then
            MsgBox("The name entered contains invalid characters or is too long.", MsgBoxStyle.OkOnly, "Invalid Name")
            targetNameText.Text = ""
            targetNameText.Focus()
            GoTo out
        End If
        '''''''''''
		
		If Len(targetNameText.Text) > 0 Then
			
			hostname = targetNameText.Text
			' The focused row of MySAN's target list supplies the drive. Its full text,
			' upper-cased, goes into the warning, and only its trimmed first character goes into
			' msg1. Example: name "vol1" and row text "e:" give msg1 "vol1 e" and a warning that
			' names drive "E:".
			letter = MySAN.targetsListView.FocusedItem.Text
			msg2 = "WARNING: Drive " & UCase(letter) & " will now be formatted. All data on this drive will be erased and lost. Please close all the Explorer Windows before you proceed. Are you sure that you want to continue?"
			letter = Trim(Microsoft.VisualBasic.Left(letter, 1))
			msg1 = hostname & " " & letter
            
			' Must run before targetFound is read, because this is where the flag is refreshed.
			listview_checking()
			If targetFound = False Then
                ret = msg1
                Warning.warning_message.Text = msg2
                ' Making Cancel both active and the accept button means Enter on the warning
                ' triggers Cancel, not the formatting step.
                Warning.ActiveControl = Warning.CancelButton_Renamed
                Warning.AcceptButton = Warning.CancelButton_Renamed
                Warning.Visible = True
                Me.Visible = False
                Warning.Enabled = True
            Else
                MsgBox("Target name already exists.Please enter a new target name.", MsgBoxStyle.Exclamation, "Duplicate Name")
                targetNameText.Text = ""
                targetNameText.Focus()

            End If
            MySAN.Refresh()
            GoTo out
        Else
            MsgBox("Target Name Missing.... ")
			targetNameText.Text = ""
			Me.Show()
            MySAN.Enabled = False
        End If
out: 

    End Sub
	
	Private Sub targetNameText_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles targetNameText.TextChanged
		
		VB6.SetDefault(OKButton, True)
		
	End Sub
	
	Private Sub targetNameText_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles targetNameText.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		
		Select Case KeyAscii
			
			' Enter goes straight to the OK handler, so the same checks run as for a click.
			Case System.Windows.Forms.Keys.Return
				
				OKButton_Click(OKButton, New System.EventArgs())
				
		End Select
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
		
	End Sub
	
	''' <summary>
	''' Compares the typed name with column 3 of each row of MySAN.targetsListView, ignoring case,
	''' so "Vol1" matches "vol1"; the first match sets targetFound and stops the scan. With no rows
	''' the loop never runs, and targetFound keeps its earlier value.
	''' </summary>
	Sub listview_checking()
		Dim Index As Integer
        Dim varRetVal As Object
        For Index = 0 To MySAN.targetsListView.Items.Count - 1
            varRetVal = StrComp(targetNameText.Text, MySAN.targetsListView.Items(Index).SubItems(3).Text, CompareMethod.Text)
            If varRetVal = 0 Then
                targetFound = True
                Exit For
            Else
                targetFound = False

            End If
        Next
	End Sub
End Class
