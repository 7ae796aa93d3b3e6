Imports Infragistics.Win.UltraWinGrid
Imports Syncfusion.Windows.Forms.Tools

Public Class DatabaseTests

    <Fact>
    Public Sub GetTimesListsTheRangesCompletedRunsFilteredByCancel()
        Clear("CallSheet")
        AddRun(12, #3/5/2014 2:07:00 PM#)
        AddRun(11, #3/6/2014 9:00:00 AM#)
        AddRun(13, #3/6/2014 10:00:00 AM#, cancel:=1)
        AddRun(14, #3/9/2014 10:00:00 AM#)
        Using form = Start()
            ' Tab 4 asks for the password, which SelectTab answers.
            SelectTab(form, 4)
            Find(Of DateTimePickerAdv)(form, "dtTimeBegin").Value = #3/5/2014#
            Find(Of DateTimePickerAdv)(form, "dtTimeEnd").Value = #3/8/2014#
            Click(form, "btnGetTimes")
            Dim grid = Find(Of UltraGrid)(form, "grdTimes")
            Assert.Equal({"11", "12"}, Column(grid, "Run"))
            Find(Of CheckBox)(form, "chkCancel").Checked = True
            Click(form, "btnGetTimes")
            Assert.Equal({"13"}, Column(grid, "Run"))
        End Using
    End Sub

    <Fact>
    Public Sub AStatementTheDatabaseRefusesShowsItsMessage()
        Clear("Patient")
        ' The one patient is index 0 once the list is fetched.
        AddPatient(1, "Ann", "Bell", "AB531980")
        Using form = Start()
            SelectTab(form, 1)
            Click(form, "btnGetPatient")
            Find(Of ListBox)(form, "lstPatient1").SelectedIndex = 0
            ' Sixty characters exceed the 50-character column, so the database refuses the update,
            ' its own message is shown, and the stored code stays AB531980.
            Find(Of TextBox)(form, "txtPatientID1").Text = New String("X"c, 60)
            Dim messages = ClickAnswering(form, "btnFix1", "OK")
            Assert.StartsWith("value too long for type character varying(50)", Assert.Single(messages))
            Assert.Equal("AB531980", Value("select SSN from Patient where PatientID = @p0", 1))
        End Using
    End Sub

End Class
