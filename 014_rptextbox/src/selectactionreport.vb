Imports System.Windows.Forms
Imports Microsoft.ReportingServices.Designer.Controls
Imports public_rpt
Imports System.Resources.ResXResourceReader
''' <summary>
''' Modal picker over the report server folder tree. Double-clicking a node whose type matches
''' itemtype stores that node's Tag in reportpath and closes with OK. Any other way of closing
''' leaves reportpath as Nothing.
''' </summary>
Public Class selectactionreport

    Public birptweb As New PowerbiRptWeb
    Public rs As ReportService2005.ReportingService2005

    Public rootTreeNode As New TreeNode
    Public connstr As String
    Public reportpath As String

    Public itemtype As ReportService2005.ItemTypeEnum
    Public Sub New(ByVal itemtype1 As ReportService2005.ItemTypeEnum)
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        Me.InitializeComponent()
        ' Set right after InitializeComponent so it is in place before Load builds the tree and
        ' before any double-click compares against it.
        itemtype = itemtype1
        '在 InitializeComponent() 调用之后添加任何初始化。
    End Sub

    Private Sub selectactionreport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The tree is filled from the shared PowerbiRptModify.public_rs2005 proxy, not from this
        ' form's rs field. itemtype is passed to loadtree as well.
        birptweb.loadtree(PowerbiRptModify.public_rs2005, Me.TreeView1, rootTreeNode, itemtype)
  
    End Sub

    Private Sub TreeView1_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick
        Dim vtr3 As TreeNode = Me.TreeView1.SelectedNode
        ' A node's type is judged only by its ImageIndex, so loadtree and GetItemTypeIndex must
        ' agree on image positions. Folders and other item types fall through to the message box.
        If vtr3.ImageIndex = birptweb.GetItemTypeIndex(itemtype) Then
            reportpath = CStr(TreeView1.SelectedNode.Tag)
            ' Setting DialogResult on a form shown with ShowDialog closes it. reportpath is
            ' assigned first, so the caller can read it as soon as ShowDialog returns OK.
            Me.DialogResult = DialogResult.OK
        Else
            MsgBox("请选择报表！", MsgBoxStyle.OkOnly, "温馨提示！")
        End If
    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        ' Makes a click with any mouse button select the node. The double-click handler reads
        ' SelectedNode rather than e.Node, so it relies on this.
        TreeView1.SelectedNode = e.Node
    End Sub
End Class

Namespace My
    ' 使用 MySettings 类发生的设置事件
    ' MySettings 类：
    ' 
    ' '设置更改事件: 当用户更改设置的值时发生
    '   事件处理程序应是以下形式:
    '   Private Sub MySettings_SettingChanging(ByVal sender As Object, ByVal e As System.Configuration.SettingChangingEventArgs) Handles MySettings.SettingChanging
    ' 设置保存事件: 将在设置存储之前发生
    '   事件处理程序应是以下形式:
    '   Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MySettings.SettingsSaving
    ' 设置加载事件: 在设置加载之后，并可以使用设置之前发生
    '   事件处理程序应是以下形式:
    '   Private Sub MySettings_SettingsLoaded(ByVal sender As Object, ByVal e As System.Configuration.SettingsLoadedEventArgs) Handles MySettings.SettingsLoaded
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0")> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property
    End Class
End Namespace
