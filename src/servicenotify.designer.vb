<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ServiceNotify
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ServiceOk = New System.Windows.Forms.Button
        Me.ServiceCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ServiceOk
        '
        Me.ServiceOk.Location = New System.Drawing.Point(57, 52)
        Me.ServiceOk.Name = "ServiceOk"
        Me.ServiceOk.Size = New System.Drawing.Size(75, 23)
        Me.ServiceOk.TabIndex = 0
        Me.ServiceOk.Text = "OK"
        Me.ServiceOk.UseVisualStyleBackColor = True
        '
        'ServiceCancel
        '
        Me.ServiceCancel.Location = New System.Drawing.Point(148, 52)
        Me.ServiceCancel.Name = "ServiceCancel"
        Me.ServiceCancel.Size = New System.Drawing.Size(75, 23)
        Me.ServiceCancel.TabIndex = 1
        Me.ServiceCancel.Text = "Cancel"
        Me.ServiceCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(226, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Are you sure that you want to disable MySAN?"
        '
        'ServiceNotify
        '
        Me.AcceptButton = Me.ServiceCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 87)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ServiceCancel)
        Me.Controls.Add(Me.ServiceOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ServiceNotify"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Disable MySAN"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ServiceOk As System.Windows.Forms.Button
    Friend WithEvents ServiceCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
