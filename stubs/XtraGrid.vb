' Stand-in for the DevExpress grid and printing (DevExpress.XtraGrid, DevExpress.XtraPrinting), which can't
' be had here: the members that frmMain uses. GridControl shows its GridView as a DataGridView with an
' auto-filter row above it and a footer below it. The view's columns come from the public properties of the
' bound items; the exports and the print preview take the columns and the rows that the filter lets through.

Namespace DevExpress.Data
    Public Enum SummaryItemType
        None
        Count
    End Enum
End Namespace

Namespace DevExpress.XtraGrid.Columns

    ''' <summary>How the auto-filter row matches a value: Default from its start, Contains any part; both ignore case.</summary>
    Public Enum AutoFilterCondition
        [Default]
        Contains
    End Enum

    Public Class GridSummaryItem
        Public Property FieldName As String
        Public Property SummaryType As SummaryItemType
    End Class

    Public Class OptionsColumnFilter
        Public Property AutoFilterCondition As AutoFilterCondition
    End Class

    Public Class GridColumn
        Public Property FieldName As String
        Public Property Caption As String
        Public ReadOnly Property SummaryItem As New GridSummaryItem
        Public ReadOnly Property OptionsFilter As New OptionsColumnFilter
        Friend FilterText As String = ""

        Friend Function Passes(value As String) As Boolean
            If OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains Then
                Return value.IndexOf(FilterText, StringComparison.OrdinalIgnoreCase) >= 0
            End If
            Return value.StartsWith(FilterText, StringComparison.OrdinalIgnoreCase)
        End Function
    End Class

    Public Class GridColumnCollection
        Inherits Collection(Of GridColumn)

        Private ReadOnly view As GridView

        Friend Sub New(view As GridView)
            Me.view = view
        End Sub

        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                Return Me.FirstOrDefault(Function(column) column.FieldName = fieldName)
            End Get
        End Property

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            view.ShowRows()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid

    Public Class GridControl
        Inherits Panel
        Implements ISupportInitialize

        Private _mainView As GridView

        ''' <summary>
        ''' Setting DataSource shows nothing until RefreshDataSource is called, unlike DevExpress,
        ''' where assigning a data source binds the grid at once.
        ''' </summary>
        Public Property DataSource As Object
        Public ReadOnly Property ViewCollection As New List(Of BaseView)

        Public Property MainView As BaseView
            Get
                Return _mainView
            End Get
            Set(value As BaseView)
                ' A view that is not a GridView fails this cast, unlike DevExpress, where MainView
                ' may be any view, such as a card view.
                _mainView = CType(value, GridView)
                Controls.Clear()
                Controls.AddRange({_mainView.Table, _mainView.FilterRow, _mainView.Footer})
            End Set
        End Property

        Public Sub RefreshDataSource()
            _mainView.RefreshData()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    Public Class BaseView
        Inherits Component

        Public Property GridControl As GridControl
        Public Property Name As String
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    Public Class GridOptionsBehavior
        ''' <summary>
        ''' Editable and ReadOnly are ignored here, since the table is always read-only, unlike
        ''' DevExpress, where grid cells are editable by default.
        ''' </summary>
        Public Property Editable As Boolean = True
        Public Property [ReadOnly] As Boolean
    End Class

    Public Class GridOptionsView
        Public Property ShowAutoFilterRow As Boolean
        Public Property ShowFooter As Boolean
    End Class

    Public Class GridView
        Inherits BaseView
        Implements ISupportInitialize

        Friend ReadOnly Table As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
        Friend ReadOnly FilterRow As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 22, .Visible = False}
        Friend ReadOnly Footer As New Label With {.Dock = DockStyle.Bottom, .Visible = False}
        Private shownRows As New List(Of Object)

        Public ReadOnly Property Columns As GridColumnCollection
        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior
        Public ReadOnly Property OptionsView As New GridOptionsView

        Public Sub New()
            Columns = New GridColumnCollection(Me)
        End Sub

        Private Shared Function CellText(item As Object, column As GridColumn) As String
            Return Convert.ToString(item.GetType().GetProperty(column.FieldName).GetValue(item, Nothing))
        End Function

        ''' <summary>Makes the columns from the first bound item when there are none, then shows the rows.</summary>
        Friend Sub RefreshData()
            Dim first = AllRows().FirstOrDefault()
            If Columns.Count = 0 AndAlso first IsNot Nothing Then
                For Each p In first.GetType().GetProperties()
                    Columns.Add(New GridColumn With {.FieldName = p.Name, .Caption = Regex.Replace(p.Name, "(?<=[a-z])(?=[A-Z])", " ")})
                Next
            End If
            ShowRows()
        End Sub

        Private Function AllRows() As List(Of Object)
            Dim rows As New List(Of Object)
            Dim list = TryCast(GridControl.DataSource, IList)
            If list IsNot Nothing Then
                For i = 0 To list.Count - 1
                    rows.Add(list(i))
                Next
            End If
            Return rows
        End Function

        Friend Sub ShowRows()
            If Table.ColumnCount <> Columns.Count Then
                Table.Columns.Clear()
                FilterRow.Controls.Clear()
                For Each column In Columns
                    Table.Columns.Add(column.FieldName, column.Caption)
                    Dim box As New TextBox With {.Tag = column, .Width = Table.Columns(column.FieldName).Width, .Margin = Padding.Empty}
                    AddHandler box.TextChanged, AddressOf FilterChanged
                    FilterRow.Controls.Add(box)
                Next
            End If
            FilterRow.Visible = OptionsView.ShowAutoFilterRow
            Footer.Visible = OptionsView.ShowFooter
            shownRows = AllRows().Where(Function(item) Columns.Count > 0 AndAlso Columns.All(Function(column) column.Passes(CellText(item, column)))).ToList()
            Table.Rows.Clear()
            For Each item In shownRows
                Table.Rows.Add(Columns.Select(Function(column) CellText(item, column)).ToArray())
            Next
            ' The count summary is shown as text in one label under the grid, unlike DevExpress,
            ' which draws each summary in its column's footer cell.
            Footer.Text = String.Join("   ", From column In Columns Where column.SummaryItem.SummaryType = SummaryItemType.Count
                                             Select column.Caption & " count: " & shownRows.Count)
        End Sub

        Private Sub FilterChanged(sender As Object, e As EventArgs)
            Dim box = CType(sender, TextBox)
            CType(box.Tag, GridColumn).FilterText = box.Text
            ShowRows()
        End Sub

        Public Function GetFocusedRowCellValue(fieldName As String) As Object
            If Table.CurrentRow Is Nothing OrElse Columns(fieldName) Is Nothing Then Return Nothing
            Dim item = shownRows(Table.CurrentRow.Index)
            Return item.GetType().GetProperty(fieldName).GetValue(item, Nothing)
        End Function

        ''' <summary>The captions, then each row that the filter lets through, as text.</summary>
        Friend Function GetTable() As List(Of String())
            Dim rows As New List(Of String()) From {Columns.Select(Function(column) column.Caption).ToArray()}
            rows.AddRange(shownRows.Select(Function(item) Columns.Select(Function(column) CellText(item, column)).ToArray()))
            Return rows
        End Function

        Public Sub ExportToCsv(path As String)
            File.WriteAllLines(path, GetTable().Select(Function(row) String.Join(",", row.Select(AddressOf CsvField))))
        End Sub

        Private Shared Function CsvField(value As String) As String
            If value.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return value
            Return """" & value.Replace("""", """""") & """"
        End Function

        Public Sub ExportToXls(path As String)
            Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook()
            Dim sheet = book.CreateSheet("Sheet1")
            Dim rows = GetTable()
            For r = 0 To rows.Count - 1
                Dim row = sheet.CreateRow(r)
                For c = 0 To rows(r).Length - 1
                    ' Every cell is written as text, dates included, unlike the DevExpress XLS
                    ' export, which keeps numbers and dates as typed values.
                    row.CreateCell(c).SetCellValue(rows(r)(c))
                Next
            Next
            Using stream = File.Create(path)
                book.Write(stream)
            End Using
        End Sub

        Public Sub ExportToPdf(path As String)
            Dim rows = GetTable()
            Dim document As New iTextSharp.text.Document(iTextSharp.text.PageSize.A4.Rotate())
            Using stream = File.Create(path)
                iTextSharp.text.pdf.PdfWriter.GetInstance(document, stream)
                document.Open()
                Dim pdfTable As New iTextSharp.text.pdf.PdfPTable(Math.Max(1, rows(0).Length)) With {.WidthPercentage = 100, .HeaderRows = 1}
                For Each row In rows
                    For Each value In row
                        pdfTable.AddCell(New iTextSharp.text.Phrase(value, iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.HELVETICA, 8)))
                    Next
                Next
                pdfTable.CompleteRow()
                document.Add(pdfTable)
                document.Close()
            End Using
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraPrinting
    Public Class PrintingSystem
        Public ReadOnly Property Links As New List(Of Object)
    End Class
End Namespace

Namespace DevExpress.XtraPrintingLinks

    Public Class PrintableComponentLink
        Public Property Component As IComponent

        ''' <summary>Opens a print preview of the grid's columns and rows as a table.</summary>
        Public Sub ShowPreviewDialog()
            Using dialog As New PrintPreviewDialog With {.Document = New GridPrintDocument(CType(CType(Component, DevExpress.XtraGrid.GridControl).MainView, GridView).GetTable())}
                dialog.ShowDialog()
            End Using
        End Sub
    End Class

    ''' <summary>Prints a table of text, the first row as its header on every page.</summary>
    Public Class GridPrintDocument
        Inherits PrintDocument

        Public ReadOnly Property Rows As List(Of String())
        Private nextRow As Integer

        Friend Sub New(rows As List(Of String()))
            Me.Rows = rows
        End Sub

        Protected Overrides Sub OnBeginPrint(e As PrintEventArgs)
            nextRow = 1
            MyBase.OnBeginPrint(e)
        End Sub

        Protected Overrides Sub OnPrintPage(e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            Dim area = e.MarginBounds
            Dim width = CSng(area.Width / Math.Max(1, Rows(0).Length))
            Using font As New Font("Arial", 7), bold As New Font(font, FontStyle.Bold),
                  format As New StringFormat(StringFormatFlags.NoWrap) With {.Trimming = StringTrimming.EllipsisCharacter}
                Dim lineHeight = font.GetHeight(e.Graphics) + 2
                Dim y = CSng(area.Top)
                Dim line = Sub(row As String(), f As Font)
                               For c = 0 To row.Length - 1
                                   e.Graphics.DrawString(row(c), f, Brushes.Black, New RectangleF(area.Left + c * width, y, width, lineHeight), format)
                               Next
                               y += lineHeight
                           End Sub
                line(Rows(0), bold)
                While nextRow < Rows.Count AndAlso y + lineHeight <= area.Bottom
                    line(Rows(nextRow), font)
                    nextRow += 1
                End While
            End Using
            e.HasMorePages = nextRow < Rows.Count
        End Sub
    End Class
End Namespace
