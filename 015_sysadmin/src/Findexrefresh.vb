' 绩效指标重算 (opened by the menu 绩效指标设置 > 绩效指标重算): for the chosen accounting set and a range of periods,
' runs the KPI engine Mindexcal: indexrefresh computes t_kpivalue from the t_kpistd formulas (by
' month "M" or by year "Y"), then indexlight grades them; the engine collects its errors in errcode.
Partial Friend Class Findexrefresh
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes KPIs for one accounting set over a year and period range. Load fills the combo
    ''' and the parallel sets list, then selects the first entry so that useacctset makes it active.
    ''' The recalc button runs indexrefresh and then indexlight over the same range and granularity,
    ''' and reports success only when errcode is empty afterwards.
    ''' </summary>
    Friend WithEvents C_acctname As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Friend startyear As New NumericUpDown With {.Minimum = 1900, .Maximum = 2100, .Value = Today.Year}
    Friend startperiod As New NumericUpDown With {.Minimum = 1, .Maximum = 12, .Value = 1}
    Friend endyear As New NumericUpDown With {.Minimum = 1900, .Maximum = 2100, .Value = Today.Year}
    Friend endperiod As New NumericUpDown With {.Minimum = 1, .Maximum = 12, .Value = Today.Month}
    Friend WithEvents Option1 As New RadioButton With {.Checked = True}
    Friend WithEvents Option2 As New RadioButton
    Friend WithEvents Command1 As New Button
    Friend WithEvents Command4 As New Button
    ''' <summary>
    ''' The combo handler indexes sets by SelectedIndex, so this list must stay in the same order as
    ''' the combo items.
    ''' </summary>
    Dim sets As List(Of String())

    Public Sub New()
        Me.Text = "绩效指标重算"
        Me.ClientSize = New Size(380, 180)
        place(Me, New Label, 12, 15, 90, 20, "帐套名称：")
        place(Me, C_acctname, 110, 12, 250, 21)
        place(Me, New Label, 12, 45, 90, 20, "开始年/期间：")
        place(Me, startyear, 110, 42, 70, 21)
        place(Me, startperiod, 190, 42, 50, 21)
        place(Me, New Label, 12, 75, 90, 20, "结束年/期间：")
        place(Me, endyear, 110, 72, 70, 21)
        place(Me, endperiod, 190, 72, 50, 21)
        place(Me, Option1, 110, 102, 70, 20, "按月")
        place(Me, Option2, 190, 102, 70, 20, "按年")
        place(Me, Command1, 110, 138, 80, 25, "重算")
        place(Me, Command4, 200, 138, 80, 25, "退出")
    End Sub

    Private Sub Findexrefresh_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        sets = loadacctsets(C_acctname)
        ' Setting SelectedIndex raises SelectedIndexChanged, so the first set becomes active
        ' without a click. With no items, nothing is selected and the recalc button refuses to
        ' run.
        If C_acctname.Items.Count > 0 Then C_acctname.SelectedIndex = 0
    End Sub

    Private Sub C_acctname_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles C_acctname.SelectedIndexChanged
        useacctset(sets(C_acctname.SelectedIndex))
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        ' Option1 gives "M" and Option2 gives "Y".
        Dim per As String = IIf(Option1.Checked, "M", "Y")
        If C_acctname.SelectedIndex < 0 Then
            TipMsg("请选择帐套！", Tips.提示)
            Exit Sub
        End If
        ' errcode is cleared so that text left from an earlier run is not reported as this run's
        ' failure.
        errcode = ""
        Me.Cursor = Cursors.WaitCursor
        Mindexcal.indexrefresh(CInt(startyear.Value), CInt(startperiod.Value), CInt(endyear.Value), CInt(endperiod.Value), per)
        ' This call runs even when indexrefresh has already added error text.
        Mindexcal.indexlight(CInt(startyear.Value), CInt(startperiod.Value), CInt(endyear.Value), CInt(endperiod.Value), per)
        Me.Cursor = Cursors.Default
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
        Else
            TipMsg("重算完成！", Tips.提示)
        End If
    End Sub

    Private Sub Command4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command4.Click
        Me.Close()
    End Sub
End Class
