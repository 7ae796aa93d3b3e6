' Lists employees, shows and edits an employee's service times, lists call sheet times, and guards
' some tabs with a password. The employee list filled by btnGetEmpData_Click keeps its items in
' the same order as the rows of dsEmpData. lstEmp_SelectedIndexChanged relies on that order to
' load the employee's services into dsEmpTime and the grid. Activating a grid row copies its start
' and end into four edit boxes, the Leave handlers check those boxes, and btnSaveEmpTime_Click
' writes them back to the row's ServiceID. btnGetTimes_Click reads CallSheet rows, and
' grdTimes_InitializeRow paints each row whose stage times run out of order red.
Imports RENVOBEX.DAC
Imports System.Data.SqlClient
Partial Public Class frmTroubleShoot
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists the employees that All, Active or Inactive selects, by name: the same selection that
    ''' the save reloads the list with.
    ''' </summary>
    Private Sub btnGetEmpData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGetEmpData.Click
        ' Each click builds a new adapter and DataSet. Fill opens the new connection itself and
        ' closes it again afterwards.
        Dim sqlDa As New SqlDataAdapter()
        dsEmpData = New DataSet
        sqlDa.SelectCommand = New SqlCommand()
        With sqlDa.SelectCommand
            .Connection = New SqlConnection(New Connection().Value)
            If chkAll.Checked Then
                .CommandText = "select EmployeeID,Name,Active from Employee order by Name asc"
            Else
                .CommandText = "select EmployeeID,Name,Active from Employee where Active = @Active order by Name asc"
                ' Active is passed as the number 1 or 0. With All checked no parameter is added,
                ' so both active and inactive employees come back.
                .Parameters.AddWithValue("@Active", If(chkFetchActive.Checked, 1, 0))
            End If
            .CommandType = CommandType.Text
        End With
        sqlDa.Fill(dsEmpData, "Employee")

        lstEmp.Items.Clear()
        Dim ord As Integer
        ' Items are added in row order, so list position N is row N of dsEmpData.Tables(0).
        ' lstEmp_SelectedIndexChanged reads the EmployeeID by that position.
        For ord = 0 To dsEmpData.Tables(0).Rows.Count - 1
            lstEmp.Items.Add(dsEmpData.Tables(0).Rows(ord).Item("Name").ToString)
        Next
    End Sub

    ''' <summary>
    ''' Lists the picked employee's services that start within the Begin Date and End Date days, in
    ''' time order. Clearing the list also lands here, with no employee picked.
    ''' </summary>
    Private Sub lstEmp_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstEmp.SelectedIndexChanged
        ' Index -1 means no item is picked, so there is no row to read an EmployeeID from.
        If lstEmp.SelectedIndex = -1 Then
            Exit Sub
        End If
        Dim sqlDa As New SqlDataAdapter()
        dsEmpTime = New DataSet
        sqlDa.SelectCommand = New SqlCommand()
        With sqlDa.SelectCommand
            .Connection = New SqlConnection(New Connection().Value)
            ' The whole end day counts: the range runs up to midnight after the end date.
            .CommandText = "select ServiceID,StartTime,EndTime,Complete,Assigned,TT from EmployeeService where EmployeeID = @EmployeeID and StartTime >= @BeginDate and StartTime < @EndDate order by StartTime asc"
            ' The selected list index also serves as the row index into dsEmpData. This holds only
            ' while the list is filled from that same table, in the same order.
            .Parameters.AddWithValue("@EmployeeID", dsEmpData.Tables(0).Rows(lstEmp.SelectedIndex).Item("EmployeeID"))
            .Parameters.AddWithValue("@BeginDate", dtBeginDate.Value.Date)
            ' .Date drops the time of day set on the pickers. For example, a Begin Date of day D
            ' and an End Date of day D+4 select StartTime from D 00:00 up to, but not including,
            ' D+5 00:00. So a service starting at D+4 23:30 is listed.
            .Parameters.AddWithValue("@EndDate", dtEndDate.Value.Date.AddDays(1))
            .CommandType = CommandType.Text
        End With
        sqlDa.Fill(dsEmpTime, "EmployeeService")
        ' Binding the new DataSet raises grdEmpTime_InitializeLayout. The grid rows keep the table
        ' order, which both the row-activate handler and the save handler index by.
        grdEmpTime.DataSource = dsEmpTime
    End Sub

    Private Sub grdEmpTime_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles grdEmpTime.InitializeLayout
        With e.Layout

            Dim I As Integer
            ' Every column starts hidden, so only the columns switched on below appear. A field
            ' added to the services query stays hidden until it is configured here.
            For I = 0 To .Bands(0).Columns.Count - 1
                .Bands(0).Columns(I).Hidden = True
            Next
            With .Appearance
                .BackColor = Color.Black
                .BackColor2 = Color.DarkBlue
                .BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
            End With

            .CaptionAppearance.BackColor = Color.FromArgb(132, 152, 175)
            .CaptionAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            .CaptionAppearance.TextHAlign = Infragistics.Win.HAlign.Left

            ' The column keys are the field names selected by the services query in
            ' lstEmp_SelectedIndexChanged.
            .Bands(0).Columns("ServiceID").Hidden = False
            .Bands(0).Columns("ServiceID").Header.Caption = "."
            .Bands(0).Columns("ServiceID").Width = 50
            .Bands(0).Columns("ServiceID").CellAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns("ServiceID").CellAppearance.BackColor = Color.White
            .Bands(0).Columns("ServiceID").Header.VisiblePosition = 0

            .Bands(0).Columns("StartTime").Hidden = False
            .Bands(0).Columns("StartTime").Header.Caption = "StartTime"
            .Bands(0).Columns("StartTime").Width = 150
            .Bands(0).Columns("StartTime").Format = "MM/dd/yyyy  HH:mm"
            .Bands(0).Columns("StartTime").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns("StartTime").Header.VisiblePosition = 1

            .Bands(0).Columns("EndTime").Hidden = False
            .Bands(0).Columns("EndTime").Header.Caption = "EndTime"
            .Bands(0).Columns("EndTime").Width = 150
            .Bands(0).Columns("EndTime").Format = "MM/dd/yyyy  HH:mm"
            .Bands(0).Columns("EndTime").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns("EndTime").Header.VisiblePosition = 2

            ' Complete and Assigned get a caption, width and position, but both stay hidden.
            .Bands(0).Columns("Complete").Hidden = True
            .Bands(0).Columns("Complete").Header.Caption = "C"
            .Bands(0).Columns("Complete").Width = 20
            .Bands(0).Columns("Complete").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns("Complete").Header.VisiblePosition = 3

            .Bands(0).Columns("Assigned").Hidden = True
            .Bands(0).Columns("Assigned").Header.Caption = "A"
            .Bands(0).Columns("Assigned").Width = 20
            .Bands(0).Columns("Assigned").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns("Assigned").Header.VisiblePosition = 4
            .Bands(0).Columns("TT").Hidden = False
            .Bands(0).Columns("TT").Header.Caption = "Total Time"
            .Bands(0).Columns("TT").Width = 90
            .Bands(0).Columns("TT").Format = "0.00'"
            .Bands(0).Columns("TT").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns("TT").Header.VisiblePosition = 5

        End With
    End Sub

    Private Sub grdEmpTime_AfterRowActivate(ByVal sender As Object, ByVal e As EventArgs) Handles grdEmpTime.AfterRowActivate
        Try
            ' Each box is filled in its own Try, so one failing field does not stop the others.
            ' Convert.ToDateTime cannot convert a NULL (DBNull) StartTime or EndTime, so that case
            ' lands in the Catch and the box gets its placeholder.
            txtBtime.Text = Format(Convert.ToDateTime(dsEmpTime.Tables(0).Rows(grdEmpTime.ActiveRow.Index).Item("StartTime")), "HH:mm")
        Catch
            txtBtime.Text = "00:00"
        End Try
        Try
            txtETime.Text = Format(Convert.ToDateTime(dsEmpTime.Tables(0).Rows(grdEmpTime.ActiveRow.Index).Item("EndTime")), "HH:mm")
        Catch
            txtETime.Text = " 00:00"
        End Try

        Try
            txtBDate.Text = Convert.ToDateTime(dsEmpTime.Tables(0).Rows(grdEmpTime.ActiveRow.Index).Item("StartTime")).ToShortDateString
        Catch
            txtBDate.Text = "mm/dd/yyyy"
        End Try
        Try
            ' The end date placeholder matters later: btnSaveEmpTime_Click checks txtEDate for
            ' exactly "mm/dd/yyyy" to decide whether EndTime is written at all.
            txtEDate.Text = Convert.ToDateTime(dsEmpTime.Tables(0).Rows(grdEmpTime.ActiveRow.Index).Item("EndTime")).ToShortDateString
        Catch
            txtEDate.Text = "mm/dd/yyyy"
        End Try
    End Sub

    Private Sub btnSaveEmpTime_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveEmpTime.Click

        Dim sq As String
        ' The grid's active row index is used directly as an index into the dataset table, so the
        ' grid rows must be in the same order as the table rows. Nothing is saved without an active
        ' row, or while the start boxes hold a placeholder or another text that is no time or date.
        If grdEmpTime.ActiveRow Is Nothing Then
            Exit Sub
        End If
        If Not IsDate(txtBtime.Text) OrElse Not IsDate(txtBDate.Text) Then
            MsgBox("Please Check Date and Time Format", MsgBoxStyle.Critical, "RENVOBEX CAD")
            Exit Sub
        End If
        ' The ServiceID is read from the active row, and both update forms target that row.
        Dim fldRowid As Integer = CInt(dsEmpTime.Tables(0).Rows(grdEmpTime.ActiveRow.Index).Item("ServiceID"))

        Dim Sttime As Date

        Dim sdttime As Date
        Dim stdate As Date
        ' The time box and the date box are each parsed and turned back into short strings under
        ' the current culture. The two strings are joined with a space and converted to a Date
        ' again. Any date typed in the time box, and any time typed in the date box, is dropped,
        ' so 7:05 with day D gives D at 07:05.
        Dim st As DateTime = Convert.ToDateTime(txtBtime.Text)
        sdttime = st.ToShortTimeString
        st = Convert.ToDateTime(txtBDate.Text)
        stdate = st.ToShortDateString
        Sttime = stdate & " " & sdttime

        Dim myCmd As New SqlCommand
        Dim objConn As SqlConnection = New SqlConnection(New Connection().Value)
        ' With the placeholder end date, only StartTime is written, and EndTime, Complete and
        ' Assigned keep their stored values. txtETime is not read in that case.
        If txtEDate.Text = "mm/dd/yyyy" Then
            sq = "Update EmployeeService Set StartTime = @StartTime  where ServiceID  = @ServiceID"
        Else
            st = Convert.ToDateTime(txtETime.Text)
            Dim edttm As Date
            edttm = st.ToShortTimeString
            st = Convert.ToDateTime(txtEDate.Text)
            Dim eddte As Date
            eddte = st.ToShortDateString
            Dim EndTime As Object
            EndTime = eddte & " " & edttm
            ' strCmp and strAsn are fixed values, so this branch always writes Complete 1 and
            ' Assigned 0.
            Dim strCmp As Boolean = True
            Dim strAsn As Boolean = False
            Dim Complete As Integer
            If strCmp Then
                Complete = 1
            Else
                Complete = 0
            End If
            Dim Asn As Integer
            If strAsn Then
                Asn = 1
            Else
                Asn = 0
            End If
            ' Complete and Assigned go into the SQL text as quoted digits. The two times and
            ' ServiceID go in as named parameters.
            sq = "Update EmployeeService Set StartTime = @StartTime ,EndTime =  @EndTime ,Complete = '" & Complete & "', Assigned = '" & Asn & "' where ServiceID  = @ServiceID"
            ' The end parameter is added before the With block sets CommandText. SqlClient matches
            ' parameters by name, so the order in which they are added does not matter.
            myCmd.Parameters.AddWithValue("@EndTime", CDate(EndTime))


        End If
        With myCmd
            .Connection = objConn
            .CommandType = CommandType.Text
            .CommandText = sq
            .Parameters.AddWithValue("@StartTime", Sttime)
            .Parameters.AddWithValue("@ServiceID", fldRowid)
        End With
        Dim blnSaved As Boolean
        Try
            ' An SqlException is reported, and the handler ends there: the edit boxes keep what
            ' was entered. Other exception types are not caught here.
            objConn.Open()
            myCmd.ExecuteNonQuery()
            blnSaved = True
        Catch oExcept As SqlException
            MsgBox(oExcept.Message)
            blnSaved = False
        Finally
            myCmd = Nothing
        End Try
        ' On an SqlException the connection opened above is closed here, and the handler returns
        ' before the list reload.
        If Not blnSaved Then
            objConn.Close()
            Exit Sub
        End If
        ' The employee list is reloaded with the same filter as the radio buttons. It reuses the
        ' same connection, which Open above left open, and closes it after the list is filled.
        dsEmpData = Nothing
        Dim sqlDa As New SqlDataAdapter()
        dsEmpData = New DataSet
        sqlDa.SelectCommand = New SqlCommand()
        With sqlDa.SelectCommand
            .Connection = objConn
            If chkAll.Checked Then
                .CommandText = "select EmployeeID,Name,Active from Employee order by Name asc"
            ElseIf chkFetchActive.Checked Then
                .CommandText = "select EmployeeID,Name,Active from Employee where Active='1' order by Name asc"
            Else
                .CommandText = "select EmployeeID,Name,Active from Employee where Active = '0' order by Name asc"
            End If
            .CommandType = CommandType.Text
        End With
        sqlDa.Fill(dsEmpData, "Employee")

        ' Clearing the list drops the selection, but the grid is not rebound here. It keeps
        ' showing the values read before the save until an employee is picked again, as the
        ' closing message asks.
        lstEmp.Items.Clear()
        Dim ord As Integer
        For ord = 0 To dsEmpData.Tables(0).Rows.Count - 1
            lstEmp.Items.Add(dsEmpData.Tables(0).Rows(ord).Item("Name").ToString)
        Next
        objConn.Close()

        ' After the reset, a second click without activating a row fails the start date IsDate
        ' check, because "mm/dd/yyyy" is not a date, and the format message is shown.
        txtBtime.Text = "00:00"
        txtETime.Text = "00:00"
        txtBDate.Text = "mm/dd/yyyy"
        txtEDate.Text = "mm/dd/yyyy"
        MsgBox("New Updated Data has been added to Application" & vbCrLf & "Please Re-Select Employee from list again to Edit TimeSheet", MsgBoxStyle.Information, "RENVOBEX CAD")
    End Sub

    Private Sub txtBtime_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtBtime.Leave
        ' Focus goes back to the box, but the text is kept, so the save checks the same IsDate
        ' rule again before writing.
        If IsDate(txtBtime.Text) = False Then
            MsgBox("Please Check Time Format (00:00)", MsgBoxStyle.Critical, "RENVOBEX CAD")
            txtBtime.Select()
            Exit Sub
        End If
    End Sub

    Private Sub txtBDate_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtBDate.Leave
        ' This is the same rule the save applies to the start date. An invalid entry stays in the
        ' box with focus returned to it.
        If IsDate(txtBDate.Text) = False Then
            MsgBox("Please Check Date  Format (mm/dd/yyyy/)", MsgBoxStyle.Critical, "RENVOBEX CAD")
            txtBDate.Select()
            Exit Sub
        End If
    End Sub
    Private Sub txtEDate_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtEDate.Leave
        ' The placeholder is accepted because it marks a save without an end time. Any other text
        ' that is not a date is replaced by the placeholder, which turns the next save into a
        ' start-only update.
        If txtEDate.Text = "mm/dd/yyyy" Then
        Else
            If IsDate(txtEDate.Text) = False Then
                MsgBox("Please Check Date and Time Format", MsgBoxStyle.Critical, "RENVOBEX CAD")
                txtEDate.Text = "mm/dd/yyyy"
                Exit Sub
            End If
        End If
    End Sub
    Private Sub txtETime_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtETime.Leave
        ' An invalid entry becomes 00:00, which is a valid time. If an end date is set, the save
        ' then writes that date at midnight.
        If txtETime.Text = "00:00" Then
        Else
            If IsDate(txtETime.Text) = False Then
                MsgBox("Please Check Date and Time Format", MsgBoxStyle.Critical, "RENVOBEX CAD")
                txtETime.Text = "00:00"
                Exit Sub
            End If
        End If
    End Sub

    Private Sub TabControlExt1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TabControlExt1.SelectedIndexChanged
        ' Tabs 3, 4, 5 and 6 prompt for the password every time they are selected. A wrong entry
        ' sends the user back to tab 0. Setting index 0 raises this event again, but tab 0 is not
        ' guarded, so it stops there. The password is the TabPassword setting in the config file;
        ' without that setting no entry is accepted.
        If TabControlExt1.SelectedIndex = 4 Or TabControlExt1.SelectedIndex = 5 Then
            ' The dialog is modal, so txtPwd is read only after it closes. String.Equals then
            ' compares the text exactly, case included.
            Dim wfmWarning As New subWarning
            wfmWarning.txtPwd.Visible = True
            wfmWarning.ShowDialog()
            If Not wfmWarning.txtPwd.Text.Equals(System.Configuration.ConfigurationManager.AppSettings("TabPassword")) Then
                MsgBox("Please call RENVOBEX Support 1.555.010.0199")
                TabControlExt1.SelectedIndex = 0
            End If
        End If
        ' This second check runs after the first one. When a wrong entry for tab 4 or 5 has
        ' already reset the index to 0, this check sees 0 and does nothing.
        If TabControlExt1.SelectedIndex = 3 Or TabControlExt1.SelectedIndex = 6 Then
            Dim wfmWarning As New subWarning
            wfmWarning.txtPwd.Visible = True
            wfmWarning.ShowDialog()
            If Not wfmWarning.txtPwd.Text.Equals(System.Configuration.ConfigurationManager.AppSettings("TabPassword")) Then
                MsgBox("Please call RENVOBEX Support 1.555.010.0199")
                TabControlExt1.SelectedIndex = 0
            End If
        End If
    End Sub


    Private Sub btnGetTimes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGetTimes.Click
        Me.Cursor = Cursors.WaitCursor
        dsTime = Nothing
        Dim fromTime As Date
        Dim ToTime As Date

        Dim Cancel As Boolean = False
        Dim Refuse As Boolean = False
        If chkCancel.Checked Then
            Cancel = True
        End If
        If chkRefused.Checked Then
            Refuse = True
        End If

        ' ToShortDateString drops the time of day, and the implicit conversion back to Date gives
        ' midnight, so both bounds are midnight values. BETWEEN includes both ends, and unlike the
        ' services query no day is added to the end.
        fromTime = dtTimeBegin.Value.ToShortDateString
        ToTime = dtTimeEnd.Value.ToShortDateString
        Dim sqlDa As New SqlDataAdapter()
        dsTime = New DataSet
        Dim objConn As SqlConnection = New SqlConnection(New Connection().Value)
        sqlDa.SelectCommand = New SqlCommand()
        With sqlDa.SelectCommand
            .Connection = objConn
            ' Each check box maps to its own flag: checked requires '1' and unchecked requires
            ' '0'. For example, only Refused checked selects Cancel '0' with Refused '1', and
            ' neither checked selects rows with both flags '0'. Every variant also requires
            ' Complete '1'.
            If Cancel = True And Refuse = False Then
                .CommandText = "select Run,CallDate,CallReceived,Dispatched,EnRoute,OnScene,Contact,Transport,Arrived,Clear from CallSheet where Complete ='1' and Cancel = '1' and Refused= '0' and CallDate between @FromTime  and   @ToTime order by Run asc"
            ElseIf Refuse = True And Cancel = False Then
                .CommandText = "select Run,CallDate,CallReceived,Dispatched,EnRoute,OnScene,Contact,Transport,Arrived,Clear from CallSheet where Complete ='1' and Cancel = '0' and Refused= '1' and CallDate between @FromTime  and   @ToTime order by Run asc"
            ElseIf Refuse = True And Cancel = True Then
                .CommandText = "select Run,CallDate,CallReceived,Dispatched,EnRoute,OnScene,Contact,Transport,Arrived,Clear from CallSheet where Complete ='1' and Cancel = '1' and Refused= '1' and CallDate between @FromTime  and   @ToTime order by Run asc"
            Else
                .CommandText = "select Run,CallDate,CallReceived,Dispatched,EnRoute,OnScene,Contact,Transport,Arrived,Clear from CallSheet where Complete ='1' and Cancel = '0' and Refused= '0' and CallDate between @FromTime  and   @ToTime order by Run asc"
            End If
            .Parameters.AddWithValue("@FromTime", fromTime)
            .Parameters.AddWithValue("@ToTime", ToTime)

            .CommandType = CommandType.Text
        End With
        sqlDa.Fill(dsTime, "CallSheet")
        ' Binding raises grdTimes_InitializeLayout once for the columns and grdTimes_InitializeRow
        ' once for each row.
        grdTimes.DataSource = dsTime
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub grdTimes_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles grdTimes.InitializeLayout
        With e.Layout

            Dim I As Integer
            ' As in grdEmpTime_InitializeLayout, all columns start hidden. Here each of the ten
            ' queried columns is switched back on below.
            For I = 0 To .Bands(0).Columns.Count - 1
                .Bands(0).Columns(I).Hidden = True
            Next
            With .Appearance
                .BackColor = Color.Black
                .BackColor2 = Color.DarkBlue
                .BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
            End With

            .CaptionAppearance.BackColor = Color.FromArgb(132, 152, 175)
            .CaptionAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            .CaptionAppearance.TextHAlign = Infragistics.Win.HAlign.Left

            .Bands(0).Columns("Run").Hidden = False
            .Bands(0).Columns("Run").Header.Caption = "Run ID"
            .Bands(0).Columns("Run").Width = 70
            .Bands(0).Columns("Run").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns("Run").Header.VisiblePosition = 0

            .Bands(0).Columns("CallDate").Hidden = False
            .Bands(0).Columns("CallDate").Header.Caption = "CallDate"
            .Bands(0).Columns("CallDate").Width = 70
            .Bands(0).Columns("CallDate").Format = "MM/dd/yyyy"
            .Bands(0).Columns("CallDate").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns("CallDate").Header.VisiblePosition = 1


            ' The stage columns show only the time of day. The date part is hidden in the grid but
            ' still used by the checks in grdTimes_InitializeRow.
            .Bands(0).Columns("CallReceived").Hidden = False
            .Bands(0).Columns("CallReceived").Header.Caption = "CallTime"
            .Bands(0).Columns("CallReceived").Width = 70
            .Bands(0).Columns("CallReceived").Format = "HH:mm:ss"
            .Bands(0).Columns("CallReceived").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns("CallReceived").Header.VisiblePosition = 2

            .Bands(0).Columns("Dispatched").Hidden = False
            .Bands(0).Columns("Dispatched").Header.Caption = "Dispatched"
            .Bands(0).Columns("Dispatched").Width = 70
            .Bands(0).Columns("Dispatched").Format = "HH:mm:ss"
            .Bands(0).Columns("Dispatched").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns("Dispatched").Header.VisiblePosition = 3

            .Bands(0).Columns("EnRoute").Hidden = False
            .Bands(0).Columns("EnRoute").Header.Caption = "EnRoute"
            .Bands(0).Columns("EnRoute").Width = 70
            .Bands(0).Columns("EnRoute").Format = "HH:mm:ss"
            .Bands(0).Columns("EnRoute").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns("EnRoute").Header.VisiblePosition = 4

            .Bands(0).Columns("OnScene").Hidden = False
            .Bands(0).Columns("OnScene").Header.Caption = "OnScene"
            .Bands(0).Columns("OnScene").Width = 70
            .Bands(0).Columns("OnScene").Format = "HH:mm:ss"
            .Bands(0).Columns("OnScene").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns("OnScene").Header.VisiblePosition = 5

            .Bands(0).Columns("Contact").Hidden = False
            .Bands(0).Columns("Contact").Header.Caption = "Contact"
            .Bands(0).Columns("Contact").Width = 70
            .Bands(0).Columns("Contact").Format = "HH:mm:ss"
            .Bands(0).Columns("Contact").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns("Contact").Header.VisiblePosition = 6

            .Bands(0).Columns("Transport").Hidden = False
            .Bands(0).Columns("Transport").Header.Caption = "Transport"
            .Bands(0).Columns("Transport").Width = 70
            .Bands(0).Columns("Transport").Format = "HH:mm:ss"
            .Bands(0).Columns("Transport").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns("Transport").Header.VisiblePosition = 7

            .Bands(0).Columns("Arrived").Hidden = False
            .Bands(0).Columns("Arrived").Header.Caption = "Arrived"
            .Bands(0).Columns("Arrived").Width = 70
            .Bands(0).Columns("Arrived").Format = "HH:mm:ss"
            .Bands(0).Columns("Arrived").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns("Arrived").Header.VisiblePosition = 8

            .Bands(0).Columns("Clear").Hidden = False
            .Bands(0).Columns("Clear").Header.Caption = "Clear"
            .Bands(0).Columns("Clear").Width = 70
            .Bands(0).Columns("Clear").Format = "HH:mm:ss"
            .Bands(0).Columns("Clear").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Bands(0).Columns("Clear").Header.VisiblePosition = 9

        End With
    End Sub

    Private Sub grdTimes_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles grdTimes.InitializeRow
        ' The cells are converted to Date, so the checks below compare full date and time values
        ' even though the grid shows only HH:mm:ss. A NULL counts as not recorded, 1/1/1900.
        Dim dtCallReceived As Date = StageTime(e.Row.Cells("CallReceived").Value)
        Dim dtDispatched As Date = StageTime(e.Row.Cells("Dispatched").Value)
        Dim dtEnRoute As Date = StageTime(e.Row.Cells("EnRoute").Value)
        Dim dtOnScene As Date = StageTime(e.Row.Cells("OnScene").Value)
        Dim dtContact As Date = StageTime(e.Row.Cells("Contact").Value)
        Dim dtTransport As Date = StageTime(e.Row.Cells("Transport").Value)
        Dim dtArrived As Date = StageTime(e.Row.Cells("Arrived").Value)
        Dim dtClear As Date = StageTime(e.Row.Cells("Clear").Value)
        ' Each check compares one stage with the next one. Any pair out of order paints the row
        ' red, and no later check turns it back. For example, Dispatched 10:05 with EnRoute 10:02
        ' on the same day makes the row red.
        If dtCallReceived > dtDispatched Then
            e.Row.Appearance.BackColor = Color.Red
        End If
        If dtDispatched > dtEnRoute Then
            e.Row.Appearance.BackColor = Color.Red
        End If
        If dtEnRoute > dtOnScene Then
            e.Row.Appearance.BackColor = Color.Red
        End If
        ' Contact is optional. When it was recorded, OnScene is checked against Contact; otherwise
        ' it is checked against Transport. Contact itself is never compared with Transport.
        If dtContact <> "1/1/1900" Then

            If dtOnScene > dtContact Then
                e.Row.Appearance.BackColor = Color.Red
            End If

        Else
            If dtOnScene > dtTransport Then
                e.Row.Appearance.BackColor = Color.Red
            End If
        End If
        ' A NULL later stage reads as 1/1/1900. So a recorded stage followed by an unrecorded one
        ' paints the row red, as with Arrived recorded and Clear NULL. Two NULL stages are equal
        ' and pass.
        If dtTransport > dtArrived Then
            e.Row.Appearance.BackColor = Color.Red
        End If
        If dtArrived > dtClear Then
            e.Row.Appearance.BackColor = Color.Red
        End If
    End Sub

    ''' <summary>A stage time of a call sheet as the checks read it: NULL is not recorded, 1/1/1900.</summary>
    Private Function StageTime(ByVal value As Object) As Date
        If IsDBNull(value) Then
            Return #1/1/1900#
        End If
        ' Any non-NULL value is converted to Date by late binding. A cell holding a value that
        ' cannot convert to Date raises an exception here.
        Return value
    End Function
End Class
