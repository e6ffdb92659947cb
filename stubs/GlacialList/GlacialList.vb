' Stand-in for the GlacialComponents "GlacialList" list control (not the real library).
' As 009, 011 and 013 use it: a list control that shows columns and rows,
' lets the user select rows, hosts controls embedded in cells and raises ColumnClickedEvent.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Global.GlacialComponents.Controls

    ' Enum values: those the designer files set (both the older and the newer names).
    Public Enum GLActivatedEmbeddedTypes
        None
    End Enum

    Public Enum GLControlStyles
        Normal
        SuperFlat
        XP
        HTML
    End Enum

    Public Enum GLGridLineStyles
        gridNone
        gridSolid
        DOT
        Solid
    End Enum

    Public Enum GLGridLines
        gridBoth
        None
    End Enum

    Public Enum GLGridTypes
        gridOnExists
        gridAlways
        Columns
        Vertical
    End Enum

    Public Enum SortTypes
        None
        InsertionSort
        AlphaNumeric
        OnProgramaticSort
    End Enum

    Public Class ClickEventArgs
        Inherits EventArgs
        Private ReadOnly _col As Integer
        Public Sub New(ByVal columnIndex As Integer)
            _col = columnIndex
        End Sub
        Public ReadOnly Property ColumnIndex As Integer
            Get
                Return _col
            End Get
        End Property
    End Class

    Public Delegate Sub ClickedEventHandler(ByVal source As Object, ByVal e As ClickEventArgs)

    Public Class GLColumn
        Friend Owner As GlacialList
        Private _text As String = ""
        Private _width As Integer = 100
        Public Property ActivatedEmbeddedType As GLActivatedEmbeddedTypes
        Public Property CheckBoxes As Boolean
        Public Property ImageIndex As Integer = -1
        Public Property Name As String = ""
        Public Property NumericSort As Boolean
        Public Property TextAlignment As ContentAlignment = ContentAlignment.MiddleLeft
        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
                If Owner IsNot Nothing Then Owner.Changed()
            End Set
        End Property
        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(ByVal value As Integer)
                _width = Math.Max(0, value)
                If Owner IsNot Nothing Then Owner.Changed()
            End Set
        End Property
    End Class

    Public Class GLColumnCollection
        Implements IEnumerable
        Private ReadOnly _owner As GlacialList
        Private ReadOnly _list As New List(Of GLColumn)
        Friend Sub New(ByVal owner As GlacialList)
            _owner = owner
        End Sub
        Default Public ReadOnly Property Item(ByVal index As Integer) As GLColumn
            Get
                Return _list(index)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
        Public Function Add(ByVal column As GLColumn) As Integer
            column.Owner = _owner
            _list.Add(column)
            _owner.Changed()
            Return _list.Count - 1
        End Function
        Public Sub AddRange(ByVal columns As GLColumn())
            For Each c As GLColumn In columns
                c.Owner = _owner
                _list.Add(c)
            Next
            _owner.Changed()
        End Sub
        Public Sub RemoveAt(ByVal index As Integer)
            _list(index).Owner = Nothing
            _list.RemoveAt(index)
            _owner.Changed()
        End Sub
        Public Sub Clear()
            For Each c As GLColumn In _list
                c.Owner = Nothing
            Next
            _list.Clear()
            _owner.Changed()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    Public Class GLSubItem
        Friend Owner As GLItem
        Private _control As Control
        Private _text As String = ""
        Private _backColor As Color = Color.Empty
        Public Property Selected As Boolean
        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = If(value, "")
                Invalidate()
            End Set
        End Property
        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(ByVal value As Color)
                _backColor = value
                Invalidate()
            End Set
        End Property
        ' The embedded control shown in this cell (sized to the cell, kept between refreshes).
        Public Property Control As Control
            Get
                Return _control
            End Get
            Set(ByVal value As Control)
                Dim list As GlacialList = ListOf()
                If _control IsNot Nothing AndAlso list IsNot Nothing Then list.Detach(_control)
                _control = value
                If _control IsNot Nothing AndAlso list IsNot Nothing Then list.Attach(_control)
                If list IsNot Nothing Then list.Changed()
            End Set
        End Property
        Friend Function ListOf() As GlacialList
            If Owner Is Nothing Then Return Nothing
            Return Owner.Owner
        End Function
        Private Sub Invalidate()
            Dim list As GlacialList = ListOf()
            If list IsNot Nothing Then list.Invalidate()
        End Sub
    End Class

    Public Class GLSubItemCollection
        Implements IEnumerable
        Private ReadOnly _item As GLItem
        Private ReadOnly _list As New List(Of GLSubItem)
        Friend Sub New(ByVal item As GLItem)
            _item = item
        End Sub
        ' Missing sub-items are created on demand, so SubItems(n) of a new row always works.
        Default Public ReadOnly Property Item(ByVal index As Integer) As GLSubItem
            Get
                While _list.Count <= index
                    Dim s As New GLSubItem()
                    s.Owner = _item
                    _list.Add(s)
                End While
                Return _list(index)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
        Public Sub RemoveAt(ByVal index As Integer)
            If index >= _list.Count Then Return
            Dim s As GLSubItem = _list(index)
            Dim list As GlacialList = s.ListOf()
            If s.Control IsNot Nothing AndAlso list IsNot Nothing Then list.Detach(s.Control)
            s.Owner = Nothing
            _list.RemoveAt(index)
            If list IsNot Nothing Then list.Changed()
        End Sub
        Friend ReadOnly Property All As List(Of GLSubItem)
            Get
                Return _list
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    Public Class GLItem
        Friend Owner As GlacialList
        Private ReadOnly _subItems As GLSubItemCollection
        Private _backColor As Color = Color.Empty
        Private _selected As Boolean
        Public Sub New()
            _subItems = New GLSubItemCollection(Me)
        End Sub
        Public ReadOnly Property SubItems As GLSubItemCollection
            Get
                Return _subItems
            End Get
        End Property
        Public Property Text As String
            Get
                Return _subItems(0).Text
            End Get
            Set(ByVal value As String)
                _subItems(0).Text = value
            End Set
        End Property
        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(ByVal value As Color)
                _backColor = value
                If Owner IsNot Nothing Then Owner.Invalidate()
            End Set
        End Property
        Public Property Selected As Boolean
            Get
                Return _selected
            End Get
            Set(ByVal value As Boolean)
                _selected = value
                If Owner IsNot Nothing Then Owner.Invalidate()
            End Set
        End Property
    End Class

    Public Class GLItemCollection
        Implements IEnumerable
        Private ReadOnly _owner As GlacialList
        Private ReadOnly _list As New List(Of GLItem)
        Friend Sub New(ByVal owner As GlacialList)
            _owner = owner
        End Sub
        Default Public ReadOnly Property Item(ByVal index As Integer) As GLItem
            Get
                Return _list(index)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
        Public Function Add(ByVal text As String) As GLItem
            Dim it As New GLItem()
            it.Text = text
            Return Add(it)
        End Function
        Public Function Add(ByVal item As GLItem) As GLItem
            item.Owner = _owner
            _list.Add(item)
            For Each s As GLSubItem In item.SubItems.All
                If s.Control IsNot Nothing Then _owner.Attach(s.Control)
            Next
            _owner.Changed()
            Return item
        End Function
        Public Sub RemoveAt(ByVal index As Integer)
            Dim it As GLItem = _list(index)
            For Each s As GLSubItem In it.SubItems.All
                If s.Control IsNot Nothing Then _owner.Detach(s.Control)
            Next
            it.Owner = Nothing
            _list.RemoveAt(index)
            _owner.Changed()
        End Sub
        Public Sub Clear()
            While _list.Count > 0
                RemoveAt(_list.Count - 1)
            End While
        End Sub
        Public Function FindItemIndex(ByVal item As GLItem) As Integer
            Return _list.IndexOf(item)
        End Function
        Public Sub ClearSelection()
            For Each it As GLItem In _list
                it.Selected = False
            Next
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    Public Class GlacialList
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _columns As GLColumnCollection
        Private ReadOnly _items As GLItemCollection
        Private ReadOnly _vs As New VScrollBar()
        Private ReadOnly _hs As New HScrollBar()
        Private _itemHeight As Integer = 19
        Private _headerHeight As Integer = 22
        Private _headerVisible As Boolean = True
        Private _anchorRow As Integer = -1
        Private _resizeCol As Integer = -1
        Private _resizeStartX As Integer
        Private _resizeStartW As Integer

        Public Event ColumnClickedEvent As ClickedEventHandler

        Public Sub New()
            _columns = New GLColumnCollection(Me)
            _items = New GLItemCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
            BackColor = SystemColors.Window
            _vs.Dock = DockStyle.Right
            _hs.Dock = DockStyle.Bottom
            _vs.Visible = False
            _hs.Visible = False
            AddHandler _vs.ValueChanged, Sub(s, e) Changed()
            AddHandler _hs.ValueChanged, Sub(s, e) Changed()
            Controls.Add(_vs)
            Controls.Add(_hs)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Changed()
        End Sub

        ' Appearance settings the designer files set.
        Public Property AllowColumnResize As Boolean = True
        ''' <summary>
        ''' In this stub AutoHeight, BackgroundStretchToFit, FullRowSelect, the hot-tracking and
        ''' hover settings, ImageList, ShowFocusRect and SortType are only stored, and no painting
        ''' or mouse code here reads them. The real control acts on settings such as these, for
        ''' example by highlighting under the mouse and drawing images.
        ''' </summary>
        Public Property AllowMultiselect As Boolean
        Public Property AlternateBackground As Color = Color.DarkGreen
        Public Property AlternatingColors As Boolean
        Public Property AutoHeight As Boolean = True
        Public Property BackgroundStretchToFit As Boolean = True
        Public Property ControlStyle As GLControlStyles = GLControlStyles.Normal
        Public Property FullRowSelect As Boolean = True
        Public Property GridColor As Color = Color.LightGray
        Public Property GridLineStyle As GLGridLineStyles = GLGridLineStyles.gridSolid
        Public Property GridLines As GLGridLines = GLGridLines.gridBoth
        Public Property GridTypes As GLGridTypes = GLGridTypes.gridOnExists
        Public Property HeaderWordWrap As Boolean
        Public Property HotColumnTracking As Boolean
        Public Property HotItemTracking As Boolean
        Public Property HotTrackingColor As Color = Color.LightGray
        Public Property HoverEvents As Boolean
        Public Property HoverTime As Integer = 1
        Public Property ImageList As ImageList
        Public Property ItemWordWrap As Boolean
        Public Property Selectable As Boolean = True
        Public Property SelectedTextColor As Color = Color.White
        Public Property SelectionColor As Color = Color.DarkBlue
        Public Property ShowBorder As Boolean = True
        Public Property ShowFocusRect As Boolean
        Public Property SortType As SortTypes = SortTypes.None
        Public Property SuperFlatHeaderColor As Color = Color.White

        Public ReadOnly Property Columns As GLColumnCollection
            Get
                Return _columns
            End Get
        End Property

        Public ReadOnly Property Items As GLItemCollection
            Get
                Return _items
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public ReadOnly Property SelectedItems As ArrayList
            Get
                Dim a As New ArrayList()
                For Each it As GLItem In _items
                    If it.Selected Then a.Add(it)
                Next
                Return a
            End Get
        End Property

        Public Property ItemHeight As Integer
            Get
                Return _itemHeight
            End Get
            Set(ByVal value As Integer)
                _itemHeight = Math.Max(1, value)
                Changed()
            End Set
        End Property

        Public Property HeaderHeight As Integer
            Get
                Return _headerHeight
            End Get
            Set(ByVal value As Integer)
                _headerHeight = Math.Max(0, value)
                Changed()
            End Set
        End Property

        Public Property HeaderVisible As Boolean
            Get
                Return _headerVisible
            End Get
            Set(ByVal value As Boolean)
                _headerVisible = value
                Changed()
            End Set
        End Property

        Public Overrides Sub Refresh()
            Changed()
            MyBase.Refresh()
        End Sub

        ' ---- layout ----

        Private ReadOnly Property ContentTop As Integer
            Get
                Return If(_headerVisible, _headerHeight, 0)
            End Get
        End Property

        Private ReadOnly Property TopRow As Integer
            Get
                Return If(_vs.Visible, _vs.Value, 0)
            End Get
        End Property

        Private ReadOnly Property XOffset As Integer
            Get
                Return If(_hs.Visible, _hs.Value, 0)
            End Get
        End Property

        Private ReadOnly Property ViewWidth As Integer
            Get
                Return ClientSize.Width - If(_vs.Visible, _vs.Width, 0)
            End Get
        End Property

        Private ReadOnly Property ViewHeight As Integer
            Get
                Return ClientSize.Height - If(_hs.Visible, _hs.Height, 0)
            End Get
        End Property

        Private Function ColumnLeft(ByVal index As Integer) As Integer
            Dim x As Integer = 0
            For i As Integer = 0 To index - 1
                x += _columns(i).Width
            Next
            Return x - XOffset
        End Function

        Friend Sub Attach(ByVal c As Control)
            If TypeOf c Is Form Then CType(c, Form).TopLevel = False
            If c.Parent IsNot Me Then Controls.Add(c)
            _vs.BringToFront()
            _hs.BringToFront()
        End Sub

        Friend Sub Detach(ByVal c As Control)
            If c.Parent Is Me Then Controls.Remove(c)
        End Sub

        ' Recomputes the scroll bars and moves the embedded controls into their cells.
        Friend Sub Changed()
            Dim total As Integer = 0
            For Each c As GLColumn In _columns
                total += c.Width
            Next
            Dim rowsFit As Integer = Math.Max(1, (ClientSize.Height - ContentTop) \ _itemHeight)
            Dim needV As Boolean = _items.Count > rowsFit
            Dim needH As Boolean = total > ClientSize.Width - If(needV, _vs.Width, 0)
            If needH Then
                rowsFit = Math.Max(1, (ClientSize.Height - _hs.Height - ContentTop) \ _itemHeight)
                needV = _items.Count > rowsFit
            End If
            _vs.Visible = needV
            If needV Then
                _vs.Minimum = 0
                _vs.LargeChange = rowsFit
                _vs.Maximum = _items.Count - 1
                If _vs.Value > _items.Count - rowsFit Then _vs.Value = Math.Max(0, _items.Count - rowsFit)
            End If
            _hs.Visible = needH
            If needH Then
                Dim w As Integer = Math.Max(1, ClientSize.Width - If(needV, _vs.Width, 0))
                _hs.Minimum = 0
                _hs.LargeChange = w
                _hs.Maximum = total - 1
                If _hs.Value > total - w Then _hs.Value = Math.Max(0, total - w)
            End If
            For r As Integer = 0 To _items.Count - 1
                Dim it As GLItem = _items(r)
                Dim y As Integer = ContentTop + (r - TopRow) * _itemHeight
                Dim rowShown As Boolean = r >= TopRow AndAlso y < ViewHeight
                Dim subs As List(Of GLSubItem) = it.SubItems.All
                For c As Integer = 0 To subs.Count - 1
                    Dim ctl As Control = subs(c).Control
                    If ctl Is Nothing Then Continue For
                    If rowShown AndAlso c < _columns.Count Then
                        ctl.SetBounds(ColumnLeft(c) + 1, y + 1, Math.Max(1, _columns(c).Width - 1), Math.Max(1, _itemHeight - 1))
                        ctl.Visible = True
                    Else
                        ctl.Visible = False
                    End If
                Next
            Next
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            Changed()
        End Sub

        ' ---- mouse ----

        Private Function ColumnAt(ByVal x As Integer) As Integer
            For i As Integer = 0 To _columns.Count - 1
                Dim l As Integer = ColumnLeft(i)
                If x >= l AndAlso x < l + _columns(i).Width Then Return i
            Next
            Return -1
        End Function

        Private Function ResizeEdgeAt(ByVal x As Integer) As Integer
            For i As Integer = 0 To _columns.Count - 1
                Dim r As Integer = ColumnLeft(i) + _columns(i).Width
                If Math.Abs(x - r) <= 3 Then Return i
            Next
            Return -1
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            If _headerVisible AndAlso e.Y < _headerHeight Then
                If AllowColumnResize AndAlso ResizeEdgeAt(e.X) >= 0 Then
                    _resizeCol = ResizeEdgeAt(e.X)
                    _resizeStartX = e.X
                    _resizeStartW = _columns(_resizeCol).Width
                    Return
                End If
                Dim col As Integer = ColumnAt(e.X)
                If col >= 0 Then RaiseEvent ColumnClickedEvent(Me, New ClickEventArgs(col))
                Return
            End If
            If Not Selectable Then Return
            Dim row As Integer = TopRow + (e.Y - ContentTop) \ _itemHeight
            If row < 0 OrElse row >= _items.Count Then Return
            If AllowMultiselect AndAlso (ModifierKeys And Keys.Control) = Keys.Control Then
                _items(row).Selected = Not _items(row).Selected
            ElseIf AllowMultiselect AndAlso (ModifierKeys And Keys.Shift) = Keys.Shift AndAlso _anchorRow >= 0 Then
                _items.ClearSelection()
                For i As Integer = Math.Min(_anchorRow, row) To Math.Max(_anchorRow, row)
                    If i < _items.Count Then _items(i).Selected = True
                Next
                Return
            Else
                _items.ClearSelection()
                _items(row).Selected = True
            End If
            _anchorRow = row
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If _resizeCol >= 0 AndAlso _resizeCol < _columns.Count Then
                _columns(_resizeCol).Width = Math.Max(5, _resizeStartW + e.X - _resizeStartX)
            ElseIf AllowColumnResize AndAlso _headerVisible AndAlso e.Y < _headerHeight AndAlso ResizeEdgeAt(e.X) >= 0 Then
                Cursor.Current = Cursors.VSplit
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            _resizeCol = -1
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If Not _vs.Visible Then Return
            Dim v As Integer = _vs.Value - Math.Sign(e.Delta) * 3
            _vs.Value = Math.Max(0, Math.Min(v, Math.Max(0, _vs.Maximum - _vs.LargeChange + 1)))
        End Sub

        ' ---- painting ----

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim top As Integer = ContentTop
            Dim vw As Integer = ViewWidth
            Dim vh As Integer = ViewHeight
            Dim linesOn As Boolean = GridLines <> GLGridLines.None AndAlso GridLineStyle <> GLGridLineStyles.gridNone
            Dim onlyVertical As Boolean = GridTypes = GLGridTypes.Columns OrElse GridTypes = GLGridTypes.Vertical
            Dim toBottom As Boolean = GridTypes <> GLGridTypes.gridOnExists
            Using gridPen As New Pen(GridColor)
                If GridLineStyle = GLGridLineStyles.DOT Then gridPen.DashStyle = DashStyle.Dot
                Dim lastY As Integer = top
                For r As Integer = TopRow To _items.Count - 1
                    Dim y As Integer = top + (r - TopRow) * _itemHeight
                    If y >= vh Then Exit For
                    Dim it As GLItem = _items(r)
                    Dim sel As Boolean = it.Selected AndAlso Selectable
                    Dim rowBack As Color = BackColor
                    If sel Then
                        rowBack = SelectionColor
                    ElseIf Not it.BackColor.IsEmpty Then
                        rowBack = it.BackColor
                    ElseIf AlternatingColors AndAlso r Mod 2 = 1 Then
                        rowBack = AlternateBackground
                    End If
                    Using b As New SolidBrush(rowBack)
                        g.FillRectangle(b, 0, y, vw, _itemHeight)
                    End Using
                    For c As Integer = 0 To _columns.Count - 1
                        Dim cell As New Rectangle(ColumnLeft(c), y, _columns(c).Width, _itemHeight)
                        If c >= it.SubItems.Count Then Continue For
                        Dim s As GLSubItem = it.SubItems(c)
                        If Not sel AndAlso Not s.BackColor.IsEmpty Then
                            Using b As New SolidBrush(s.BackColor)
                                g.FillRectangle(b, cell)
                            End Using
                        End If
                        If s.Control Is Nothing AndAlso s.Text <> "" Then
                            TextRenderer.DrawText(g, s.Text, Font, cell, If(sel, SelectedTextColor, ForeColor), Flags(_columns(c).TextAlignment, ItemWordWrap))
                        End If
                    Next
                    lastY = y + _itemHeight
                    If linesOn AndAlso Not onlyVertical Then g.DrawLine(gridPen, 0, lastY - 1, vw, lastY - 1)
                Next
                If linesOn Then
                    If toBottom AndAlso Not onlyVertical Then
                        Dim y As Integer = lastY + _itemHeight
                        While y < vh
                            g.DrawLine(gridPen, 0, y - 1, vw, y - 1)
                            y += _itemHeight
                        End While
                    End If
                    Dim bottom As Integer = If(toBottom, vh, Math.Min(lastY, vh))
                    For c As Integer = 0 To _columns.Count - 1
                        Dim x As Integer = ColumnLeft(c) + _columns(c).Width - 1
                        g.DrawLine(gridPen, x, top, x, bottom)
                    Next
                End If
            End Using
            If _headerVisible AndAlso _headerHeight > 0 Then
                Dim headBack As Color = If(ControlStyle = GLControlStyles.SuperFlat, SuperFlatHeaderColor, SystemColors.Control)
                Using b As New SolidBrush(headBack)
                    g.FillRectangle(b, 0, 0, vw, _headerHeight)
                End Using
                For c As Integer = 0 To _columns.Count - 1
                    Dim cell As New Rectangle(ColumnLeft(c), 0, _columns(c).Width, _headerHeight)
                    If ControlStyle = GLControlStyles.SuperFlat Then
                        g.DrawRectangle(SystemPens.ControlDark, cell.X, cell.Y, cell.Width - 1, cell.Height - 1)
                    Else
                        ControlPaint.DrawBorder3D(g, cell, Border3DStyle.RaisedInner)
                    End If
                    TextRenderer.DrawText(g, _columns(c).Text, Font, cell, SystemColors.ControlText, Flags(_columns(c).TextAlignment, HeaderWordWrap))
                Next
            End If
            If ShowBorder Then g.DrawRectangle(SystemPens.ControlDark, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
            MyBase.OnPaint(e)
        End Sub

        Private Shared Function Flags(ByVal a As ContentAlignment, ByVal wrap As Boolean) As TextFormatFlags
            Dim f As TextFormatFlags = TextFormatFlags.EndEllipsis Or TextFormatFlags.VerticalCenter Or TextFormatFlags.LeftAndRightPadding
            If wrap Then f = f Or TextFormatFlags.WordBreak
            Select Case a
                Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                    f = f Or TextFormatFlags.HorizontalCenter
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                    f = f Or TextFormatFlags.Right
            End Select
            Return f
        End Function
    End Class

End Namespace
