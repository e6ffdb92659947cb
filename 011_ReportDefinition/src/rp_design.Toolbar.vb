' Toolbar and keyboard handlers for the report design form, plus conversion of a designer text box
' back into its stored report-item list. savetextboxdesign writes the box's name, document-map
' label, value and font style into fixed slots of object1, and builds an RDL Style from its two
' colours. The browse handlers open a browser window on the report server's base address, and
' Delete, from the button or the key, goes through the menu command service held in
' _ServiceContainer.
Imports ReportDefinition.EasyIDE.Services
Imports System.ComponentModel.Design
Partial Public Class rp_design
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the IMenuCommandService that the Delete handler looks up; it must be filled before
    ''' Delete is used.
    ''' </summary>
    Friend _ServiceContainer As System.ComponentModel.Design.ServiceContainer
    Public Enum rpobjecttype
        仪表
        图表
        表
        文本框
        图像
    End Enum
    ''' <summary>
    ''' Writes into object1 and returns that same list rather than a new one, so callers and the
    ''' text box share the result.
    ''' </summary>
    Public Function savetextboxdesign(ByVal rp_textbox1 As rp_textbox.rp_textbox) As List(Of Object)
        rp_textbox1.object1(0).item(1) = rp_textbox1.Name
        rp_textbox1.object1(0).Item(2) = rp_textbox1.文档结构图
        rp_textbox1.object1(0).Item(2)
        rp_textbox1.object1(2).item(0).item(0).item(0) = rp_textbox1.值
        rp_textbox1.object1(2).item(0).item(0).item(1) = birptweb.fonttostyle(rp_textbox1.字体样式, rp_textbox1.ztcolor)
        '修改边框颜色
        Dim style1 As New Microsoft.ReportingServices.RdlObjectModel.Style

        ' Reads as (Name = "String") = False: a non-string colour becomes a literal ReportColor
        ' value, while a string is stored as an RDL expression.
        If rp_textbox1.bkcolor.GetType.Name = "String" = False Then

            Dim rv As New Microsoft.ReportingServices.RdlObjectModel.ReportColor
            rv.Color = rp_textbox1.bkcolor
            Dim bc1 As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.ReportColor)
            bc1.Value = rv
            Dim bd1 As New Microsoft.ReportingServices.RdlObjectModel.Border
            bd1.Color = bc1
            style1.Border = bd1

        Else

            Dim bc1 As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.ReportColor)
            bc1.Expression = rp_textbox1.bkcolor
            Dim bd1 As New Microsoft.ReportingServices.RdlObjectModel.Border
            bd1.Color = bc1
            style1.Border = bd1
        End If
        If rp_textbox1.bjcolor.GetType.Name = "String" = False Then

            Dim rv As New Microsoft.ReportingServices.RdlObjectModel.ReportColor
            rv.Color = rp_textbox1.bjcolor
            Dim bc1 As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.ReportColor)
            bc1.Value = rv
            style1.BackgroundColor = bc1
        Else
            Dim bc1 As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.ReportColor)
            bc1.Expression = rp_textbox1.bjcolor
            style1.BackgroundColor = bc1
        End If
        ' Slot 3 is replaced outright, so any style built earlier for this box is discarded.
        rp_textbox1.object1(3) = style1

        Return rp_textbox1.object1
    End Function

    Private Sub miEditViewCode_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Keeps the service URL up to its last slash, so "a/b/c.asmx" gives "a/b"; a URL with no
        ' slash makes LastIndexOf return -1 and Substring throw.
        Dim _fs As String = public_rpt.PowerbiRptModify.public_rs2010.Url.Substring(0, public_rpt.PowerbiRptModify.public_rs2010.Url.LastIndexOf("/"))
        Dim _f As New browseIE(_fs, modify_object.reportpath)
        _f.Show()


    End Sub

    Private Sub 浏览ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim A1 As MsgBoxResult = MsgBox("是否先保存修改！", MsgBoxStyle.YesNo, "温馨提示！")
        ' Answering Yes runs the save handler before browsing, so the browser shows the saved
        ' report; No browses the last saved state.
        If A1 = MsgBoxResult.Yes Then 保存SToolStripButton_Click(Nothing, Nothing)
        Dim _fs As String = public_rpt.PowerbiRptModify.public_rs2010.Url.Substring(0, public_rpt.PowerbiRptModify.public_rs2010.Url.LastIndexOf("/"))
        Dim _f As New browseIE(_fs, modify_object.reportpath)
        _f.Show()


    End Sub

    Private Sub 删除ToolStripButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The service is converted implicitly to ContextMenuService, so a different registered
        ' implementation fails here.
        Dim ms As EasyIDE.Services.ContextMenuService = _ServiceContainer.GetService(GetType(IMenuCommandService))
        ms.GlobalInvoke(StandardCommands.Delete)
    End Sub


    ''' <summary>
    ''' Reuses the toolbar handler, which ignores its arguments, so the Delete key and the button
    ''' behave the same.
    ''' </summary>
    Private Sub rp_design_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Delete Then
            删除ToolStripButton2_Click(Nothing, Nothing)
        End If
    End Sub

End Class
