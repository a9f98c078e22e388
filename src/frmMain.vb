' Checks the licence at startup, then runs two directory reports on domain user accounts and shows
' their rows in a DevExpress grid. It can also reset the password age of the focused user, export
' the grid to XLS, CSV or PDF, and print it. A report button clears the grid columns, shows the
' wait form and starts a new BackgroundWorker. DoWork searches the directory and builds
' Report_Users_PasswordExpirationTime rows, posting a cloned list after each added row.
' ProgressChanged rebinds the grid on the UI thread, and RunWorkerCompleted sets column filters,
' closes the wait form and re-enables the grid. Both reports share gcReports, gvReports and the
' single splash screen, so one report replaces the other's rows.
Imports QlmLicenseLib
Imports DevExpress.XtraSplashScreen
Imports System.ComponentModel
Imports System.DirectoryServices
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks

Public Class frmMain

    ''' <summary>
    ''' Created in the constructor and used by VerifyLicense, the load status caption and every
    ''' licence dialog this form opens.
    ''' </summary>
    Protected license As QLM.LicenseValidator
    ''' <summary>
    ''' Reset to empty before each startup validation loop and passed on to the licence dialog after
    ''' each failed check.
    ''' </summary>
    Dim computerID As String
    ''' <summary>
    ''' Holds the Name cell of the focused grid row from the last click of the reset button.
    ''' </summary>
    Dim strSelectedObject As String

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach to whichever worker is assigned
    ''' here; each report click assigns a new instance.
    ''' </summary>
    Private WithEvents ReportUsersPasswordExpirationTimeWorker As BackgroundWorker
    Private WithEvents ReportUsersPasswordExpiredWorker As BackgroundWorker

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        license = New QLM.LicenseValidator
    End Sub

    ''' <summary>
    ''' Repeats validation until it succeeds. Each failure opens the licence dialog; Cancel ends
    ''' with False, and any other result re-runs the check, so activating in the dialog lets the
    ''' next pass succeed.
    ''' </summary>
    Private Function VerifyLicense() As Boolean

        Dim doExtendedCheck As Boolean = False
        Dim computerNameOrFingerPrint As String = String.Empty

        computerID = String.Empty
        While (license.ValidateLicenseAtStartup(computerID, doExtendedCheck, computerNameOrFingerPrint) = False)
            If DisplayLicenseForm(computerID) = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
        End While
        Return True
    End Function
    ''' <summary>
    ''' Shows the dialog modally with this form as owner and returns its result unchanged; the
    ''' licence menu button also calls it, with an empty ID.
    ''' </summary>
    Private Function DisplayLicenseForm(ByVal computerID As String) As DialogResult
        Dim dlgResult As DialogResult

        Dim f As frmLicense = New frmLicense(license, computerID)
        dlgResult = f.ShowDialog(Me)

        Return dlgResult
    End Function
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The form is shown first so the licence dialog, which this form owns, opens over it. Mono
        ' puts a form on screen only after its Load, so it is hidden first for Show to take effect.
        Me.Visible = False
        Me.Show()
        ' A cancelled licence dialog closes the main form.
        If Not VerifyLicense() Then
            Me.Close()
        End If
        ' Validates again with empty arguments only to pick the caption; if this check fails, the
        ' caption keeps its designer text.
        If license.ValidateLicenseAtStartup(String.Empty, False, String.Empty) Then
            If (license.IsEvaluation) Then
                ' With 12 remaining days, for example, the caption reads "EVALUATION (12 days
                ' remaining)".
                lblLicenseStatus.Caption = "EVALUATION (" & license.EvaluationRemainingDays & " days remaining)"

            Else
                lblLicenseStatus.Caption = "LICENSED"
            End If
        End If
    End Sub
    Private Sub BarButtonItem7_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem7.ItemClick
        My.Forms.frmAbout.ShowDialog(Me)
    End Sub

    Private Sub BarButtonItem8_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem8.ItemClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and lists every person-category user object, whatever its expiry.
    ''' </summary>
    Private Sub ReportUsersPasswordExpirationTimeWorker_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles ReportUsersPasswordExpirationTimeWorker.DoWork
        Dim UserList As ArrayList
        Dim Result As SearchResult
        Dim Results As SearchResultCollection
        Dim Searcher As DirectorySearcher
        Dim dblMaxPasswordAgeDays As Double
        Dim strName As String
        Dim strGivenName As String
        Dim strInitials As String
        Dim strSN As String
        Dim strDescription As String
        Dim dtmPasswordExpirationTime As Date
        Dim strOU As String
        Dim strDistinguishedName As String
        Dim intProgress As Integer = 0

        Try


            Searcher = New System.DirectoryServices.DirectorySearcher()
            Searcher.SearchRoot = New DirectoryEntry("")
            ' A non-zero page size makes the search paged, so FindAll returns results beyond the
            ' server's single-response limit.
            Searcher.PageSize = 1000
            ' Requiring objectcategory=person keeps computer accounts out, since their object
            ' class derives from user.
            Searcher.Filter = "(&(objectclass=user)(objectcategory=person))"
            Searcher.SearchScope = SearchScope.Subtree
            Results = Searcher.FindAll()
            UserList = New ArrayList
            ' The maximum age is read once and applied to every account in the loop.
            dblMaxPasswordAgeDays = GetMaxPasswordAge.TotalDays

            For Each Result In Results

                ' Fields are cleared on each pass, so an attribute missing on one account shows as
                ' empty and not as the previous account's value.
                strName = ""
                strGivenName = ""
                strInitials = ""
                strSN = ""
                strDescription = ""
                strOU = ""
                strDistinguishedName = ""
                ' Nothing for a Date is Date.MinValue, which is what an account without pwdLastSet
                ' shows.
                dtmPasswordExpirationTime = Nothing

                ' Only the first value of each attribute is used.
                If Result.Properties.Contains("name") Then _
                        strName = Result.Properties("name")(0)
                If Result.Properties.Contains("givenname") Then _
                    strGivenName = Result.Properties("givenname")(0)
                If Result.Properties.Contains("initials") Then _
                    strInitials = Result.Properties("initials")(0)
                If Result.Properties.Contains("sn") Then _
                    strSN = Result.Properties("sn")(0)
                If Result.Properties.Contains("description") Then _
                    strDescription = Result.Properties("description")(0)

                If Result.Properties.Contains("pwdLastSet") Then
                    ' pwdLastSet is a FILETIME count, and FromFileTime turns it into local time
                    ' before the maximum age is added. For example, a password set 10 days ago
                    ' under a 42-day maximum expires 32 days from now.
                    dtmPasswordExpirationTime = DateAdd("d", dblMaxPasswordAgeDays, DateTime.FromFileTime(Result.Properties("pwdLastSet")(0)))
                End If
                If Result.Properties.Contains("distinguishedname") Then
                    strDistinguishedName = Result.Properties("distinguishedname")(0)
                    ' The OU column is derived from the distinguished name by GetRootOU.
                    strOU = GetRootOU(strDistinguishedName)
                End If
                UserList.Add(New Report_Users_PasswordExpirationTime(strName, strGivenName, strInitials, strSN, strDescription, dtmPasswordExpirationTime, strOU, strDistinguishedName))

                ' A copy of the list is passed every time, so the grid never reads a list that this
                ' thread still adds to. ProgressChanged rebinds the grid to it, so the grid grows
                ' while the search runs.
                ReportUsersPasswordExpirationTimeWorker.ReportProgress(intProgress, UserList.Clone())

            Next
            ' Releases the directory handles that the search holds.
            Results.Dispose()
            Searcher.Dispose()
            Searcher.SearchRoot.Dispose()

        Catch ex As Exception
            ' Catching here lets the worker finish without an error, so RunWorkerCompleted still
            ' closes the wait form, and rows already posted stay in the grid.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this on the UI thread, where the grid may be touched. With the
    ''' columns cleared by the start button, binding makes the grid build columns from the row
    ''' type's properties, which must include Name for the next lines.
    ''' </summary>
    Private Sub ReportUsersPasswordExpirationTimeWorker_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles ReportUsersPasswordExpirationTimeWorker.ProgressChanged

        gcReports.DataSource = e.UserState
        gcReports.RefreshDataSource()

        ' Shows a row count in the Name column footer; it is set again after each rebind.
        gvReports.Columns("Name").SummaryItem.FieldName = "Name"
        gvReports.Columns("Name").SummaryItem.SummaryType = SummaryItemType.Count
    End Sub

    ''' <summary>
    ''' Runs on the UI thread once DoWork returns, even when it ended in the Catch.
    ''' </summary>
    Private Sub ReportUsersPasswordExpirationTimeWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles ReportUsersPasswordExpirationTimeWorker.RunWorkerCompleted
        Dim col
        For Each col In gvReports.Columns
            ' Every column gets a "contains" auto-filter. This runs only at the end because the
            ' columns exist only after the first binding.
            col.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains
        Next

        SplashScreenManager.CloseForm()

        gcReports.Enabled = True

        ' Columns exist only if at least one list was bound, so a count of zero means no row was
        ' ever posted.
        If gvReports.Columns.Count <= 0 Then
            MsgBox("No users found.", vbInformation, "Password Expiration Time Report")

        End If
    End Sub

    ''' <summary>
    ''' Same search as the expiration report but keeps only accounts whose computed expiry has
    ''' passed. The filter also drops accounts whose accountExpires attribute is 0.
    ''' </summary>
    Private Sub ReportUsersPasswordExpiredWorker_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles ReportUsersPasswordExpiredWorker.DoWork
        Dim UserList As ArrayList
        Dim Result As SearchResult
        Dim Results As SearchResultCollection
        Dim Searcher As DirectorySearcher
        Dim dblMaxPasswordAgeDays As Double

        Dim strName As String
        Dim strGivenName As String
        Dim strInitials As String
        Dim strSN As String
        Dim strDescription As String
        Dim dtmPasswordExpirationTime As Date
        Dim strOU As String
        Dim strDistinguishedName As String
        Dim intProgress As Integer = 0

        Try

            Searcher = New System.DirectoryServices.DirectorySearcher()
            Searcher.SearchRoot = New DirectoryEntry("")
            Searcher.PageSize = 1000
            Searcher.Filter = "(&(objectclass=user)(objectcategory=person)(!(accountExpires=0)))"
            Searcher.SearchScope = SearchScope.Subtree
            Results = Searcher.FindAll()
            UserList = New ArrayList
            dblMaxPasswordAgeDays = GetMaxPasswordAge.TotalDays

            For Each Result In Results

                strName = ""
                strGivenName = ""
                strInitials = ""
                strSN = ""
                strDescription = ""
                strOU = ""
                strDistinguishedName = ""
                ' Without pwdLastSet there is no computed expiry, and the account is not listed.
                dtmPasswordExpirationTime = Date.MaxValue

                If Result.Properties.Contains("name") Then _
                        strName = Result.Properties("name")(0)
                If Result.Properties.Contains("givenname") Then _
                    strGivenName = Result.Properties("givenname")(0)
                If Result.Properties.Contains("initials") Then _
                    strInitials = Result.Properties("initials")(0)
                If Result.Properties.Contains("sn") Then _
                    strSN = Result.Properties("sn")(0)
                If Result.Properties.Contains("description") Then _
                    strDescription = Result.Properties("description")(0)

                If Result.Properties.Contains("pwdLastSet") Then
                    ' A pwdLastSet of 0 converts to a time centuries in the past, so such an
                    ' account always counts as expired here.
                    dtmPasswordExpirationTime = DateAdd("d", dblMaxPasswordAgeDays, DateTime.FromFileTime(Result.Properties("pwdLastSet")(0)))
                End If
                If Result.Properties.Contains("distinguishedname") Then
                    strDistinguishedName = Result.Properties("distinguishedname")(0)
                    strOU = GetRootOU(strDistinguishedName)
                End If

                ' Both sides are local time. A password set 50 days ago under a 42-day maximum
                ' expired 8 days ago, so it is listed.
                If dtmPasswordExpirationTime <= Now Then

                    UserList.Add(New Report_Users_PasswordExpirationTime(strName, strGivenName, strInitials, strSN, strDescription, dtmPasswordExpirationTime, strOU, strDistinguishedName))
                    ' Progress is posted only when a row is added. If no account matches, the grid
                    ' is never bound, its columns stay cleared, and the completion handler reports
                    ' no users.
                    ReportUsersPasswordExpiredWorker.ReportProgress(intProgress, UserList.Clone())

                End If

            Next
            Results.Dispose()
            Searcher.Dispose()
            Searcher.SearchRoot.Dispose()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub ReportUsersPasswordExpiredWorker_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles ReportUsersPasswordExpiredWorker.ProgressChanged

        gcReports.DataSource = e.UserState
        gcReports.RefreshDataSource()

        gvReports.Columns("Name").SummaryItem.FieldName = "Name"
        gvReports.Columns("Name").SummaryItem.SummaryType = SummaryItemType.Count
    End Sub

    ''' <summary>
    ''' Same completion steps as the expiration report: filters, wait form, grid re-enabled, and the
    ''' empty-result message.
    ''' </summary>
    Private Sub ReportUsersPasswordExpiredWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles ReportUsersPasswordExpiredWorker.RunWorkerCompleted

        Dim col
        For Each col In gvReports.Columns
            col.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains
        Next

        SplashScreenManager.CloseForm()

        gcReports.Enabled = True

        If gvReports.Columns.Count <= 0 Then
            MsgBox("No users found.", vbInformation, "Password Expiration Time Report")

        End If
    End Sub

    ''' <summary>
    ''' Starts the expiration time report. The grid stays disabled until RunWorkerCompleted, and
    ''' clearing the columns lets the next binding rebuild them from the row type.
    ''' </summary>
    Private Sub BarButtonItem9_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem9.ItemClick

        gcReports.Enabled = False

        gvReports.Columns.Clear()
        SplashScreenManager.ShowForm(GetType(WaitForm1))

        ' A new worker is created on each click and assigned to the WithEvents field, so the
        ' DoWork, ProgressChanged and RunWorkerCompleted handlers attach to it.
        ReportUsersPasswordExpirationTimeWorker = New BackgroundWorker()
        ReportUsersPasswordExpirationTimeWorker.WorkerReportsProgress = True
        ReportUsersPasswordExpirationTimeWorker.WorkerSupportsCancellation = True
        ReportUsersPasswordExpirationTimeWorker.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Backslash is replaced first so the backslashes added by the later replacements are not
    ''' escaped again. For example, "a(b" becomes "a\28b".
    ''' </summary>
    Private Function EscapeLdapFilterValue(ByVal value As String) As String
        Return value.Replace("\", "\5c").Replace("*", "\2a").Replace("(", "\28").Replace(")", "\29").Replace(Chr(0), "\00")
    End Function

    Private Sub BarButtonItem6_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem6.ItemClick

        ' A missing cell value converts to Nothing, which VB compares equal to "", so no focused
        ' row leads to the "No user selected" message.
        strSelectedObject = gvReports.GetFocusedRowCellValue("Name")

        If strSelectedObject <> "" Then

            Dim myDirectory As New DirectoryEntry("")
            Dim mySearcher As New DirectorySearcher(myDirectory)
            ' Matches on the Name attribute across the searched tree; FindOne keeps only the first
            ' match.
            mySearcher.Filter = "(Name=" + EscapeLdapFilterValue(strSelectedObject) + ")"
            mySearcher.CacheResults = False
            Dim myResult As SearchResult
            myResult = mySearcher.FindOne()
            ' Writes go through this entry, and CommitChanges sends them to the directory.
            Dim user As DirectoryEntry = myResult.GetDirectoryEntry

            Try


                With user
                    'reset password to zero
                    user.Properties("pwdLastSet").Value = "0"
                    ' Each value is committed on its own so the directory receives two separate
                    ' writes in order, and the second write is the one that stays.
                    user.CommitChanges()
                    'set password to -1 to extend password expiration by "x" number of days, which is defined in Group Policy
                    user.Properties("pwdLastSet").Value = "-1"
                    user.CommitChanges()
                End With

                ' DirectoryEntry.Name is the relative name, so the message shows it in the form
                ' CN=value.
                MsgBox("The password expiration for " & user.Name & " has been reset.", vbInformation, "Password Expiration Reset")
            Catch ex As Exception
                MsgBox("There was a problem extending the password expiration for " & user.Name & "(" & ex.Message & ").", vbInformation, "Error")
            End Try
        Else
            MsgBox("No user selected. Please select a user whos password you want to extend", vbInformation, "AD Password Extender")
        End If
    End Sub

    Private Sub gcReports_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Starts the expired-password report with the same grid reset, wait form and fresh worker as
    ''' the other report.
    ''' </summary>
    Private Sub BarButtonItem5_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem5.ItemClick

        gcReports.Enabled = False

        gvReports.Columns.Clear()

        SplashScreenManager.ShowForm(GetType(WaitForm1))

        ReportUsersPasswordExpiredWorker = New BackgroundWorker()
        ReportUsersPasswordExpiredWorker.WorkerReportsProgress = True
        ReportUsersPasswordExpiredWorker.WorkerSupportsCancellation = True
        ReportUsersPasswordExpiredWorker.RunWorkerAsync()


    End Sub

    ''' <summary>
    ''' SaveFileDialog1 is shared by the three export buttons; each sets its own filter and title
    ''' before showing it. Export runs only on OK with a non-empty file name.
    ''' </summary>
    Private Sub BarButtonItem2_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick

        SaveFileDialog1.Filter = "Excel Document|*.xls"
        SaveFileDialog1.Title = "Save a XLS File"

        If SaveFileDialog1.ShowDialog() = DialogResult.OK AndAlso SaveFileDialog1.FileName <> "" Then
            gvReports.ExportToXls(SaveFileDialog1.FileName)

        End If

    End Sub

    Private Sub BarButtonItem3_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem3.ItemClick

        ' Sets the CSV filter and title on the shared dialog; the grid view writes the file only
        ' on OK with a non-empty name.
        SaveFileDialog1.Filter = "Comma Separated Values File|*.csv"
        SaveFileDialog1.Title = "Save a CSV File"

        If SaveFileDialog1.ShowDialog() = DialogResult.OK AndAlso SaveFileDialog1.FileName <> "" Then

            gvReports.ExportToCsv(SaveFileDialog1.FileName)

        End If

    End Sub

    Private Sub BarButtonItem4_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem4.ItemClick

        ' Sets the PDF filter and title on the shared dialog; the grid view writes the file only
        ' on OK with a non-empty name.
        SaveFileDialog1.Filter = "Portable Document Format|*.pdf"
        SaveFileDialog1.Title = "Save a PDF File"

        If SaveFileDialog1.ShowDialog() = DialogResult.OK AndAlso SaveFileDialog1.FileName <> "" Then

            gvReports.ExportToPdf(SaveFileDialog1.FileName)

        End If

    End Sub

    ''' <summary>
    ''' The link renders the grid control through a new PrintingSystem, and the preview dialog is
    ''' where the user prints.
    ''' </summary>
    Private Sub BarButtonItem1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick

        Dim ps As New PrintingSystem
        Dim Link1 As New PrintableComponentLink

        Link1.Component = gcReports
        ps.Links.Add(Link1)
        Link1.ShowPreviewDialog()

    End Sub

    Private Sub BarButtonItem11_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem11.ItemClick

        ' Opens a product web page with the system's default handler.
        Process.Start("http://www.ixvivex.com/software/ixvivexs-ad-password-extender/")

    End Sub

    Private Sub BarButtonItem12_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem12.ItemClick

        ' Opens the publisher's home page with the system's default handler.
        Process.Start("http://www.ixvivex.com/")

    End Sub

    Private Sub BarButtonItem10_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem10.ItemClick

        ' Opens the licence dialog with an empty computer ID and ignores its result, so the status
        ' caption set at load stays as it was.
        DisplayLicenseForm("")

    End Sub
End Class
