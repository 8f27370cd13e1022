Partial Class ADDTARGET
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents targetNameText As System.Windows.Forms.TextBox
    Public WithEvents CancelButton_Renamed As System.Windows.Forms.Button
    Public WithEvents OKButton As System.Windows.Forms.Button
    Public WithEvents Line1 As System.Windows.Forms.Label
    Public WithEvents targetHeadingLabel As System.Windows.Forms.Label
    Public WithEvents targetNameLabel As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.targetNameText = New System.Windows.Forms.TextBox
        Me.CancelButton_Renamed = New System.Windows.Forms.Button
        Me.OKButton = New System.Windows.Forms.Button
        Me.Line1 = New System.Windows.Forms.Label
        Me.targetHeadingLabel = New System.Windows.Forms.Label
        Me.targetNameLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'targetNameText
        '
        Me.targetNameText.AcceptsReturn = True
        Me.targetNameText.BackColor = System.Drawing.SystemColors.Window
        Me.targetNameText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.targetNameText.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.targetNameText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.targetNameText.Location = New System.Drawing.Point(96, 80)
        Me.targetNameText.MaxLength = 0
        Me.targetNameText.Name = "targetNameText"
        Me.targetNameText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.targetNameText.Size = New System.Drawing.Size(145, 20)
        Me.targetNameText.TabIndex = 3
        '
        'CancelButton_Renamed
        '
        Me.CancelButton_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton_Renamed.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CancelButton_Renamed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton_Renamed.Location = New System.Drawing.Point(176, 120)
        Me.CancelButton_Renamed.Name = "CancelButton_Renamed"
        Me.CancelButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton_Renamed.Size = New System.Drawing.Size(65, 25)
        Me.CancelButton_Renamed.TabIndex = 1
        Me.CancelButton_Renamed.Text = "Cancel"
        Me.CancelButton_Renamed.UseVisualStyleBackColor = False
        '
        'OKButton
        '
        Me.OKButton.BackColor = System.Drawing.SystemColors.Control
        Me.OKButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OKButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OKButton.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OKButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OKButton.Location = New System.Drawing.Point(96, 120)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OKButton.Size = New System.Drawing.Size(65, 25)
        Me.OKButton.TabIndex = 0
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = False
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Location = New System.Drawing.Point(0, 112)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(328, 1)
        Me.Line1.TabIndex = 4
        '
        'targetHeadingLabel
        '
        Me.targetHeadingLabel.BackColor = System.Drawing.SystemColors.Control
        Me.targetHeadingLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.targetHeadingLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.targetHeadingLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.targetHeadingLabel.Location = New System.Drawing.Point(16, 8)
        Me.targetHeadingLabel.Name = "targetHeadingLabel"
        Me.targetHeadingLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.targetHeadingLabel.Size = New System.Drawing.Size(313, 52)
        Me.targetHeadingLabel.TabIndex = 4
        Me.targetHeadingLabel.Text = "Type the name you want to give to this new iSCSI target. Capital letters, symbols" & _
            ", and certain punctuation are not permitted."
        '
        'targetNameLabel
        '
        Me.targetNameLabel.BackColor = System.Drawing.SystemColors.Control
        Me.targetNameLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.targetNameLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.targetNameLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.targetNameLabel.Location = New System.Drawing.Point(96, 60)
        Me.targetNameLabel.Name = "targetNameLabel"
        Me.targetNameLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.targetNameLabel.Size = New System.Drawing.Size(145, 17)
        Me.targetNameLabel.TabIndex = 2
        Me.targetNameLabel.Text = "Target Name:"
        Me.targetNameLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ADDTARGET
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(327, 151)
        Me.Controls.Add(Me.targetNameText)
        Me.Controls.Add(Me.CancelButton_Renamed)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me.targetHeadingLabel)
        Me.Controls.Add(Me.targetNameLabel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(184, 250)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ADDTARGET"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add Target"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
