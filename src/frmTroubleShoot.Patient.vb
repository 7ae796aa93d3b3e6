' Troubleshoots patient records. One handler loads the active patients into lstPatient1 and
' dsPatient. The selection, fix, deactivate and call-count handlers then work on the dsPatient row
' at the list's selected index, so the list items and the rows must stay in the same order and
' number. Handlers that rebuild or shrink the list detach SelectedIndexChanged while they do it.
' The confirmed batch run sets nameless active patients inactive and gives each one with both
' names and a birth date a code built from name initials and that date, adding a suffix to codes
' that repeat. It writes that code to Patient and to the patient's call sheets, then fills null
' caller and service types from AdminSet.
#Region "Imports"

Imports System.Data.SqlClient
Imports RENVOBEX.DAC
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports RENVOBEX.Screen
#End Region

Partial Public Class frmTroubleShoot
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists the active patients by last and first name. The list and dsPatient hold them in the
    ''' same order, which the selection handler relies on.
    ''' </summary>
    Private Sub btnGetPatient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetPatient.Click
        ' The connection is never opened here: Fill opens a closed connection itself and closes it
        ' again when done.
        Dim daPatient As New SqlDataAdapter
        daPatient.SelectCommand = New SqlCommand
        With daPatient.SelectCommand
            .Connection = New SqlConnection(New RENVOBEX.DAC.Connection().Value)
            .CommandText = "Select PatientID,SSN,FirstName,LastName,LastPickupLocation,LastPUAddress,LastDestination,LastDestAddress from Patient Where Active = @Active Order by LastName, FirstName"
            .Parameters.AddWithValue("@Active", 1)
            .CommandType = CommandType.Text
        End With
        ' A new DataSet replaces the old one, and the list is cleared below, so a reload never
        ' leaves stale rows beside new ones.
        dsPatient = New DataSet
        daPatient.Fill(dsPatient, "Patient")

        ' The selection handler cannot read a row while the list has none selected.
        RemoveHandler lstPatient1.SelectedIndexChanged, AddressOf lstPatient1_SelectedIndexChanged
        lstPatient1.Items.Clear()
        For Each row As DataRow In dsPatient.Tables(0).Rows
            lstPatient1.Items.Add(PatientName(row))
        Next
        AddHandler lstPatient1.SelectedIndexChanged, AddressOf lstPatient1_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Builds the list text as last name, comma, first name, so LastName "Ab" and FirstName "Cd"
    ''' show as "Ab, Cd". The load and fix handlers both use it, so an edited entry reads like a
    ''' freshly loaded one.
    ''' </summary>
    Private Function PatientName(ByVal row As DataRow) As String
        Return row("LastName").ToString & ", " & row("FirstName").ToString
    End Function

    ''' <summary>
    ''' Writes the edited Patient ID, first and last name to the picked patient, and the new ID to
    ''' that patient's call sheets, as Clean - Update Patient Database writes them.
    ''' </summary>
    Private Sub btnFix1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFix1.Click
        If lstPatient1.SelectedIndex = -1 Then
            Exit Sub
        End If
        ' The row is found by list position alone, which works only while the list and dsPatient
        ' keep the same order.
        Dim row As DataRow = dsPatient.Tables(0).Rows(lstPatient1.SelectedIndex)
        Dim cn As New SqlConnection(New RENVOBEX.DAC.Connection().Value)
        ' The Patient ID text box is written to the SSN column, while PatientID stays the key that
        ' finds the row.
        Dim cmPatient As New SqlCommand("Update Patient Set SSN=@SSN, FirstName=@FirstName, LastName=@LastName where PatientID=@PID", cn)
        cmPatient.Parameters.AddWithValue("@SSN", txtPatientID1.Text)
        cmPatient.Parameters.AddWithValue("@FirstName", txtFirstName1.Text)
        cmPatient.Parameters.AddWithValue("@LastName", txtLastName1.Text)
        cmPatient.Parameters.AddWithValue("@PID", row("PatientID"))
        ' Call sheets point to their patient through PID, the Patient key, and carry the patient
        ' code in their own PatientID column.
        Dim cmCallSheet As New SqlCommand("Update CallSheet Set PatientID=@SSN where PID=@PID", cn)
        cmCallSheet.Parameters.AddWithValue("@SSN", txtPatientID1.Text)
        cmCallSheet.Parameters.AddWithValue("@PID", row("PatientID"))
        Try
            cn.Open()
            cmPatient.ExecuteNonQuery()
            cmCallSheet.ExecuteNonQuery()
        Catch ex As SqlException
            MsgBox(ex.Message)
            ' Finally still closes the connection, and leaving here skips the local updates below,
            ' so the list and dsPatient keep the values they had.
            Exit Sub
        Finally
            cn.Close()
        End Try
        ' Updating the cached row lets a later selection show the new values without reloading
        ' from the database.
        row("SSN") = txtPatientID1.Text
        row("FirstName") = txtFirstName1.Text
        row("LastName") = txtLastName1.Text
        lstPatient1.Items(lstPatient1.SelectedIndex) = PatientName(row)
    End Sub

    ''' <summary>
    ''' Sets the picked patient inactive and takes them off the list and out of dsPatient.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' The index is kept before the database call because the list and the table are both
        ' trimmed at this same position afterwards.
        Dim index As Integer = lstPatient1.SelectedIndex
        If index = -1 Then
            Exit Sub
        End If
        Dim cn As New SqlConnection(New RENVOBEX.DAC.Connection().Value)
        Dim cmPatient As New SqlCommand("Update Patient set Active=@Active where PatientID=@PID", cn)
        cmPatient.Parameters.AddWithValue("@Active", 0)
        cmPatient.Parameters.AddWithValue("@PID", dsPatient.Tables(0).Rows(index)("PatientID"))
        Try
            cn.Open()
            cmPatient.ExecuteNonQuery()
        Catch ex As SqlException
            MsgBox(ex.Message)
            Exit Sub
        Finally
            cn.Close()
        End Try
        ' The item and the row are removed at the same index, so the order match between list and
        ' dsPatient still holds for every later row.
        RemoveHandler lstPatient1.SelectedIndexChanged, AddressOf lstPatient1_SelectedIndexChanged
        lstPatient1.Items.RemoveAt(index)
        dsPatient.Tables(0).Rows.RemoveAt(index)
        AddHandler lstPatient1.SelectedIndexChanged, AddressOf lstPatient1_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' After confirmation, rebuilds every active patient's code in one pass, shows progress in pBar
    ''' and Label10, and then fills default caller and service types.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If MsgBox("Are you sure?", MsgBoxStyle.YesNo, "MRESnet") = MsgBoxResult.Yes Then
            pBar.Visible = True
            Label4.Visible = True
            Dim dsPatientCount As New DataSet
            Dim daPatientCount As New SqlDataAdapter
            Dim cnPatientCount As New SqlConnection(New RENVOBEX.DAC.Connection().Value)
            daPatientCount.SelectCommand = New SqlCommand

            With daPatientCount.SelectCommand
                .Connection = cnPatientCount
                .CommandText = "Select * from vwDALRENOR" + " " + _
                "Where Active=" + "'" + CStr(1) + "'" + " " + _
                "Order by PatientID DESC "
                .CommandType = CommandType.Text
            End With

            daPatientCount.Fill(dsPatientCount, "Patient")
            ' This connection is reused by every later query and update in the run, and each use
            ' opens and closes it again.
            cnPatientCount.Close()

            pBar.Maximum = dsPatientCount.Tables(0).Rows.Count

            Dim i As Integer = 0
            Dim o As Integer
            With dsPatientCount
                For o = 0 To .Tables(0).Rows.Count - 1
                    Try
                        ' A nameless patient adds to i twice, here and at the loop's end, so i can
                        ' pass Maximum; the Catch then shows the bar at 0 instead of stopping the
                        ' run.
                        pBar.Value = i
                    Catch
                        pBar.Value = 0
                    End Try
                    pBar.Update()
                    pBar.Refresh()
                    ' DoEvents lets the form repaint the bar and labels during the long loop.
                    Application.DoEvents()

                    Dim strToken As String = ""
                    Dim iPID As Integer
                    iPID = .Tables(0).Rows(o)("PatientID")

                    ' A DBNull name also turns into "" through ToString, so a missing name counts
                    ' as empty, and such a patient is set inactive and gets no new code.
                    If .Tables(0).Rows(o)("LastName").ToString = "" Or .Tables(0).Rows(o)("FirstName").ToString = "" Then
                        Dim cmPatientInactive As New SqlCommand
                        Dim cnPatientInactive As New SqlConnection(New RENVOBEX.DAC.Connection().Value)
                        Dim sqlPatientInactive As String = "Update Patient set Active=" + "'" + CStr(0) + "'" + " " + _
                        "Where PatientID =" + "'" + CStr(iPID) + "'"

                        With cmPatientInactive
                            .Connection = cnPatientInactive
                            .CommandType = CommandType.Text
                            .CommandText = sqlPatientInactive
                        End With

                        ' A failure is shown, and the loop moves on to the next patient.
                        Try
                            cnPatientInactive.Open()
                            cmPatientInactive.ExecuteNonQuery()

                        Catch ex As Exception
                            MsgBox(ex.Message)
                        Finally
                            cmPatientInactive = Nothing
                            cnPatientInactive.Close()
                        End Try
                        i = i + 1
                    ElseIf IsDBNull(.Tables(0).Rows(o)("DoB")) Then
                        ' Without a birth date no code can be made, so the patient keeps theirs.
                    Else


                        ' Last name comes first, so its words give the first letters of the code,
                        ' followed by those of the first name.
                        Dim strPatientName As String = .Tables(0).Rows(o)("LastName").ToString + " " + .Tables(0).Rows(o)("FirstName").ToString

                        Dim PName As String
                        Dim arrName() As String = strPatientName.Split(New Char() {Chr(32)}, StringSplitOptions.RemoveEmptyEntries)

                        strToken = String.Empty

                        ' Each space-separated word gives its first letter, so LastName "Ab" and
                        ' FirstName "Cd Ef" give ACE. Doubled or trailing spaces are skipped, so no
                        ' piece is empty.
                        Try
                            For Each PName In arrName
                                strToken = strToken & PName.Chars(0)
                            Next
                        Catch
                            strToken = "RENVOBEX"
                        End Try

                        Dim pDoB As Date
                        ' DoB is set here: a patient without one was passed over above.
                        pDoB = .Tables(0).Rows(o)("DoB")

                        ' Day and month are added without zero padding, so 5 March 1980 adds 5, 3
                        ' and 1980. As a result, 11 January and 1 November both add 111 before the
                        ' year, and such patients differ only by the suffix added below.
                        strToken = strToken + pDoB.Day.ToString
                        strToken = strToken + pDoB.Month.ToString

                        strToken = strToken + pDoB.Year.ToString

                        Dim sPU As String = .Tables(0).Rows(o)("LastPickUpLocation").ToString

                        Dim sDestination As String = .Tables(0).Rows(o)("LastDestination").ToString

                        Dim dsPatientToken As New DataSet

                        ' A new command each time keeps the parameters of the previous patient's
                        ' query from piling up on the adapter's command.
                        daPatientCount.SelectCommand = New SqlCommand

                        With daPatientCount.SelectCommand
                            .Connection = cnPatientCount
                            .CommandText = "Select PatientID from Patient" + " " + _
                            "Where (SSN=@SSN or SSN like @Suffixed) and PatientID > @PatientID"
                            .Parameters.AddWithValue("@SSN", strToken)
                            ' The % wildcard matches any tail, so ACE531980AA1 and ACE531980AA2
                            ' are both counted along with a plain ACE531980.
                            .Parameters.AddWithValue("@Suffixed", strToken + "AA%")
                            .Parameters.AddWithValue("@PatientID", iPID)
                            .CommandType = CommandType.Text
                        End With

                        daPatientCount.Fill(dsPatientToken, "Patient")
                        cnPatientCount.Close()

                        Dim iCountDouble As Integer = dsPatientToken.Tables(0).Rows.Count
                        Dim sqlPatientUpdate As String
                        Dim cmPatientUpdate As New SqlCommand

                        ' The count takes the patients with a higher PatientID, who come earlier in
                        ' this run, that hold the token or a suffixed form of it; this patient's own
                        ' row is left out, so a second run gives the same codes. For example, two
                        ' matches turn ACE531980 into ACE531980AA2.
                        If iCountDouble <> 0 Then
                            strToken = strToken + "AA" + CType(iCountDouble, String)
                        End If

                        dsPatientToken = Nothing

                        sqlPatientUpdate = "Update Patient Set SSN=@SSN" + " where PatientID=" + "'" + CType(iPID, String) + "'"
                        Dim bResult As Boolean

                        With cmPatientUpdate
                            .Connection = cnPatientCount
                            .CommandType = CommandType.Text
                            .CommandText = sqlPatientUpdate
                            .Parameters.AddWithValue("@SSN", strToken)
                        End With

                        ' A failed update shows the error, and this patient's call sheets then keep
                        ' their code.
                        Try
                            ' Unlike Fill, ExecuteNonQuery needs an open connection, so it is
                            ' opened here and closed in Finally.
                            cnPatientCount.Open()
                            cmPatientUpdate.ExecuteNonQuery()
                            bResult = True
                        Catch ex As SqlException
                            MsgBox(ex.Message)
                            bResult = False
                        Finally
                            cmPatientUpdate = Nothing
                            cnPatientCount.Close()
                        End Try

                        Dim dsCall As New DataSet
                        daPatientCount.SelectCommand = New SqlCommand

                        With daPatientCount.SelectCommand
                            .Connection = cnPatientCount
                            ' Call sheets are found by PID, the Patient key, so this works
                            ' whatever code they held before.
                            .CommandText = "Select Run,PatientID from CallSheet" + " " + _
                            "Where PID=" + "'" + CType(iPID, String) + "'" + _
                             " Order by Run DESC "
                            .CommandType = CommandType.Text
                        End With

                        daPatientCount.Fill(dsCall, "CallSheet")
                        cnPatientCount.Close()

                        ' Label10 shows how many call sheets the current patient has while they
                        ' are rewritten.
                        Label10.Text = CType(dsCall.Tables(0).Rows.Count, String)
                        Label10.Update()
                        Label10.Refresh()
                        Application.DoEvents()

                        Dim iRun As Integer

                        ' Call sheets are rewritten only when the Patient update succeeded.
                        If bResult Then
                            For i2 As Integer = 0 To dsCall.Tables(0).Rows.Count - 1
                                iRun = 0

                                iRun = dsCall.Tables(0).Rows(i2)("Run")
                                'update Row

                                Dim sqlCallSheet As String
                                Dim cmCallSheet As New SqlCommand

                                ' Each call sheet is updated on its own through its Run value.
                                sqlCallSheet = "Update CallSheet Set PatientID=@PatientID" + " where Run=" + "'" + CType(iRun, String) + "'"

                                With cmCallSheet
                                    .Connection = cnPatientCount
                                    .CommandType = CommandType.Text
                                    .CommandText = sqlCallSheet
                                    ' This is the same token written to Patient, AA suffix included,
                                    ' so each call sheet carries its patient's code.
                                    .Parameters.AddWithValue("@PatientID", strToken)
                                End With

                                Try
                                    cnPatientCount.Open()
                                    cmCallSheet.ExecuteNonQuery()
                                    ' The For bounds were fixed when the loop began, so a failed
                                    ' sheet is reported and the remaining sheets are still
                                    ' written.
                                    bResult = True
                                Catch ex As SqlException
                                    MsgBox(ex.Message)
                                    bResult = False
                                Finally
                                    cmCallSheet = Nothing
                                    cnPatientCount.Close()
                                End Try


                            Next
                        End If
                    End If

                    i = i + 1
                Next

            End With
            ' The progress controls and Label10 are reset and hidden once every patient has been
            ' handled.
            pBar.Value = 0
            pBar.Update()
            pBar.Refresh()
            pBar.Visible = False
            Label4.Visible = False
            Label10.Text = ""

            Dim lCallerID As Integer
            Dim lServiceID As Integer

            Application.DoEvents()

            Dim dsAdminInfo As New DataSet

            daPatientCount.SelectCommand = New SqlCommand

            'Lets get the CallerID Type from admin set = 1
            With daPatientCount.SelectCommand
                .Connection = cnPatientCount
                ' The defaults come from the AdminSet row with ID 1. If no such row exists,
                ' Rows(0) below throws outside any Try, and the run stops before the defaults are
                ' written and before Completed is shown.
                .CommandText = "Select AppCallerTypeID,AppServiceTypeID from AdminSet" + " " + _
                "Where ID=" + "'" + CStr(1) + "'"

                .CommandType = CommandType.Text
            End With

            daPatientCount.Fill(dsAdminInfo, "AdminData")
            cnPatientCount.Close()
            lCallerID = dsAdminInfo.Tables(0).Rows(0)("AppCallerTypeID")
            lServiceID = dsAdminInfo.Tables(0).Rows(0)("AppServiceTypeID")

            Dim sqlPatientCallerInsert As String
            Dim cmPatientCallerInsert As New SqlCommand
            Dim cnPatientCallerInsert As New SqlConnection(New RENVOBEX.DAC.Connection().Value)

            ' This has no Active filter, so every patient with a null CallerType gets the default,
            ' inactive ones included.
            sqlPatientCallerInsert = "Update Patient set CallerType=" + "'" + CStr(lCallerID) + "'" + _
            " " + "Where CallErType is null"

            With cmPatientCallerInsert
                .Connection = cnPatientCallerInsert
                .CommandType = CommandType.Text
                .CommandText = sqlPatientCallerInsert
            End With

            ' An error from either default update is shown, and the run still ends.
            Try
                cnPatientCallerInsert.Open()
                cmPatientCallerInsert.ExecuteNonQuery()

            Catch ex As Exception
                MsgBox(ex.Message)

            Finally
                cmPatientCallerInsert = Nothing
                cnPatientCallerInsert.Close()
            End Try

            Dim sqlPatientServiceInsert As String
            Dim cmPatientServiceInsert As New SqlCommand
            Dim cnPatientServiceInsert As New SqlConnection(New RENVOBEX.DAC.Connection().Value)

            ' As with the caller type, only null values are filled, so service types already set
            ' are left as they are.
            sqlPatientServiceInsert = "Update Patient set LastServiceType=" + "'" + CStr(lServiceID) + "'" + _
            " " + "Where LastServiceType is null"

            With cmPatientServiceInsert
                .Connection = cnPatientServiceInsert
                .CommandType = CommandType.Text
                .CommandText = sqlPatientServiceInsert
            End With

            Try
                cnPatientServiceInsert.Open()
                cmPatientServiceInsert.ExecuteNonQuery()

            Catch ex As Exception
                MsgBox(ex.Message)

            Finally
                cmPatientServiceInsert = Nothing
                cnPatientServiceInsert.Close()
            End Try


            MsgBox("Completed")

            ' Button5 is shown only after a run that reached its end.
            Button5.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the edit and address boxes from the dsPatient row at the selected index. It clears
    ''' lblCount1 so a call count never appears beside a different patient.
    ''' </summary>
    Private Sub lstPatient1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPatient1.SelectedIndexChanged

        txtPatientID1.Text = dsPatient.Tables(0).Rows(lstPatient1.SelectedIndex)("SSN").ToString()
        txtLastName1.Text = dsPatient.Tables(0).Rows(lstPatient1.SelectedIndex)("LastName").ToString()
        txtFirstName1.Text = dsPatient.Tables(0).Rows(lstPatient1.SelectedIndex)("FirstName").ToString()
        txtP.Text = dsPatient.Tables(0).Rows(lstPatient1.SelectedIndex)("LastPickUpLocation").ToString
        txtPu.Text = dsPatient.Tables(0).Rows(lstPatient1.SelectedIndex)("LastPUAddress").ToString
        txtd.Text = dsPatient.Tables(0).Rows(lstPatient1.SelectedIndex)("LastDestination").ToString
        txtdest.Text = dsPatient.Tables(0).Rows(lstPatient1.SelectedIndex)("LastDestAddress").ToString

        lblCount1.Text = ""

    End Sub

    ''' <summary>
    ''' Counts the call sheets whose PID is the selected patient's key and shows that number in
    ''' lblCount1.
    ''' </summary>
    Private Sub btnPatientInfo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPatientInfo1.Click
        If lstPatient1.SelectedIndex = -1 Then
            Exit Sub
        End If

        Dim cn As SqlConnection
        Dim dsCount As New DataSet
        Dim daPatientCount As New SqlDataAdapter
        cn = New SqlConnection(New RENVOBEX.DAC.Connection().Value)
        daPatientCount.SelectCommand = New SqlCommand

        With daPatientCount.SelectCommand
            .Connection = cn
            ' This uses the same list-to-row mapping as the selection handler; with no patient
            ' selected, the handler has already ended above.
            .CommandText = "select * from CallSheet where PID = " & "'" & dsPatient.Tables(0).Rows(lstPatient1.SelectedIndex)("PatientID") & "'"
            .CommandType = CommandType.Text

        End With

        Try

            daPatientCount.Fill(dsCount, "CallCount")
            ' The integer count is converted to text when assigned to the label.
            lblCount1.Text = dsCount.Tables(0).Rows.Count
            dsCount = Nothing

        Catch

        End Try

        ' If the query fails, the empty Catch leaves lblCount1 as it was (cleared by the last
        ' selection), and the connection is still closed here.
        cn.Close()

    End Sub

End Class
