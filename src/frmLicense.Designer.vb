<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicense
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblActivationKey = New System.Windows.Forms.Label()
        Me.txtActivationKey = New System.Windows.Forms.TextBox()
        Me.btnActivate = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblActivationKey
        '
        Me.lblActivationKey.AutoSize = True
        Me.lblActivationKey.Location = New System.Drawing.Point(12, 15)
        Me.lblActivationKey.Name = "lblActivationKey"
        Me.lblActivationKey.Text = "Activation Key:"
        '
        'txtActivationKey
        '
        Me.txtActivationKey.Location = New System.Drawing.Point(100, 12)
        Me.txtActivationKey.Name = "txtActivationKey"
        Me.txtActivationKey.Size = New System.Drawing.Size(260, 20)
        '
        'btnActivate
        '
        Me.btnActivate.Location = New System.Drawing.Point(204, 44)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Text = "Activate"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(285, 44)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Text = "Cancel"
        '
        'frmLicense
        '
        Me.AcceptButton = Me.btnActivate
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(372, 79)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblActivationKey, Me.txtActivationKey, Me.btnActivate, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLicense"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "License Activation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblActivationKey As System.Windows.Forms.Label
    Friend WithEvents txtActivationKey As System.Windows.Forms.TextBox
    Friend WithEvents btnActivate As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
