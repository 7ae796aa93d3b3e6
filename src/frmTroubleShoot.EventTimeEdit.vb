' Lets a user correct the eight recorded moments of a completed run: CallReceived, Dispatched,
' EnRoute, OnScene, Contact, Transport, Arrived and Clear. Activating a grid row copies that run's
' values from dsTime into pairs of date and time boxes. The save button checks every box, then
' writes each moment back to CallSheet by run number. It then refills dsTime with the filters from
' the check boxes and date pickers and rebinds the grid. Both handlers read dsTime's first table
' by the grid's active row index, so the boxes must be filled by row activation before a save
' reads them.
Partial Public Class frmTroubleShoot
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the activated run's eight moments from the first table of dsTime into the date and
    ''' time box pairs. The grid row's index is used directly as the table row position, so the
    ''' grid's row order has to match the table's. Each box has its own Try, so a value that cannot
    ''' be converted, such as a database null, sets only that box to its placeholder and leaves the
    ''' others filled.
    ''' </summary>
    Private Sub grdTimes_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdTimes.AfterRowActivate
        Try
            ' HH gives a 24-hour clock, so an afternoon time shows as 14:05:09 rather than
            ' 2:05:09. The date part is dropped here and shown in the matching date box.
            txtCallTime.Text = Format(Convert.ToDateTime(dsTime.Tables(0).Rows(Me.grdTimes.ActiveRow.Index).Item("CallReceived")), "HH:mm:ss")
        Catch
            ' With no active row, ActiveRow is Nothing and reading its Index throws as well, so
            ' every box ends up with its placeholder.
            txtCallTime.Text = "00:00:00"

        End Try
        Try
            ' ToShortDateString follows the current culture, so the day and month can appear in
            ' either order. The save converts the text back under the same culture.
            txtCallDate.Text = Convert.ToDateTime(dsTime.Tables(0).Rows(Me.grdTimes.ActiveRow.Index).Item("CallReceived")).ToShortDateString()
        Catch
            txtCallDate.Text = "mm/dd/yyyy"

        End Try
        Try
            txtDPTime.Text = Format(Convert.ToDateTime(dsTime.Tables(0).Rows(Me.grdTimes.ActiveRow.Index).Item("Dispatched")), "HH:mm:ss")
        Catch
            txtDPTime.Text = "00:00:00"

        End Try
        Try
            txtDPDate.Text = Convert.ToDateTime(dsTime.Tables(0).Rows(Me.grdTimes.ActiveRow.Index).Item("Dispatched")).ToShortDateString()
        Catch
            txtDPDate.Text = "mm/dd/yyyy"

        End Try
        Try
            txtERTime.Text = Format(Convert.ToDateTime(dsTime.Tables(0).Rows(Me.grdTimes.ActiveRow.Index).Item("EnRoute")), "HH:mm:ss")
        Catch
            txtERTime.Text = "00:00:00"

        End Try
        Try
            txtERDate.Text = Convert.ToDateTime(dsTime.Tables(0).Rows(Me.grdTimes.ActiveRow.Index).Item("EnRoute")).ToShortDateString()
        Catch
            txtERDate.Text = "mm/dd/yyyy"

        End Try
        Try
            txtOSTime.Text = Format(Convert.ToDateTime(dsTime.Tables(0).Rows(Me.grdTimes.ActiveRow.Index).Item("OnScene")), "HH:mm:ss")
        Catch
            txtOSTime.Text = "00:00:00"

        End Try
        Try
            txtOSDate.Text = Convert.ToDateTime(dsTime.Tables(0).Rows(Me.grdTimes.ActiveRow.Index).Item("OnScene")).ToShortDateString()
        Catch
            txtOSDate.Text = "mm/dd/yyyy"

        End Try
        Try
            txtCTTime.Text = Format(Convert.ToDateTime(dsTime.Tables(0).Rows(Me.grdTimes.ActiveRow.Index).Item("Contact")), "HH:mm:ss")
        Catch
            txtCTTime.Text = "00:00:00"

        End Try
        Try
            txtCTDate.Text = Convert.ToDateTime(dsTime.Tables(0).Rows(Me.grdTimes.ActiveRow.Index).Item("Contact")).ToShortDateString()
        Catch
            txtCTDate.Text = "mm/dd/yyyy"

        End Try
        Try
            txtTRTime.Text = Format(Convert.ToDateTime(dsTime.Tables(0).Rows(Me.grdTimes.ActiveRow.Index).Item("Transport")), "HH:mm:ss")
        Catch
            txtTRTime.Text = "00:00:00"

        End Try
        Try
            txtTRDate.Text = Convert.ToDateTime(dsTime.Tables(0).Rows(Me.grdTimes.ActiveRow.Index).Item("Transport")).ToShortDateString()
        Catch
            txtTRDate.Text = "mm/dd/yyyy"

        End Try
        Try
            txtARTime.Text = Format(Convert.ToDateTime(dsTime.Tables(0).Rows(Me.grdTimes.ActiveRow.Index).Item("Arrived")), "HH:mm:ss")
        Catch
            txtARTime.Text = "00:00:00"

        End Try
        Try
            txtARDate.Text = Convert.ToDateTime(dsTime.Tables(0).Rows(Me.grdTimes.ActiveRow.Index).Item("Arrived")).ToShortDateString()
        Catch
            txtARDate.Text = "mm/dd/yyyy"

        End Try
        Try
            txtCLTime.Text = Format(Convert.ToDateTime(dsTime.Tables(0).Rows(Me.grdTimes.ActiveRow.Index).Item("Clear")), "HH:mm:ss")
        Catch
            txtCLTime.Text = "00:00:00"

        End Try
        Try
            txtCLDate.Text = Convert.ToDateTime(dsTime.Tables(0).Rows(Me.grdTimes.ActiveRow.Index).Item("Clear")).ToShortDateString()
        Catch
            txtCLDate.Text = "mm/dd/yyyy"

        End Try

    End Sub


    ''' <summary>
    ''' Writes the moments from the eight box pairs back to CallSheet for the active run, one UPDATE
    ''' per column. It then reloads dsTime and rebinds the grid so the stored values appear.
    ''' </summary>
    Private Sub btnAETime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAETime.Click
        ' Nothing is written without an active run, or while a box holds its placeholder or another
        ' text that is no date or time, so a save never stops halfway.
        If Me.grdTimes.ActiveRow Is Nothing Then
            Exit Sub
        End If
        ' Boxes are checked in on-screen order, date before time, and the first one that fails
        ' gets the focus.
        For Each Box As TextBox In New TextBox() {txtCallDate, txtCallTime, txtDPDate, txtDPTime, txtERDate, txtERTime, txtOSDate, txtOSTime, _
                                                  txtCTDate, txtCTTime, txtTRDate, txtTRTime, txtARDate, txtARTime, txtCLDate, txtCLTime}
            If Not IsDate(Box.Text) Then
                MsgBox("Please Check Date and Time Format", MsgBoxStyle.Critical, "RENVOBEX CAD")
                Box.Select()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        ' The run number is read from the dataset before the dataset is replaced below, and it
        ' keys every UPDATE.
        Dim RunNumber As Integer = dsTime.Tables(0).Rows(Me.grdTimes.ActiveRow.Index).Item("Run")
        Dim Command As New SqlClient.SqlCommand
        Dim Connection As New SqlClient.SqlConnection((New RENVOBEX.DAC.Connection).Value)
        Dim SQLErrs As SqlClient.SqlException

        ' Takes the day from the date box and the time of day from the time box.
        ' Convert.ToDateTime on a time-only text such as 14:05:09 gives today's day with that
        ' time, and ToLongTimeString keeps only the 14:05:09 part. The date box converts to
        ' midnight, and ToShortDateString keeps only the day. The joined text is therefore that
        ' day at 14:05:09.
        Dim ConcatDateTime1 As Date = CDate(Convert.ToDateTime(txtCallDate.Text).ToShortDateString & " " & Convert.ToDateTime(txtCallTime.Text).ToLongTimeString)
        ' Each moment goes to the server as a Date parameter, whatever the culture's date order.
        Dim SQLUpdate1 As String = "Update CallSheet Set CallReceived = @Time where Run = @Run"
        With Command
            .Connection = Connection
            .CommandType = CommandType.Text
            .CommandText = SQLUpdate1
            ' AddWithValue infers each parameter's type from the value passed, a Date for @Time
            ' and an Integer for @Run.
            .Parameters.AddWithValue("@Time", ConcatDateTime1)
            .Parameters.AddWithValue("@Run", RunNumber)
        End With
        ' The connection is opened once here and reused by every later update and by the reload
        ' below. When it cannot be opened, the message is shown and nothing more is tried.
        Try
            Connection.Open()
            Command.ExecuteNonQuery()
        Catch SQLErrs
            MsgBox(SQLErrs.Message)
        End Try
        If Connection.State <> ConnectionState.Open Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' Each column is a separate UPDATE with no transaction, so columns written before a
        ' failure stay written. Only SqlException is caught; the text-to-date conversions sit
        ' outside the Try blocks, and the check at the top lets through only boxes that convert.
        Dim ConcatDateTime2 As Date = CDate(Convert.ToDateTime(txtDPDate.Text).ToShortDateString & " " & Convert.ToDateTime(txtDPTime.Text).ToLongTimeString)
        Dim SQLUpdate2 As String = "Update CallSheet Set Dispatched = @Time where Run = @Run"
        With Command
            .Connection = Connection
            .CommandType = CommandType.Text
            .CommandText = SQLUpdate2
            ' The same command object is reused, so its old parameters must be cleared. Without
            ' this, adding @Time again would give the command two parameters with the same name.
            .Parameters.Clear()
            .Parameters.AddWithValue("@Time", ConcatDateTime2)
            .Parameters.AddWithValue("@Run", RunNumber)
        End With
        Try
            Command.ExecuteNonQuery()
        Catch SQLErrs
            MsgBox(SQLErrs.Message)
        End Try

        Dim ConcatDateTime3 As Date = CDate(Convert.ToDateTime(txtERDate.Text).ToShortDateString & " " & Convert.ToDateTime(txtERTime.Text).ToLongTimeString)
        Dim SQLUpdate3 As String = "Update CallSheet Set EnRoute = @Time where Run = @Run"
        With Command
            .Connection = Connection
            .CommandType = CommandType.Text
            .CommandText = SQLUpdate3
            .Parameters.Clear()
            .Parameters.AddWithValue("@Time", ConcatDateTime3)
            .Parameters.AddWithValue("@Run", RunNumber)
        End With
        Try
            Command.ExecuteNonQuery()
        Catch SQLErrs
            MsgBox(SQLErrs.Message)
        End Try

        Dim ConcatDateTime4 As Date = CDate(Convert.ToDateTime(txtOSDate.Text).ToShortDateString & " " & Convert.ToDateTime(txtOSTime.Text).ToLongTimeString)
        Dim SQLUpdate4 As String = "Update CallSheet Set OnScene = @Time where Run = @Run"
        With Command
            .Connection = Connection
            .CommandType = CommandType.Text
            .CommandText = SQLUpdate4
            .Parameters.Clear()
            .Parameters.AddWithValue("@Time", ConcatDateTime4)
            .Parameters.AddWithValue("@Run", RunNumber)
        End With
        Try
            Command.ExecuteNonQuery()
        Catch SQLErrs
            MsgBox(SQLErrs.Message)
        End Try
        ' Only an exact text match sends the Contact column down the literal branch; the same day
        ' written any other way goes through the parameter path. In the literal branch the Contact
        ' time box is not used.
        If txtCTDate.Text <> "1/1/1900" Then
            Dim ConcatDateTime5 As Date = CDate(Convert.ToDateTime(txtCTDate.Text).ToShortDateString & " " & Convert.ToDateTime(txtCTTime.Text).ToLongTimeString)
            Dim SQLUpdate5 As String = "Update CallSheet Set Contact = @Time where Run = @Run"
            With Command
                .Connection = Connection
                .CommandType = CommandType.Text
                .CommandText = SQLUpdate5
                .Parameters.Clear()
                .Parameters.AddWithValue("@Time", ConcatDateTime5)
                .Parameters.AddWithValue("@Run", RunNumber)
            End With
            Try
                Command.ExecuteNonQuery()
            Catch SQLErrs
                MsgBox(SQLErrs.Message)
            End Try
        Else
            ' The value and the run number are spliced into the text. The parameters are cleared
            ' so the ones left from the previous update are not sent with this command.
            Dim SQLUpdate5 As String = "Update CallSheet Set Contact = '" & "1/1/1900" & "'  where Run  = '" & RunNumber & "'"
            With Command
                .Connection = Connection
                .CommandType = CommandType.Text
                .CommandText = SQLUpdate5
                .Parameters.Clear()
            End With
            Try
                Command.ExecuteNonQuery()
            Catch SQLErrs
                MsgBox(SQLErrs.Message)
            End Try
        End If
        Dim ConcatDateTime6 As Date = CDate(Convert.ToDateTime(txtTRDate.Text).ToShortDateString & " " & Convert.ToDateTime(txtTRTime.Text).ToLongTimeString)
        Dim SQLUpdate6 As String = "Update CallSheet Set Transport = @Time where Run = @Run"
        With Command
            .Connection = Connection
            .CommandType = CommandType.Text
            .CommandText = SQLUpdate6
            .Parameters.Clear()
            .Parameters.AddWithValue("@Time", ConcatDateTime6)
            .Parameters.AddWithValue("@Run", RunNumber)
        End With
        Try
            Command.ExecuteNonQuery()
        Catch SQLErrs
            MsgBox(SQLErrs.Message)
        End Try

        Dim ConcatDateTime7 As Date = CDate(Convert.ToDateTime(txtARDate.Text).ToShortDateString & " " & Convert.ToDateTime(txtARTime.Text).ToLongTimeString)

        Dim SQLUpdate7 As String = "Update CallSheet Set Arrived = @Time where Run = @Run"
        With Command
            .Connection = Connection
            .CommandType = CommandType.Text
            .CommandText = SQLUpdate7
            .Parameters.Clear()
            .Parameters.AddWithValue("@Time", ConcatDateTime7)
            .Parameters.AddWithValue("@Run", RunNumber)
        End With
        Try
            Command.ExecuteNonQuery()
        Catch SQLErrs
            MsgBox(SQLErrs.Message)
        End Try
        Dim ConcatDateTime8 As Date = CDate(Convert.ToDateTime(txtCLDate.Text).ToShortDateString & " " & Convert.ToDateTime(txtCLTime.Text).ToLongTimeString)
        Dim SQLUpdate8 As String = "Update CallSheet Set Clear = @Time where Run = @Run"
        With Command
            .Connection = Connection
            .CommandType = CommandType.Text
            .CommandText = SQLUpdate8
            .Parameters.Clear()
            .Parameters.AddWithValue("@Time", ConcatDateTime8)
            .Parameters.AddWithValue("@Run", RunNumber)
        End With
        Try
            Command.ExecuteNonQuery()
        Catch SQLErrs
            MsgBox(SQLErrs.Message)
        Finally
            ' The command is released only after the last update; the reload below builds its own.
            Command = Nothing
        End Try

        ' The old dataset is dropped and a fresh one is filled below, so both handlers read the
        ' reloaded rows through Tables(0).
        dsTime = Nothing


        Dim DateBegin As Date
        Dim DateEnd As Date
        Dim CancelIt As Boolean = False
        Dim RefusedIt As Boolean = False


        If chkCancel.Checked = True Then
            CancelIt = True
        End If

        If chkRefused.Checked = True Then
            RefusedIt = True
        End If

        ' Round-tripping through ToShortDateString removes the picker's time of day, so each bound
        ' is midnight of its day. BETWEEN includes both bounds.
        DateBegin = CDate(dtTimeBegin.Value.ToShortDateString)

        DateEnd = CDate(dtTimeEnd.Value.ToShortDateString)
        Dim DA As New SqlClient.SqlDataAdapter

        dsTime = New DataSet

        DA.SelectCommand = New SqlClient.SqlCommand
        With DA.SelectCommand

            .Connection = Connection
            ' The two check boxes select one of four exact filters: a checked box requires its
            ' column to be '1', and an unchecked box requires '0'. Both unchecked therefore lists
            ' only runs that are neither cancelled nor refused. Every branch also requires
            ' Complete = '1' and sorts by run.
            If CancelIt = True And RefusedIt = False Then
                .CommandText = "select Run,CallDate,CallReceived,Dispatched,EnRoute,OnScene,Contact,Transport,Arrived,Clear from CallSheet where Complete ='1' and Cancel = '1' and Refused= '0' and CallDate between @DateBegin" & _
                "  and   @DateEnd order by Run asc"
            ElseIf RefusedIt = True And CancelIt = False Then
                .CommandText = "select Run,CallDate,CallReceived,Dispatched,EnRoute,OnScene,Contact,Transport,Arrived,Clear from CallSheet where Complete ='1' and Cancel = '0' and Refused= '1' and CallDate between @DateBegin" & _
                "  and   @DateEnd order by Run asc"
            ElseIf CancelIt = True And RefusedIt = True Then
                .CommandText = "select Run,CallDate,CallReceived,Dispatched,EnRoute,OnScene,Contact,Transport,Arrived,Clear from CallSheet where Complete ='1' and Cancel = '1' and Refused= '1' and CallDate between @DateBegin" & _
                "  and   @DateEnd order by Run asc"
            Else
                .CommandText = "select Run,CallDate,CallReceived,Dispatched,EnRoute,OnScene,Contact,Transport,Arrived,Clear from CallSheet where Complete ='1' and Cancel = '0' and Refused= '0' and CallDate between @DateBegin" & _
                "  and   @DateEnd order by Run asc"
            End If
            .Parameters.AddWithValue("@DateBegin", DateBegin)
            .Parameters.AddWithValue("@DateEnd", DateEnd)
            .CommandType = CommandType.Text

        End With

        ' Fill leaves an already open connection open, so it is closed explicitly right after. The
        ' new table is the first in dsTime, which the row-activate handler and the next save read
        ' by index.
        DA.Fill(dsTime, "CallSheet")
        Connection.Close()

        ' Rebinding the grid shows the reloaded rows, including the values just written.
        grdTimes.DataSource = dsTime

        ' The wait cursor is restored when the whole save and reload finishes, or above when the
        ' connection cannot be opened.
        Me.Cursor = Cursors.Default

    End Sub

End Class
