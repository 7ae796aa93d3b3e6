Imports EditSQLViewDesign

''' <summary>
''' Launches the program through its entry point and, with a 100 ms polling timer, waits for the
''' troubleshoot form to become visible, captures its caption and tab captions, closes it, then
''' asserts the captured values.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub TheStartOpensTheToolMenuWithItsFiveTabs()
        Dim title As String = Nothing
        Dim tabs As New List(Of String)
        Dim look As New Timer With {.Interval = 100}
        AddHandler look.Tick,
            Sub()
                Dim form As frmTroubleShoot = Application.OpenForms.OfType(Of frmTroubleShoot).FirstOrDefault()
                If form Is Nothing OrElse Not form.Visible Then Exit Sub
                ' Stopped before reading so the capture and Close happen on one tick only.
                look.Stop()
                title = form.Text
                tabs = Find(Of TabControl)(form, "TabControlExt1").TabPages.Cast(Of TabPage).Select(Function(p) p.Text).ToList()
                form.Close()
            End Sub
        look.Start()
        GetType(frmTroubleShoot).Assembly.EntryPoint.Invoke(Nothing, Nothing)
        look.Dispose()
        Assert.Equal("RENVOBEX 5.0+ Tool Menu", title)
        Assert.Equal({"Database Error Finder", "Patient", "Employee Time", "Clear History", "Active Event Times"}, tabs)
    End Sub

End Class
