' Stand-in for ComponentOne's C1FlexGrid, which no registry serves: a DataGridView with only the members
' that sysCOUNTER calls. Column 0 and row 0 are the fixed header column and row, as in the real grid.
Namespace C1.Win.C1FlexGrid.Util.BaseControls
    ''' <summary>
    ''' Only FixedSingle exists here, while C1FlexGrid's enum also has None and Fixed3D.
    ''' </summary>
    Public Enum BorderStyleEnum
        FixedSingle = BorderStyle.FixedSingle
    End Enum
End Namespace

Namespace C1.Win.C1FlexGrid
    Public Enum SelectionModeEnum
        Cell = DataGridViewSelectionMode.CellSelect
    End Enum

    Public Class C1FlexGrid
        Inherits DataGridView
        ''' <summary>
        ''' Both only store the string here; in C1FlexGrid, setting them applies column and style
        ''' layouts.
        ''' </summary>
        Public Property ColumnInfo As String
        Public Property StyleInfo As String
        Public Property ExtendLastCol As Boolean
        Public ReadOnly Property Cols As New ColumnCollection(Me)
        Public Shadows ReadOnly Property Rows As New RowCollection(Me)

        Public Shadows Property BorderStyle As Util.BaseControls.BorderStyleEnum
            Get
                Return MyBase.BorderStyle
            End Get
            Set(ByVal value As Util.BaseControls.BorderStyleEnum)
                MyBase.BorderStyle = value
            End Set
        End Property

        Public Shadows Property SelectionMode As SelectionModeEnum
            Get
                Return MyBase.SelectionMode
            End Get
            Set(ByVal value As SelectionModeEnum)
                MyBase.SelectionMode = value
            End Set
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return CurrentCellAddress.Y + 1
            End Get
        End Property

        Public ReadOnly Property Col As Integer
            Get
                Return CurrentCellAddress.X + 1
            End Get
        End Property

        Default Public Overloads Property Item(ByVal row As Integer, ByVal colName As String) As Object
            Get
                Return MyBase.Rows(row - 1).Cells(colName).Value
            End Get
            Set(ByVal value As Object)
                MyBase.Rows(row - 1).Cells(colName).Value = value
            End Set
        End Property

        ' Click comes once the mouse is up, when a tick is in the bound table.
        Private clicked As EventArgs
        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            clicked = e
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If TypeOf CurrentCell Is DataGridViewCheckBoxCell Then EndEdit()
            If clicked IsNot Nothing Then MyBase.OnClick(clicked)
            clicked = Nothing
        End Sub

        Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If e.RowIndex >= 0 AndAlso TypeOf MyBase.Rows(e.RowIndex).DataBoundItem Is DataRowView Then MyBase.Rows(e.RowIndex).DataBoundItem.EndEdit()
        End Sub

        Protected Overrides Sub OnDataBindingComplete(ByVal e As DataGridViewBindingCompleteEventArgs)
            MyBase.OnDataBindingComplete(e)
            If ExtendLastCol AndAlso ColumnCount > 0 Then Columns(ColumnCount - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End Sub

        Protected Overrides Sub OnColumnWidthChanged(ByVal e As DataGridViewColumnEventArgs)
            e.Column.Tag = e.Column.Width
            MyBase.OnColumnWidthChanged(e)
        End Sub
    End Class

    Public Class RowCollection
        Private g As DataGridView
        Friend Sub New(ByVal grid As DataGridView)
            g = grid
        End Sub

        ''' <summary>
        ''' Only RowTemplate.Height changes, so rows already shown keep their height, unlike
        ''' C1FlexGrid, where it resizes all rows of default size.
        ''' </summary>
        Public Property DefaultSize As Integer
            Get
                Return g.RowTemplate.Height
            End Get
            Set(ByVal value As Integer)
                g.RowTemplate.Height = value
            End Set
        End Property
    End Class

    Public Class ColumnCollection
        Private g As DataGridView
        Friend Sub New(ByVal grid As DataGridView)
            g = grid
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return g.Columns.Count + 1
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                ' Cols(0) throws here, since index -1 is out of the DataGridView's range, whereas
                ' C1FlexGrid returns its fixed header column.
                Return New Column(g.Columns(index - 1))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Column
            Get
                Return New Column(g.Columns(name))
            End Get
        End Property
    End Class

    ' Width 0 hides the column; -1, until set or resized, is the default width.
    Public Class Column
        Private c As DataGridViewColumn
        Friend Sub New(ByVal col As DataGridViewColumn)
            c = col
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return c.Name
            End Get
        End Property

        Public Property Caption As String
            Get
                Return c.HeaderText
            End Get
            Set(ByVal value As String)
                c.HeaderText = value
            End Set
        End Property

        Public Property AllowEditing As Boolean
            Get
                Return Not c.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                c.ReadOnly = Not value
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return If(c.Tag, -1)
            End Get
            Set(ByVal value As Integer)
                c.Visible = value <> 0
                c.Width = If(value > 0, Math.Max(value, c.MinimumWidth), 100)
                c.Tag = value
            End Set
        End Property
    End Class
End Namespace
