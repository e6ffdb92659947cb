' Report generation (生成报告), opened by 008's tree node 生成报告 and 015's menu and account pickers.
' For a scheme of reportproject, Word opens the report template under elfolder and the Word report
' component "powerbi.wordreport" builds the report in it, starting with createcover(word, title,
' "[year].[month]", branch, connection), as frmrpt_format.btnPreview calls it. Word and the component
' are host programs: generation goes as far as they allow and reports their error.
Public Class frmReport
    Inherits System.Windows.Forms.Form

    Friend WithEvents cboProject As New ComboBox
    Friend numYear As New NumericUpDown, numMonth As New NumericUpDown
    Friend WithEvents btnReport As New Button, btnClose As New Button

    Public Sub New()
        Text = "生成报告"
        ClientSize = New Size(380, 150)
        place(Me, New Label, 12, 15, 60, 20, "报告方案")
        place(Me, cboProject, 80, 12, 285, 21)
        cboProject.DropDownStyle = ComboBoxStyle.DropDownList
        place(Me, New Label, 12, 50, 60, 20, "报告期间")
        place(Me, numYear, 80, 47, 80, 21)
        numYear.Minimum = 2000 : numYear.Maximum = 2099 : numYear.Value = Today.Year
        place(Me, New Label, 165, 50, 20, 20, "年")
        place(Me, numMonth, 190, 47, 60, 21)
        numMonth.Minimum = 1 : numMonth.Maximum = 12 : numMonth.Value = Today.Month
        place(Me, New Label, 255, 50, 20, 20, "月")
        place(Me, btnReport, 190, 110, 85, 25, "生成报告")
        place(Me, btnClose, 280, 110, 85, 25, "关闭")
    End Sub

    Private Sub frmReport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        reportconnstr = conndw
        cboProject.Items.Clear()
        For Each r In rptrows(reportconnstr, "select pro_name from reportproject where fprojid=? order by pro_id", projid)
            cboProject.Items.Add(Trim(CStr(r(0))))
        Next
        If cboProject.Items.Count > 0 Then cboProject.SelectedIndex = 0
    End Sub

    Private Sub btnReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReport.Click
        Dim r = rptrows(reportconnstr, "select rpt_title,rpt_br from reportproject where pro_name=? and fprojid=?", cboProject.Text, projid)
        If r.Count = 0 Then
            TipMsg("请选择报告方案", Tips.提示)
            Exit Sub
        End If
        Try
            Dim appword As Object = CreateObject("Word.Application")
            appword.Visible = True
            appword.documents.open(elfolder & "\report.doc")
            Dim oDoc As Object = CreateObject("powerbi.wordreport")
            oDoc.createcover(appword, Trim(CStr(r(0)(0))), "[" & numYear.Value & "].[" & Format(numMonth.Value, "00") & "]", Trim(CStr(r(0)(1))), conndw)
        Catch ex As Exception
            TipMsg(ex.Message, Tips.错误)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Close()
    End Sub
End Class
