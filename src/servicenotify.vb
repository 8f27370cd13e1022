''' <summary>
''' Asks for confirmation before the service is turned off and sets the MySAN form's on/off radio
''' buttons to match the answer. OK selects off and then calls Module1.ServiceStop, while Cancel
''' keeps on selected. checkValue is cleared while either button handler runs, so the Disposed
''' handler, which otherwise reselects on, does nothing if Close disposes the form mid-handler.
''' </summary>
Public Class ServiceNotify

#Region "Global variables"
    Dim checkValue As Boolean = True
#End Region

#Region "Events"

    '********************************************************************************
    'Service is disabled
    '********************************************************************************

    Private Sub ServiceOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ServiceOk.Click
        checkValue = False
        Me.Close()
        MySAN.Show()
        MySAN.Enabled = True
        MySAN.offradio.Checked = True
        MySAN.onRadio.Checked = False
        checkValue = True
        Module1.ServiceStop("", "Mibenix MySAN")
    End Sub

    '********************************************************************************
    'Disabling is cancelled; service stays enabled
    '********************************************************************************

    Private Sub ServiceCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ServiceCancel.Click
        checkValue = False
        Me.Close()
        MySAN.Show()
        MySAN.Enabled = True
        MySAN.onRadio.Checked = True
        MySAN.offradio.Checked = False
        MySAN.onRadio.Focus()
        checkValue = True

    End Sub

    '********************************************************************************
    ' On disposing the form, set the radio buttons 
    '********************************************************************************
    Private Sub ServiceNotify_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' This is reached with checkValue True when the form is disposed without either button
        ' being used, so that path reselects on, the same as Cancel.
        If checkValue = False Then
            Exit Sub
        End If
        MySAN.Enabled = True
        MySAN.onRadio.Checked = True
        MySAN.offradio.Checked = False
        MySAN.onRadio.Focus()
    End Sub
    Private Sub ServiceNotify_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MySAN.Enabled = True
    End Sub
    
#End Region

End Class
