Imports Infragistics.Win.UltraWinGrid
Imports Syncfusion.Windows.Forms.Tools

Public Class EmployeeTimeTests

    ''' <summary>
    ''' Every service is written incomplete and assigned, with TT 8.5; a Nothing finish is stored as
    ''' null by the Db helper.
    ''' </summary>
    Private Shared Sub AddService(ByVal id As Integer, ByVal employee As Integer, ByVal start As Date, ByVal finish As Date?)
        Exec("insert into EmployeeService (ServiceID, EmployeeID, StartTime, EndTime, Complete, Assigned, TT) values (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", id, employee, start, finish, 0, 1, 8.5)
    End Sub

    ''' <summary>Dana and Abe are active, Carl is not; Dana has services around 3/5/2014 and 3/6/2014.</summary>
    Private Shared Sub Prepare()
        Clear("EmployeeService", "Employee")
        Exec("insert into Employee (EmployeeID, Name, Active) values (@p0, @p1, @p2), (@p3, @p4, @p5), (@p6, @p7, @p8)", 1, "Dana", 1, 2, "Abe", 1, 3, "Carl", 0)
        AddService(11, 1, #3/5/2014 8:00:00 AM#, #3/5/2014 4:30:00 PM#)
        AddService(12, 1, #3/6/2014 11:30:00 PM#, Nothing)
        AddService(13, 1, #3/7/2014#, Nothing)
        ' Services 13 and 14 start just after and just before the 3/5 to 3/6 range, and 15 is
        ' Abe's, so Dana's picked grid holds only 11 and 12.
        AddService(14, 1, #3/4/2014 11:59:00 PM#, Nothing)
        AddService(15, 2, #3/5/2014 9:00:00 AM#, Nothing)
    End Sub

    ''' <summary>Opens Employee Time on 3/5/2014 to 3/6/2014, lists the active employees and picks Dana.</summary>
    Private Shared Function PickDana(ByVal form As Form) As UltraGrid
        SelectTab(form, 2)
        Find(Of DateTimePickerAdv)(form, "dtBeginDate").Value = #3/5/2014#
        Find(Of DateTimePickerAdv)(form, "dtEndDate").Value = #3/6/2014#
        Click(form, "btnGetEmpData")
        ' Index 1 is Dana because the list is sorted by name (Abe, Dana); DoEvents lets the
        ' selection's pending messages run before the grid is read.
        Find(Of ListBox)(form, "lstEmp").SelectedIndex = 1
        Application.DoEvents()
        Return Find(Of UltraGrid)(form, "grdEmpTime")
    End Function

    <Fact>
    Public Sub GetEmployeeListListsAllActiveOrInactiveByName()
        Prepare()
        Using form = Start()
            SelectTab(form, 2)
            Dim list = Find(Of ListBox)(form, "lstEmp")
            ' Each radio button is paired with the names it should bring, in name order, checked
            ' in both the list box and the form's DataSet.
            For Each pick In {("chkFetchActive", {"Abe", "Dana"}), ("chkAll", {"Abe", "Carl", "Dana"}), ("chkInactive", {"Carl"})}
                Find(Of RadioButton)(form, pick.Item1).Checked = True
                Click(form, "btnGetEmpData")
                Assert.Equal(pick.Item2, list.Items.Cast(Of String))
                Assert.Equal(pick.Item2, Field(Of DataSet)(form, "dsEmpData").Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("Name")))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub PickingAnEmployeeListsTheirServicesInTheDateRange()
        Prepare()
        Using form = Start()
            Dim grid = PickDana(form)
            Assert.Equal({"11", "12"}, Column(grid, "ServiceID"))
            Assert.Equal({11, 12}, Field(Of DataSet)(form, "dsEmpTime").Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ServiceID"))))
            ' The grid shows only these columns, in this display order.
            Assert.Equal({".", "StartTime", "EndTime", "Total Time"},
                         grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.HeaderText))
        End Using
    End Sub

    <Fact>
    Public Sub PickingAServiceFillsTheTimeAndDateBoxes()
        Prepare()
        Using form = Start()
            Dim grid = PickDana(form)
            PickRow(grid, 0)
            ' Service 11 fills both times as 24-hour HH:mm and both dates from its own start and
            ' end.
            Assert.Equal({"08:00", "16:30", "3/5/2014", "3/5/2014"}, {"txtBtime", "txtETime", "txtBDate", "txtEDate"}.Select(Function(n) Find(Of TextBox)(form, n).Text))
            PickRow(grid, 1)
            ' Service 12 has no end, so the end date box shows the mm/dd/yyyy placeholder and the
            ' end time shows " 00:00", with its leading space.
            Assert.Equal({"23:30", " 00:00", "3/6/2014", "mm/dd/yyyy"}, {"txtBtime", "txtETime", "txtBDate", "txtEDate"}.Select(Function(n) Find(Of TextBox)(form, n).Text))
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheTimesAndOnlyTheStartWithoutAnEndDate()
        Prepare()
        ' The text the save shows on success.
        Dim saved = "New Updated Data has been added to Application" & vbCrLf & "Please Re-Select Employee from list again to Edit TimeSheet"
        Using form = Start()
            Dim grid = PickDana(form)
            PickRow(grid, 1)
            Find(Of TextBox)(form, "txtBtime").Text = "22:15"
            Assert.Equal({saved}, ClickAnswering(form, "btnSaveEmpTime", "OK"))
            Dim service = Table("select StartTime, EndTime, Complete, Assigned from EmployeeService where ServiceID = @p0", 12).Rows(0)
            ' Without an end date only the start is written: 22:15 on 3/6/2014, with EndTime still
            ' null, Complete 0 and Assigned 1.
            Assert.Equal({#3/6/2014 10:15:00 PM#, DBNull.Value, 0, 1}, service.ItemArray)
            ' The save reloads the employee list, so Dana must be picked again before the next
            ' edit.
            Assert.Equal({"Abe", "Dana"}, Find(Of ListBox)(form, "lstEmp").Items.Cast(Of String))

            Find(Of ListBox)(form, "lstEmp").SelectedIndex = 1
            PickRow(grid, 0)
            Find(Of TextBox)(form, "txtBtime").Text = "09:15"
            Find(Of TextBox)(form, "txtETime").Text = "17:45"
            Find(Of TextBox)(form, "txtEDate").Text = "3/6/2014"
            Assert.Equal({saved}, ClickAnswering(form, "btnSaveEmpTime", "OK"))
            service = Table("select StartTime, EndTime, Complete, Assigned from EmployeeService where ServiceID = @p0", 11).Rows(0)
            ' With an end date both moments are written, 9:15 AM on 3/5 and 5:45 PM on 3/6, and
            ' the service becomes complete and unassigned.
            Assert.Equal({#3/5/2014 9:15:00 AM#, #3/6/2014 5:45:00 PM#, 1, 0}, service.ItemArray)
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesNothingWithoutARowAStartOrTheDatabase()
        Prepare()
        Using form = Start()
            Dim grid = PickDana(form)
            ' With no row picked, saving opens no dialog, which Click asserts.
            Click(form, "btnSaveEmpTime")
            PickRow(grid, 0)
            Find(Of TextBox)(form, "txtBDate").Text = "mm/dd/yyyy"
            ' The placeholder in the start date box is not a date, so the save stops with the
            ' format message.
            Assert.Equal({"Please Check Date and Time Format"}, ClickAnswering(form, "btnSaveEmpTime", "OK"))
            Find(Of TextBox)(form, "txtBDate").Text = "3/5/2014"
            Find(Of TextBox)(form, "txtBtime").Text = "09:15"
            ' With no server behind the connection string, the save shows a single message that is
            ' not the success one.
            Using New Unreachable()
                Assert.DoesNotContain("New Updated Data", Assert.Single(ClickAnswering(form, "btnSaveEmpTime", "OK")))
            End Using
            Assert.Equal("09:15", Find(Of TextBox)(form, "txtBtime").Text)
            ' The failed save keeps the typed time in its box and leaves the stored start at 8:00.
            Assert.Equal(#3/5/2014 8:00:00 AM#, Value("select StartTime from EmployeeService where ServiceID = @p0", 11))
        End Using
    End Sub

    <Fact>
    Public Sub LeavingABadlyFormedTimeOrDateBoxSaysSo()
        ' OnLeave is protected, so reflection calls it to raise Leave on a box directly.
        Dim leave = GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Using form = Start()
            SelectTab(form, 2)
            ' Each case gives the box, the text typed, the one message expected and the text left
            ' afterwards: the start boxes keep the bad input, while the end boxes are reset to
            ' their placeholders.
            For Each check In {("txtBtime", "25:99", "Please Check Time Format (00:00)", "25:99"),
                               ("txtBDate", "13/45/2014", "Please Check Date  Format (mm/dd/yyyy/)", "13/45/2014"),
                               ("txtEDate", "3/45/2014", "Please Check Date and Time Format", "mm/dd/yyyy"),
                               ("txtETime", "7 pm x", "Please Check Date and Time Format", "00:00")}
                ' Under Mono a message box takes the focus, which leaves the box that holds it.
                Find(Of Button)(form, "btnGetEmpData").Focus()
                Dim box = Find(Of TextBox)(form, check.Item1)
                box.Text = check.Item2
                Using answers As New Dialogs("OK")
                    leave.Invoke(box, {EventArgs.Empty})
                    Assert.Equal({check.Item3}, answers.Messages)
                End Using
                Assert.Equal(check.Item4, box.Text)
                box.Text = "3/5/2014"
            Next
        End Using
    End Sub

End Class
