' Stand-in for the MSFlexGrid ActiveX grid control (AxMSFlexGridLib.AxMSFlexGrid): a small grid over a
' DataGridView with only the members the program calls. Widths come in twips (15 to a pixel); a column
' index past the last column adds columns. Clicking a cell or setting Row or Col raises RowColChange.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace AxMSFlexGridLib

    Public Class AxMSFlexGrid
        Inherits UserControl
        Implements ISupportInitialize

        ' Alignment codes 0 to 8: left, centre, right, each top, middle, bottom; 9 (general) is left unset.
        Private Shared ReadOnly Aligns As DataGridViewContentAlignment() = {
            DataGridViewContentAlignment.TopLeft, DataGridViewContentAlignment.MiddleLeft, DataGridViewContentAlignment.BottomLeft,
            DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter,
            DataGridViewContentAlignment.TopRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight}

        Private ReadOnly g As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .AllowUserToResizeRows = False, .RowHeadersVisible = False,
            .ColumnHeadersVisible = False, .MultiSelect = False}
        Private _row, _col, _fixedRows As Integer

        Public Event RowColChange As EventHandler

        ' The designer's saved settings; nothing is read from them.
        Public Property OcxState As AxHost.State

        Public Sub New()
            Controls.Add(g)
            ' Unlike the real control, whose defaults also include one fixed column, no column
            ' here is fixed or shaded.
            Cols = 2
            Rows = 2
            FixedRows = 1
            AddHandler g.CellMouseDown, Sub(s, e) If e.RowIndex >= _fixedRows AndAlso e.ColumnIndex >= 0 Then MoveTo(e.RowIndex, e.ColumnIndex)
            AddHandler g.KeyUp, Sub(s, e) If g.CurrentCell IsNot Nothing AndAlso g.CurrentCell.RowIndex >= _fixedRows Then MoveTo(g.CurrentCell.RowIndex, g.CurrentCell.ColumnIndex)
        End Sub

        Private Sub MoveTo(r As Integer, c As Integer)
            If r = _row AndAlso c = _col Then Return
            _row = r
            _col = c
            RaiseEvent RowColChange(Me, EventArgs.Empty)
        End Sub

        Public Property Rows As Integer
            Get
                Return g.RowCount
            End Get
            Set(value As Integer)
                g.RowCount = value
                If _row >= value Then _row = Math.Max(value - 1, 0)
                ' As the control's, the current cell stands on the first row below the fixed rows once there is one.
                If _row < _fixedRows AndAlso value > _fixedRows Then _row = _fixedRows
                PaintFixed()
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return g.ColumnCount
            End Get
            Set(value As Integer)
                g.ColumnCount = value
                If _col >= value Then _col = Math.Max(value - 1, 0)
            End Set
        End Property

        Public Property FixedRows As Integer
            Get
                Return _fixedRows
            End Get
            Set(value As Integer)
                _fixedRows = value
                If _row < value AndAlso g.RowCount > value Then _row = value
                PaintFixed()
            End Set
        End Property

        Private Sub PaintFixed()
            For i = 0 To g.RowCount - 1
                g.Rows(i).DefaultCellStyle.BackColor = If(i < _fixedRows, SystemColors.Control, Color.Empty)
            Next
        End Sub

        ''' <summary>
        ''' Adds columns for an index past the last one, where the real control raises an
        ''' out-of-range error.
        ''' </summary>
        Private Sub EnsureCol(c As Integer)
            If c >= Cols Then Cols = c + 1
        End Sub

        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(value As Integer)
                MoveTo(value, _col)
            End Set
        End Property

        Public Property Col As Integer
            Get
                Return _col
            End Get
            Set(value As Integer)
                MoveTo(_row, value)
            End Set
        End Property

        Public Property ColWidth(index As Integer) As Integer
            Get
                Return If(g.Columns(index).Tag, g.Columns(index).Width * 15)
            End Get
            Set(value As Integer)
                EnsureCol(index)
                g.Columns(index).Tag = value
                ' A width of -1 is stored as given and makes a 2-pixel column here, whereas the
                ' real control takes -1 as a request for its default width.
                g.Columns(index).Width = Math.Max(value \ 15, 2)
            End Set
        End Property

        Public Property ColAlignment(index As Integer) As Short
            Get
                Return ToCode(g.Columns(index).DefaultCellStyle.Alignment)
            End Get
            Set(value As Short)
                EnsureCol(index)
                g.Columns(index).DefaultCellStyle.Alignment = ToAlign(value)
            End Set
        End Property

        Public Property CellAlignment As Short
            Get
                Return ToCode(g.Rows(_row).Cells(_col).Style.Alignment)
            End Get
            Set(value As Short)
                g.Rows(_row).Cells(_col).Style.Alignment = ToAlign(value)
            End Set
        End Property

        Private Shared Function ToAlign(code As Short) As DataGridViewContentAlignment
            Return If(code >= 0 AndAlso code < 9, Aligns(code), DataGridViewContentAlignment.NotSet)
        End Function

        Private Shared Function ToCode(a As DataGridViewContentAlignment) As Short
            Dim i = Array.IndexOf(Aligns, a)
            Return CShort(If(i < 0, 9, i))
        End Function

        Public Property CellForeColor As Color
            Get
                Return g.Rows(_row).Cells(_col).Style.ForeColor
            End Get
            Set(value As Color)
                g.Rows(_row).Cells(_col).Style.ForeColor = value
            End Set
        End Property

        Public Property TextMatrix(r As Integer, c As Integer) As String
            Get
                Return Convert.ToString(g.Rows(r).Cells(c).Value)
            End Get
            Set(value As String)
                EnsureCol(c)
                g.Rows(r).Cells(c).Value = value
            End Set
        End Property

        ' False while the program fills the grid; True paints it again.
        Public Property Redraw As Boolean
            Get
                Return _redraw
            End Get
            Set(value As Boolean)
                _redraw = value
                ' Setting False does not hold back painting here, unlike the real control, which
                ' stops repainting until Redraw is set True again.
                If value Then g.Invalidate()
            End Set
        End Property
        Private _redraw As Boolean = True

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
