Imports Infragistics.Win.UltraWinGrid
Imports Syncfusion.Windows.Forms.Tools

Public Class ClearHistoryTests

    ''' <summary>A history entry of a call sheet ("CallSheet") or an appointment ("App"), by Dana, with two field changes.</summary>
    Private Shared Sub AddHistory(ByVal kind As String, ByVal historyId As Integer, ByVal runId As Integer, ByVal changed As Date)
        ' kind is joined into the table names, giving CallSheetHistory or AppHistory and their
        ' Detail tables; EmployeeID 1 is the Dana row Prepare adds. Each entry gets two detail
        ' rows, so the grid shows two rows per entry, as in the {"5", "5", "9", "9"} results
        ' below.
        Exec("insert into " & kind & "History (HistoryID, RunID, EmployeeID, Date) values (@p0, @p1, @p2, @p3)", historyId, runId, 1, changed)
        Exec("insert into " & kind & "HistoryDetail (HistoryID, FieldName, PreviousValue, NewValue) values (@p0, @p1, @p2, @p3)", historyId, "Dispatched", "10:00", "10:05")
        Exec("insert into " & kind & "HistoryDetail (HistoryID, FieldName, PreviousValue, NewValue) values (@p0, @p1, @p2, @p3)", historyId, "Clear", "11:00", "11:30")
    End Sub

    Private Shared Sub Prepare()
        ' Detail tables are cleared ahead of the history tables whose HistoryID they carry, and
        ' Employee after both.
        Clear("CallSheetHistoryDetail", "CallSheetHistory", "AppHistoryDetail", "AppHistory", "Employee")
        Exec("insert into Employee (EmployeeID, Name, Active) values (@p0, @p1, @p2)", 1, "Dana", 1)
    End Sub

    ''' <summary>
    ''' Only CallSheet runs 5 to 10 count: run 20 is out of range and run 7 is an App entry. Rows
    ''' come out by RunID, 5 before 9, though 9 was added first.
    ''' </summary>
    <Fact>
    Public Sub GetHistoryByRunIdListsTheCallSheetRunsInRange()
        Prepare()
        AddHistory("CallSheet", 1, 9, #3/5/2014 10:00:00 AM#)
        AddHistory("CallSheet", 2, 5, #3/5/2014 11:00:00 AM#)
        AddHistory("CallSheet", 3, 20, #3/5/2014 12:00:00 PM#)
        AddHistory("App", 4, 7, #3/5/2014 12:00:00 PM#)
        Using form = Start()
            SelectTab(form, 3)
            Find(Of CheckBox)(form, "chkCallSheet").Checked = True
            Find(Of TextBox)(form, "txtSRun").Text = "5"
            Assert.Equal({"Missing Run ID numbers"}, ClickAnswering(form, "btnHistory", "OK"))
            ' 1O has a letter O, so it is not a number and counts as missing like the empty box;
            ' the grid stays unbound.
            Find(Of TextBox)(form, "txtERun").Text = "1O"
            Assert.Equal({"Missing Run ID numbers"}, ClickAnswering(form, "btnHistory", "OK"))
            Dim grid = Find(Of UltraGrid)(form, "grdHistory")
            Assert.Null(grid.DataSource)
            Find(Of TextBox)(form, "txtERun").Text = "10"
            Click(form, "btnHistory")
            Assert.Equal({"5", "5", "9", "9"}, Column(grid, "RunID"))
            ' The visible columns, in display order, must be exactly these, and the Name column
            ' gives the employee's name, Dana, for EmployeeID 1.
            Assert.Equal({"Run ID", "Dispatcher", "Item", "Was", "Now", "Date", "HistoryID"},
                         grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.HeaderText))
            Assert.Equal("Dana", grid.Rows(0).Cells("Name").Value)
        End Using
    End Sub

    ''' <summary>
    ''' With neither chkCallSheet nor chkApp checked, the App tables are searched, so the CallSheet
    ''' entry on 3/6 stays out. From 3/5 to 3/6 takes entries 2 and 3: 3/6 11:00 PM is in because
    ''' the whole end day counts, while 3/4 11:00 PM and 3/7 8:00 AM are out. Both cultures must
    ''' give the same rows.
    ''' </summary>
    <Theory>
    <InlineData("en-US")>
    <InlineData("en-GB")>
    Public Sub GetHistoryByDateRangeCountsTheWholeEndDayAndShowsAppointmentsWhenNeitherIsChecked(ByVal culture As String)
        Prepare()
        AddHistory("App", 1, 7, #3/4/2014 11:00:00 PM#)
        AddHistory("App", 2, 8, #3/5/2014 8:00:00 AM#)
        AddHistory("App", 3, 9, #3/6/2014 11:00:00 PM#)
        AddHistory("App", 4, 10, #3/7/2014 8:00:00 AM#)
        AddHistory("CallSheet", 5, 11, #3/6/2014 8:00:00 AM#)
        InCulture(culture, Sub()
                               Using form = Start()
                                   SelectTab(form, 3)
                                   Find(Of CheckBox)(form, "chkDate").Checked = True
                                   Find(Of DateTimePickerAdv)(form, "dtSDate").Value = #3/5/2014#
                                   Find(Of DateTimePickerAdv)(form, "dtEDate").Value = #3/6/2014#
                                   Click(form, "btnHistory")
                                   Assert.Equal({"8", "8", "9", "9"}, Column(Find(Of UltraGrid)(form, "grdHistory"), "RunID"))
                               End Using
                           End Sub)
    End Sub

    ''' <summary>
    ''' Nothing checks neither box, which the last case expects to act on App history. Rows 0 and 1
    ''' belong to entry 1 (run 5) and rows 2 and 3 to entry 2 (run 6), so row 2 is a detail of entry
    ''' 2.
    ''' </summary>
    <Theory>
    <InlineData("chkCallSheet", "CallSheet")>
    <InlineData("chkApp", "App")>
    <InlineData(Nothing, "App")>
    Public Sub DeleteRemovesTheSelectedRowsOnlyWhenConfirmed(ByVal box As String, ByVal kind As String)
        Prepare()
        AddHistory(kind, 1, 5, #3/5/2014 10:00:00 AM#)
        AddHistory(kind, 2, 6, #3/5/2014 11:00:00 AM#)
        Using form = Start()
            SelectTab(form, 3)
            If box IsNot Nothing Then Find(Of CheckBox)(form, box).Checked = True
            Find(Of TextBox)(form, "txtSRun").Text = "1"
            Find(Of TextBox)(form, "txtERun").Text = "9"
            Click(form, "btnHistory")
            Dim grid = Find(Of UltraGrid)(form, "grdHistory")
            Dim delete = Find(Of Button)(form, "btnDelete")
            Using answers As New Dialogs("No")
                Find(Of CheckBox)(form, "chkDelete").Checked = True
                Application.DoEvents()
            End Using
            ' Answering No to the prompt raised by chkDelete keeps the Delete button hidden; Yes,
            ' below, is answered again before each delete click.
            Assert.False(delete.Visible)

            Using answers As New Dialogs("Yes")
                Find(Of CheckBox)(form, "chkDelete").Checked = True
                Application.DoEvents()
            End Using
            grid.Rows(2).Selected = True
            ' The prompt counts the selected rows; answering No leaves all four detail rows.
            Assert.Equal({"DELETE 1 record(s)" & vbCrLf & "Are you sure?"}, ClickAnswering(form, "btnDelete", "No"))
            Assert.Equal(4L, Value("select count(*) from " & kind & "HistoryDetail"))

            Using answers As New Dialogs("Yes")
                Find(Of CheckBox)(form, "chkDelete").Checked = True
                Application.DoEvents()
            End Using
            grid.Rows(2).Selected = True
            ' The field name is read before the click, while the grid still holds the row, and the
            ' test does not assume which of the entry's two details comes first.
            Dim deleted As String = Column(grid, "FieldName")(2)
            ClickAnswering(form, "btnDelete", "Yes")
            ' Deleting one detail row removes that detail and its history entry (HistoryID 2),
            ' keeps the entry's other detail and leaves entry 1; the grid then shows only run 5's
            ' two rows.
            Assert.Equal(0L, Value("select count(*) from " & kind & "History where HistoryID = @p0", 2))
            Assert.Equal({If(deleted = "Clear", "Dispatched", "Clear")}, Table("select FieldName from " & kind & "HistoryDetail where HistoryID = @p0", 2).Rows.Cast(Of DataRow).Select(Function(r) r(0)))
            Assert.Equal(1L, Value("select count(*) from " & kind & "History where HistoryID = @p0", 1))
            Assert.Equal({"5", "5"}, Column(grid, "RunID"))
        End Using
    End Sub

End Class
