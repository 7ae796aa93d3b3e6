' Lets a user load call-sheet or app history into grdHistory by run ID range or date range, delete
' selected history rows with their matching detail rows, and mark duplicate active patients
' inactive. chkCallSheet and chkApp choose the view, and chkRunID and chkDate choose the filter.
' btnHistory_Click fills dsCallHistory and binds it to the grid, then grdHistory_InitializeLayout
' shows seven named columns and the delete checkbox appears. Confirming chkDelete reveals
' btnDelete, which deletes the selected rows and then reloads the grid with the same query.
' Button5_Click runs on its own against the Patient table.
Imports RENVOBEX

Partial Public Class frmTroubleShoot
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checking App clears Call Sheet, but unchecking App checks nothing, so both boxes can end up
    ''' clear; every query and delete branch treats that state as app history, because they only
    ''' test chkCallSheet.
    ''' </summary>
    Private Sub chkApp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkApp.CheckedChanged
        If chkApp.Checked = True Then
            chkCallSheet.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Mirror of chkApp_CheckedChanged: checking Call Sheet clears App, while unchecking leaves
    ''' both clear and the form falls back to app history.
    ''' </summary>
    Private Sub chkCallSheet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCallSheet.CheckedChanged
        If chkCallSheet.Checked = True Then
            chkApp.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' chkCallSheet picks the view (vwCallHistory when checked, vwAppHistory otherwise) and
    ''' chkRunID picks the filter, giving four query shapes. Each shape loads into a new DataSet
    ''' held in dsCallHistory and bound to grdHistory, and btnDelete_Click repeats the same four
    ''' shapes after deleting.
    ''' </summary>
    Private Sub btnHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHistory.Click

        ' The run range is checked only in run-ID mode: both boxes must hold numbers. Any other
        ' state falls through to the date range.
        If chkRunID.Checked = True Then
            ' IsNumeric fails on an empty box, so a blank range stops here. It passes text such as
            ' "12.7", which the Integer assignment below turns into 13.
            If Not IsNumeric(txtSRun.Text) Or Not IsNumeric(txtERun.Text) Then
                MsgBox("Missing Run ID numbers")
                Exit Sub
            End If
        End If

        Me.Cursor = Cursors.WaitCursor

        If chkCallSheet.Checked = True Then ' callsheet

            ' The adapter opens this closed connection itself for Fill and closes it again
            ' afterwards, so no explicit Open or Close is needed here.
            Dim conn As New SqlClient.SqlConnection(New DAC.Connection().Value)

            Dim da As SqlClient.SqlDataAdapter
            ' A fresh DataSet replaces the old one, so the grid shows only this query's rows and
            ' nothing from an earlier load.
            dsCallHistory = Nothing

            da = New SqlClient.SqlDataAdapter
            dsCallHistory = New DataSet
            da.SelectCommand = New SqlClient.SqlCommand
            With da.SelectCommand
                .Connection = conn
                If chkRunID.Checked = True Then

                    Dim STR As Integer
                    Dim ETR As Integer

                    ' The text was checked as numeric above, so the implicit String to Integer
                    ' conversion succeeds. Both ends are inclusive, so STR = 5 and ETR = 8 return
                    ' runs 5, 6, 7 and 8 in ascending order.
                    STR = txtSRun.Text
                    ETR = txtERun.Text

                    .CommandText = "select * from vwCallHistory where RunID > = '" & STR & "' and  RunID <= '" & ETR & "' order by RunID asc"
                Else
                    Dim TS As Date
                    Dim TE As Date

                    TS = dtSDate.Value.ToShortDateString
                    TE = dtEDate.Value.ToShortDateString

                    ' ToShortDateString drops the time, so TS and TE both fall at midnight.
                    ' AddDays(1) brings the whole end day in: a range ending on day D runs up to
                    ' midnight at the start of day D+1. BETWEEN includes both ends, so entries
                    ' stamped exactly at that midnight are returned too. Both bounds go to the
                    ' server as Date parameters, whatever the culture's date order.
                    .CommandText = "select * from vwCallHistory where Date between @TS and @TE order by RunID asc"
                    .Parameters.AddWithValue("@TS", TS)
                    .Parameters.AddWithValue("@TE", TE.AddDays(1))
                End If
                .CommandType = CommandType.Text
            End With

            ' The table is named "CallHistory" in both views, so the grid gets the same band 0
            ' whichever view was queried.
            da.Fill(dsCallHistory, "CallHistory")
            Me.grdHistory.DataSource = dsCallHistory

        Else 'apphistory
            ' Same steps as the call-sheet branch against vwAppHistory. This branch runs whenever
            ' chkCallSheet is clear, including when both view boxes are unchecked.
            Dim conn As New SqlClient.SqlConnection(New DAC.Connection().Value)

            Dim da As SqlClient.SqlDataAdapter
            dsCallHistory = Nothing

            da = New SqlClient.SqlDataAdapter
            dsCallHistory = New DataSet
            da.SelectCommand = New SqlClient.SqlCommand
            With da.SelectCommand
                .Connection = conn
                If chkRunID.Checked = True Then

                    Dim STR As Integer
                    Dim ETR As Integer

                    STR = txtSRun.Text
                    ETR = txtERun.Text

                    .CommandText = "select * from vwAppHistory where RunID > = '" & STR & "' and  RunID <= '" & ETR & "' order by RunID asc"
                Else
                    Dim TS As Date
                    Dim TE As Date

                    TS = dtSDate.Value.ToShortDateString
                    TE = dtEDate.Value.ToShortDateString

                    ' The bounds work as in the call-sheet branch: both dates are midnight values,
                    ' and the end is moved forward one day so the whole end day is included.
                    .CommandText = "select * from vwAppHistory where Date between @TS and @TE order by RunID asc"
                    .Parameters.AddWithValue("@TS", TS)
                    .Parameters.AddWithValue("@TE", TE.AddDays(1))
                End If
                .CommandType = CommandType.Text
            End With

            da.Fill(dsCallHistory, "CallHistory")
            Me.grdHistory.DataSource = dsCallHistory

        End If

        Me.Cursor = Cursors.Default
        ' The delete controls appear only after a load has filled the grid, so delete mode always
        ' acts on rows from a known query.
        chkDelete.Visible = True
        lbldelete.Visible = True
    End Sub

    ''' <summary>
    ''' Every column from select * is hidden first, then seven are shown by name in a fixed order.
    ''' Both history views must therefore return columns named RunID, Name, FieldName,
    ''' PreviousValue, NewValue, Date and HistoryID.
    ''' </summary>
    Private Sub grdHistory_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles grdHistory.InitializeLayout

        Dim ctr As Integer


        With e.Layout
            ' Hiding everything first means any extra columns the views return stay out of sight
            ' without being listed.
            For ctr = 0 To .Bands(0).Columns.Count - 1
                .Bands(0).Columns(ctr).Hidden = True

            Next

            .Appearance.BackColor = Color.Black
            .Appearance.BackColor2 = Color.DarkBlue
            .Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
            .CaptionAppearance.BackColor = Color.FromArgb(132, 152, 175)
            .CaptionAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            .CaptionAppearance.TextHAlign = Infragistics.Win.HAlign.Left


            ' VisiblePosition values 0 through 6 give the order left to right: Run ID, Dispatcher,
            ' Item, Was, Now, Date, HistoryID.
            .Bands(0).Columns.Item("RunID").Hidden = False
            .Bands(0).Columns.Item("RunID").Header.Caption = "Run ID"
            .Bands(0).Columns.Item("RunID").Width = 70
            .Bands(0).Columns.Item("RunID").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns.Item("RunID").Header.VisiblePosition = 0


            .Bands(0).Columns.Item("Name").Hidden = False
            .Bands(0).Columns.Item("Name").Header.Caption = "Dispatcher"
            .Bands(0).Columns.Item("Name").Width = 100
            .Bands(0).Columns.Item("Name").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns.Item("Name").Header.VisiblePosition = 1

            .Bands(0).Columns.Item("FieldName").Hidden = False
            .Bands(0).Columns.Item("FieldName").Header.Caption = "Item"
            .Bands(0).Columns.Item("FieldName").Width = 100
            .Bands(0).Columns.Item("FieldName").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns.Item("FieldName").Header.VisiblePosition = 2

            .Bands(0).Columns.Item("PreviousValue").Hidden = False
            .Bands(0).Columns.Item("PreviousValue").Header.Caption = "Was"
            .Bands(0).Columns.Item("PreviousValue").Width = 120
            .Bands(0).Columns.Item("PreviousValue").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns.Item("PreviousValue").Header.VisiblePosition = 3

            .Bands(0).Columns.Item("NewValue").Hidden = False
            .Bands(0).Columns.Item("NewValue").Header.Caption = "Now"
            .Bands(0).Columns.Item("NewValue").Width = 120
            .Bands(0).Columns.Item("NewValue").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns.Item("NewValue").Header.VisiblePosition = 4

            .Bands(0).Columns.Item("Date").Hidden = False
            .Bands(0).Columns.Item("Date").Header.Caption = "Date"
            .Bands(0).Columns.Item("Date").Width = 100
            .Bands(0).Columns.Item("Date").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns.Item("Date").Header.VisiblePosition = 5

            ' HistoryID stays visible, and btnDelete_Click reads it together with FieldName from
            ' each selected row to build its deletes.
            .Bands(0).Columns.Item("HistoryID").Hidden = False
            .Bands(0).Columns.Item("HistoryID").Header.Caption = "HistoryID"
            .Bands(0).Columns.Item("HistoryID").Width = 100
            .Bands(0).Columns.Item("HistoryID").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns.Item("HistoryID").Header.VisiblePosition = 6

        End With


    End Sub


    ''' <summary>
    ''' Focus goes back to the box whenever its text is not numeric, including when it is empty, so
    ''' the user cannot tab away from a bad start run.
    ''' </summary>
    Private Sub txtSRun_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSRun.Leave
        If Not IsNumeric(txtSRun.Text) Then
            MsgBox("Please Enter Correct Starting Run Number")
            txtSRun.Select()
        End If
    End Sub

    ''' <summary>
    ''' Same check as txtSRun_Leave, applied to the end run box.
    ''' </summary>
    Private Sub txtERun_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtERun.Leave
        If Not IsNumeric(txtERun.Text) Then
            MsgBox("Please Enter Correct Ending Run Number")
            txtERun.Select()
        End If
    End Sub

    ''' <summary>
    ''' Checking Date clears Run ID and swaps which inputs are visible. Unchecking it does neither,
    ''' and btnHistory_Click uses the date range whenever chkRunID is clear.
    ''' </summary>
    Private Sub chkDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDate.CheckedChanged
        If chkDate.Checked = True Then
            chkRunID.Checked = False
            Me.txtSRun.Visible = False
            Me.txtERun.Visible = False
            Me.dtSDate.Visible = True
            Me.dtEDate.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' Checking Run ID clears Date and shows the run boxes in place of the date pickers, which
    ''' makes btnHistory_Click filter by run range.
    ''' </summary>
    Private Sub chkRunID_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRunID.CheckedChanged
        If chkRunID.Checked = True Then
            chkDate.Checked = False
            Me.txtSRun.Visible = True
            Me.txtERun.Visible = True
            Me.dtSDate.Visible = False
            Me.dtEDate.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' btnDelete appears only after the user confirms delete mode. Answering No sets Checked back
    ''' to False, which raises this handler again, and the Else branch hides the button a second
    ''' time.
    ''' </summary>
    Private Sub chkDelete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDelete.CheckedChanged
        If chkDelete.Checked = True Then
            If MsgBox("DELETE MODE" + vbCrLf + "Are you sure?", MsgBoxStyle.YesNo, "RENVOBEX DataAccess") = MsgBoxResult.Yes Then
                btnDelete.Visible = True
                btnDelete.Enabled = True
            Else
                chkDelete.Checked = False
                btnDelete.Visible = False
                btnDelete.Enabled = False
            End If
        Else
            btnDelete.Visible = False
            btnDelete.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' For each selected grid row, deletes the history row by HistoryID and then the detail rows
    ''' matching both HistoryID and FieldName. Afterwards it leaves delete mode and reloads the grid
    ''' with the current view and filter.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' If no rows are selected the loop below does nothing, but the reset and reload after it
        ' still run.
        If MsgBox("DELETE " & Me.grdHistory.Selected.Rows.Count & " record(s)" + vbCrLf + "Are you sure?", MsgBoxStyle.YesNo, "RENVOBEX DataAccess") = MsgBoxResult.Yes Then
            Dim i As Integer

            Me.Cursor = Cursors.WaitCursor

            ' Each pass reads chkCallSheet to choose the table, so these boxes are locked until
            ' every selected row is processed.
            chkCallSheet.Enabled = False
            chkApp.Enabled = False
            chkRunID.Enabled = False
            chkDate.Enabled = False


            ' The grid is not rebound until after this loop, so indexing Selected.Rows stays
            ' stable for every pass.
            For i = 0 To Me.grdHistory.Selected.Rows.Count - 1


                Dim cmd As New SqlClient.SqlCommand
                Dim conn As New SqlClient.SqlConnection(New DAC.Connection().Value)
                Dim Str As String = ""
                Dim Str2 As String = ""
                Dim HistoryID As Integer
                Dim FieldName As String

                ' Both values are read before either delete runs, because the detail delete needs
                ' the same HistoryID and FieldName as the history delete.
                HistoryID = Me.grdHistory.Selected.Rows(i).Cells("HistoryID").Value
                FieldName = Me.grdHistory.Selected.Rows(i).Cells("FieldName").Text

                ' Call-sheet history embeds HistoryID in the text, while app history passes it as
                ' @HistoryID, so only the app command carries that parameter.
                If chkCallSheet.Checked = True Then
                    Str = "Delete From CallSheetHistory Where HistoryID = '" & HistoryID & "'"
                End If
                If chkCallSheet.Checked = False Then
                    'App History, which the grid shows when neither box is checked
                    Str = "Delete From AppHistory Where HistoryID = @HistoryID"
                    cmd.Parameters.AddWithValue("@HistoryID", HistoryID)
                End If

                With cmd
                    .CommandText = Str
                    .Connection = conn
                    .CommandType = CommandType.Text
                End With

                ' Any failure of the history delete is dropped silently, and the detail delete for
                ' the same row still runs.
                Try
                    conn.Open()
                    cmd.ExecuteNonQuery()

                Catch
                End Try

                conn.Close()


                ' The same command object is reused, so in the app branch its @HistoryID parameter
                ' from the first delete is still present for Str2. Only @FieldName is added here.
                If chkCallSheet.Checked = True Then
                    Str2 = "Delete From CallSheetHistoryDetail Where HistoryID = '" & HistoryID & "' AND FieldName = @FieldName "
                    cmd.Parameters.AddWithValue("@FieldName", FieldName)
                End If
                If chkCallSheet.Checked = False Then
                    'App History
                    Str2 = "Delete From AppHistoryDetail Where HistoryID = @HistoryID AND FieldName = @FieldName "
                    cmd.Parameters.AddWithValue("@FieldName", FieldName)
                End If

                With cmd

                    .CommandText = Str2
                    .Connection = conn
                    .CommandType = CommandType.Text
                End With

                ' A SQL error on the detail delete is shown to the user, and the loop moves on to
                ' the next selected row.
                Try
                    conn.Open()
                    cmd.ExecuteNonQuery()

                Catch ex As SqlClient.SqlException
                    MsgBox(ex.Message)
                End Try

                conn.Close()

                cmd = Nothing

            Next

            Me.Cursor = Cursors.Default


        End If

        ' This reset runs whether the user answered Yes or No, so delete mode has to be confirmed
        ' again for each batch. Clearing chkDelete also raises its handler, which hides btnDelete.
        chkDelete.Checked = False
        btnDelete.Visible = False
        btnDelete.Enabled = False
        chkDelete.Visible = False
        lbldelete.Visible = False

        chkCallSheet.Enabled = True
        chkApp.Enabled = True
        chkRunID.Enabled = True
        chkDate.Enabled = True


        ' The reload below repeats btnHistory_Click's queries with the current box states, so the
        ' grid shows what remains after the deletes.
        Me.Cursor = Cursors.WaitCursor


        ' Call-sheet reload, identical to the first branch of btnHistory_Click.
        If chkCallSheet.Checked = True Then ' callsheet

            Dim conn As New SqlClient.SqlConnection(New DAC.Connection().Value)

            Dim da As SqlClient.SqlDataAdapter
            dsCallHistory = Nothing

            da = New SqlClient.SqlDataAdapter
            dsCallHistory = New DataSet
            da.SelectCommand = New SqlClient.SqlCommand
            With da.SelectCommand
                .Connection = conn
                If chkRunID.Checked = True Then

                    Dim STR As Integer
                    Dim ETR As Integer

                    STR = txtSRun.Text
                    ETR = txtERun.Text

                    .CommandText = "select * from vwCallHistory where RunID > = '" & STR & "' and  RunID <= '" & ETR & "' order by RunID asc"
                Else
                    Dim TS As Date
                    Dim TE As Date

                    TS = dtSDate.Value.ToShortDateString
                    TE = dtEDate.Value.ToShortDateString

                    .CommandText = "select * from vwCallHistory where Date between @TS and @TE order by RunID asc"
                    .Parameters.AddWithValue("@TS", TS)
                    .Parameters.AddWithValue("@TE", TE.AddDays(1))
                End If
                .CommandType = CommandType.Text
            End With

            da.Fill(dsCallHistory, "CallHistory")
            Me.grdHistory.DataSource = dsCallHistory

        Else 'apphistory
            Dim conn As New SqlClient.SqlConnection(New DAC.Connection().Value)

            Dim da As SqlClient.SqlDataAdapter
            dsCallHistory = Nothing

            da = New SqlClient.SqlDataAdapter
            dsCallHistory = New DataSet
            da.SelectCommand = New SqlClient.SqlCommand

            With da.SelectCommand
                .Connection = conn
                If chkRunID.Checked = True Then

                    Dim STR As Integer
                    Dim ETR As Integer

                    STR = txtSRun.Text
                    ETR = txtERun.Text

                    .CommandText = "select * from vwAppHistory where RunID > = '" & STR & "' and  RunID <= '" & ETR & "' order by RunID asc"
                Else
                    Dim TS As Date
                    Dim TE As Date

                    TS = dtSDate.Value.ToShortDateString
                    TE = dtEDate.Value.ToShortDateString

                    .CommandText = "select * from vwAppHistory where Date between @TS and @TE order by RunID asc"
                    .Parameters.AddWithValue("@TS", TS)
                    .Parameters.AddWithValue("@TE", TE.AddDays(1))
                End If
                .CommandType = CommandType.Text
            End With

            da.Fill(dsCallHistory, "CallHistory")
            Me.grdHistory.DataSource = dsCallHistory

        End If

        Me.Cursor = Cursors.Default
        ' The delete controls appear again because the grid once more holds freshly loaded rows.
        chkDelete.Visible = True
        lbldelete.Visible = True

    End Sub

    ''' <summary>
    ''' Finds groups of patients that share FirstName, LastName, LastPickupLocation and
    ''' LastDestination, and keeps one active record per group. Active patients are visited from the
    ''' highest PatientID down, and each visit sets every other member of its group to Active 0. For
    ''' example, with active IDs 40, 25 and 12 in one group, the pass for 40 deactivates 25 and 12,
    ''' and the later passes for 25 and 12 find them inactive and do nothing.
    ''' </summary>
    Private Sub Button5_Click( _
              ByVal sender As System.Object, _
              ByVal e As System.EventArgs) Handles Button5.Click

        If MsgBox("Are you sure?", MsgBoxStyle.YesNo, "MRESnet") = MsgBoxResult.Yes Then
            pBar.Visible = True

            Dim da As SqlClient.SqlDataAdapter
            Dim connection As SqlClient.SqlConnection

            Dim ds As New DataSet
            da = New SqlClient.SqlDataAdapter
            connection = New SqlClient.SqlConnection(New DAC.Connection().Value)
            da.SelectCommand = New SqlClient.SqlCommand
            With da.SelectCommand
                .Connection = connection
                ' Only active patients are visited, newest PatientID first. The whole list is
                ' loaded before any update runs, so it still holds the duplicates that a pass
                ' sets inactive; the check below skips them.
                .CommandText = "Select * from Patient Where Active='" & 1 & "' Order by PatientID DESC "
                .CommandType = CommandType.Text
            End With
            da.Fill(ds, "Patient")
            connection.Close()

            ' The bar's range is the number of active patients loaded. j runs from 0 to that count
            ' minus one, one step behind the rows processed.
            Me.pBar.Maximum = ds.Tables(0).Rows.Count
            Dim j As Integer = 0
            Dim i As Integer
            With ds
                For i = 0 To .Tables(0).Rows.Count - 1


                    Try
                        pBar.Value = j
                    Catch
                        pBar.Value = 0
                    End Try

                    pBar.Update()
                    pBar.Refresh()
                    ' DoEvents lets the window repaint and the bar move during what can be a long
                    ' loop over every active patient.
                    Application.DoEvents()


                    Dim patFirstName As String = ""
                    Dim patLastName As String = ""
                    Dim PickupLocation As String = ""
                    Dim deslocation As String = ""
                    Dim PDa As SqlClient.SqlDataAdapter
                    Dim Pconnection As SqlClient.SqlConnection
                    Dim intid As Integer = 0

                    patFirstName = ds.Tables(0).Rows(i)("FirstName").ToString
                    patLastName = ds.Tables(0).Rows(i)("LastName").ToString
                    PickupLocation = ds.Tables(0).Rows(i)("LastPickupLocation").ToString
                    deslocation = ds.Tables(0).Rows(i)("LastDestination").ToString
                    ' PatientID is converted through its string form. It identifies the current
                    ' row within DSU, both for the Active check and for skipping itself in the
                    ' update loop.
                    intid = CInt(ds.Tables(0).Rows(i)("PatientID").ToString)

                    Dim DSU As New DataSet

                    PDa = New SqlClient.SqlDataAdapter
                    Pconnection = New SqlClient.SqlConnection(New DAC.Connection().Value)
                    PDa.SelectCommand = New SqlClient.SqlCommand
                    With PDa.SelectCommand
                        .Connection = Pconnection
                        ' This lookup has no Active filter, so it returns inactive group members
                        ' too. The current patient matches its own values and is always among the
                        ' results.
                        .CommandText = "Select * from Patient Where FirstName = @FirstName and LastName = @LastName and LastPickupLocation = @PickupLocation and LastDestination = @Destination Order by PatientID DESC "
                        .Parameters.AddWithValue("@FirstName", patFirstName)
                        .Parameters.AddWithValue("@LastName", patLastName)
                        .Parameters.AddWithValue("@PickupLocation", PickupLocation)
                        .Parameters.AddWithValue("@Destination", deslocation)
                        .CommandType = CommandType.Text
                    End With

                    ' If Fill fails, DSU has no table, so DSU.Tables(0) below throws and the outer
                    ' empty Catch skips that patient.
                    Try
                        PDa.Fill(DSU, "PatientDUP")
                    Catch
                    Finally
                        Pconnection.Close()
                        PDa = Nothing
                    End Try

                    ' Select finds the current patient in the fresh DSU result, so its Active
                    ' value reflects updates made earlier in this run, not the stale first list.
                    Try
                        ' The row being processed matches its own values, so more than one row
                        ' means at least one other record shares the name and both locations. A
                        ' row that an earlier pass of this run already set inactive is skipped, so
                        ' the copy kept by that pass stays active.
                        If DSU.Tables(0).Rows.Count > 1 AndAlso DSU.Tables(0).Select("PatientID = " & intid)(0)("Active") = 1 Then
                            ' u walks every row of the group returned by the lookup.
                            Dim u As Integer

                            For u = 0 To DSU.Tables(0).Rows.Count - 1
                                ' Every group member except the current patient is updated,
                                ' including members that are already inactive, which simply stay
                                ' at 0.
                                If DSU.Tables(0).Rows(u)("PatientID") <> intid Then
                                    Dim cmd2 As New SqlClient.SqlCommand
                                    Dim conn2 As New SqlClient.SqlConnection(New DAC.Connection().Value)
                                    Dim Str2 As String = ""


                                    ' Each update uses its own connection. A failure is ignored,
                                    ' and that record stays as it was.
                                    Str2 = "Update Patient set Active='" & 0 & "'" & " Where PatientID ='" & DSU.Tables(0).Rows(u)("PatientID") & "'"
                                    With cmd2
                                        .Connection = conn2
                                        .CommandType = CommandType.Text
                                        .CommandText = Str2
                                    End With
                                    Try
                                        conn2.Open()
                                        cmd2.ExecuteNonQuery()
                                    Catch
                                    Finally
                                        cmd2 = Nothing
                                        conn2.Close()
                                    End Try
                                End If
                            Next
                        End If
                    Catch
                    End Try


                    ' j advances once per patient, so the next pass moves the bar to the count of
                    ' patients finished so far.
                    j += 1

                Next
            End With
        End If

        ' The message appears whether the user confirmed or not, and the bar is reset to empty
        ' ready for the next run.
        MsgBox("Done")
        pBar.Value = 0
    End Sub

End Class
