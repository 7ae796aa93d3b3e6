Imports EditSQLViewDesign
Imports Infragistics.Win.UltraWinGrid

Public Class ColumnPropertiesTests

    <Fact>
    Public Sub TheDialogListsTheCallersTypesAndSubmitClosesItWithTheEnteredValues()
        Dim types As New DataTable("Types")
        types.Columns.Add("name", GetType(String))
        For Each name As String In {"int", "varchar", "datetime"}
            types.Rows.Add(name)
        Next
        Dim ds As New DataSet
        ds.Tables.Add(types)
        Dim dialog As New columnProperties With {.ds = ds}
        Dim listed As New List(Of String)
        Dim widths As Integer() = {}
        Dim user As New Timer With {.Interval = 100}
        AddHandler user.Tick,
            Sub()
                ' Ticks before the dialog appears are skipped, and Stop makes the steps run only
                ' once.
                If Not dialog.Visible Then Exit Sub
                user.Stop()
                Dim combo = Find(Of UltraCombo)(dialog, "cboColumnType")
                listed.AddRange(combo.Items.Cast(Of Object).Select(Function(i) combo.GetItemText(i)))
                widths = {combo.DropDownWidth, combo.DisplayLayout.Bands(0).Columns(0).Width, combo.Width}
                Find(Of TextBox)(dialog, "txtColumnName").Text = "Arrived"
                ' Index 2 is "datetime", the third row added to the Types table.
                combo.SelectedIndex = 2
                Find(Of TextBox)(dialog, "txtColumnSize").Text = "8"
                Find(Of Button)(dialog, "btnSubmit").PerformClick()
            End Sub
        user.Start()
        dialog.ShowDialog()
        user.Dispose()
        Assert.Equal({"int", "varchar", "datetime"}, listed)
        ' The drop-down and its first column must both be exactly as wide as the combo itself.
        Assert.Equal({widths(2), widths(2)}, widths.Take(2))
        Assert.False(dialog.Visible)
        ' The entered values stay readable on the dialog after it has closed.
        Assert.Equal({"Arrived", "datetime", "8"}, {"txtColumnName", "cboColumnType", "txtColumnSize"}.Select(Function(n) dialog.Controls(n).Text))
    End Sub

End Class
