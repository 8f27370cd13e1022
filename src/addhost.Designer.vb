<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class AddHost
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents hostNameText As System.Windows.Forms.TextBox
    Public WithEvents CancelButton_Renamed As System.Windows.Forms.Button
    Public WithEvents OKButton As System.Windows.Forms.Button
    Public WithEvents Line1 As System.Windows.Forms.Label
    Public WithEvents hostHeadingLabel As System.Windows.Forms.Label
    Public WithEvents HostLabel As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddHost))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.hostNameText = New System.Windows.Forms.TextBox()
        Me.CancelButton_Renamed = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.Line1 = New System.Windows.Forms.Label()
        Me.hostHeadingLabel = New System.Windows.Forms.Label()
        Me.HostLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'hostNameText
        '
        Me.hostNameText.AcceptsReturn = True
        Me.hostNameText.BackColor = System.Drawing.SystemColors.Window
        Me.hostNameText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.hostNameText.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hostNameText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.hostNameText.Location = New System.Drawing.Point(112, 123)
        Me.hostNameText.MaxLength = 0
        Me.hostNameText.Name = "hostNameText"
        Me.hostNameText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hostNameText.Size = New System.Drawing.Size(169, 20)
        Me.hostNameText.TabIndex = 2
        '
        'CancelButton_Renamed
        '
        Me.CancelButton_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton_Renamed.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CancelButton_Renamed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton_Renamed.Location = New System.Drawing.Point(200, 165)
        Me.CancelButton_Renamed.Name = "CancelButton_Renamed"
        Me.CancelButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton_Renamed.Size = New System.Drawing.Size(81, 25)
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
        Me.OKButton.Location = New System.Drawing.Point(113, 165)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OKButton.Size = New System.Drawing.Size(81, 25)
        Me.OKButton.TabIndex = 0
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = False
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Location = New System.Drawing.Point(0, 153)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(392, 1)
        Me.Line1.TabIndex = 3
        '
        'hostHeadingLabel
        '
        Me.hostHeadingLabel.BackColor = System.Drawing.SystemColors.Control
        Me.hostHeadingLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.hostHeadingLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hostHeadingLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hostHeadingLabel.Location = New System.Drawing.Point(16, 8)
        Me.hostHeadingLabel.Name = "hostHeadingLabel"
        Me.hostHeadingLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hostHeadingLabel.Size = New System.Drawing.Size(364, 97)
        Me.hostHeadingLabel.TabIndex = 4
        Me.hostHeadingLabel.Text = resources.GetString("hostHeadingLabel.Text")
        '
        'HostLabel
        '
        Me.HostLabel.BackColor = System.Drawing.SystemColors.Control
        Me.HostLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.HostLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HostLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HostLabel.Location = New System.Drawing.Point(148, 103)
        Me.HostLabel.Name = "HostLabel"
        Me.HostLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HostLabel.Size = New System.Drawing.Size(110, 17)
        Me.HostLabel.TabIndex = 3
        Me.HostLabel.Text = "Initiator Node Name: "
        '
        'AddHost
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(392, 201)
        Me.Controls.Add(Me.hostNameText)
        Me.Controls.Add(Me.CancelButton_Renamed)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me.hostHeadingLabel)
        Me.Controls.Add(Me.HostLabel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(184, 250)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddHost"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add Host"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
