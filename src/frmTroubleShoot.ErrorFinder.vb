Imports DalreNor.DalreNor
Imports RENVOBEX.DAL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmTroubleShoot
    Inherits System.Windows.Forms.Form

    Private Sub frmTroubleShoot_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every date range starts on today.
        dtBeginDate.Value = Today
        dtEndDate.Value = Today
        dtSDate.Value = Today
        dtEDate.Value = Today
        dtTimeBegin.Value = Today
        dtTimeEnd.Value = Today
        ' An error label with no errors goes back to this colour.
        LabelColor = Label1.ForeColor
    End Sub

    ''' <summary>
    ''' CallSheet is checked by the designer, so this runs before Load and the finder starts on
    ''' CallSheet.
    ''' </summary>
    Private Sub rdoCallSheet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoCallSheet.CheckedChanged
        If rdoCallSheet.Checked = True Then
            PickErrorTable("CallSheet", "Run")
        End If
    End Sub

    Private Sub rdoAppt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoAppt.CheckedChanged
        If rdoAppt.Checked = True Then
            PickErrorTable("Appointment", "AppointmentID")
        End If
    End Sub

    ''' <summary>
    ''' Sets the table the error finder works on and its key field, and clears the last results.
    ''' </summary>
    Private Sub PickErrorTable(ByVal table As String, ByVal keyField As String)
        tblName = table
        fldName = keyField
        ComplaintFldName = "Complaint"
        grpCallSheet.Text = tblName
        EData = False
        ServiceString = ""
        ComplaintString = ""
        CallerTypeString = ""
        Label1.Text = "ServiceType Errors"
        Label2.Text = "Complaint Errors"
        Label16.Text = "Caller Type Errors"
        Label1.ForeColor = LabelColor
        Label2.ForeColor = LabelColor
        Label16.ForeColor = LabelColor
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Employees has no fields to check.
        If rdoEMP.Checked = True Then
            MsgBox("Please pick CallSheet or Appointments", MsgBoxStyle.Information, "RENVOBEX Database")
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        ServiceString = FindErrors("ServiceType", Label1, "ServiceType Errors: ")
        ComplaintString = FindErrors(ComplaintFldName, Label2, "Complaint Errors: ")
        CallerTypeString = FindErrors("CallerType", Label16, "Caller Type Errors: ")
        EData = True
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Counts the rows of the picked table that have no value in the field, shows the count on the
    ''' label (red when there are any) and returns their keys, separated by commas.
    ''' </summary>
    Private Function FindErrors(ByVal field As String, ByVal countLabel As System.Windows.Forms.Label, ByVal caption As String) As String
        Dim dsErrors As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("select " & fldName & " from " & tblName & " where " & field & " is null order by " & fldName, New RENVOBEX.DAC.Connection().Value)
        da.Fill(dsErrors, "Errors")
        Dim keys As New List(Of String)
        For Each row As DataRow In dsErrors.Tables(0).Rows
            keys.Add(row(0).ToString)
        Next
        countLabel.Text = caption & keys.Count
        If keys.Count > 0 Then
            countLabel.ForeColor = Color.Red
        Else
            countLabel.ForeColor = LabelColor
        End If
        Return String.Join(", ", keys)
    End Function

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ShowErrors(ServiceString, "ServiceType")
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        ShowErrors(ComplaintString, "Complaint")
    End Sub

    Private Sub ShowErrors(ByVal keys As String, ByVal kind As String)
        If EData = False Then
            MsgBox("Please click Get Errors first", MsgBoxStyle.Information, "RENVOBEX Database")
        ElseIf keys = "" Then
            MsgBox("No " & kind & " Errors found", MsgBoxStyle.Information, "RENVOBEX Database")
        Else
            MsgBox(fldName & ": " & keys, MsgBoxStyle.Information, kind & " Errors")
        End If
    End Sub

    ''' <summary>
    ''' Gives the missing values of each checked kind the default of AdminSet row 1, then shows the
    ''' new counts.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If EData = False Then
            MsgBox("Please click Get Errors first", MsgBoxStyle.Information, "RENVOBEX Database")
            Exit Sub
        End If
        Dim dsAdmin As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("select AppServiceTypeID,AppComplaintID,AppCallerTypeID from AdminSet where ID = @ID", New RENVOBEX.DAC.Connection().Value)
        da.SelectCommand.Parameters.AddWithValue("@ID", 1)
        da.Fill(dsAdmin, "AdminSet")
        With dsAdmin.Tables(0).Rows(0)
            If CheckBox1.Checked Then FixErrors("ServiceType", .Item("AppServiceTypeID"))
            If CheckBox2.Checked Then FixErrors(ComplaintFldName, .Item("AppComplaintID"))
            If CheckBox3.Checked Then FixErrors("CallerType", .Item("AppCallerTypeID"))
        End With
        Button1_Click(sender, e)
    End Sub

    Private Sub FixErrors(ByVal field As String, ByVal value As Object)
        Dim conn As New SqlClient.SqlConnection(New RENVOBEX.DAC.Connection().Value)
        Dim cmd As New SqlClient.SqlCommand("update " & tblName & " set " & field & " = @Value where " & field & " is null", conn)
        cmd.Parameters.AddWithValue("@Value", value)
        Try
            conn.Open()
            cmd.ExecuteNonQuery()
        Catch ex As SqlClient.SqlException
            MsgBox(ex.Message)
        Finally
            conn.Close()
        End Try
    End Sub

End Class
