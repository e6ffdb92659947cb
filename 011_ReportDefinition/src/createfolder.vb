' createfolder: the tab of reportdesign that creates a folder, a report or a shared data source
' under a folder (isnew = True, menu 新建), or edits a folder or a shared data source (isnew =
' False, double-click on the catalog tree; reportdesign sets newdatasource.Checked for a data
' source). The item's details are entered on the property sheet AddFile, AddReport or
' AddSharedDatasource.
Imports public_rpt
Imports public_rpt.ReportService2005
Imports Microsoft.ReportingServices.RdlObjectModel

Public Class createfolder
    Private path As String
    Private node As TreeNode
    Private isnew As Boolean
    Private rs As ReportingService2005
    Private birptweb As New PowerbiRptWeb
    Private pf As New PowerbiRptPublish
    ''' <summary>The property sheet shown: AddFile, AddReport or AddSharedDatasource.</summary>
    Public sheet As Object

    ''' <summary>connstr is the report server address (http://host:port/ReportServer/), path the
    ''' folder to create in or the item to edit, node its tree node.</summary>
    Public Sub New(ByVal connstr As String, ByVal path As String, ByVal node As TreeNode, ByVal isnew As Boolean)
        InitializeComponent()
        Me.path = path
        Me.node = node
        Me.isnew = isnew
        rs = birptweb.CreateProxy(rs, connstr)
        GlobalClass._新建共享数据源_连接类型 = Split("Microsoft SQL Server,Microsoft Analysis Services", ",")
        newfolder.Enabled = isnew
        newreport.Enabled = isnew
        newdatasource.Enabled = isnew
        If isnew Then showsheet()
    End Sub

    ''' <summary>In edit mode the item is read when the tab shows, after reportdesign has set
    ''' newdatasource.Checked.</summary>
    Private Sub createfolder_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If Not isnew Then showsheet()
    End Sub

    Private Sub kind_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles newfolder.CheckedChanged, newreport.CheckedChanged, newdatasource.CheckedChanged
        If CType(sender, RadioButton).Checked And (isnew Or Created) Then showsheet()
    End Sub

    ''' <summary>Shows the sheet of the chosen kind; in edit mode it is filled from the server.</summary>
    Public Sub showsheet()
        If newdatasource.Checked Then
            Dim s As New AddSharedDatasource
            s.连接类型 = "Microsoft SQL Server"
            If isnew Then
                s.信息 = "在 " & path & " 中新建共享数据源"
            Else
                Dim d As List(Of Object) = pf.GetDatasource(path)
                s.信息 = path
                s.数据源名称 = CStr(d(0))
                If CStr(d(1)) = "OLEDB-MD" Then s.连接类型 = "Microsoft Analysis Services"
                s.连接字符串 = CStr(d(2))
            End If
            sheet = s
        ElseIf newreport.Checked Then
            Dim s As New AddReport
            s.信息 = "在 " & path & " 中新建报表"
            sheet = s
        Else
            Dim s As New AddFile
            If isnew Then
                s.信息 = "在 " & path & " 中新建文件夹"
            Else
                Dim f As List(Of Object) = pf.Getfolder(path)
                s.信息 = path
                s.名称 = CStr(f(0))
                s.说明 = CStr(f(1))
            End If
            sheet = s
        End If
        PropertyGrid1.SelectedObject = sheet
    End Sub

    Private Function childpath(ByVal parent As String, ByVal name As String) As String
        If parent = "/" Then Return "/" & name
        Return parent & "/" & name
    End Function

    ''' <summary>确定: creates or saves the item on the server and updates the catalog tree.</summary>
    Public Sub savedata()
        Dim tv As TreeView = node.TreeView
        Try
            Dim name As String = CStr(CallByName(sheet, IIf(TypeOf sheet Is AddSharedDatasource, "数据源名称", "名称"), CallType.Get))
            If name = "" Then
                MsgBox("请输入名称！", , "温馨提示！")
                Return
            End If
            Dim parent As String = path
            If Not isnew Then parent = IIf(path.LastIndexOf("/") <= 0, "/", path.Substring(0, path.LastIndexOf("/")))
            Dim newpath As String = childpath(parent, name)
            If (isnew Or newpath <> path) AndAlso birptweb.validatefoldername(parent, name) Then
                MsgBox("'" & name & "' 已存在！", , "温馨提示！")
                Return
            End If

            If TypeOf sheet Is AddSharedDatasource Then
                Dim s As AddSharedDatasource = sheet
                Dim ext As String = IIf(s.连接类型 = "Microsoft Analysis Services", "OLEDB-MD", "SQL")
                Dim user As String = CStr(birptweb.getuser_pass(s.连接字符串 & "")(0))
                Dim pass As String = CStr(birptweb.getuser_pass(s.连接字符串 & "")(1))
                If isnew Then
                    pf.CreateSampleDataSource(user, pass, name, path, ext, False, s.连接字符串, "")
                    birptweb.treenode_add(tv, path, name, newpath, 3, True)
                ElseIf newpath = path Then
                    rs.SetDataSourceContents(path, pf.createdatasourcedefinition(user, pass, ext, s.连接字符串))
                Else
                    pf.modifyDatasource(user, pass, name, path, ext, s.连接字符串)
                End If
            ElseIf TypeOf sheet Is AddReport Then
                Dim s As AddReport = sheet
                Dim ms As New IO.MemoryStream
                Call New Serialization.RdlSerializer().Serialize(ms, New Report())
                rs.CreateReport(name, path, False, ms.ToArray(), birptweb.CreateDescriptionProperty(s.说明))
                birptweb.treenode_add(tv, path, name, newpath, 1, True)
            Else
                Dim s As AddFile = sheet
                If isnew Then
                    rs.CreateFolder(name, path, birptweb.CreateDescriptionProperty(s.说明))
                    birptweb.treenode_add(tv, path, name, newpath, 0, True)
                Else
                    rs.SetProperties(path, birptweb.CreateDescriptionProperty(s.说明))
                    If newpath <> path Then rs.MoveItem(path, newpath)
                End If
            End If
            If Not isnew And newpath <> path Then
                birptweb.treenode_modify(tv, path, name, newpath, True)
                path = newpath
            End If
            MsgBox("操作成功！", , "温馨提示！")
        Catch ex As Exception
            MsgBox(ex.Message, , "温馨提示！")
        End Try
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton3.Click
        savedata()
    End Sub

    ''' <summary>退出: closes the tab.</summary>
    Private Sub ToolStripButton4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton4.Click
        If TypeOf Parent Is TabPage Then Parent.Parent.Controls.Remove(Parent)
    End Sub
End Class
