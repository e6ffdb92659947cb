' The two handlers frmrpt_format's constructor joins with AddHandler:
' the load points the format connection (the global reportconnstr, as frmrpt_right's load does) at the
' warehouse and fills the account list (loaddatabase); picking an account points it at that account's
' warehouse (multidatabase.dwname, kept by loaddatabase in v_Tdestdataname from index 1). The four
' chart-type ImageCombos held their items in the ActiveX state, which the resx does not carry: the
' load lists the chart types btnChartType_Click knows (line, pie, column, bar).
Partial Class frmrpt_format

    Private Sub frmrpt_format_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        reportconnstr = conndw
        loaddatabase()
        Dim types = {"折线图,堆积折线图,百分比堆积折线图,带数据标记的折线图,带数据标记的堆积折线图,带数据标记的百分比堆积折线图,三维折线图",
                     "饼图,三维饼图,复合饼图,分离型饼图,分离型三维饼图,复合条饼图",
                     "三维簇状柱形图,三维堆积柱形图,百分比堆积柱形图,三维柱形图,簇状圆柱图,堆积圆柱图,百分比堆积圆柱图,三维圆柱图,簇状圆锥图,堆积圆锥图,百分比堆积圆锥图,三维圆锥图,簇状柱形图,堆积柱形图,平面百分比堆积柱形图,簇状棱锥图,堆积棱锥图,百分比堆积棱锥图,三维棱锥图",
                     "簇状条形图,堆积条形图,百分比堆积条形图,三维簇状条形图,三维堆积条形图,三维百分比堆积条形图,簇状水平圆柱图,堆积水平圆柱图,百分比水平圆柱图,簇状水平圆锥图,堆积水平圆锥图,百分比堆积水平圆锥图,簇状水平棱锥图,堆积水平棱锥图,百分比堆积水平棱锥图"}
        Dim combos = {ImageCombo1, ImageCombo2, ImageCombo3, ImageCombo4}
        For i As Integer = 0 To 3
            combos(i).ComboItems.Clear()
            For Each t In types(i).Split(","c)
                combos(i).ComboItems.Add(, , t)
            Next
        Next
    End Sub

    Private Sub C_acctname_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If C_acctname.SelectedIndex < 0 Then Exit Sub
        Dim b As New System.Data.Common.DbConnectionStringBuilder()
        b.ConnectionString = conndw
        b("Initial Catalog") = v_Tdestdataname(C_acctname.SelectedIndex + 1)
        reportconnstr = b.ConnectionString
    End Sub
End Class
