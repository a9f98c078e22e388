''' <summary>
''' The output jobs through frmMain's own ribbon items, on rows listed from the directory host.
''' </summary>
Public Class ExportTests

    ''' <summary>Clicks an export item and answers its save dialog with a new file and the button; returns the dialog's title and the file.</summary>
    Private Shared Function Export(form As frmMain, item As DevExpress.XtraBars.BarItem, extension As String, Optional button As String = "openSaveButton") As (Title As String, Path As String)
        ' A fresh GUID name under the temp folder gives each export a file of its own, so nothing
        ' left by an earlier run can satisfy the checks.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & extension)
        Dim title = ""
        ' The handler is set before the click because the click opens the save dialog, and this
        ' handler is what fills it in and presses its button; it also keeps the dialog's title for
        ' the caller.
        WhenShown(Of Form)(Sub(dialog)
                               title = dialog.Text
                               ' The file-name box and the buttons are read from private fields of
                               ' FileDialog on form.SaveFileDialog1, so this works only when the
                               ' export uses that dialog instance and those field names exist.
                               Dim part = Function(name As String) GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form.SaveFileDialog1)
                               CType(part("fileNameComboBox"), ComboBox).Text = file
                               CType(part(button), Button).PerformClick()
                           End Sub)
        item.PerformClick()
        Return (title, file)
    End Function

    ''' <summary>Deletes the exported file, then cancels the same export: the file must not come back.</summary>
    Private Shared Sub AssertCancelWritesNothing(form As frmMain, item As DevExpress.XtraBars.BarItem, earlier As String)
        ' With the file deleted first, the assertion below holds only if the cancelled export
        ' writes nothing back to this path.
        File.Delete(earlier)
        Export(form, item, IO.Path.GetExtension(earlier), "cancelButton")
        Assert.False(File.Exists(earlier))
    End Sub

    Private Shared Function ListedForm() As frmMain
        Dim form As New frmMain
        ReportTests.Query(form, form.BarButtonItem9)
        Return form
    End Function

    <Fact>
    Sub ExportToCsv_WritesCaptionsAndTheFilteredRows_Quoted()
        RunOnUiThread(
            Sub()
                Dim form = ListedForm()
                ReportTests.Filter(form, "OU", "sales")
                Dim csv = Export(form, form.BarButtonItem3, ".csv")
                Assert.Equal("Save a CSV File", csv.Title)
                Assert.Equal("Comma Separated Values File|*.csv", form.SaveFileDialog1.Filter)
                Dim lines = File.ReadAllLines(csv.Path)
                Assert.Equal("Name,Given Name,Initials,Surname,Description,Password Expiration Time,OU,Distinguished Name", lines(0))
                ' Four lines are the caption row plus the three rows whose OU starts with "sales",
                ' ignoring case, as the default auto-filter condition matches.
                Assert.Equal(4, lines.Length)
                ' The description Sales lead, "East" holds a comma and quotes, so it is wrapped in
                ' quotes with each inner quote doubled; the distinguished name is quoted for its
                ' commas, and its OU column reads Sales, the OU part nearest the DC parts.
                Assert.Single(lines, Function(l) l.StartsWith("John Q. Doe,John,Q.,Doe,""Sales lead, """"East"""""",") AndAlso
                                                 l.EndsWith(",Sales,""CN=John Q. Doe,OU=East,OU=Sales,DC=example,DC=test"""))
                AssertCancelWritesNothing(form, form.BarButtonItem3, csv.Path)
            End Sub)
    End Sub

    <Fact>
    Sub ExportToXls_WritesCaptionsAndEveryRow()
        RunOnUiThread(
            Sub()
                Dim form = ListedForm()
                Dim xls = Export(form, form.BarButtonItem2, ".xls")
                Assert.Equal("Save a XLS File", xls.Title)
                Assert.Equal("Excel Document|*.xls", form.SaveFileDialog1.Filter)
                Using stream = File.OpenRead(xls.Path)
                    Dim sheet = New NPOI.HSSF.UserModel.HSSFWorkbook(stream).GetSheetAt(0)
                    Assert.Equal("Distinguished Name", sheet.GetRow(0).GetCell(7).StringCellValue)
                    ' LastRowNum is zero-based, so with the captions in row 0 it equals the number
                    ' of data rows, which must match the grid's row count.
                    Assert.Equal(ReportTests.Grid(form).Rows.Count, sheet.LastRowNum)
                    Assert.Contains("Carl Green", Enumerable.Range(1, sheet.LastRowNum).Select(Function(r) sheet.GetRow(r).GetCell(0).StringCellValue))
                End Using
                AssertCancelWritesNothing(form, form.BarButtonItem2, xls.Path)
            End Sub)
    End Sub

    <Fact>
    Sub ExportToPdf_WritesAPdfWithCaptionsAndRows()
        RunOnUiThread(
            Sub()
                Dim form = ListedForm()
                Dim pdf = Export(form, form.BarButtonItem4, ".pdf")
                Assert.Equal("Save a PDF File", pdf.Title)
                Assert.Equal("Portable Document Format|*.pdf", form.SaveFileDialog1.Filter)
                ' The external pdftotext tool must be on the path; -layout keeps the columns side
                ' by side and - sends the text to standard output, which is read to the end before
                ' waiting so a full pipe cannot block the tool.
                Dim pdftotext = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & pdf.Path & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Dim text = pdftotext.StandardOutput.ReadToEnd()
                pdftotext.WaitForExit()
                Assert.Equal(0, pdftotext.ExitCode)
                Assert.Contains("Given Name", text)
                Assert.Contains("John Q. Doe", text)
                Assert.Contains("Carl Green", text)
                AssertCancelWritesNothing(form, form.BarButtonItem4, pdf.Path)
            End Sub)
    End Sub

    <Fact>
    Sub PrintPreview_OpensOnTheListedRows()
        RunOnUiThread(
            Sub()
                Dim form = ListedForm()
                Dim printed As List(Of String()) = Nothing
                WhenShown(Of PrintPreviewDialog)(Sub(dialog)
                                                     printed = CType(dialog.Document, DevExpress.XtraPrintingLinks.GridPrintDocument).Rows
                                                     ' Closing the preview from the handler lets the
                                                     ' click on the print preview item return.
                                                     dialog.Close()
                                                 End Sub)
                form.BarButtonItem1.PerformClick()
                Assert.Equal("Name", printed(0)(0))
                ' The printed table holds the caption row as well, hence one more than the grid's
                ' rows.
                Assert.Equal(ReportTests.Grid(form).Rows.Count + 1, printed.Count)
                Assert.Contains(printed, Function(row) row(0) = "John Q. Doe")
            End Sub)
    End Sub
End Class
