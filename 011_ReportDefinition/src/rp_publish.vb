' rp_publish: the 上传 tab of the console (reportdesign). Uploads report (.rdl) or model (.smdl)
' files to a folder of the report server: one file, or (上传类型 批量) every such file of a local
' folder, optionally with its subfolders. The choice is made on the property sheet Upload (its
' 选定文件夹 box uses SelectFileEditor) and each file goes through 009's
' PowerbiRptPublish.PublishReport_model.
Imports public_rpt
Imports public_rpt.ReportService2005

Public Class rp_publish
    Private rs As ReportingService2005
    Private birptweb As New PowerbiRptWeb
    Public sheet As New Upload
    ''' <summary>One line per file: PublishReport_model's answer.</summary>
    Public results As New List(Of String)

    Public Sub New(ByVal path As String, ByVal rs2005 As ReportingService2005)
        InitializeComponent()
        rs = rs2005
        GlobalClass._上传_上传类型 = Split("单个文件,批量", ",")
        sheet.上传类型 = "单个文件"
        sheet.报表上传目录 = path
        PropertyGrid1.SelectedObject = sheet
    End Sub

    ''' <summary>The files to upload: the chosen file, or the .rdl and .smdl files of the chosen
    ''' folder (and its subfolders when 包含子文件夹).</summary>
    Public Function getfiles() As List(Of String)
        Dim files As New List(Of String)
        Dim chosen As String = sheet.选定文件夹 & ""
        If sheet.上传类型 = "批量" Then
            If Not IO.Directory.Exists(chosen) Then Return files
            Dim depth As IO.SearchOption = IIf(sheet.包含子文件夹, IO.SearchOption.AllDirectories, IO.SearchOption.TopDirectoryOnly)
            files.AddRange(IO.Directory.GetFiles(chosen, "*.rdl", depth))
            files.AddRange(IO.Directory.GetFiles(chosen, "*.smdl", depth))
        ElseIf IO.File.Exists(chosen) Then
            files.Add(chosen)
        End If
        Return files
    End Function

    ''' <summary>确定: uploads the files and adds the uploaded items to the console's tree.</summary>
    Public Sub savedata()
        Dim target As String = sheet.报表上传目录
        Dim files As List(Of String) = getfiles()
        If files.Count = 0 Then
            MsgBox("请选择要上传的报表或模型文件！", , "温馨提示！")
            Return
        End If
        Dim pf As New PowerbiRptPublish
        Dim console As reportdesign = TryCast(FindForm(), reportdesign)
        results.Clear()
        For Each f As String In files
            Dim ismodel As Boolean = f.ToLower.EndsWith(".smdl")
            Dim answer As String = pf.PublishReport_model(rs, f, target, ismodel, sheet.允许覆盖报表或模型)
            results.Add(answer)
            Dim name As String = IO.Path.GetFileNameWithoutExtension(f)
            Dim itempath As String = IIf(target = "/", "/", target & "/") & name
            If console IsNot Nothing AndAlso answer.EndsWith("上传成功!") AndAlso console.catalogTreeView.Nodes.Find(itempath, True).Length = 0 Then
                birptweb.treenode_add(console.catalogTreeView, target, name, itempath, IIf(ismodel, 2, 1), True)
            End If
        Next
        MsgBox(String.Join(vbCrLf, results.ToArray()), , "温馨提示！")
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton3.Click
        savedata()
    End Sub

    ''' <summary>退出: closes the tab.</summary>
    Private Sub ToolStripButton4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton4.Click
        If TypeOf Parent Is TabPage Then Parent.Parent.Controls.Remove(Parent)
    End Sub
End Class
