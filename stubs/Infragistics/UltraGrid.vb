' Stand-in for Infragistics.Win.UltraWinGrid (not served by any registry): UltraGrid is a working grid
' built on DataGridView, UltraCombo a combo box that lists a table's rows. Only the members that the
' project's forms call are here.
Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinGrid

    Public Enum CellClickAction
        [Default]
        Edit
        RowSelect
        CellSelect
    End Enum

    Public Class UltraGridOverride
        Private ReadOnly owner As DataGridView
        Private clickAction As CellClickAction
        Private selectors As DefaultableBoolean

        Friend Sub New(ByVal grid As DataGridView)
            owner = grid
        End Sub

        ''' <summary>RowSelect makes a click select the whole row.</summary>
        Public Property CellClickAction As CellClickAction
            Get
                Return clickAction
            End Get
            Set(ByVal value As CellClickAction)
                clickAction = value
                ' Only RowSelect has an effect, and full-row selection stays after another value
                ' is set; in Infragistics each click action, such as Edit or CellSelect, changes
                ' what a click does.
                If owner IsNot Nothing AndAlso value = CellClickAction.RowSelect Then owner.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End Set
        End Property

        Public Property RowSelectors As DefaultableBoolean
            Get
                Return selectors
            End Get
            Set(ByVal value As DefaultableBoolean)
                selectors = value
                If owner IsNot Nothing Then owner.RowHeadersVisible = value <> DefaultableBoolean.False
            End Set
        End Property
    End Class

    Public Class ColumnHeader
        Private ReadOnly column As DataGridViewColumn

        Friend Sub New(ByVal gridColumn As DataGridViewColumn)
            column = gridColumn
        End Sub

        Public Property Caption As String
            Get
                Return column.HeaderText
            End Get
            Set(ByVal value As String)
                column.HeaderText = value
            End Set
        End Property

        Public Property VisiblePosition As Integer
            Get
                Return column.DisplayIndex
            End Get
            Set(ByVal value As Integer)
                column.DisplayIndex = value
            End Set
        End Property
    End Class

    Public Class UltraGridColumn
        Private ReadOnly column As DataGridViewColumn

        Friend Sub New(ByVal gridColumn As DataGridViewColumn)
            column = gridColumn
            Header = New ColumnHeader(gridColumn)
            CellAppearance = New Appearance(gridColumn.DefaultCellStyle)
        End Sub

        Public ReadOnly Property Key As String
            Get
                Return column.Name
            End Get
        End Property

        Public ReadOnly Property Header As ColumnHeader
        Public ReadOnly Property CellAppearance As Appearance

        Public Property Hidden As Boolean
            Get
                Return Not column.Visible
            End Get
            Set(ByVal value As Boolean)
                column.Visible = Not value
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return column.Width
            End Get
            Set(ByVal value As Integer)
                column.Width = value
            End Set
        End Property

        Public Property Format As String
            Get
                Return column.DefaultCellStyle.Format
            End Get
            Set(ByVal value As String)
                column.DefaultCellStyle.Format = value
            End Set
        End Property
    End Class

    Public Class ColumnsCollection
        Private ReadOnly items As New List(Of UltraGridColumn)

        Friend Sub New(ByVal columns As IEnumerable(Of DataGridViewColumn))
            For Each column As DataGridViewColumn In columns
                items.Add(New UltraGridColumn(column))
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridColumn
            Get
                Return items(index)
            End Get
        End Property

        ''' <summary>Keys are the bound table's column names, matched without regard to case.</summary>
        Default Public ReadOnly Property Item(ByVal key As String) As UltraGridColumn
            Get
                Dim found As UltraGridColumn = items.Find(Function(c) String.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase))
                If found Is Nothing Then Throw New ArgumentException("No column with key " & key)
                Return found
            End Get
        End Property
    End Class

    Public Class UltraGridBand
        Friend Sub New(ByVal bandColumns As ColumnsCollection)
            Columns = bandColumns
        End Sub

        Public ReadOnly Property Columns As ColumnsCollection
    End Class

    Public Class UltraGridLayout
        Friend Sub New(ByVal owner As DataGridView)
            Override = New UltraGridOverride(owner)
        End Sub

        Public ReadOnly Property Override As UltraGridOverride
        Public ReadOnly Property Bands As New List(Of UltraGridBand)
        ''' <summary>
        ''' These two are not tied to the grid, so their colours and alignment show nowhere, unlike
        ''' Infragistics, where they style the grid and its caption.
        ''' </summary>
        Public ReadOnly Property Appearance As New Appearance
        Public ReadOnly Property CaptionAppearance As New Appearance

        Friend Sub Load(ByVal columns As IEnumerable(Of DataGridViewColumn))
            Bands.Clear()
            Bands.Add(New UltraGridBand(New ColumnsCollection(columns)))
        End Sub
    End Class

    Public Class UltraGridCell
        Private ReadOnly cell As DataGridViewCell

        Friend Sub New(ByVal gridCell As DataGridViewCell)
            cell = gridCell
        End Sub

        Public ReadOnly Property Value As Object
            Get
                Return cell.Value
            End Get
        End Property

        ''' <summary>The cell as the grid shows it, after its column's format.</summary>
        Public ReadOnly Property Text As String
            Get
                Return Convert.ToString(cell.FormattedValue)
            End Get
        End Property
    End Class

    Public Class CellsCollection
        Private ReadOnly row As DataGridViewRow

        Friend Sub New(ByVal gridRow As DataGridViewRow)
            row = gridRow
        End Sub

        Default Public ReadOnly Property Item(ByVal key As String) As UltraGridCell
            Get
                For Each column As DataGridViewColumn In row.DataGridView.Columns
                    If String.Equals(column.Name, key, StringComparison.OrdinalIgnoreCase) Then Return New UltraGridCell(row.Cells(column.Index))
                Next
                Throw New ArgumentException("No column with key " & key)
            End Get
        End Property
    End Class

    Public Class UltraGridRow
        Friend Sub New(ByVal gridRow As DataGridViewRow)
            Index = gridRow.Index
            Cells = New CellsCollection(gridRow)
            Appearance = New Appearance(gridRow.DefaultCellStyle)
        End Sub

        Public ReadOnly Property Index As Integer
        Public ReadOnly Property Cells As CellsCollection
        ''' <summary>Its BackColor colours the whole row.</summary>
        Public ReadOnly Property Appearance As Appearance
    End Class

    Public Class SelectedItems
        Friend Sub New(ByVal selectedRows As List(Of UltraGridRow))
            Rows = selectedRows
        End Sub

        Public ReadOnly Property Rows As List(Of UltraGridRow)
    End Class

    Public Class InitializeLayoutEventArgs
        Inherits EventArgs

        Public Sub New(ByVal gridLayout As UltraGridLayout)
            Layout = gridLayout
        End Sub

        Public ReadOnly Property Layout As UltraGridLayout
    End Class

    Public Class InitializeRowEventArgs
        Inherits EventArgs

        Public Sub New(ByVal gridRow As UltraGridRow)
            Row = gridRow
        End Sub

        Public ReadOnly Property Row As UltraGridRow
    End Class

    Public Class UltraGrid
        Inherits DataGridView

        Private source As Object
        Private binding As Boolean
        Private activeIndex As Integer = -1

        Public Event InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs)
        Public Event InitializeRow(ByVal sender As Object, ByVal e As InitializeRowEventArgs)
        Public Event AfterRowActivate(ByVal sender As Object, ByVal e As EventArgs)

        Public Sub New()
            DisplayLayout = New UltraGridLayout(Me)
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            ' Cells here can never be edited, whereas an Infragistics grid allows editing unless
            ' its layout forbids it.
            [ReadOnly] = True
        End Sub

        Public ReadOnly Property DisplayLayout As UltraGridLayout

        ''' <summary>
        ''' Takes a DataSet (its first table is shown) or a table. After binding, InitializeLayout is
        ''' raised once and InitializeRow once for each row, and no row is active or selected.
        ''' </summary>
        Public Shadows Property DataSource As Object
            Get
                Return source
            End Get
            Set(ByVal value As Object)
                source = value
                Dim table As Object = value
                ' Bands always gets one entry for this one table, while Infragistics shows a
                ' DataSet's related tables as further bands.
                If TypeOf value Is DataSet Then table = CType(value, DataSet).Tables(0)
                binding = True
                MyBase.DataSource = table
                CurrentCell = Nothing
                ClearSelection()
                activeIndex = -1
                DisplayLayout.Load(Columns.Cast(Of DataGridViewColumn)())
                RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(DisplayLayout))
                For Each row As DataGridViewRow In Rows
                    RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(New UltraGridRow(row)))
                Next
                binding = False
            End Set
        End Property

        ''' <summary>The row holding the current cell, or Nothing when no row is active.</summary>
        Public ReadOnly Property ActiveRow As UltraGridRow
            Get
                If CurrentCell Is Nothing Then Return Nothing
                ' Each call builds a new row object, so two reads are never the same reference,
                ' whereas Infragistics hands back the row object it keeps.
                Return New UltraGridRow(Rows(CurrentCell.RowIndex))
            End Get
        End Property

        Public ReadOnly Property Selected As SelectedItems
            Get
                Dim picked As New List(Of UltraGridRow)
                For Each row As DataGridViewRow In Rows
                    If row.Selected Then picked.Add(New UltraGridRow(row))
                Next
                Return New SelectedItems(picked)
            End Get
        End Property

        Protected Overrides Sub OnCurrentCellChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            If binding OrElse CurrentCell Is Nothing OrElse CurrentCell.RowIndex = activeIndex Then Exit Sub
            activeIndex = CurrentCell.RowIndex
            RaiseEvent AfterRowActivate(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class UltraCombo
        Inherits ComboBox
        Implements System.ComponentModel.ISupportInitialize

        Private source As Object

        Public Event InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs)

        Public ReadOnly Property DisplayLayout As New UltraGridLayout(Nothing)
        ''' <summary>
        ''' Appearance and AutoEdit are only stored; Infragistics uses them to style the combo and
        ''' to complete typed text.
        ''' </summary>
        Public Property Appearance As Appearance
        Public Property AutoEdit As Boolean

        ''' <summary>Lists the rows of a table (or a DataSet's first table), then raises InitializeLayout.</summary>
        Public Shadows Property DataSource As Object
            Get
                Return source
            End Get
            Set(ByVal value As Object)
                source = value
                Dim table As DataTable = If(TypeOf value Is DataSet, CType(value, DataSet).Tables(0), CType(value, DataTable))
                MyBase.DataSource = table
                Dim columns As New List(Of DataGridViewColumn)
                For Each dataColumn As DataColumn In table.Columns
                    ' These columns belong to no control, so Hidden, Width, Caption and
                    ' CellAppearance set on them change nothing shown; the list stays a plain
                    ' one-line ComboBox, unlike Infragistics, whose drop-down is a grid of all
                    ' columns.
                    columns.Add(New DataGridViewTextBoxColumn With {.Name = dataColumn.ColumnName, .Width = Width})
                Next
                DisplayLayout.Load(columns)
                RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(DisplayLayout))
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
