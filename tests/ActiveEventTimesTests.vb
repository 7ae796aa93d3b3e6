Imports Infragistics.Win.UltraWinGrid
Imports Syncfusion.Windows.Forms.Tools

Public Class ActiveEventTimesTests

    ''' <summary>
    ''' Stands for a stage with no recorded time: run 33's Blank contact is skipped by the
    ''' out-of-order check, and FillTime fills Blank stages just as it fills the database null given
    ''' to run 64.
    ''' </summary>
    Private Shared ReadOnly Blank As Date = #1/1/1900#

    ''' <summary>Opens Active Event Times on 3/5/2014 and gets that day's runs.</summary>
    Private Shared Function GetTimes(ByVal form As Form) As UltraGrid
        ' Begin and end are the same day at midnight, so the search has to take in the whole of
        ' that day for runs at 8:00 AM or 2:07 PM to show up.
        SelectTab(form, 4)
        Find(Of DateTimePickerAdv)(form, "dtTimeBegin").Value = #3/5/2014#
        Find(Of DateTimePickerAdv)(form, "dtTimeEnd").Value = #3/5/2014#
        Click(form, "btnGetTimes")
        Return Find(Of UltraGrid)(form, "grdTimes")
    End Function

    <Fact>
    Public Sub ThePasswordKeepsTheTabAndAnythingElseGoesBackToTheFirst()
        Using form = Start()
            Dim tabs = Find(Of TabControl)(form, "TabControlExt1")
            SelectTab(form, 3)
            Assert.Equal(3, tabs.SelectedIndex)
            For Each wrong As String In {"mrescad", ""}
                Using answers As New Dialogs(wrong, "OK")
                    tabs.SelectedIndex = 4
                    ' DoEvents lets the tab change and its dialogs run while the Dialogs answers
                    ' are still in force.
                    Application.DoEvents()
                    Assert.Equal({"Please call RENVOBEX Support 1.555.010.0199"}, answers.Messages)
                End Using
                Assert.Equal(0, tabs.SelectedIndex)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub RunsWithTimesOutOfOrderShowRedButABlankContactIsLeftOut()
        Clear("CallSheet")
        AddRun(31, #3/5/2014 8:00:00 AM#)
        AddRun(32, #3/5/2014 9:00:00 AM#)
        SetStage(32, "Dispatched", #3/5/2014 8:59:00 AM#)
        AddRun(33, #3/5/2014 10:00:00 AM#)
        SetStage(33, "Contact", Blank)
        Using form = Start()
            Dim grid = GetTimes(form)
            Assert.Equal({"31", "32", "33"}, Column(grid, "Run"))
            Assert.Equal({Color.Empty, Color.Red, Color.Empty}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.DefaultCellStyle.BackColor))
        End Using
    End Sub

    <Fact>
    Public Sub PickingARunFillsItsTimeAndDateBoxes()
        Clear("CallSheet")
        AddRun(41, #3/5/2014 1:00:00 PM#)
        AddRun(42, #3/5/2014 2:07:00 PM#)
        Using form = Start()
            PickRow(GetTimes(form), 1)
            ' Box i holds stage i, and AddRun puts stage i at i minutes after the call, so run 42
            ' at 2:07 PM gives 14:07:00 in txtCallTime up to 14:14:00 in txtCLTime, all dated
            ' 3/5/2014; row 1 holding run 42 shows the grid lists runs in run order.
            Dim boxes = {"Call", "DP", "ER", "OS", "CT", "TR", "AR", "CL"}
            For i As Integer = 0 To boxes.Length - 1
                Assert.Equal("3/5/2014", Find(Of TextBox)(form, "txt" & boxes(i) & "Date").Text)
                Assert.Equal(#2:07:00 PM#.AddMinutes(i).ToString("HH:mm:ss"), Find(Of TextBox)(form, "txt" & boxes(i) & "Time").Text)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' nextDay is written in each culture's short date form, so the date boxes must be read with
    ''' the current culture: 3/6/2014 and 06/03/2014 both mean 6 March.
    ''' </summary>
    <Theory>
    <InlineData("en-US", "3/6/2014")>
    <InlineData("en-GB", "06/03/2014")>
    Public Sub SaveWritesTheBoxesToTheRunAndReloads(ByVal culture As String, ByVal nextDay As String)
        Clear("CallSheet")
        AddRun(51, #3/5/2014 2:07:00 PM#)
        SetStage(51, "Contact", Blank)
        InCulture(culture, Sub()
                               Using form = Start()
                                   Dim grid = GetTimes(form)
                                   PickRow(grid, 0)
                                   Find(Of TextBox)(form, "txtDPTime").Text = "14:30:00"
                                   Find(Of TextBox)(form, "txtCLDate").Text = nextDay
                                   Click(form, "btnAETime")
                                   Dim run = Table("select Dispatched, Contact, Clear, CallReceived from CallSheet where Run = @p0", 51).Rows(0)
                                   ' 14:30:00 in the DP box gives Dispatched 2:30 PM on the run's
                                   ' date; the CL box keeps its time, 2:14 PM (seven minutes after
                                   ' the 2:07 call), but takes the new day, while the Blank
                                   ' contact and the call time stay as they were.
                                   Assert.Equal(#3/5/2014 2:30:00 PM#, run("Dispatched"))
                                   Assert.Equal(Blank, run("Contact"))
                                   Assert.Equal(#3/6/2014 2:14:00 PM#, run("Clear"))
                                   Assert.Equal(#3/5/2014 2:07:00 PM#, run("CallReceived"))
                                   ' The grid row shows the new time, so after saving the grid
                                   ' holds what was written.
                                   Assert.Equal(#3/5/2014 2:30:00 PM#, grid.Rows(0).Cells("Dispatched").Value)
                               End Using
                           End Sub)
    End Sub

    ''' <summary>
    ''' Three saves fail in turn: one before any row is picked, one whose TR date box still holds
    ''' the mm/dd/yyyy shown for run 52's null Transport, and one with the database unreachable;
    ''' Dispatched staying at 2:08 PM (call plus one minute) shows none of them wrote the 14:30
    ''' typed in.
    ''' </summary>
    <Fact>
    Public Sub SaveWritesNothingWithoutARunAFullSetOfBoxesOrTheDatabase()
        Clear("CallSheet")
        AddRun(52, #3/5/2014 2:07:00 PM#)
        Exec("update CallSheet set Transport = null where Run = @p0", 52)
        Using form = Start()
            Dim grid = GetTimes(form)
            Click(form, "btnAETime")
            PickRow(grid, 0)
            Find(Of TextBox)(form, "txtDPTime").Text = "14:30:00"
            Assert.Equal("mm/dd/yyyy", Find(Of TextBox)(form, "txtTRDate").Text)
            Assert.Equal({"Please Check Date and Time Format"}, ClickAnswering(form, "btnAETime", "OK"))
            Find(Of TextBox)(form, "txtTRDate").Text = "3/5/2014"
            ' With the database unreachable, save shows exactly one message and, as the next
            ' assert checks, puts the cursor back to Default.
            Using New Unreachable()
                Assert.Single(ClickAnswering(form, "btnAETime", "OK"))
            End Using
            Assert.Equal(Cursors.Default, form.Cursor)
            Assert.Equal(#3/5/2014 2:08:00 PM#, Value("select Dispatched from CallSheet where Run = @p0", 52))
        End Using
    End Sub

    ''' <summary>
    ''' A blank stage gets the time of the nearest earlier stage that has one, plus one second: run
    ''' 61's blank Dispatched and EnRoute both get 10:00:01 from the 10:00 call, not chained; run
    ''' 62's Clear gets 11:06:01 from Arrived at 11:06; run 64's null Arrived gets 12:05:01 from the
    ''' stage at 12:05. Stages with a time, such as OnScene, keep it.
    ''' </summary>
    <Fact>
    Public Sub FillTimeFillsBlankStagesOnYesAndNothingOnNo()
        Clear("CallSheet")
        AddRun(61, #3/5/2014 10:00:00 AM#)
        SetStage(61, "Dispatched", Blank)
        SetStage(61, "EnRoute", Blank)
        AddRun(62, #3/5/2014 11:00:00 AM#)
        SetStage(62, "Clear", Blank)
        AddRun(64, #3/5/2014 12:00:00 PM#)
        Exec("update CallSheet set Arrived = null where Run = @p0", 64)
        Using form = Start()
            GetTimes(form)
            ClickAnswering(form, "btnFillTime", "No")
            Assert.Equal(Blank, Value("select Dispatched from CallSheet where Run = @p0", 61))
            ClickAnswering(form, "btnFillTime", "Yes")
            Dim run = Table("select Dispatched, EnRoute, OnScene from CallSheet where Run = @p0", 61).Rows(0)
            Assert.Equal(#3/5/2014 10:00:01 AM#, run("Dispatched"))
            Assert.Equal(#3/5/2014 10:00:01 AM#, run("EnRoute"))
            Assert.Equal(#3/5/2014 10:03:00 AM#, run("OnScene"))
            Assert.Equal(#3/5/2014 11:06:01 AM#, Value("select Clear from CallSheet where Run = @p0", 62))
            Assert.Equal(#3/5/2014 12:05:01 PM#, Value("select Arrived from CallSheet where Run = @p0", 64))
        End Using
    End Sub

    ''' <summary>
    ''' FillTime is clicked before GetTimes with no answers given; afterwards, with the database
    ''' unreachable, exactly two dialogs come up, the Yes confirmation and one OK message, and run
    ''' 63's Dispatched stays Blank throughout.
    ''' </summary>
    <Fact>
    Public Sub FillTimeDoesNothingBeforeGetTimesOrWithoutTheDatabase()
        Clear("CallSheet")
        AddRun(63, #3/5/2014 10:00:00 AM#)
        SetStage(63, "Dispatched", Blank)
        Using form = Start()
            SelectTab(form, 4)
            Click(form, "btnFillTime")
            GetTimes(form)
            Using New Unreachable()
                Assert.Equal(2, ClickAnswering(form, "btnFillTime", "Yes", "OK").Count)
            End Using
            Assert.Equal(Cursors.Default, form.Cursor)
            Assert.Equal(Blank, Value("select Dispatched from CallSheet where Run = @p0", 63))
        End Using
    End Sub

End Class
