' Lets a property grid configure a chart through the rp_chart control, which exposes string
' properties grouped by category strings and edited through custom UITypeEditors. Each
' editor-backed getter first copies this control's object1, modify_object or treenode into fields
' on the editor type and then returns its value, so the editor opened next works on this chart's
' data. object1.Item(0) acts as a record: slot 2 holds the dataset name, and slot 3 picks the
' preview bitmap loaded by readresources. A long run of read-only shadows marked Browsable(False)
' keeps base-control properties out of the grid. Module1 holds project-wide variables that any
' code can read or write.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Partial Public Class rp_chart

    ''' <summary>
    ''' Late-bound object handed to several editors; the A标签值 getter reads its reportnode member, so
    ''' it must be set before the grid reads that property.
    ''' </summary>
    Public modify_object As Object
    ''' <summary>
    ''' Passed only to CharValue; nothing in this class fills it.
    ''' </summary>
    Public treenode As New TreeNode
    ''' <summary>
    ''' Shared chart description handed by reference to every editor; its first element is itself
    ''' indexed late-bound, and slots 2 and 3 of it are used here.
    ''' </summary>
    Public object1 As New List(Of Object)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Loads the preview bitmap for the current chart type into PictureBox1. It needs object1 to
    ''' have at least one element, or Item(0) throws.
    ''' </summary>
    Public Sub readresources()

        ' Looks up resources named rp_chart.Resources in the assembly that defines this control's
        ' runtime type.
        Dim aaa As New System.Resources.ResourceManager("rp_chart.Resources", Me.GetType.Assembly)
        Dim s As Object
        ' The key is built from slot 3, not from any property value; for example, if slot 3 holds
        ' 3, the key is name3.
        s = "name" & object1.Item(0).item(3).ToString

        ' GetObject returns Nothing for an unknown key, and CType passes Nothing through, so an
        ' unmatched key clears the picture instead of failing.
        Me.PictureBox1.Image = CType(aaa.GetObject(s), Bitmap)
    End Sub

    ''' <summary>
    ''' Backing field for A数据集; the setter also mirrors the value into the shared record.
    ''' </summary>
    Private _A数据集 As String
    <TypeConverterAttribute(GetType(OptionConverter))> _
    <CategoryAttribute("A图表常规")> _
    Public Property A数据集() As String
        Get
            Return _A数据集
        End Get
        Set(ByVal Value As String)
            _A数据集 = Value
            ' Writes the dataset name into slot 2 so that the A标签值 getter can pass it to
            ' FilterExpressionEditor; this throws if object1 is empty.
            Me.object1.Item(0).item(2) = Value
        End Set
    End Property

    Private _A标签值 As String
    <EditorAttribute(GetType(FilterExpressionEditor), _
      GetType(UITypeEditor))> _
    <CategoryAttribute("A图表常规")> _
    <BrowsableAttribute(True)> _
    Public Property A标签值() As String
        Get
            ' Reads the dataset from slot 2 rather than from _A数据集, so the editor sees whatever
            ' the shared record holds at that moment.
            FilterExpressionEditor.datasetname = Me.object1.Item(0).item(2)
            ' Late-bound member access; a Nothing modify_object raises an exception here.
            FilterExpressionEditor.treenode = Me.modify_object.reportnode
            Return _A标签值
        End Get
        Set(ByVal Value As String)
            _A标签值 = Value
        End Set
    End Property

    ''' <summary>
    ''' The default text is only what the grid displays; the editor works on object1 itself.
    ''' </summary>
    Private _A定义标签 As String = "(集合)"
    <EditorAttribute(GetType(Char_LableNameEditor), _
      GetType(UITypeEditor))> _
    <CategoryAttribute("A图表常规")> _
    Public Property A定义标签() As String
        Get
            ' Set through the editor type, so the latest rp_chart whose getter ran decides what
            ' the editor edits.
            Char_LableNameEditor.ob = Me.object1
            Char_LableNameEditor.modify_object = Me.modify_object
            Return _A定义标签
        End Get
        Set(ByVal Value As String)
            _A定义标签 = Value
        End Set
    End Property

    Private _A显示类型 As String
    <EditorAttribute(GetType(GaugePanelTypeEditor), _
      GetType(UITypeEditor))> _
    <CategoryAttribute("A图表常规")> _
    Public Property A显示类型() As String
        Get
            ' GaugePanelTypeEditor gets the same list, so changes it makes to object1 are visible
            ' to readresources.
            GaugePanelTypeEditor.ob = Me.object1
            Return _A显示类型
        End Get
        Set(ByVal Value As String)
            _A显示类型 = Value
            ' Refreshes the preview on every assignment; the image follows slot 3 of the record as
            ' it stands when the setter runs, not Value.
            readresources()
        End Set
    End Property

    Private _A筛选器 As String = "(集合)"
    <EditorAttribute(GetType(AcharEditor), _
      GetType(UITypeEditor))> _
    <CategoryAttribute("A图表常规")> _
    Public Property A筛选器() As String
        Get
            ' Same hand-off pattern: the filter editor receives this control's list before the
            ' grid opens it.
            AcharEditor.ob = Me.object1
            Return _A筛选器
        End Get
        Set(ByVal Value As String)
            _A筛选器 = Value
        End Set
    End Property

    Private _值区域 As String = "(集合)"
    <EditorAttribute(GetType(CharValue), _
      GetType(UITypeEditor))> _
    <CategoryAttribute("B图表值区域")> _
    Public Property 值区域() As String
        Get
            ' CharValue is the only editor that also receives treenode, in addition to the list
            ' and modify_object.
            CharValue.ob = Me.object1
            CharValue.treenode = Me.treenode
            CharValue.modify_object = Me.modify_object
            Return _值区域
        End Get
        Set(ByVal Value As String)
            _值区域 = Value
        End Set
    End Property

    Private _C类别组 As String = "(集合)"
    <EditorAttribute(GetType(CharCategory), _
    GetType(UITypeEditor))> _
    <CategoryAttribute("C图表序列组")> _
    Public Property C类别组() As String
        Get
            ' The category editor shares the same list and modify_object as the series editor
            ' below.
            CharCategory.ob = Me.object1
            CharCategory.modify_object = Me.modify_object
            Return _C类别组
        End Get
        Set(ByVal Value As String)
            _C类别组 = Value
        End Set
    End Property

    Private _D序列组 As String = "(集合)"
    <EditorAttribute(GetType(CharCategory2), _
    GetType(UITypeEditor))> _
    <CategoryAttribute("D图表序列组")> _
    Public Property D序列组() As String
        Get
            ' CharCategory2 receives exactly the same two references as CharCategory.
            CharCategory2.ob = Me.object1
            CharCategory2.modify_object = Me.modify_object
            Return _D序列组
        End Get
        Set(ByVal Value As String)
            _D序列组 = Value
        End Set
    End Property

    ''' <summary>
    ''' Each shadow from here on has Browsable(False), so the property grid does not list it.
    ''' Because it is ReadOnly, code using an rp_chart-typed reference cannot assign it, but a
    ''' reference typed as the base class still reaches the writable base property.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property Font As Font
        Get
            Return MyBase.Font
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property Dock As DockStyle
        Get
            Return MyBase.Dock
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property Anchor As AnchorStyles
        Get
            Return MyBase.Anchor
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property Margin As System.Windows.Forms.Padding
        Get
            Return MyBase.Margin
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property MaximumSize As System.Drawing.Size
        Get
            Return MyBase.MaximumSize
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property MinimumSize As System.Drawing.Size
        Get
            Return MyBase.MinimumSize
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property CausesValidation As Boolean
        Get
            Return MyBase.CausesValidation
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property AccessibleDescription As String
        Get
            Return MyBase.AccessibleDescription
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property AccessibleName As String
        Get
            Return MyBase.AccessibleName
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property AccessibleRole As System.Windows.Forms.AccessibleRole
        Get
            Return MyBase.AccessibleRole
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property DataBindings As ControlBindingsCollection
        Get
            Return MyBase.DataBindings
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property BorderStyle As System.Windows.Forms.BorderStyle
        Get
            Return MyBase.BorderStyle
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property Cursor As Cursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property RightToLeft As System.Windows.Forms.RightToLeft
        Get
            Return MyBase.RightToLeft
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property UseWaitCursor As Boolean
        Get
            Return MyBase.UseWaitCursor
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property AllowDrop As Boolean
        Get
            Return MyBase.AllowDrop
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property ContextMenuStrip As System.Windows.Forms.ContextMenuStrip
        Get
            Return MyBase.ContextMenuStrip
        End Get
    End Property

    ''' <summary>
    ''' Through an rp_chart variable, Enabled can only be read; changing it needs a cast to the base
    ''' type.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property Enabled As Boolean
        Get
            Return MyBase.Enabled
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property ImeMode As System.Windows.Forms.ImeMode
        Get
            Return MyBase.ImeMode
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property TabIndex As Integer
        Get
            Return MyBase.TabIndex
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property TabStop As Boolean
        Get
            Return MyBase.TabStop
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property AutoScrollMinSize As System.Drawing.Size
        Get
            Return MyBase.AutoScrollMinSize
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property AutoSizeMode As System.Windows.Forms.AutoSizeMode
        Get
            Return MyBase.AutoSizeMode
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property AutoScrollMargin As System.Drawing.Size
        Get
            Return MyBase.AutoScrollMargin
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property Padding As System.Windows.Forms.Padding
        Get
            Return MyBase.Padding
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property AutoScroll As Boolean
        Get
            Return MyBase.AutoScroll
        End Get
    End Property

    ''' <summary>
    ''' AutoSize is hidden and read-only in the same way, so layout code cannot change it through an
    ''' rp_chart-typed reference.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property AutoSize As System.Boolean
        Get
            Return MyBase.AutoSize
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property BackColor As System.Drawing.Color
        Get
            Return MyBase.BackColor
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property BackgroundImageLayout As System.Windows.Forms.ImageLayout
        Get
            Return MyBase.BackgroundImageLayout
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property ForeColor As System.Drawing.Color
        Get
            Return MyBase.ForeColor
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property BackgroundImage As System.Drawing.Image
        Get
            Return MyBase.BackgroundImage
        End Get
    End Property

    ''' <summary>
    ''' Last of the hidden base properties; each getter only returns the base value unchanged.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property AutoValidate As System.Windows.Forms.AutoValidate
        Get
            Return MyBase.AutoValidate
        End Get
    End Property


End Class

''' <summary>
''' Public module fields act as process-wide globals: any code in the project can read or overwrite
''' them, with no locking and no reset between uses.
''' </summary>
Public Module Module1
    Public connsource As String
    Public dwname As String
    Public tablename As String
    Public tableid As Integer
    Public projid As Integer
    Public dsvid As Integer
    Public olapid As Integer
    Public cubeid1 As Integer
    Public sourcetableid As Integer
    Public desttableid As Integer
    Public dsvid1 As Integer
    Public sourcetablename As String
    Public desttablename As String
    Public sourcefieldname As String
    Public destfieldname As String
    Public relationtype As Integer
    Public connectionString As String
    Public conndw As String
    Public iscomboinit As Boolean
    Public stepto As String
    Public autosql As String
    Public showname As Boolean
    Public olapname As String
    Public cubename As String
    Public servername As String
    Public olapversion As String
    Public destconnid As Integer
    ''' <summary>
    ''' Report tree node kept at module level, separate from rp_chart.treenode.
    ''' </summary>
    Public myreportnode As Windows.Forms.TreeNode
    Public myDBname As String
    ''' <summary>
    ''' Module-level counterpart of the modify_object field; nothing shown here copies one to the
    ''' other.
    ''' </summary>
    Public mymodify_object As Object
    Public myMe As Object
    ''' <summary>
    ''' Proxy of the ReportingService2005 type from public_rpt, shared by every caller.
    ''' </summary>
    Public myrs2005 As public_rpt.ReportService2005.ReportingService2005
    Public myTreeNode As TreeNode
    ''' <summary>
    ''' In-memory report from the RdlObjectModel library; any code that edits it changes what every
    ''' other user of this field sees.
    ''' </summary>
    Public myReport As Microsoft.ReportingServices.RdlObjectModel.Report

End Module
