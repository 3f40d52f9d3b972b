' Stand-in for the ComponentOne C1TrueDBGrid: a DataGridView with the grid members that the
' follow-up list calls (four columns from the start, captions, cell texts, bookmarks, selection
' events). Written from the component's calls; not ComponentOne's code.
Imports System.ComponentModel

Namespace C1.Win.C1TrueDBGrid

    Public Enum RowSizingEnum
        None
        AllRows
        IndividualRows
    End Enum

    Public Enum MarqueeEnum
        DottedCellBorder
        HighlightRow
        HighlightCell
    End Enum

    Public Enum AlignHorzEnum
        General
        Near
        Center
        Far
    End Enum

    Public Enum MultiSelectEnum
        None
        Simple
        Extended
    End Enum

    Public Class RowColChangeEventArgs
        Inherits EventArgs
        Public LastRow As Integer
        Public LastCol As Integer
    End Class

    Public Class CancelEventArgs
        Inherits EventArgs
        Public Cancel As Boolean
    End Class

    Public Class GridStyle
        Private ReadOnly _style As DataGridViewCellStyle

        Friend Sub New(style As DataGridViewCellStyle)
            _style = style
        End Sub

        Public WriteOnly Property HorizontalAlignment As AlignHorzEnum
            Set(value As AlignHorzEnum)
                _style.Alignment = If(value = AlignHorzEnum.Center, DataGridViewContentAlignment.MiddleCenter, If(value = AlignHorzEnum.Far, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.MiddleLeft))
            End Set
        End Property
    End Class

    Public Class C1DisplayColumn
        Private ReadOnly _column As DataGridViewColumn

        Friend Sub New(column As DataGridViewColumn)
            _column = column
        End Sub

        Public ReadOnly Property Style As GridStyle
            Get
                Return New GridStyle(_column.DefaultCellStyle)
            End Get
        End Property

        Public ReadOnly Property HeadingStyle As GridStyle
            Get
                Return New GridStyle(_column.HeaderCell.Style)
            End Get
        End Property
    End Class

    Public Class Split
        Private ReadOnly _grid As C1TrueDBGrid

        Friend Sub New(grid As C1TrueDBGrid)
            _grid = grid
        End Sub

        Public ReadOnly Property DisplayColumns(index As Integer) As C1DisplayColumn
            Get
                Return New C1DisplayColumn(_grid.GridColumns(index))
            End Get
        End Property
    End Class

    Public Class C1DataColumn
        Private ReadOnly _grid As C1TrueDBGrid
        Private ReadOnly _index As Integer

        Friend Sub New(grid As C1TrueDBGrid, index As Integer)
            _grid = grid
            _index = index
        End Sub

        Public Property Caption As String
            Get
                Return _grid.GridColumns(_index).HeaderText
            End Get
            Set(value As String)
                _grid.GridColumns(_index).HeaderText = value
            End Set
        End Property

        ''' <summary>The text of this column in the current row.</summary>
        Public ReadOnly Property Text As String
            Get
                Return If(_grid.CurrentRow Is Nothing, "", CellText(_grid.CurrentRow.Index))
            End Get
        End Property

        Public Function CellText(row As Object) As String
            Dim value = _grid.Rows(CInt(row)).Cells(_index).Value
            Return If(value Is Nothing OrElse IsDBNull(value), "", CStr(value))
        End Function
    End Class

    Public Class C1DataColumnCollection
        Private ReadOnly _grid As C1TrueDBGrid

        Friend Sub New(grid As C1TrueDBGrid)
            _grid = grid
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As C1DataColumn
            Get
                Return New C1DataColumn(_grid, index)
            End Get
        End Property
    End Class

    Public Class PreviewInfoSettings
        Public Property Location As Point
        Public Property Size As Size
        Public Property ZoomFactor As Double
    End Class

    Public Class PrintInfoSettings
        Public Property PageSettings As System.Drawing.Printing.PageSettings
    End Class

    Public Class C1TrueDBGrid
        Inherits DataGridView

        Private Const GridColumnCount As Integer = 4
        Private ReadOnly _columns As C1DataColumnCollection
        Private ReadOnly _splits As New List(Of Split)

        Public Event RowColChange(sender As Object, e As RowColChangeEventArgs)
        Public Event SelChange(sender As Object, e As CancelEventArgs)

        Public Sub New()
            AutoGenerateColumns = False
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
            MyBase.MultiSelect = True
            Me.ReadOnly = True
            AllowUserToAddRows = False
            RowHeadersVisible = False
            ' Four text columns always exist, bound to data fields named "0" to "3". The
            ' ComponentOne grid builds its columns from the bound data source instead.
            For i = 0 To GridColumnCount - 1
                MyBase.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = CStr(i), .Name = "Column" & i, .SortMode = DataGridViewColumnSortMode.NotSortable})
            Next
            MyBase.Columns(GridColumnCount - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            _columns = New C1DataColumnCollection(Me)
            _splits.Add(New Split(Me))
        End Sub

        Friend ReadOnly Property GridColumns As DataGridViewColumnCollection
            Get
                Return MyBase.Columns
            End Get
        End Property

        Public Shadows ReadOnly Property Columns As C1DataColumnCollection
            Get
                Return _columns
            End Get
        End Property

        Public ReadOnly Property Splits As List(Of Split)
            Get
                Return _splits
            End Get
        End Property

        ''' <summary>
        ''' These properties, and the shadowed MultiSelect, only store the value and do not change
        ''' the grid. In the ComponentOne grid they govern column moving, editing, row sizing and
        ''' selection.
        ''' </summary>
        Public Property AllowColMove As Boolean
        Public Property AllowColSelect As Boolean
        Public Property AllowRowSizing As RowSizingEnum
        Public Property AllowUpdate As Boolean
        Public Property ExtendRightColumn As Boolean
        Public Property GroupByCaption As String
        Public Property MarqueeStyle As MarqueeEnum
        Public Shadows Property MultiSelect As MultiSelectEnum
        Public Property RowHeight As Integer
        Public Property PropBag As String
        Public ReadOnly Property Images As New List(Of Image)
        Public ReadOnly Property PreviewInfo As New PreviewInfoSettings()
        Public ReadOnly Property PrintInfo As New PrintInfoSettings()

        ''' <summary>Every row of the stand-in counts as visible.</summary>
        Public ReadOnly Property VisibleRows As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>The current row's number, -1 when there is none.</summary>
        Public ReadOnly Property Bookmark As Integer
            Get
                Return If(CurrentRow Is Nothing, -1, CurrentRow.Index)
            End Get
        End Property

        Public Sub MoveFirst()
            If Rows.Count > 0 Then CurrentCell = Rows(0).Cells(0)
        End Sub

        Private _inMouseDown, _rowColChanged As Boolean

        ''' <summary>
        ''' Ctrl+click toggles the clicked row and keeps the others; RowColChange is raised once the
        ''' click's selection is done.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            ' Mono's bound grid clears the selection when a click moves the list position, so the
            ' rows selected before a Ctrl+click are put back.
            Dim clicked = HitTest(e.X, e.Y).RowIndex
            Dim toggle = (ModifierKeys And Keys.Control) = Keys.Control AndAlso clicked >= 0
            Dim kept As New List(Of Integer)
            For Each row As DataGridViewRow In SelectedRows
                kept.Add(row.Index)
            Next
            _inMouseDown = True
            Try
                MyBase.OnMouseDown(e)
            Finally
                _inMouseDown = False
            End Try
            If toggle Then
                For Each index In kept
                    Rows(index).Selected = True
                Next
                Rows(clicked).Selected = Not kept.Contains(clicked)
            End If
            If _rowColChanged Then
                _rowColChanged = False
                ' LastRow and LastCol are left at 0 here and in OnCurrentCellChanged, whereas the
                ' ComponentOne grid passes the previous row and column.
                RaiseEvent RowColChange(Me, New RowColChangeEventArgs())
            End If
        End Sub

        Protected Overrides Sub OnCurrentCellChanged(e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            If _inMouseDown Then
                _rowColChanged = True
            Else
                RaiseEvent RowColChange(Me, New RowColChangeEventArgs())
            End If
        End Sub

        Protected Overrides Sub OnSelectionChanged(e As EventArgs)
            MyBase.OnSelectionChanged(e)
            ' Setting Cancel in a SelChange handler has no effect in this stub, whereas the
            ' ComponentOne grid then keeps the earlier selection.
            RaiseEvent SelChange(Me, New CancelEventArgs())
        End Sub
    End Class

End Namespace
