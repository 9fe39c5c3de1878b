' Stand-in for DevExpress (not served by any registry): the grid control and its view as CallaRio's
' files call them, over a DataGridView bound to the DataTable given as DataSource.

Namespace DevExpress.XtraGrid
    Public Class GridControl
        Inherits DataGridView

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
        End Sub

        ''' <summary>
        ''' MainView is only stored in this stub, and the grid shows its DataSource itself whatever
        ''' view is set. In DevExpress, the main view is what draws the grid's data.
        ''' </summary>
        Public Property MainView As Views.Grid.GridView
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Enum GridMultiSelectMode
        RowSelect
        CheckBoxRowSelect
    End Enum

    Public Class GridOptionsSelection
        Private ReadOnly Owner As GridView
        Private _mode As GridMultiSelectMode

        Friend Sub New(owner As GridView)
            Me.Owner = owner
        End Sub

        Public Property MultiSelect As Boolean

        Public Property MultiSelectMode As GridMultiSelectMode
            Get
                Return _mode
            End Get
            Set(value As GridMultiSelectMode)
                _mode = value
                Owner.AddCheckColumn()
            End Set
        End Property
    End Class

    ''' <summary>Row handles 0 .. DataRowCount-1 follow the rows as displayed. With
    ''' CheckBoxRowSelect each row has a check box, and the ticked rows are the selected ones.</summary>
    Public Class GridView
        Private Const CheckColumn = "CheckboxSelector"
        Private _grid As GridControl

        Public Sub New()
            OptionsSelection = New GridOptionsSelection(Me)
        End Sub

        Public ReadOnly Property OptionsSelection As GridOptionsSelection

        Public Property GridControl As GridControl
            Get
                Return _grid
            End Get
            Set(value As GridControl)
                _grid = value
                AddHandler value.CurrentCellDirtyStateChanged, Sub() If _grid.IsCurrentCellDirty Then _grid.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End Set
        End Property

        Private ReadOnly Property Rows As DataView
            Get
                Dim table = TryCast(_grid?.DataSource, DataTable)
                Return table?.DefaultView
            End Get
        End Property

        Public ReadOnly Property DataRowCount As Integer
            Get
                Return If(Rows Is Nothing, 0, Rows.Count)
            End Get
        End Property

        Public ReadOnly Property SelectedRowsCount As Integer
            Get
                Return GetSelectedRows().Length
            End Get
        End Property

        Public Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
            If rowHandle < 0 OrElse rowHandle >= DataRowCount OrElse Not Rows.Table.Columns.Contains(fieldName) Then Return Nothing
            Return Rows(rowHandle)(fieldName)
        End Function

        Public Function IsRowSelected(rowHandle As Integer) As Boolean
            ' In this stub, only ticked check boxes count as selected, so in RowSelect mode no row
            ' is ever selected. DevExpress reports the highlighted rows instead.
            If OptionsSelection.MultiSelectMode <> GridMultiSelectMode.CheckBoxRowSelect OrElse Not _grid.Columns.Contains(CheckColumn) Then Return False
            If rowHandle < 0 OrElse rowHandle >= Math.Min(DataRowCount, _grid.Rows.Count) Then Return False
            Return True.Equals(_grid.Rows(rowHandle).Cells(CheckColumn).Value)
        End Function

        Public Function GetSelectedRows() As Integer()
            Return Enumerable.Range(0, DataRowCount).Where(AddressOf IsRowSelected).ToArray()
        End Function

        Friend Sub AddCheckColumn()
            If _grid Is Nothing OrElse _grid.Columns.Contains(CheckColumn) OrElse OptionsSelection.MultiSelectMode <> GridMultiSelectMode.CheckBoxRowSelect Then Return
            _grid.Columns.Insert(0, New DataGridViewCheckBoxColumn With {.Name = CheckColumn, .HeaderText = "", .Width = 30})
        End Sub
    End Class
End Namespace
