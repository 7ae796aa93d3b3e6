Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Reflection
Imports EditSQLViewDesign

' The tests drive the real form and share one database, one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The dispatch database, read and written through the program's own connection string.</summary>
Friend Module Db

    Private Function Command(ByVal connection As SqlConnection, ByVal sql As String, ByVal values As Object()) As SqlCommand
        Dim cmd As New SqlCommand(sql, connection)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
        Next
        Return cmd
    End Function

    ''' <summary>Runs a statement whose values are @p0, @p1, ...</summary>
    Sub Exec(ByVal sql As String, ParamArray values As Object())
        Using connection As New SqlConnection(New RENVOBEX.DAC.Connection().Value)
            connection.Open()
            Command(connection, sql, values).ExecuteNonQuery()
        End Using
    End Sub

    Function Table(ByVal sql As String, ParamArray values As Object()) As DataTable
        Using connection As New SqlConnection(New RENVOBEX.DAC.Connection().Value)
            Dim result As New DataTable
            connection.Open()
            result.Load(Command(connection, sql, values).ExecuteReader())
            Return result
        End Using
    End Function

    Function Value(ByVal sql As String, ParamArray values As Object()) As Object
        Return Table(sql, values).Rows(0)(0)
    End Function

    ''' <summary>Empties the tables a test writes.</summary>
    Sub Clear(ParamArray tables As String())
        For Each name As String In tables
            Exec("delete from " & name)
        Next
    End Sub

End Module

''' <summary>
''' Answers the dialogs that open while it lives, in order. "Yes", "No" and "OK" click that button of
''' a message box; for the password dialog, the answer is typed into its box before OK. The text of
''' each message box is kept; a dialog with no answer left is closed and kept as "UNEXPECTED: ...".
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Private ReadOnly answers As Queue(Of String)
    Private WithEvents Timer As New Timer With {.Interval = 50}
    Public ReadOnly Property Messages As New List(Of String)

    Public Sub New(ParamArray answerList As String())
        answers = New Queue(Of String)(answerList)
        Timer.Start()
    End Sub

    Private Sub Answer() Handles Timer.Tick
        For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not dialog.Modal OrElse Not dialog.Visible Then Continue For
            Dim text As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim message As String = If(text Is Nothing, dialog.Text, CStr(text.GetValue(dialog)))
            If answers.Count = 0 Then
                Messages.Add("UNEXPECTED: " & message)
                dialog.Close()
                Continue For
            End If
            Dim reply As String = answers.Dequeue()
            If TypeOf dialog Is subWarning Then
                If Not Ui.Find(Of TextBox)(dialog, "txtPwd").Visible Then Messages.Add("UNEXPECTED: no password box")
                Ui.Find(Of TextBox)(dialog, "txtPwd").Text = reply
                reply = "OK"
            Else
                Messages.Add(message)
            End If
            dialog.Controls.OfType(Of Button)().Single(Function(b) b.Text = reply).PerformClick()
        Next
    End Sub

    ''' <summary>How many answers no dialog has asked for yet.</summary>
    Public ReadOnly Property Unused As Integer
        Get
            Return answers.Count
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Timer.Dispose()
    End Sub

End Class

''' <summary>While it lives, the program's connection string points at a port on this machine where no server listens.</summary>
Friend Class Unreachable
    Implements IDisposable

    Private ReadOnly setting As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("RENVOBEX")
    Private ReadOnly saved As String = setting.ConnectionString

    Public Sub New()
        setting.ConnectionString = "Data Source=127.0.0.1,1;Connect Timeout=1"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        setting.ConnectionString = saved
    End Sub

End Class

''' <summary>The program's window, as the start opens it, and its controls by name.</summary>
Friend Module Ui

    Function Start() As frmTroubleShoot
        Dim form As New frmTroubleShoot
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>A private field of the form, such as one of its DataSets.</summary>
    Function Field(Of T)(ByVal form As Form, ByVal name As String) As T
        Return CType(GetType(frmTroubleShoot).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), T)
    End Function

    ''' <summary>Selects a tab; tabs 3 and 4 ask for the password, answered with MRESCAD.</summary>
    Sub SelectTab(ByVal form As Form, ByVal index As Integer)
        If index >= 3 Then
            Using answer As New Dialogs("MRESCAD")
                Find(Of TabControl)(form, "TabControlExt1").SelectedIndex = index
                Assert.Empty(answer.Messages)
            End Using
        Else
            Find(Of TabControl)(form, "TabControlExt1").SelectedIndex = index
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks a button that opens no dialog.</summary>
    Sub Click(ByVal form As Form, ByVal name As String)
        Assert.Empty(ClickAnswering(form, name))
    End Sub

    ''' <summary>Clicks a button and answers the dialogs it opens; returns their messages.</summary>
    Function ClickAnswering(ByVal form As Form, ByVal name As String, ParamArray answers As String()) As List(Of String)
        Using dialogs As New Dialogs(answers)
            Find(Of Button)(form, name).PerformClick()
            Application.DoEvents()
            Assert.Equal(0, dialogs.Unused)
            Return dialogs.Messages
        End Using
    End Function

    ''' <summary>Makes row index of the grid the active row, as a click on it does.</summary>
    Sub PickRow(ByVal grid As DataGridView, ByVal index As Integer)
        grid.CurrentCell = grid.Rows(index).Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
        Application.DoEvents()
    End Sub

    ''' <summary>Runs the steps under a regional setting, such as en-GB's day-first dates.</summary>
    Sub InCulture(ByVal name As String, ByVal steps As Action)
        Dim saved = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(name)
        Try
            steps()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = saved
        End Try
    End Sub

    ''' <summary>The values of one column of the grid, top to bottom.</summary>
    Function Column(ByVal grid As DataGridView, ByVal key As String) As List(Of String)
        Dim values As New List(Of String)
        For Each row As DataGridViewRow In grid.Rows
            values.Add(Convert.ToString(row.Cells(grid.Columns.Cast(Of DataGridViewColumn).Single(Function(c) c.Name.Equals(key, StringComparison.OrdinalIgnoreCase)).Index).Value))
        Next
        Return values
    End Function

End Module

''' <summary>Rows that several tests write.</summary>
Friend Module Rows

    ''' <summary>
    ''' A completed call sheet received at the given moment, its stages one minute apart in order;
    ''' CallDate is the day it was received.
    ''' </summary>
    Sub AddRun(ByVal run As Integer, ByVal received As Date, Optional ByVal cancel As Integer = 0, Optional ByVal refused As Integer = 0)
        Exec("insert into CallSheet (Run, CallDate, CallReceived, Dispatched, EnRoute, OnScene, Contact, Transport, Arrived, Clear, Complete, Cancel, Refused) " &
             "values (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12)",
             run, received.Date, received, received.AddMinutes(1), received.AddMinutes(2), received.AddMinutes(3),
             received.AddMinutes(4), received.AddMinutes(5), received.AddMinutes(6), received.AddMinutes(7), 1, cancel, refused)
    End Sub

    Sub AddPatient(ByVal id As Integer, ByVal firstName As String, ByVal lastName As String, Optional ByVal code As String = Nothing,
                   Optional ByVal pickup As String = "Home", Optional ByVal destination As String = "Clinic", Optional ByVal active As Integer = 1,
                   Optional ByVal born As Date = #3/5/1980#)
        Exec("insert into Patient (PatientID, FirstName, LastName, SSN, DoB, LastPickupLocation, LastPUAddress, LastDestination, LastDestAddress, Active, CallerType, LastServiceType) " &
             "values (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11)",
             id, firstName, lastName, code, born, pickup, "1 Main St", destination, "9 Oak Ave", active, 2, 2)
    End Sub

    ''' <summary>Sets one stage time of a call sheet.</summary>
    Sub SetStage(ByVal run As Integer, ByVal stage As String, ByVal moment As Date)
        Exec("update CallSheet set " & stage & " = @p0 where Run = @p1", moment, run)
    End Sub

End Module
