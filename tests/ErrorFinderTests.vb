Imports Syncfusion.Windows.Forms.Tools

Public Class ErrorFinderTests

    ''' <summary>
    ''' Label texts, in the order the names are given.
    ''' </summary>
    Private Shared Function Text(ByVal form As Form, ParamArray names As String()) As IEnumerable(Of String)
        Return names.Select(Function(n) Find(Of Label)(form, n).Text)
    End Function

    ''' <summary>Call sheets 1 and 4 have no ServiceType, 2 no Complaint and no CallerType; appointments have no errors.</summary>
    Private Shared Sub Prepare()
        Clear("CallSheet", "Appointment")
        ' Row 1 of AdminSet holds the defaults, caller type 7, service type 8 and complaint 9; the
        ' fix test checks that null service and caller types take 8 and 7.
        Exec("update AdminSet set AppCallerTypeID = @p0, AppServiceTypeID = @p1, AppComplaintID = @p2 where ID = @p3", 7, 8, 9, 1)
        ' A Nothing in a tuple is stored as null, which marks that value as missing.
        Dim runs As (Run As Integer, ServiceType As Integer?, Complaint As Integer?, CallerType As Integer?)() = {(1, Nothing, 3, 3), (2, 3, Nothing, Nothing), (3, 3, 3, 3), (4, Nothing, 3, 3)}
        For Each run In runs
            Exec("insert into CallSheet (Run, ServiceType, Complaint, CallerType) values (@p0, @p1, @p2, @p3)", run.Item1, run.Item2, run.Item3, run.Item4)
        Next
        Exec("insert into Appointment (AppointmentID, ServiceType, Complaint, CallerType) values (@p0, @p1, @p2, @p3)", 1, 3, 3, 3)
    End Sub

    <Fact>
    Public Sub LoadStartsEveryDatePickerTodayAndKeepsTheLabelColour()
        Using form = Start()
            For Each picker In {"dtBeginDate", "dtEndDate", "dtSDate", "dtEDate", "dtTimeBegin", "dtTimeEnd"}
                ' Only the date part is compared, so any time of day is ignored.
                Assert.Equal(Today, Find(Of DateTimePickerAdv)(form, picker).Value.Date)
            Next
            ' LabelColor must equal Label2's colour as loaded.
            Assert.Equal(Find(Of Label)(form, "Label2").ForeColor, Field(Of Color)(form, "LabelColor"))
        End Using
    End Sub

    <Fact>
    Public Sub GetErrorsCountsThePickedTablesMissingValues()
        Prepare()
        Using form = Start()
            Dim normal = Find(Of Label)(form, "Label1").ForeColor
            Click(form, "Button1")
            ' Runs 1 and 4 lack ServiceType and run 2 lacks both Complaint and CallerType, giving
            ' 2, 1 and 1.
            Assert.Equal({"ServiceType Errors: 2", "Complaint Errors: 1", "Caller Type Errors: 1"}, Text(form, "Label1", "Label2", "Label16"))
            ' A count above zero turns Label16 red; at zero it shows its loaded colour again.
            Assert.Equal(Color.Red, Find(Of Label)(form, "Label16").ForeColor)

            Find(Of RadioButton)(form, "rdoAppt").Checked = True
            Assert.Equal("Appointment", Find(Of GroupBox)(form, "grpCallSheet").Text)
            ' Switching the table retitles the group box and clears the counts from the labels
            ' until Get Errors runs again.
            Assert.Equal({"ServiceType Errors", "Complaint Errors", "Caller Type Errors"}, Text(form, "Label1", "Label2", "Label16"))
            Click(form, "Button1")
            Assert.Equal({"ServiceType Errors: 0", "Complaint Errors: 0", "Caller Type Errors: 0"}, Text(form, "Label1", "Label2", "Label16"))
            Assert.Equal(normal, Find(Of Label)(form, "Label16").ForeColor)

            Find(Of RadioButton)(form, "rdoEMP").Checked = True
            ' With neither table picked, Get Errors only asks for a choice.
            Assert.Equal({"Please pick CallSheet or Appointments"}, ClickAnswering(form, "Button1", "OK"))
        End Using
    End Sub

    <Fact>
    Public Sub ClickingAnErrorCountShowsTheKeysOfThoseRows()
        Prepare()
        ' Every call sheet now has a Complaint, so the complaint count will be zero.
        Exec("update CallSheet set Complaint = @p0", 3)
        Using form = Start()
            Dim labelClick = GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Using answers As New Dialogs("OK", "OK", "OK")
                labelClick.Invoke(Find(Of Label)(form, "Label1"), {EventArgs.Empty})
                Click(form, "Button1")
                labelClick.Invoke(Find(Of Label)(form, "Label1"), {EventArgs.Empty})
                labelClick.Invoke(Find(Of Label)(form, "Label2"), {EventArgs.Empty})
                ' Before Get Errors a label click only asks for it; afterwards Label1 lists the
                ' runs lacking ServiceType, and Label2 reports none.
                Assert.Equal({"Please click Get Errors first", "Run: 1, 4", "No Complaint Errors found"}, answers.Messages)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FixErrorsGivesTheCheckedKindsTheirDefaults()
        Prepare()
        Using form = Start()
            Assert.Equal({"Please click Get Errors first"}, ClickAnswering(form, "Button2", "OK"))
            ' The refused fix changed nothing: both null ServiceTypes remain.
            Assert.Equal(2L, Value("select count(*) from CallSheet where ServiceType is null"))
            Click(form, "Button1")
            Find(Of CheckBox)(form, "CheckBox1").Checked = True
            Find(Of CheckBox)(form, "CheckBox3").Checked = True
            Click(form, "Button2")
            ' CheckBox1 and CheckBox3 fix the ServiceType and CallerType kinds; Complaint, left
            ' unchecked, keeps its one error.
            Assert.Equal({"ServiceType Errors: 0", "Complaint Errors: 1", "Caller Type Errors: 0"}, Text(form, "Label1", "Label2", "Label16"))
        End Using
        ' Pairs per run in order are run 1 (8, 3), run 2 (3, 7), run 3 (3, 3) and run 4 (8, 3), so
        ' nulls took the AdminSet defaults and values already set stayed.
        Assert.Equal({8, 3, 3, 7, 3, 3, 8, 3}, Table("select ServiceType, CallerType from CallSheet order by Run").Rows.Cast(Of DataRow).SelectMany(Function(r) r.ItemArray))
        Assert.Equal(1L, Value("select count(*) from CallSheet where Complaint is null"))
    End Sub

End Class
