''' <summary>
''' Exercises the Patient tab of the program's form: listing active patients, picking one into the
''' edit boxes, counting their call sheets, updating or deactivating a patient, the code rebuilding
''' of Button3 and the duplicate removal of Button5. Each test empties Patient, and CallSheet where
''' needed, writes rows through AddPatient and AddCall, then opens the form and reaches tab 1, which
''' needs no password. Dialogs are answered in order by ClickAnswering, whose returned texts are
''' checked, and results are read back from both the controls and the tables.
''' </summary>
Public Class PatientTests

    Private Shared Function Names(ByVal form As Form) As IEnumerable(Of String)
        Return Find(Of ListBox)(form, "lstPatient1").Items.Cast(Of String)
    End Function

    ''' <summary>Opens the Patient tab and gets the list.</summary>
    Private Shared Function GetList(ByVal form As Form) As ListBox
        SelectTab(form, 1)
        Click(form, "btnGetPatient")
        Return Find(Of ListBox)(form, "lstPatient1")
    End Function

    ''' <summary>
    ''' PID holds the patient's numeric id and PatientID their code, the two links a call sheet has
    ''' to a patient.
    ''' </summary>
    Private Shared Sub AddCall(ByVal run As Integer, ByVal pid As Integer, ByVal code As String)
        Exec("insert into CallSheet (Run, PID, PatientID) values (@p0, @p1, @p2)", run, pid, code)
    End Sub

    <Fact>
    Public Sub GetPatientListListsTheActivePatientsByLastAndFirstName()
        Clear("Patient")
        AddPatient(1, "Ann", "Bell", "C1")
        AddPatient(2, "Zoe", "Adams", "C2")
        AddPatient(3, "Bob", "Adams", "C3", active:=0)
        AddPatient(4, "Amy", "Adams", "C4")
        Using form = Start()
            GetList(form)
            ' Inactive Bob Adams is left out, the rest sort by last then first name, and the
            ' DataSet rows follow the same order, so list index and row index match.
            Assert.Equal({"Adams, Amy", "Adams, Zoe", "Bell, Ann"}, Names(form))
            Assert.Equal({"C4", "C2", "C1"}, Field(Of DataSet)(form, "dsPatient").Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("SSN")))
        End Using
    End Sub

    <Fact>
    Public Sub PickingAPatientFillsTheBoxesAndHistoryCountsTheirCallSheets()
        Clear("Patient", "CallSheet")
        AddPatient(1, "Ann", "Bell", "C1", "Home", "Clinic")
        AddPatient(2, "Bo", "Cole", "C2", "Work", "Hospital")
        AddCall(1, 2, "C2")
        AddCall(2, 2, "C2")
        AddCall(3, 1, "C1")
        Using form = Start()
            Dim list = GetList(form)
            Click(form, "btnPatientInfo1")
            ' History with no patient picked leaves the count empty and opens no dialog.
            Assert.Equal("", Find(Of Label)(form, "lblCount1").Text)
            ' Index 1 is "Cole, Bo", since Bell sorts first.
            list.SelectedIndex = 1
            Assert.Equal({"C2", "Bo", "Cole", "Work", "1 Main St", "Hospital", "9 Oak Ave"},
                         {"txtPatientID1", "txtFirstName1", "txtLastName1", "txtP", "txtPu", "txtd", "txtdest"}.Select(Function(n) Find(Of TextBox)(form, n).Text))
            Click(form, "btnPatientInfo1")
            ' Runs 1 and 2 belong to Bo, so the count is 2; run 3 is Ann's.
            Assert.Equal("2", Find(Of Label)(form, "lblCount1").Text)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateWritesThePickedPatientAndTheirCallSheetsOnly()
        Clear("Patient", "CallSheet")
        AddPatient(1, "Ann", "Bell", "C1")
        AddPatient(2, "Bo", "Cole", "C2")
        AddCall(1, 2, "C2")
        AddCall(2, 1, "C1")
        Using form = Start()
            Dim list = GetList(form)
            Click(form, "btnFix1")
            Assert.Equal({"C1", "C2"}, Table("select SSN from Patient order by PatientID").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
            list.SelectedIndex = 1
            Find(Of TextBox)(form, "txtPatientID1").Text = "BC111990"
            Find(Of TextBox)(form, "txtFirstName1").Text = "Bob"
            Find(Of TextBox)(form, "txtLastName1").Text = "Coles"
            Click(form, "btnFix1")
            Assert.Equal({"BC111990", "Bob", "Coles"}, Table("select SSN, FirstName, LastName from Patient where PatientID = @p0", 2).Rows(0).ItemArray)
            ' Read by run descending: Ann's run 2 keeps C1 and Bo's run 1 takes his new code.
            Assert.Equal({"C1", "BC111990"}, Table("select PatientID from CallSheet order by Run desc").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
            Assert.Equal({"Bell, Ann", "Coles, Bob"}, Names(form))
        End Using
    End Sub

    <Fact>
    Public Sub RemoveFromListSetsThePickedPatientInactiveAndKeepsListAndDataInStep()
        Clear("Patient")
        AddPatient(1, "Ann", "Bell", "C1")
        AddPatient(2, "Bo", "Cole", "C2")
        AddPatient(3, "Cy", "Dunn", "C3")
        Using form = Start()
            Dim list = GetList(form)
            Click(form, "Button4")
            Assert.Equal(3L, Value("select count(*) from Patient where Active = @p0", 1))
            list.SelectedIndex = 1
            Click(form, "Button4")
            Assert.Equal({1, 0, 1}, Table("select Active from Patient order by PatientID").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
            Assert.Equal({"Bell, Ann", "Dunn, Cy"}, Names(form))
            list.SelectedIndex = 1
            ' After Bo is set inactive, index 1 is Cy Dunn, whose code C3 fills the box, so the
            ' list and the data behind it still line up.
            Assert.Equal("C3", Find(Of TextBox)(form, "txtPatientID1").Text)
        End Using
    End Sub

    <Fact>
    Public Sub CleanGivesCodesFromInitialsAndBirthToPatientsAndCallSheets()
        Clear("Patient", "CallSheet")
        ' Defaults for patients with no caller or service type: caller 7, service 8.
        Exec("update AdminSet set AppCallerTypeID = @p0, AppServiceTypeID = @p1 where ID = @p2", 7, 8, 1)
        AddPatient(10, "Ann", "Bell", "X1")
        AddPatient(11, "Al", "Brown", "X2")
        AddPatient(12, "", "Nameless", "X3")
        ' A code is the initials of each last-name word, then the first initial, then day, month
        ' and year of birth: Cy "Dunn Lee" born 11/1/1975 gives DLC1111975, and Ann Bell born
        ' 3/5/1980 gives BA531980.
        AddPatient(13, "Cy", "Dunn Lee", "X4", born:=#11/1/1975#)
        AddPatient(14, "Abe", "Burns", "X5")
        AddPatient(15, "Eve", "Fox", "X6")
        Exec("update Patient set CallerType = null, LastServiceType = null where PatientID = @p0", 13)
        Exec("update Patient set DoB = null where PatientID = @p0", 15)
        AddCall(1, 10, "X1")
        AddCall(2, 11, "X2")
        Using form = Start()
            SelectTab(form, 1)
            ' A second run keeps the codes of the first.
            For Each pass In {1, 2}
                Assert.Equal({"Are you sure?", "Completed"}, ClickAnswering(form, "Button3", "Yes", "OK"))
            Next
            Assert.True(Find(Of Button)(form, "Button5").Visible)
        End Using
        ' Bell, Brown and Burns share initials and birth date, so one keeps BA531980 and the
        ' others get AA1 and AA2; the nameless patient and the one without a birth date keep their
        ' old codes.
        Assert.Equal({"BA531980AA2", "BA531980AA1", "X3", "DLC1111975", "BA531980", "X6"}, Table("select SSN from Patient order by PatientID").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
        Assert.Equal({"BA531980AA2", "BA531980AA1"}, Table("select PatientID from CallSheet order by Run").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
        ' The patient with no first name is set inactive.
        Assert.Equal({1, 1, 0, 1, 1, 1}, Table("select Active from Patient order by PatientID").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
        ' Patient 13's null types take the defaults, while patient 10 keeps its 2 and 2.
        Assert.Equal({7, 8}, Table("select CallerType, LastServiceType from Patient where PatientID = @p0", 13).Rows(0).ItemArray)
        Assert.Equal({2, 2}, Table("select CallerType, LastServiceType from Patient where PatientID = @p0", 10).Rows(0).ItemArray)
    End Sub

    <Fact>
    Public Sub CleanLeavesTheCallSheetsOfAPatientWhoseNewCodeIsRefused()
        Clear("Patient", "CallSheet")
        AddPatient(1, "Ann", "Bell", "BA531980", active:=0)
        AddPatient(2, "Ann", "Bell", "X2", pickup:="Work")
        AddCall(1, 2, "X2")
        ' The unique constraint makes the database refuse a second BA531980, which the inactive
        ' first Ann Bell already holds.
        Exec("alter table Patient add constraint OneCodeEach unique (SSN)")
        Try
            Using form = Start()
                SelectTab(form, 1)
                Dim messages = ClickAnswering(form, "Button3", "Yes", "OK", "OK")
                ' The second message is the database's refusal, between the confirmation and one
                ' more message.
                Assert.StartsWith("duplicate key value violates unique constraint", messages(1))
            End Using
        Finally
            ' Dropped in Finally so later tests that write shared codes are not refused.
            Exec("alter table Patient drop constraint OneCodeEach")
        End Try
        ' The refused patient's call sheet keeps the old code.
        Assert.Equal("X2", Value("select PatientID from CallSheet where Run = @p0", 1))
    End Sub

    <Fact>
    Public Sub RemoveDuplicatePatientKeepsOneActiveCopy()
        Clear("Patient", "CallSheet")
        AddPatient(20, "Cy", "Dunn", "X1")
        AddPatient(21, "Cy", "Dunn", "X2")
        AddPatient(22, "Cy", "Dunn", "X3")
        AddPatient(23, "Cy", "Dunn", "X4", destination:="Hospital")
        Using form = Start()
            SelectTab(form, 1)
            ClickAnswering(form, "Button3", "Yes", "OK")
            Assert.Equal({"Are you sure?", "Done"}, ClickAnswering(form, "Button5", "Yes", "OK"))
        End Using
        ' Copies 20 and 21 become inactive; 22 stays active along with 23, whose destination
        ' differs.
        Assert.Equal({0, 0, 1, 1}, Table("select Active from Patient order by PatientID").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
    End Sub

End Class
