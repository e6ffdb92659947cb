' Extends the WinForms TextBox into an item edited through a property grid: the attributes decide
' which properties the grid shows, under which category, and which UITypeEditor opens for them.
' Each colour is held twice, as a Color and as an expression string, and setting either side
' recomputes the other, the string side through ColorFromExpression. The getters of 值 and 钻取 copy
' object1 and modify_object into shared fields of their editor types, so those editors work on the
' box whose property was read last. Most inherited TextBox properties are shadowed as hidden and
' read-only, leaving the custom properties as the visible way to change the box.
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports public_rpt

Public Class rp_textbox
    Inherits System.Windows.Forms.TextBox
    ''' <summary>
    ''' Not assigned anywhere in this class; whatever the owner stores here is passed on to both
    ''' editors whenever 值 or 钻取 is read.
    ''' </summary>
    Public modify_object As Object
    Public treenode As New TreeNode
    ''' <summary>
    ''' Typed Object because the colour setters store a Color here while the expression setters
    ''' store the raw String, so each holds whichever form was set last.
    ''' </summary>
    Public bkcolor, bjcolor, ztcolor As Object
    ''' <summary>
    ''' Starts empty, yet the 值 setter indexes Item(2) and three nested levels below it with
    ''' late-bound calls, so the owner must fill this list with at least three entries, the third
    ''' nested that deep, before 值 is set, or an exception follows.
    ''' </summary>
    Public object1 As New List(Of Object)

    ''' <summary>
    ''' Multiline is switched on after designer initialisation, so every new box can be sized in
    ''' height and keeps line breaks in its text.
    ''' </summary>
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Multiline = True

    End Sub

    ''' <summary>
    ''' Plain stored text with no effect on how the box looks or behaves.
    ''' </summary>
    <CategoryAttribute("A常规")> _
   Public Property 文档结构图() As String

        Get
            Return _文档结构图
        End Get
        Set(ByVal Value As String)
            _文档结构图 = Value
        End Set
    End Property

    <CategoryAttribute("A常规"), _
    EditorAttribute(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property 值() As String

        Get
            ' Reading the value hands this box's list and object to GaugepanelTipsEditor's shared
            ' fields; because they are shared, an editor opened afterwards sees the box read most
            ' recently, not necessarily the one being edited.
            GaugepanelTipsEditor.ob = object1
            GaugepanelTipsEditor.modify_object = modify_object
            Return _值
        End Get
        Set(ByVal Value As String)
            ' Order matters: the visible text changes first, then the nested entry in object1,
            ' then the stored field, so a failure while indexing object1 leaves Text updated but
            ' _值 still holding the old value.
            Me.Text = Value
            Me.object1.Item(2).item(0).item(0).item(0) = Value
            _值 = Value
        End Set
    End Property

    <EditorAttribute(GetType(FontStyleEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    CategoryAttribute("A常规")> _
    Public Property 字体样式() As Font
        Get
            ' Each read pushes the stored font back onto the control, so a Font changed through
            ' the base property is overwritten the next time this property is read.
            Me.Font = _字体样式
            Return _字体样式
        End Get
        Set(ByVal Value As Font)
            Me.Font = Value
            _字体样式 = Value
        End Set
    End Property

    <CategoryAttribute("A常规")> _
    Public Property 字体颜色() As Color
        Get
            ' As with 字体样式, reading re-applies the stored colour, which is also how a colour set
            ' through 字体颜色表达式 finally reaches ForeColor.
            Me.ForeColor = _字体颜色

            Return _字体颜色
        End Get
        Set(ByVal Value As Color)
            Me.ForeColor = Value
            _字体颜色 = Value
            ztcolor = Value
            ' Named colours give their name, e.g. "Red". A custom colour such as ARGB 255,18,52,86
            ' gives "ff123456", which ColorFromExpression reads back as the same ARGB value.
            _字体颜色表达式 = Value.Name
        End Set

    End Property

    <EditorAttribute(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    CategoryAttribute("A常规")> _
    Public Property 字体颜色表达式() As String
        Get
            Return _字体颜色表达式
        End Get
        Set(ByVal Value As String)
            ' Unlike 字体颜色, this setter does not touch ForeColor: the expression is kept verbatim,
            ' parsed into _字体颜色, and shown only when the 字体颜色 getter next runs.
            _字体颜色表达式 = Value
            ztcolor = Value
            _字体颜色 = ColorFromExpression(_字体颜色表达式)
        End Set

    End Property

    <CategoryAttribute("A常规")> _
    Public Property 边框颜色() As Color
        Get
            Return _边框颜色
        End Get
        Set(ByVal Value As Color)
            ' Only stored; nothing in this class draws a border with it, and BorderStyle is hidden
            ' and read-only below.
            _边框颜色 = Value
            bkcolor = Value
            _边框颜色表达式 = Value.Name
        End Set
    End Property

    <EditorAttribute(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    CategoryAttribute("A常规")> _
    Public Property 边框颜色表达式() As String
        Get
            Return _边框颜色表达式
        End Get
        Set(ByVal Value As String)
            _边框颜色表达式 = Value
            bkcolor = Value
            ' For example, "80FF0000" stores A=128, R=255, G=0, B=0 here, while the expression
            ' field keeps the text exactly as entered.
            _边框颜色 = ColorFromExpression(_边框颜色表达式)
        End Set
    End Property

    <CategoryAttribute("A常规")> _
    Public Property 背景颜色() As Color

        Get
            ' A TextBox rejects a BackColor that is not fully opaque with an ArgumentException, so
            ' only alpha-255 colours are applied; Color.Empty before any set, or "123" from an
            ' expression (A=0), stays stored but is not shown.
            If _背景颜色.A = 255 Then Me.BackColor = _背景颜色

            Return _背景颜色
        End Get
        Set(ByVal Value As Color)
            Me.BackColor = Value
            _背景颜色 = Value
            bjcolor = Value
            _背景颜色表达式 = Value.Name
        End Set
    End Property

    <CategoryAttribute("A常规"), _
     EditorAttribute(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property 背景颜色表达式() As String

        Get
            Return _背景颜色表达式
        End Get
        Set(ByVal Value As String)
            _背景颜色表达式 = Value
            bjcolor = Value
            _背景颜色 = ColorFromExpression(_背景颜色表达式)
        End Set
    End Property

    <CategoryAttribute("C操作"), _
    EditorAttribute(GetType(TableOperationEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property 钻取() As String
        Get
            ' Same hand-off as in 值, this time to TableOperationEditor's shared fields.
            TableOperationEditor.ob = object1
            TableOperationEditor.modify_object = modify_object
            Return _钻取
        End Get
        Set(ByVal Value As String)
            _钻取 = Value
        End Set
    End Property


    ''' <summary>
    ''' Each Shadows ReadOnly property below hides its inherited counterpart from the grid and
    ''' removes the setter when the box is reached as rp_textbox; code holding it as a TextBox or
    ''' Control still reaches the inherited, writable member.
    ''' </summary>
    <Browsable(False)> _
    Public Shadows ReadOnly Property Dock() As System.Windows.Forms.DockStyle

        Get
            Return MyBase.Dock
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property Anchor() As System.Windows.Forms.AnchorStyles

        Get
            Return MyBase.Anchor
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property Margin() As System.Windows.Forms.Padding

        Get
            Return MyBase.Margin
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property MaximumSize() As System.Drawing.Size

        Get
            Return MyBase.MaximumSize
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property MinimumSize() As System.Drawing.Size

        Get
            Return MyBase.MinimumSize
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property CausesValidation() As System.Boolean

        Get
            Return MyBase.CausesValidation
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property AccessibleDescription() As System.String

        Get
            Return MyBase.AccessibleDescription
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property AccessibleName() As System.String

        Get
            Return MyBase.AccessibleName
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property AccessibleRole() As System.Windows.Forms.AccessibleRole

        Get
            Return MyBase.AccessibleRole
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property DataBindings() As System.Windows.Forms.ControlBindingsCollection

        Get
            Return MyBase.DataBindings
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property BorderStyle() As System.Windows.Forms.BorderStyle

        Get
            Return MyBase.BorderStyle
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property Cursor() As System.Windows.Forms.Cursor

        Get
            Return MyBase.Cursor
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property Lines() As String()

        Get
            Return MyBase.Lines
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property RightToLeft() As System.Windows.Forms.RightToLeft

        Get
            Return MyBase.RightToLeft
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property ScrollBars() As System.Windows.Forms.ScrollBars

        Get
            Return MyBase.ScrollBars
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property TextAlign() As System.Windows.Forms.HorizontalAlignment

        Get
            Return MyBase.TextAlign
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property UseWaitCursor() As System.Boolean

        Get
            Return MyBase.UseWaitCursor
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property AcceptsReturn() As System.Boolean

        Get
            Return MyBase.AcceptsReturn
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property AcceptsTab() As System.Boolean

        Get
            Return MyBase.AcceptsTab
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property AllowDrop() As System.Boolean

        Get
            Return MyBase.AllowDrop
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property CharacterCasing() As System.Windows.Forms.CharacterCasing

        Get
            Return MyBase.CharacterCasing
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property ContextMenuStrip() As System.Windows.Forms.ContextMenuStrip

        Get
            Return MyBase.ContextMenuStrip
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property Enabled() As System.Boolean

        Get
            Return MyBase.Enabled
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property HideSelection() As System.Boolean

        Get
            Return MyBase.HideSelection
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property ImeMode() As System.Windows.Forms.ImeMode

        Get
            Return MyBase.ImeMode
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property MaxLength() As System.Int32

        Get
            Return MyBase.MaxLength
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property PasswordChar() As System.Char

        Get
            Return MyBase.PasswordChar
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property [ReadOnly]() As System.Boolean

        Get
            Return MyBase.ReadOnly
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property ShortcutsEnabled() As System.Boolean

        Get
            Return MyBase.ShortcutsEnabled
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property TabIndex() As System.Int32

        Get
            Return MyBase.TabIndex
        End Get

    End Property


    <Browsable(False)> _
    Public Shadows ReadOnly Property TabStop() As System.Boolean

        Get
            Return MyBase.TabStop
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property UseSystemPasswordChar() As System.Boolean

        Get
            Return MyBase.UseSystemPasswordChar
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property WordWrap() As System.Boolean

        Get
            Return MyBase.WordWrap
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property AutoCompleteCustomSource() As System.Windows.Forms.AutoCompleteStringCollection

        Get
            Return MyBase.AutoCompleteCustomSource
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property AutoCompleteMode() As System.Windows.Forms.AutoCompleteMode

        Get
            Return MyBase.AutoCompleteMode
        End Get

    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property AutoCompleteSource() As System.Windows.Forms.AutoCompleteSource

        Get
            Return MyBase.AutoCompleteSource
        End Get

    End Property

    ''' <summary>
    ''' Font, ForeColor, BackColor and Text stay writable but hidden, so the grid changes them only
    ''' through the custom properties that forward to them.
    ''' </summary>
    <Browsable(False)> _
    Public Overloads Property Font() As System.Drawing.Font

        Get
            Return MyBase.Font
        End Get

        Set(ByVal value As System.Drawing.Font)
            MyBase.Font = value
        End Set

    End Property

    <Browsable(False)> _
    Public Overloads Property ForeColor() As System.Drawing.Color


        Get
            Return MyBase.ForeColor
        End Get

        Set(ByVal value As System.Drawing.Color)
            MyBase.ForeColor = value
        End Set

    End Property

    <Browsable(False)> _
    Public Overloads Property BackColor() As System.Drawing.Color


        Get
            Return MyBase.BackColor
        End Get

        Set(ByVal value As System.Drawing.Color)
            MyBase.BackColor = value
        End Set

    End Property

    <Browsable(False)> _
    Public Overloads Property Text() As String

        Get
            Return MyBase.Text
        End Get

        Set(ByVal value As String)
            MyBase.Text = value
        End Set

    End Property
    ''' <summary>
    ''' Backing fields: the Color fields start as Color.Empty (A=0) and the strings as Nothing,
    ''' except _钻取, which shows "(集合)" in the grid until something sets it.
    ''' </summary>
    Private _文档结构图, _值 As String
    Private _字体样式 As System.Drawing.Font
    Private _字体颜色 As System.Drawing.Color
    Private _字体颜色表达式 As String
    Private _边框颜色 As System.Drawing.Color
    Private _边框颜色表达式 As String
    Private _背景颜色 As System.Drawing.Color
    Private _背景颜色表达式 As String

    Private _钻取 As String = "(集合)"

    ''' <summary>
    ''' Reads an expression as hex ARGB first and as a colour name second: "ff0000ff" gives opaque
    ''' blue, "123" gives 0x00000123, that is A=0, R=0, G=1, B=35, fully transparent, and "Red"
    ''' fails the hex parse and resolves by name. An unrecognised name gives a colour whose four
    ''' components are all zero.
    ''' </summary>
    Public Shared Function ColorFromExpression(ByVal name As String) As Color
        Dim argb As Integer
        ' HexNumber accepts only bare hex digits with surrounding spaces, so a "0x" or "#" prefix
        ' fails this parse and the text falls through to Color.FromName; eight digits with a high
        ' first digit parse as negative Integers, which FromArgb still splits into the intended
        ' bytes.
        If Integer.TryParse(name, System.Globalization.NumberStyles.HexNumber, Nothing, argb) Then
            Return Color.FromArgb(argb)
        End If
        Return Color.FromName(name)
    End Function
End Class
