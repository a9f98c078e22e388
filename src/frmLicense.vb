''' <summary>
''' Asks for an activation key and activates it through the licence validator. Closes with OK when the
''' licence server accepts the key; Cancel closes it with Cancel.
''' </summary>
Public Class frmLicense

    Private ReadOnly license As QLM.LicenseValidator
    Private ReadOnly computerID As String

    Public Sub New(ByVal license As QLM.LicenseValidator, ByVal computerID As String)

        InitializeComponent()

        Me.license = license
        Me.computerID = computerID
    End Sub

    Private Sub btnActivate_Click(sender As Object, e As EventArgs) Handles btnActivate.Click
        If txtActivationKey.Text.Trim() = "" Then
            MsgBox("Please enter your activation key.", vbExclamation, "License Activation")
        ElseIf license.ActivateLicense(txtActivationKey.Text.Trim(), computerID) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox(license.Message, vbExclamation, "License Activation")
        End If
    End Sub
End Class
