''' <summary>
''' Drives the program's licensing gate and its application menu through the real forms on the
''' shared UI thread. Each test arms a WhenShown responder before the call that opens a modal form,
''' because ShowDialog or Run blocks until that form closes and the responder's timer fires inside
''' that form's message loop. Message box texts gather in Messages, so a test can check what the
''' form told the user.
''' </summary>
Public Class LicenseTests

    <Fact>
    Sub Start_ShowsLicenseForm_AndCancelClosesProgram()
        RunOnUiThread(
            Sub()
                Dim mainForm As Form = Nothing
                ' The responder records the license form's owner before cancelling, because
                ' cancelling ends the program and the owner can't be reached from here afterwards.
                WhenShown(Of frmLicense)(Sub(f)
                                             mainForm = f.Owner
                                             f.btnCancel.PerformClick()
                                         End Sub)
                ' Running the application object goes through its startup, which the assertions
                ' below expect to show frmLicense owned by frmMain; Run returns only once that
                ' startup has ended.
                Dim program As New Global.AD_Password_Extender.My.MyApplication()
                program.Run({})
                ' Takes the quit message that the closed program leaves, which would end the next dialog at once.
                Application.DoEvents()
                ' The owner must be the main form, and it must be disposed, which shows that
                ' cancelling shut the program down instead of going on to the main window.
                Assert.IsType(Of frmMain)(mainForm)
                Assert.True(mainForm.IsDisposed)
            End Sub)
    End Sub

    <Fact>
    Sub Activation_RefusesEmptyAndMadeUpKeys_AndStoresNothing()
        RunOnUiThread(
            Sub()
                Dim license As New QLM.LicenseValidator
                WhenShown(Of frmLicense)(Sub(f)
                                             ' The first click, with the box still empty, gives
                                             ' the message "Please enter your activation key.";
                                             ' the second click sends the made-up key and gives
                                             ' the refusal message.
                                             f.btnActivate.PerformClick()
                                             f.txtActivationKey.Text = "MADE-UP-0001"
                                             f.btnActivate.PerformClick()
                                             f.btnCancel.PerformClick()
                                         End Sub)
                ' Cancel is the only way the responder closes the dialog, so ShowDialog must
                ' return DialogResult.Cancel.
                Assert.Equal(DialogResult.Cancel, New frmLicense(license, "").ShowDialog())
                Assert.Equal(2, Messages.Count)
                Assert.Equal("Please enter your activation key.", Messages(0))
                Assert.Contains("refused the activation key MADE-UP-0001", Messages(1))
                ' A startup check with empty arguments still fails, which shows that neither
                ' refused attempt stored a license.
                Assert.False(license.ValidateLicenseAtStartup("", False, ""))
            End Sub)
    End Sub

    <Fact>
    Sub ApplicationMenu_OpensAboutAndLicenseForms_AndExitCloses()
        RunOnUiThread(
            Sub()
                Dim form As New frmMain
                Dim opened As New List(Of String)
                WhenShown(Of frmAbout)(Sub(f)
                                           opened.Add(f.lblTitle.Text & " " & f.lblVersion.Text)
                                           f.btnOK.PerformClick()
                                       End Sub)
                form.BarButtonItem7.PerformClick()
                ' Each responder is armed just before its click, because the click blocks in
                ' ShowDialog until the responder closes that form.
                WhenShown(Of frmLicense)(Sub(f)
                                             opened.Add(f.Text)
                                             f.btnCancel.PerformClick()
                                         End Sub)
                form.BarButtonItem10.PerformClick()
                ' The entries follow the order of the clicks: the About form first, then the
                ' License form.
                Assert.Equal({"AD Password Extender Version 1.1.0.0", "License Activation"}, opened)
                form.BarButtonItem8.PerformClick()
                Assert.True(form.IsDisposed)
            End Sub)
    End Sub
End Class
