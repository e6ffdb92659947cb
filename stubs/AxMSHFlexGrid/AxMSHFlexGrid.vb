' Stand-in for the ActiveX wrapper AxMSHierarchicalFlexGridLib.AxMSHFlexGrid (not the real OCX or
' its AxHost wrapper): a plain WinForms grid control with the members 015 fbudget_data uses.
' Sizes are in twips, 15 twips to a pixel (the code divides by 15). Row 0 is the fixed header row.
' Setting Row or Col, or clicking a cell, raises EnterCell; OcxState is accepted and ignored.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.AxMSHierarchicalFlexGridLib

    Public Class DMSHFlexGridEvents_KeyPressEvent
        Public keyAscii As Short
        Public Sub New(ByVal keyAscii As Short)
            Me.keyAscii = keyAscii
        End Sub
    End Class

    Public Delegate Sub DMSHFlexGridEvents_KeyPressEventHandler(ByVal sender As Object, ByVal e As DMSHFlexGridEvents_KeyPressEvent)

    Public Class AxMSHFlexGrid
        Inherits Control
        Implements ISupportInitialize

        Private Const TwipsPerPixel As Integer = 15
        Private Const DefaultColWidth As Integer = 960
        Private Const DefaultRowHeight As Integer = 240

        Private ReadOnly _cells As New List(Of List(Of String))
        Private ReadOnly _colWidths As New List(Of Integer)
        Private ReadOnly _rowHeights As New List(Of Integer)
        ''' <summary>
        ''' This stub has only a vertical scroll bar, so columns past the right edge are cut off.
        ''' The OCX scrolls horizontally too.
        ''' </summary>
        Private ReadOnly _vs As New VScrollBar()
        Private _row As Integer
        Private _col As Integer

        Public Event DblClick As EventHandler
        Public Event EnterCell As EventHandler
        Public Event Scroll As EventHandler
        Public Event KeyPressEvent As DMSHFlexGridEvents_KeyPressEventHandler

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
            BackColor = SystemColors.Window
            _vs.Dock = DockStyle.Right
            _vs.Visible = False
            AddHandler _vs.ValueChanged, Sub(s, e)
                                             Invalidate()
                                             RaiseEvent Scroll(Me, EventArgs.Empty)
                                         End Sub
            Controls.Add(_vs)
            Cols = 2
            Rows = 2
        End Sub

        ''' <summary>
        ''' The ISupportInitialize methods do nothing in this stub, unlike the AxHost wrapper, which
        ''' uses them while it creates the ActiveX control.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ' Design-time state of the OCX: accepted and ignored.
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As AxHost.State

        ''' <summary>
        ''' DataSource is only stored and never fills the grid, whereas the OCX shows the rows of
        ''' the recordset bound to it.
        ''' </summary>
        Public Property DataSource As Object

        ''' <summary>
        ''' CellAlignment is only stored and painting never reads it, so text is always drawn
        ''' left-aligned, unlike the OCX, which aligns the current cell's text by this value.
        ''' </summary>
        Public Property CellAlignment As Short

        Public Property Cols As Integer
            Get
                Return _colWidths.Count
            End Get
            Set(ByVal value As Integer)
                value = Math.Max(0, value)
                While _colWidths.Count < value
                    _colWidths.Add(DefaultColWidth)
                End While
                While _colWidths.Count > value
                    _colWidths.RemoveAt(_colWidths.Count - 1)
                End While
                For Each r As List(Of String) In _cells
                    Fit(r, value)
                Next
                If _col >= value Then _col = Math.Max(0, value - 1)
                Changed()
            End Set
        End Property

        ' Setting Rows keeps the first rows and drops or adds rows at the end.
        Public Property Rows As Integer
            Get
                Return _cells.Count
            End Get
            Set(ByVal value As Integer)
                value = Math.Max(0, value)
                While _cells.Count < value
                    Dim r As New List(Of String)
                    Fit(r, Cols)
                    _cells.Add(r)
                    _rowHeights.Add(DefaultRowHeight)
                End While
                While _cells.Count > value
                    _cells.RemoveAt(_cells.Count - 1)
                    _rowHeights.RemoveAt(_rowHeights.Count - 1)
                End While
                If _row >= value Then _row = Math.Max(0, value - 1)
                Changed()
            End Set
        End Property

        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= Rows Then Throw New ArgumentOutOfRangeException("Row", "Invalid Row value")
                _row = value
                ScrollToRow(value)
                Invalidate()
                RaiseEvent EnterCell(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Col As Integer
            Get
                Return _col
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= Cols Then Throw New ArgumentOutOfRangeException("Col", "Invalid Col value")
                _col = value
                Invalidate()
                RaiseEvent EnterCell(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property TextMatrix(ByVal row As Integer, ByVal col As Integer) As String
            Get
                Return _cells(row)(col)
            End Get
            Set(ByVal value As String)
                _cells(row)(col) = If(value, "")
                Invalidate()
            End Set
        End Property

        Public Property ColWidth(ByVal index As Integer) As Integer
            Get
                Return _colWidths(index)
            End Get
            Set(ByVal value As Integer)
                _colWidths(index) = Math.Max(0, value)
                Changed()
            End Set
        End Property

        Public Property RowHeight(ByVal index As Integer) As Integer
            Get
                Return _rowHeights(index)
            End Get
            Set(ByVal value As Integer)
                _rowHeights(index) = Math.Max(0, value)
                Changed()
            End Set
        End Property

        Public ReadOnly Property CellWidth As Integer
            Get
                If _col >= Cols Then Return 0
                Return _colWidths(_col)
            End Get
        End Property

        Public ReadOnly Property CellHeight As Integer
            Get
                If _row >= Rows Then Return 0
                Return _rowHeights(_row)
            End Get
        End Property

        Private Shared Sub Fit(ByVal r As List(Of String), ByVal n As Integer)
            While r.Count < n
                r.Add("")
            End While
            While r.Count > n
                r.RemoveAt(r.Count - 1)
            End While
        End Sub

        ' ---- layout (pixels) ----

        Private Function Px(ByVal twips As Integer) As Integer
            Return twips \ TwipsPerPixel
        End Function

        Private ReadOnly Property TopRow As Integer
            Get
                Return If(_vs.Visible, _vs.Value + 1, 1)
            End Get
        End Property

        Private Function VisibleDataRows() As Integer
            Dim h As Integer = ClientSize.Height - If(Rows > 0, Px(_rowHeights(0)), 0)
            Dim n As Integer = 0
            Dim r As Integer = 1
            While r < Rows AndAlso h >= Px(_rowHeights(r))
                h -= Px(_rowHeights(r))
                n += 1
                r += 1
            End While
            Return Math.Max(1, n)
        End Function

        Private Sub Changed()
            Dim dataRows As Integer = Math.Max(0, Rows - 1)
            Dim rowsFit As Integer = VisibleDataRows()
            _vs.Visible = dataRows > rowsFit
            If _vs.Visible Then
                _vs.Minimum = 0
                _vs.LargeChange = rowsFit
                _vs.Maximum = dataRows - 1
                If _vs.Value > dataRows - rowsFit Then _vs.Value = dataRows - rowsFit
            End If
            Invalidate()
        End Sub

        Private Sub ScrollToRow(ByVal r As Integer)
            If Not _vs.Visible OrElse r < 1 Then Return
            Dim rowsFit As Integer = VisibleDataRows()
            If r < TopRow Then
                _vs.Value = r - 1
            ElseIf r >= TopRow + rowsFit Then
                _vs.Value = Math.Min(r - rowsFit, _vs.Maximum - _vs.LargeChange + 1)
            End If
        End Sub

        ' The rows shown: the fixed row 0, then the data rows from TopRow; with their pixel tops.
        Private Iterator Function ShownRows() As IEnumerable(Of Integer())
            If Rows = 0 Then Return
            Yield New Integer() {0, 0}
            Dim y As Integer = Px(_rowHeights(0))
            For r As Integer = TopRow To Rows - 1
                If y >= ClientSize.Height Then Exit For
                Yield New Integer() {r, y}
                y += Px(_rowHeights(r))
            Next
        End Function

        Private Function HitTest(ByVal p As Point, ByRef row As Integer, ByRef col As Integer) As Boolean
            row = -1
            col = -1
            For Each ry As Integer() In ShownRows()
                If p.Y >= ry(1) AndAlso p.Y < ry(1) + Px(_rowHeights(ry(0))) Then row = ry(0)
            Next
            Dim x As Integer = 0
            For c As Integer = 0 To Cols - 1
                Dim w As Integer = Px(_colWidths(c))
                If p.X >= x AndAlso p.X < x + w Then col = c
                x += w
            Next
            Return row >= 0 AndAlso col >= 0
        End Function

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            Changed()
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            Dim r, c As Integer
            If HitTest(e.Location, r, c) Then
                _col = c
                Row = r
            End If
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            RaiseEvent DblClick(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If Not _vs.Visible Then Return
            Dim v As Integer = _vs.Value - Math.Sign(e.Delta) * 3
            _vs.Value = Math.Max(0, Math.Min(v, _vs.Maximum - _vs.LargeChange + 1))
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Enter
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Select Case e.KeyCode
                Case Keys.Up
                    If _row > 1 Then Row = _row - 1
                Case Keys.Down
                    If _row < Rows - 1 Then Row = _row + 1
                Case Keys.Left
                    If _col > 0 Then Col = _col - 1
                Case Keys.Right
                    If _col < Cols - 1 Then Col = _col + 1
            End Select
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            ' The handler's changes to keyAscii are never read back here, so setting it to 0 does
            ' not cancel the key as it does in the OCX.
            RaiseEvent KeyPressEvent(Me, New DMSHFlexGridEvents_KeyPressEvent(CShort(AscW(e.KeyChar))))
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim right As Integer = ClientSize.Width - If(_vs.Visible, _vs.Width, 0)
            For Each ry As Integer() In ShownRows()
                Dim r As Integer = ry(0)
                Dim h As Integer = Px(_rowHeights(r))
                Dim x As Integer = 0
                For c As Integer = 0 To Cols - 1
                    Dim w As Integer = Px(_colWidths(c))
                    If w > 0 AndAlso x < right Then
                        Dim cell As New Rectangle(x, ry(1), w, h)
                        ' Only row 0 is drawn as fixed, and column 0 is painted and selectable
                        ' like a data column. The OCX has one fixed column by default as well.
                        If r = 0 Then
                            g.FillRectangle(SystemBrushes.Control, cell)
                        ElseIf r = _row AndAlso c = _col Then
                            g.FillRectangle(SystemBrushes.Highlight, cell)
                        End If
                        Dim fore As Color = If(r > 0 AndAlso r = _row AndAlso c = _col, SystemColors.HighlightText, ForeColor)
                        TextRenderer.DrawText(g, _cells(r)(c), Font, cell, fore, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine)
                        g.DrawRectangle(SystemPens.ControlDark, cell.X, cell.Y, cell.Width - 1, cell.Height - 1)
                    End If
                    x += w
                Next
            Next
            g.DrawRectangle(SystemPens.ControlDarkDark, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
            MyBase.OnPaint(e)
        End Sub
    End Class

End Namespace
