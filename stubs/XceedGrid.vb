' Stand-in for Xceed.Grid: the word and clue grid of the wizard, built on DataGridView. New rows
' are typed into the grid's last (insertion) row and committed with Enter. Only the members the
' program's files use.

Namespace Xceed.Grid

    ''' <summary>
    ''' The key is stored; nothing is checked.
    ''' </summary>
    Public NotInheritable Class Licenser

        Public Shared LicenseKey As String

    End Class

    Public Enum SortDirection
        None
    End Enum

    Public Enum AutoHeightMode
        AutoWrap
    End Enum

#Region " Columns and cells "

    ''' <summary>
    ''' A text column. Title is its header; Initialize names it and sets its value type.
    ''' </summary>
    Public Class Column
        Inherits DataGridViewTextBoxColumn

        ' Stored only.
        Public Property CanBeGrouped As Boolean
        Public Property SortDirection As SortDirection
        Public Property VisibleIndex As Integer

        Public Property Title As String
            Get
                Return HeaderText
            End Get
            Set(ByVal Value As String)
                HeaderText = Value
            End Set
        End Property

        Public Property CanBeSorted As Boolean
            Get
                Return SortMode <> DataGridViewColumnSortMode.NotSortable
            End Get
            Set(ByVal Value As Boolean)
                If Value Then
                    SortMode = DataGridViewColumnSortMode.Automatic
                Else
                    SortMode = DataGridViewColumnSortMode.NotSortable
                End If
            End Set
        End Property

        Public Sub Initialize(ByVal fieldName As String, ByVal dataType As Type)
            Name = fieldName
            ValueType = dataType
        End Sub

    End Class

    ''' <summary>
    ''' A cell of a row. The cells of a grid row read the grid's cell; template cells hold nothing.
    ''' </summary>
    Public Class Cell

        Private m_objGridCell As DataGridViewCell

        Public Sub New()
        End Sub

        Friend Sub New(ByVal objGridCell As DataGridViewCell)
            m_objGridCell = objGridCell
        End Sub

        ''' <summary>
        ''' Names the cell's column; the grid's columns already give each cell its place.
        ''' </summary>
        Public Sub Initialize(ByVal fieldName As String)
        End Sub

        Public ReadOnly Property Value As Object
            Get
                Return m_objGridCell.Value
            End Get
        End Property

    End Class

    Public Class DataCell
        Inherits Cell

        Public Sub New()
        End Sub

        Friend Sub New(ByVal objGridCell As DataGridViewCell)
            MyBase.New(objGridCell)
        End Sub

    End Class

    Public Class ColumnManagerCell
        Inherits Cell
    End Class

    Public Class InsertionCell
        Inherits Cell
    End Class

#End Region

#Region " Rows "

    Public Class Row
        Implements ISupportInitialize

        Private m_colCells As New List(Of Cell)

        Public ReadOnly Property Cells As List(Of Cell)
            Get
                Return m_colCells
            End Get
        End Property

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>
    ''' A committed row of the grid, or (made with New) the grid's row template.
    ''' </summary>
    Public Class DataRow
        Inherits Row

        Private m_objGridRow As DataGridViewRow

        Public Sub New()
        End Sub

        Friend Sub New(ByVal objGridRow As DataGridViewRow)
            m_objGridRow = objGridRow
            For Each objGridCell As DataGridViewCell In objGridRow.Cells
                Cells.Add(New DataCell(objGridCell))
            Next
        End Sub

        ' Stored only.
        Public Property AutoHeightMode As AutoHeightMode
        Public Property ClipPartialLine As Boolean
        Public Property FitHeightToEditors As Boolean

        ''' <summary>
        ''' Removes the row from its grid and leaves no row selected.
        ''' </summary>
        Public Sub Remove()
            Dim objGrid As DataGridView = m_objGridRow.DataGridView
            objGrid.Rows.Remove(m_objGridRow)
            objGrid.ClearSelection()
        End Sub

    End Class

    Public Class ColumnManagerRow
        Inherits Row
    End Class

    Public Class InsertionRow
        Inherits Row

        ' Stored only.
        Public Property BackColor As Color

    End Class

#End Region

#Region " GridControl "

    ''' <summary>
    ''' One row is selected at a time, as a whole. Rows are not deleted by the grid itself: the
    ''' Delete key is left to KeyUp handlers. FirstVisibleRowChanged fires when rows are added or
    ''' removed.
    ''' </summary>
    Public Class GridControl
        Inherits DataGridView

        Public Event FirstVisibleRowChanged As EventHandler

        Private m_colFixedHeaderRows As New List(Of Row)
        Private m_colFooterRows As New List(Of Row)

        Public Sub New()
            MyBase.New()
            AllowUserToAddRows = True
            AllowUserToDeleteRows = False
            MyBase.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            MultiSelect = False
        End Sub

        ' Stored only.
        Public Shadows Property SelectionMode As System.Windows.Forms.SelectionMode
        Public Property DataRowTemplate As DataRow
        Public Property Trimming As StringTrimming

        ''' <summary>
        ''' Header rows: the column headers are always shown.
        ''' </summary>
        Public ReadOnly Property FixedHeaderRows As List(Of Row)
            Get
                Return m_colFixedHeaderRows
            End Get
        End Property

        ''' <summary>
        ''' Footer rows: the grid's own last row is the insertion row.
        ''' </summary>
        Public ReadOnly Property FooterRows As List(Of Row)
            Get
                Return m_colFooterRows
            End Get
        End Property

        ''' <summary>
        ''' The rows entered so far, without the insertion row.
        ''' </summary>
        Public ReadOnly Property DataRows As List(Of DataRow)
            Get
                Return ToDataRows(Rows)
            End Get
        End Property

        Public Shadows ReadOnly Property SelectedRows As List(Of DataRow)
            Get
                Return ToDataRows(MyBase.SelectedRows)
            End Get
        End Property

        Public Shadows Property BackColor As Color
            Get
                Return BackgroundColor
            End Get
            Set(ByVal Value As Color)
                BackgroundColor = Value
            End Set
        End Property

        ''' <summary>
        ''' The given grid rows without the insertion row.
        ''' </summary>
        Private Shared Function ToDataRows(ByVal colGridRows As IEnumerable) As List(Of DataRow)
            Dim colRows As New List(Of DataRow)
            For Each objGridRow As DataGridViewRow In colGridRows
                If Not objGridRow.IsNewRow Then
                    colRows.Add(New DataRow(objGridRow))
                End If
            Next
            Return colRows
        End Function

        ''' <summary>
        ''' Enter commits the row being typed and goes back to the first cell of the insertion
        ''' row, both while a cell is being edited and while it is not.
        ''' </summary>
        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If keyData = Keys.Enter Then
                Return CommitToInsertionRow()
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
            If e.KeyData = Keys.Enter Then
                Return CommitToInsertionRow()
            End If
            Return MyBase.ProcessDataGridViewKey(e)
        End Function

        Private Function CommitToInsertionRow() As Boolean
            EndEdit()
            If NewRowIndex >= 0 AndAlso Columns.Count > 0 Then
                CurrentCell = Rows(NewRowIndex).Cells(0)
            End If
            Return True
        End Function

        ' Mono raises UserAddedRow, not RowsAdded, for rows typed into the insertion row.
        Protected Overrides Sub OnRowsAdded(ByVal e As DataGridViewRowsAddedEventArgs)
            MyBase.OnRowsAdded(e)
            RaiseEvent FirstVisibleRowChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnUserAddedRow(ByVal e As DataGridViewRowEventArgs)
            MyBase.OnUserAddedRow(e)
            RaiseEvent FirstVisibleRowChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnRowsRemoved(ByVal e As DataGridViewRowsRemovedEventArgs)
            MyBase.OnRowsRemoved(e)
            RaiseEvent FirstVisibleRowChanged(Me, EventArgs.Empty)
        End Sub

    End Class

#End Region

End Namespace
