' Dialog that lists column types from a data set supplied by the caller and closes on submit. The
' caller must assign ds before the form is shown, because Load reads it.
Option Strict Off
Option Explicit On
Public Class columnProperties

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' The first table must have a "name" column, which the combo uses for both its value and its
    ''' displayed text.
    ''' </summary>
    Public ds As DataSet
    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Me.Close()
    End Sub

    Private Sub columnProperties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.cboColumnType.DataSource = ds.Tables(0)
        Me.cboColumnType.ValueMember = "name"
        cboColumnType.DisplayMember = "name"
    End Sub
    Private Sub cboColumnType_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cboColumnType.InitializeLayout
        With cboColumnType
            ' Match the dropdown and its first column to the box's width.
            .DropDownWidth = .Width
            .DisplayLayout.Bands(0).Columns(0).Width = .Width
        End With
    End Sub
End Class
