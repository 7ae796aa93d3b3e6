' Handles the fill-times button on the troubleshooting form. After a Yes/No prompt, it walks the
' rows last loaded into the form's dsTime field and, for each run, issues a separate CallSheet
' UPDATE for each blank stage it can fill, in the chain Dispatched, EnRoute, OnScene, Contact,
' Transport, Arrived, Clear. A blank stage is filled only when the stages before it are an
' unbroken run of set values starting at Dispatched, followed by blanks; it then gets the last set
' stage, or CallReceived when none is set, plus one second. Every choice uses the values as
' loaded, so a time written earlier in the pass never feeds a later stage. Afterwards dsTime is
' rebuilt from CallSheet with a query picked by two check boxes and two date pickers, bound to
' grdTimes, and becomes the table the next click fills from.
Imports System.Data.SqlClient
Imports RENVOBEX.DAC
Partial Public Class frmTroubleShoot
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills blank stage times on the rows already held in dsTime, then reloads dsTime and rebinds
    ''' the grid, whether or not the user confirmed, unless the database cannot be reached. The rows
    ''' filled are the ones from the previous load, not a fresh query. Before Get Times has loaded
    ''' that table there is nothing to fill, and nothing is done.
    ''' </summary>
    Private Sub btnFillTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFillTime.Click
        ' dsTime stays Nothing until some load has filled it, and the loop below indexes its
        ' Tables(0) directly, so this check has to come before anything else touches it.
        If dsTime Is Nothing Then
            Exit Sub
        End If
        If MsgBox("All blank time(s) will be modify by database default" & vbCrLf & _
                  "If you have question, Please contact RENVOBEX Support" & vbCrLf & _
                  "Are you sure?", MsgBoxStyle.YesNo, "RENVOBEX Database") = MsgBoxResult.Yes Then

            ' The wait cursor is set only on the Yes path; the connection-failure exit and the end
            ' of the reload both put the default cursor back.
            Cursor = Cursors.WaitCursor

            ' One SqlCommand is reused for every UPDATE. Each branch rewrites its text and clears
            ' and re-adds both parameters, so no value carries over from the previous stage or
            ' row.
            Dim Command As New SqlCommand
            Dim sCommand As String
            ' One connection serves every update in the loop. It is opened before the loop and
            ' stays open for the rest; when it cannot be opened, the message is shown and the
            ' handler ends.
            Dim Connection As New SqlConnection(New RENVOBEX.DAC.Connection().Value)
            Dim Count As Integer
            Dim Run As Integer
            ' These locals hold the row's times exactly as loaded and are never reassigned after a
            ' write. Every branch therefore tests the loaded values: a stage filled a moment ago
            ' still counts as blank for the stages after it.
            Dim CallReceived As Date
            Dim Dispatched As Date
            Dim EnRoute As Date
            Dim OnScene As Date
            Dim Contact As Date
            Dim Transport As Date
            Dim Arrived As Date
            Dim Clear As Date
            Try
                Connection.Open()
            Catch ErrException As SqlException
                MsgBox(ErrException.Message)
                Cursor = Cursors.Default
                Exit Sub
            End Try

            ' Rows are visited in the order the last load left them (the reload sorts by Run). No
            ' transaction wraps the loop, so each UPDATE stands on its own and stays written even
            ' if a later one fails.
            For Count = 0 To dsTime.Tables(0).Rows.Count - 1
                ' A NULL in any of these columns counts as blank, as 1 Jan 1900 does.
                Run = dsTime.Tables(0).Rows(Count).Item("Run")
                ' CallReceived is passed through StageTime like the others but is never tested
                ' against the blank value. When it is loaded as that value itself, every fill that
                ' uses it becomes that day at 00:00:01.
                CallReceived = StageTime(dsTime.Tables(0).Rows(Count).Item("CallReceived"))
                Dispatched = StageTime(dsTime.Tables(0).Rows(Count).Item("Dispatched"))
                EnRoute = StageTime(dsTime.Tables(0).Rows(Count).Item("EnRoute"))
                OnScene = StageTime(dsTime.Tables(0).Rows(Count).Item("OnScene"))
                Contact = StageTime(dsTime.Tables(0).Rows(Count).Item("Contact"))
                Transport = StageTime(dsTime.Tables(0).Rows(Count).Item("Transport"))
                Arrived = StageTime(dsTime.Tables(0).Rows(Count).Item("Arrived"))
                Clear = StageTime(dsTime.Tables(0).Rows(Count).Item("Clear"))
                'Dispatched-------------------------------------------
                If Dispatched = "1/1/1900" Then

                    ' Dispatched has no earlier stage but CallReceived, so a blank Dispatched is
                    ' always filled from it. For example, CallReceived 10:00:00 gives Dispatched
                    ' 10:00:01.
                    sCommand = "Update CallSheet Set Dispatched = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", CallReceived.AddSeconds(1))
                    ' Run is sent as a string parameter. The WHERE clause writes to every
                    ' CallSheet row carrying that Run value, not just the row being walked.
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    ' Every branch points the command at the same connection opened before the
                    ' loop; no branch creates a connection of its own.
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    ' Open throws when the connection is already open, and the empty catch lets
                    ' every update reuse the connection opened before the loop.
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        ' A failed UPDATE shows the server's message and the loop goes on to the
                        ' next stage and row; only SqlException is caught here.
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try

                End If
                'EnRoute------------------------------------------
                If EnRoute = "1/1/1900" And Dispatched <> "1/1/1900" Then

                    ' The two EnRoute branches cover both states of Dispatched, so a blank EnRoute
                    ' is always filled. It comes from Dispatched when that was loaded set,
                    ' otherwise from CallReceived, because a Dispatched written just above is not
                    ' visible in the local.
                    sCommand = "Update CallSheet Set EnRoute = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", Dispatched.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try
                ElseIf EnRoute = "1/1/1900" And Dispatched = "1/1/1900" Then
                    ' With Dispatched and EnRoute both loaded blank and CallReceived at 10:00:00,
                    ' both get 10:00:01, since each is CallReceived plus one second.
                    sCommand = "Update CallSheet Set EnRoute = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", CallReceived.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try

                End If
                'OnScene
                If OnScene = "1/1/1900" And EnRoute <> "1/1/1900" And Dispatched <> "1/1/1900" Then

                    ' From OnScene on, each stage has one branch per length of the set run before
                    ' it. Here that is EnRoute and Dispatched both set (use EnRoute), only
                    ' Dispatched set (use Dispatched), or neither set (use CallReceived).
                    sCommand = "Update CallSheet Set OnScene = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", EnRoute.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try
                ElseIf OnScene = "1/1/1900" And EnRoute = "1/1/1900" And Dispatched <> "1/1/1900" Then
                    sCommand = "Update CallSheet Set OnScene = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", Dispatched.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try

                ElseIf OnScene = "1/1/1900" And EnRoute = "1/1/1900" And Dispatched = "1/1/1900" Then
                    ' No branch handles EnRoute set with Dispatched blank, so in that state
                    ' OnScene stays blank on this pass, although the Dispatched update above has
                    ' already run for the row.
                    sCommand = "Update CallSheet Set OnScene = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", CallReceived.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try
                End If
                '-------------------------------------------------------------------------
                If Contact = "1/1/1900" And OnScene <> "1/1/1900" And EnRoute <> "1/1/1900" And Dispatched <> "1/1/1900" Then

                    ' Contact has four branches, for a set run of three, two, one or no stages
                    ' from Dispatched, each adding one second to the run's last stage. Any gap in
                    ' the run, such as OnScene set while EnRoute is blank, matches none of them
                    ' and Contact is left blank.
                    sCommand = "Update CallSheet Set Contact = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", OnScene.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try
                ElseIf Contact = "1/1/1900" And OnScene = "1/1/1900" And EnRoute <> "1/1/1900" And Dispatched <> "1/1/1900" Then

                    sCommand = "Update CallSheet Set Contact = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    ' This is the two-stage run: Dispatched and EnRoute set, OnScene blank, so
                    ' Contact is EnRoute plus one second.
                    Command.Parameters.AddWithValue("@Time", EnRoute.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try
                ElseIf Contact = "1/1/1900" And OnScene = "1/1/1900" And EnRoute = "1/1/1900" And Dispatched <> "1/1/1900" Then

                    sCommand = "Update CallSheet Set Contact = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", Dispatched.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try

                ElseIf Contact = "1/1/1900" And OnScene = "1/1/1900" And EnRoute = "1/1/1900" And Dispatched = "1/1/1900" Then
                    sCommand = "Update CallSheet Set Contact = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    ' When Dispatched, EnRoute and OnScene were all loaded blank, Contact falls
                    ' back to CallReceived, just as those three did above.
                    Command.Parameters.AddWithValue("@Time", CallReceived.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try
                End If
                '-----------------------------------------Transport-------------------------------
                If Transport = "1/1/1900" And Contact <> "1/1/1900" And OnScene <> "1/1/1900" And EnRoute <> "1/1/1900" And Dispatched <> "1/1/1900" Then

                    ' Transport has five branches, for set runs of four down to none. Example:
                    ' Dispatched 10:02:00, EnRoute and OnScene blank, Contact 10:20:00. EnRoute
                    ' and OnScene each get 10:02:01, but Transport matches none of these branches
                    ' because Contact is set while OnScene was loaded blank. Arrived and Clear
                    ' then match none of theirs either, so those stages stay blank.
                    sCommand = "Update CallSheet Set Transport = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", Contact.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try


                ElseIf Transport = "1/1/1900" And Contact = "1/1/1900" And OnScene <> "1/1/1900" And EnRoute <> "1/1/1900" And Dispatched <> "1/1/1900" Then

                    sCommand = "Update CallSheet Set Transport = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    ' A run of Dispatched, EnRoute and OnScene with Contact blank gives Transport
                    ' OnScene plus one second.
                    Command.Parameters.AddWithValue("@Time", OnScene.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try


                ElseIf Transport = "1/1/1900" And Contact = "1/1/1900" And OnScene = "1/1/1900" And EnRoute <> "1/1/1900" And Dispatched <> "1/1/1900" Then

                    sCommand = "Update CallSheet Set Transport = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", EnRoute.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try


                ElseIf Transport = "1/1/1900" And Contact = "1/1/1900" And OnScene = "1/1/1900" And EnRoute = "1/1/1900" And Dispatched <> "1/1/1900" Then

                    sCommand = "Update CallSheet Set Transport = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    ' Only Dispatched set in the run: Transport is Dispatched plus one second, the
                    ' same instant any blank EnRoute, OnScene or Contact received above.
                    Command.Parameters.AddWithValue("@Time", Dispatched.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try

                ElseIf Transport = "1/1/1900" And Contact = "1/1/1900" And OnScene = "1/1/1900" And EnRoute = "1/1/1900" And Dispatched = "1/1/1900" Then

                    sCommand = "Update CallSheet Set Transport = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    ' All earlier stages loaded blank, so Transport takes CallReceived plus one
                    ' second.
                    Command.Parameters.AddWithValue("@Time", CallReceived.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try
                End If
                '--------------------------------Arrived---------------------------------

                If Arrived = "1/1/1900" And Transport <> "1/1/1900" And Contact <> "1/1/1900" And OnScene <> "1/1/1900" And EnRoute <> "1/1/1900" And Dispatched <> "1/1/1900" Then

                    ' Arrived has six branches, for set runs of five down to none, again taking
                    ' the last set stage plus one second.
                    sCommand = "Update CallSheet Set Arrived = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", Transport.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try


                ElseIf Arrived = "1/1/1900" And Transport = "1/1/1900" And Contact <> "1/1/1900" And OnScene <> "1/1/1900" And EnRoute <> "1/1/1900" And Dispatched <> "1/1/1900" Then

                    sCommand = "Update CallSheet Set Arrived = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    ' Transport blank after a set run ending at Contact gives Arrived Contact plus
                    ' one second, the same value a blank Transport got above.
                    Command.Parameters.AddWithValue("@Time", Contact.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try

                ElseIf Arrived = "1/1/1900" And Transport = "1/1/1900" And Contact = "1/1/1900" And OnScene <> "1/1/1900" And EnRoute <> "1/1/1900" And Dispatched <> "1/1/1900" Then

                    sCommand = "Update CallSheet Set Arrived = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", OnScene.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try

                ElseIf Arrived = "1/1/1900" And Transport = "1/1/1900" And Contact = "1/1/1900" And OnScene = "1/1/1900" And EnRoute <> "1/1/1900" And Dispatched <> "1/1/1900" Then

                    sCommand = "Update CallSheet Set Arrived = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", EnRoute.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try

                ElseIf Arrived = "1/1/1900" And Transport = "1/1/1900" And Contact = "1/1/1900" And OnScene = "1/1/1900" And EnRoute = "1/1/1900" And Dispatched <> "1/1/1900" Then

                    sCommand = "Update CallSheet Set Arrived = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", Dispatched.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try

                ElseIf Arrived = "1/1/1900" And Transport = "1/1/1900" And Contact = "1/1/1900" And OnScene = "1/1/1900" And EnRoute = "1/1/1900" And Dispatched = "1/1/1900" Then

                    sCommand = "Update CallSheet Set Arrived = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    ' All five earlier stages loaded blank, so Arrived is CallReceived plus one
                    ' second.
                    Command.Parameters.AddWithValue("@Time", CallReceived.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try
                End If

                '--------------------------------Clear---------------------------------

                If Clear = "1/1/1900" And Arrived <> "1/1/1900" And Transport <> "1/1/1900" And Contact <> "1/1/1900" And OnScene <> "1/1/1900" And EnRoute <> "1/1/1900" And Dispatched <> "1/1/1900" Then

                    ' Clear is the last stage and has seven branches, for set runs of six down to
                    ' none. Of the 64 possible blank/set combinations of the six earlier stages,
                    ' only these seven lead to a write.
                    sCommand = "Update CallSheet Set Clear = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", Arrived.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try


                ElseIf Clear = "1/1/1900" And Arrived = "1/1/1900" And Transport <> "1/1/1900" And Contact <> "1/1/1900" And OnScene <> "1/1/1900" And EnRoute <> "1/1/1900" And Dispatched <> "1/1/1900" Then

                    sCommand = "Update CallSheet Set Clear = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    ' Arrived blank after a set run ending at Transport gives Clear Transport plus
                    ' one second, matching the Arrived written just above.
                    Command.Parameters.AddWithValue("@Time", Transport.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try

                ElseIf Clear = "1/1/1900" And Arrived = "1/1/1900" And Transport = "1/1/1900" And Contact <> "1/1/1900" And OnScene <> "1/1/1900" And EnRoute <> "1/1/1900" And Dispatched <> "1/1/1900" Then

                    sCommand = "Update CallSheet Set Clear = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", Contact.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try

                ElseIf Clear = "1/1/1900" And Arrived = "1/1/1900" And Transport = "1/1/1900" And Contact = "1/1/1900" And OnScene <> "1/1/1900" And EnRoute <> "1/1/1900" And Dispatched <> "1/1/1900" Then

                    sCommand = "Update CallSheet Set Clear = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", OnScene.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try

                ElseIf Clear = "1/1/1900" And Arrived = "1/1/1900" And Transport = "1/1/1900" And Contact = "1/1/1900" And OnScene = "1/1/1900" And EnRoute <> "1/1/1900" And Dispatched <> "1/1/1900" Then

                    sCommand = "Update CallSheet Set Clear = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    ' Only Dispatched and EnRoute set: Clear is EnRoute plus one second, as are
                    ' the blank OnScene, Contact, Transport and Arrived for this row.
                    Command.Parameters.AddWithValue("@Time", EnRoute.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try

                ElseIf Clear = "1/1/1900" And Arrived = "1/1/1900" And Transport = "1/1/1900" And Contact = "1/1/1900" And OnScene = "1/1/1900" And EnRoute = "1/1/1900" And Dispatched <> "1/1/1900" Then

                    sCommand = "Update CallSheet Set Clear = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", Dispatched.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try

                ElseIf Clear = "1/1/1900" And Arrived = "1/1/1900" And Transport = "1/1/1900" And Contact = "1/1/1900" And OnScene = "1/1/1900" And EnRoute = "1/1/1900" And Dispatched = "1/1/1900" Then

                    ' When every stage from Dispatched to Clear was loaded blank, all seven are
                    ' written as CallReceived plus one second, the same instant.
                    sCommand = "Update CallSheet Set Clear = @Time where Run = @Run"
                    Command.CommandText = sCommand
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Time", CallReceived.AddSeconds(1))
                    Command.Parameters.AddWithValue("@Run", CStr(Run))
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Try
                        Connection.Open()
                    Catch

                    End Try

                    Try
                        Command.ExecuteNonQuery()
                    Catch ErrException As SqlException
                        MsgBox(ErrException.Message)
                    End Try
                End If

            Next

            ' This closes the single connection shared by all the updates; the reload below builds
            ' and uses its own.
            Command = Nothing
            Connection.Close()

        End If

        ' The reload's connection is never opened here: SqlDataAdapter.Fill opens a closed
        ' connection itself and closes it again when it finishes.
        Dim SelectConnection As New SqlConnection(New RENVOBEX.DAC.Connection().Value)
        ' dsTime is replaced by a new DataSet below, so rows from the earlier load never mix with
        ' the new ones.
        dsTime = Nothing
        Dim ShowCancel As Boolean
        Dim ShowRefused As Boolean
        ShowCancel = False
        ShowRefused = False

        ' The two flags copy the check boxes one to one and serve only to pick one of the four
        ' fixed queries below.
        If chkCancel.Checked = True Then
            ShowCancel = True

        End If

        If chkRefused.Checked = True Then
            ShowRefused = True

        End If
        ' Converting through ToShortDateString and back to Date drops the pickers' time of day,
        ' leaving midnight of each chosen day. BETWEEN includes both bounds, so if CallDate holds
        ' a time, a row later than midnight on the end day falls outside the range.
        Dim Begin As Date = dtTimeBegin.Value.ToShortDateString
        Dim TillDate As Date = dtTimeEnd.Value.ToShortDateString

        Dim dataAdapter As New SqlDataAdapter()
        dsTime = New DataSet

        dataAdapter.SelectCommand = New SqlCommand()

        With dataAdapter.SelectCommand
            .Connection = SelectConnection


            ' Each check box selects an exact flag value rather than widening the set. Cancel
            ' checked alone returns only cancelled, non-refused rows; both checked returns only
            ' rows that are both cancelled and refused; neither returns rows with both flags 0.
            ' All four queries require Complete = '1'.
            If ShowCancel = True And ShowRefused = False Then
                ' The select list must keep Run and the eight time columns under these names,
                ' because the fill loop reads them by name on the next click. CallDate is selected
                ' but not read there.
                .CommandText = "select Run,CallDate,CallReceived,Dispatched,EnRoute,OnScene,Contact,Transport,Arrived,Clear" & _
                               " from CallSheet where Complete ='1' and Cancel = '1' and Refused= '0' and CallDate between @Begin" & _
                               "  and   @TillDate order by Run asc"


            ElseIf ShowRefused = True And ShowCancel = False Then
                .CommandText = "select Run,CallDate,CallReceived,Dispatched,EnRoute,OnScene,Contact,Transport,Arrived,Clear" & _
                               " from CallSheet where Complete ='1' and Cancel = '0' and Refused= '1' and CallDate between @Begin" & _
                               "  and   @TillDate order by Run asc"

            ElseIf ShowCancel = True And ShowRefused = True Then
                .CommandText = "select Run,CallDate,CallReceived,Dispatched,EnRoute,OnScene,Contact,Transport,Arrived,Clear" & _
                               " from CallSheet where Complete ='1' and Cancel = '1' and Refused= '1' and CallDate between @Begin" & _
                               "  and   @TillDate order by Run asc"

            Else
                .CommandText = "select Run,CallDate,CallReceived,Dispatched,EnRoute,OnScene,Contact,Transport,Arrived,Clear" & _
                               " from CallSheet where Complete ='1' and Cancel = '0' and Refused= '0' and CallDate between @Begin" & _
                               "  and   @TillDate order by Run asc"

            End If
            ' Both dates go as Date-typed parameters, so the server compares them as dates rather
            ' than as text in the query.
            .Parameters.AddWithValue("@Begin", Begin)
            .Parameters.AddWithValue("@TillDate", TillDate)
            .CommandType = CommandType.Text
        End With

        ' The new DataSet gets this as its only table, named CallSheet, so it is the Tables(0)
        ' that the fill loop indexes next time.
        dataAdapter.Fill(dsTime, "CallSheet")
        ' The grid is bound to the whole DataSet, so rebinding after every click shows the rows as
        ' just reloaded, including any times written above.
        grdTimes.DataSource = dsTime
        ' Resetting here covers both paths: it ends the wait cursor set on Yes and is harmless
        ' when the user chose No.
        Cursor = Cursors.Default

    End Sub
End Class
