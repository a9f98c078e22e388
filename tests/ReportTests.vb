''' <summary>
''' The directory jobs through frmMain's own ribbon items, against the directory host
''' (stubs/directory-host.sh) on 127.0.0.1:389.
''' </summary>
Public Class ReportTests

    ''' <summary>Runs a query from its ribbon item while the wait form shows, and returns the listed rows by field name.</summary>
    Friend Shared Function Query(form As frmMain, item As DevExpress.XtraBars.BarItem) As List(Of Dictionary(Of String, String))
        ' The click starts the search on a background worker and shows WaitForm1 right away,
        ' before any rows arrive.
        item.PerformClick()
        Assert.True(Application.OpenForms.OfType(Of WaitForm1)().Any())
        ' Each update must hand the grid the rows found so far, which the search then leaves unchanged.
        Dim bound As New List(Of IList)
        ' Finds the busy BackgroundWorker among frmMain's private fields by reflection; Single
        ' fails unless exactly one query is running.
        Dim worker = GetType(frmMain).GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Select(Function(f) TryCast(f.GetValue(form), ComponentModel.BackgroundWorker)).Single(Function(w) w IsNot Nothing AndAlso w.IsBusy)
        ' ProgressChanged is raised on this thread, so bound records, in order, each list that was
        ' handed to the grid.
        AddHandler worker.ProgressChanged, Sub(sender, e) bound.Add(CType(e.UserState, IList))
        ' The grid is enabled again when the search ends; PumpUntil keeps events flowing for up to
        ' 60 seconds.
        Assert.True(PumpUntil(Function() form.gcReports.Enabled))
        ' The k-th report must carry k rows: three reports must hold 1, 2 and 3 rows, so each
        ' update adds exactly one row.
        Assert.Equal(Enumerable.Range(1, bound.Count), bound.Select(Function(rows) rows.Count))
        ' Each grid row becomes a map from column name to cell text, so tests can read fields such
        ' as r("Name").
        Return Grid(form).Rows.Cast(Of DataGridViewRow)().Select(
            Function(row) row.Cells.Cast(Of DataGridViewCell)().ToDictionary(Function(c) c.OwningColumn.Name, Function(c) CStr(c.Value))).ToList()
    End Function

    Friend Shared Function Grid(form As frmMain) As DataGridView
        Return form.gcReports.Controls.OfType(Of DataGridView)().Single()
    End Function

    ''' <summary>Types into the filter row's box over the named column.</summary>
    Friend Shared Sub Filter(form As frmMain, fieldName As String, text As String)
        ' The filter row holds one box per column, in column order, so the column's index picks
        ' its box.
        Dim boxes = form.gcReports.Controls.OfType(Of FlowLayoutPanel)().Single().Controls
        boxes(Grid(form).Columns(fieldName).Index).Text = text
    End Sub

    Private Shared Function PwdLastSet(accountName As String) As Long
        Dim searcher As New DirectorySearcher(New DirectoryEntry(""), "(sAMAccountName=" & accountName & ")")
        ' FindOne takes the first match; pwdLastSet is a file time, which Date.FromFileTime turns
        ' into a local date.
        Return CLng(searcher.FindOne().Properties("pwdLastSet")(0))
    End Function

    <Fact>
    Sub QueryAllUsers_ListsEveryPersonWithExpiry_CountsAndFilters()
        RunOnUiThread(
            Sub()
                Dim form As New frmMain
                Dim rows = Query(form, form.BarButtonItem9)
                Dim names = rows.Select(Function(r) r("Name")).ToList()
                ' Subset lets the directory hold other accounts as well, as long as every test
                ' person is listed.
                Assert.Subset(New HashSet(Of String)(names), New HashSet(Of String) From {"Administrator", "John Q. Doe", "Ann Smith", "Bob Gray", "Carl Green", "Pat (Temp*)"})
                Dim john = rows.Single(Function(r) r("Name") = "John Q. Doe")
                ' OU must be "Sales", the OU nearest the domain, and not "East"; the quotes and
                ' the comma in Description must come through unchanged.
                Assert.Equal({"John", "Q.", "Doe", "Sales lead, ""East""", "Sales", "CN=John Q. Doe,OU=East,OU=Sales,DC=example,DC=test"},
                             {john("GivenName"), john("Initials"), john("Surname"), john("Description"), john("OU"), john("DistinguishedName")})
                ' The expiry is pwdLastSet plus 42 days, compared as formatted text.
                Assert.Equal(Date.FromFileTime(PwdLastSet("jdoe")).AddDays(42).ToString(), john("PasswordExpirationTime"))
                ' Bob Gray sits under CN=Users, which has no OU component, so the OU field is
                ' empty.
                Assert.Equal("", rows.Single(Function(r) r("Name") = "Bob Gray")("OU"))
                Dim footer = form.gcReports.Controls.OfType(Of Label)().Single()
                Assert.Equal("Name count: " & rows.Count, footer.Text)

                ' "EAST,ou" matches John's "OU=East,OU=Sales" only if the filter ignores case, and
                ' the footer must then count only the filtered rows.
                Filter(form, "DistinguishedName", "EAST,ou")
                Assert.Equal({"John Q. Doe"}, Grid(form).Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("Name").Value)))
                Assert.Equal("Name count: 1", footer.Text)
            End Sub)
    End Sub

    <Fact>
    Sub QueryExpired_ListsOnlyPastExpiry_NotAccountExpiresZero()
        RunOnUiThread(
            Sub()
                Dim form As New frmMain
                Dim names = Query(form, form.BarButtonItem5).Select(Function(r) r("Name")).ToList()
                Assert.Contains("Ann Smith", names)
                Assert.DoesNotContain("Carl Green", names)
                Assert.DoesNotContain("John Q. Doe", names)
                ' The expired-password query must finish without showing any message box.
                Assert.Empty(Messages)
            End Sub)
    End Sub

    <Fact>
    Sub ExtendPassword_ResetsOnlyTheSelectedAccount()
        RunOnUiThread(
            Sub()
                Dim form As New frmMain
                form.BarButtonItem6.PerformClick()
                Assert.Equal({"No user selected. Please select a user whos password you want to extend"}, Messages)

                ' Records another account's value so the test can prove that the reset leaves it
                ' alone.
                Dim otherBefore = PwdLastSet("pother")
                Query(form, form.BarButtonItem9)
                ' The filter narrows the grid to Pat's single row, and that row then becomes the
                ' current cell; the parentheses and asterisk in the name are special characters in
                ' LDAP filters.
                Filter(form, "Name", "(temp*")
                Grid(form).CurrentCell = Grid(form).Rows(0).Cells(0)
                form.BarButtonItem6.PerformClick()
                Assert.Equal("The password expiration for CN=Pat (Temp*) has been reset.", Messages.Last())
                ' A reset sets pwdLastSet to about now; the five-minute window allows for clock
                ' drift.
                Assert.InRange(Date.FromFileTime(PwdLastSet("ptemp")), Date.Now.AddMinutes(-5), Date.Now.AddMinutes(5))
                Assert.Equal(otherBefore, PwdLastSet("pother"))
                Assert.DoesNotContain("Pat (Temp*)", Query(form, form.BarButtonItem5).Select(Function(r) r("Name")))
            End Sub)
    End Sub

    <Theory>
    <InlineData("CN=John Q. Doe,OU=East,OU=Sales,DC=example,DC=test", "Sales")>
    <InlineData("CN=Bob Gray,CN=Users,DC=example,DC=test", "")>
    <InlineData("CN=Doe\, Jane,OU=Staff,DC=example,DC=test", "Staff")>
    Sub GetRootOU_TakesTheOUNearestTheDomain(distinguishedName As String, expected As String)
        ' The escaped comma in "Doe\, Jane" must not split the name, so the OU nearest the domain
        ' is still found ("Staff").
        Assert.Equal(expected, GetRootOU(distinguishedName))
    End Sub
End Class
