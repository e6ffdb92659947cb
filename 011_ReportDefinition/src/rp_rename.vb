' rp_rename: the 重命名 tab of the console (reportdesign). Shows the property sheet Rename for an
' item and, on 确定, renames it on the report server (MoveItem in its folder) and stores its
' description.
Imports public_rpt
Imports public_rpt.ReportService2005

Public Class rp_rename
    Private rs As ReportingService2005
    Private path As String
    Private birptweb As New PowerbiRptWeb
    Public sheet As New Rename

    Public Sub New(ByVal rs2005 As ReportingService2005, ByVal path As String, ByVal description As String)
        InitializeComponent()
        rs = rs2005
        Me.path = path
        sheet.信息 = path
        sheet.名称 = path.Substring(path.LastIndexOf("/") + 1)
        sheet.说明 = description
        PropertyGrid1.SelectedObject = sheet
    End Sub

    ''' <summary>确定: renames the item and saves its description; the console's tree follows.</summary>
    Public Sub savedata()
        Try
            If sheet.名称 = "" Then
                MsgBox("请输入名称！", , "温馨提示！")
                Return
            End If
            Dim parent As String = IIf(path.LastIndexOf("/") <= 0, "/", path.Substring(0, path.LastIndexOf("/")))
            Dim newpath As String = IIf(parent = "/", "/", parent & "/") & sheet.名称
            rs.SetProperties(path, birptweb.CreateDescriptionProperty(sheet.说明))
            If newpath <> path Then
                If birptweb.validatefoldername(parent, sheet.名称) Then
                    MsgBox("'" & sheet.名称 & "' 已存在！", , "温馨提示！")
                    Return
                End If
                rs.MoveItem(path, newpath)
                Dim console As reportdesign = TryCast(FindForm(), reportdesign)
                If console IsNot Nothing Then birptweb.treenode_modify(console.catalogTreeView, path, sheet.名称, newpath, True)
                path = newpath
                sheet.信息 = path
                PropertyGrid1.Refresh()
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
