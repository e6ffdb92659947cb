''' <summary>
''' Edits the measure filter kept in the meacfilter column of one reportitem row, holding each
''' clause as one entry of listBasicMeac. On load the saved filter is read, any leading AND/OR is
''' stripped, and BreakStr splits it into entries. The add button appends validated clauses, and the
''' delete button removes one. Save joins the entries with spaces and writes them back, while the
''' clear button blanks the column. Only the first entry has no connective; every later entry starts
''' with AND or OR, and each handler keeps that layout.
''' </summary>
Public Class frmCondition
    Private ItemID As Integer
    Private MeasureItem As String
    Private DimensionItem As String

    ''' <summary>
    ''' The id is concatenated into every SQL statement of the form; the two strings are
    ''' comma-separated item lists that fill the left-value and measure combos on load.
    ''' </summary>
    Public Sub New(ByVal IID As Integer, ByVal MItem As String, ByVal DItem As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        ItemID = IID
        MeasureItem = MItem
        DimensionItem = DItem
    End Sub

    Private Sub frmCondition_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CMR As String ' 用来暂存数
        cboBasicMeacLeftValue.Items.Clear() ' 不管怎么样先清空下拉列表框中所有的选项，以免第一次加载以后反复增加造成数据混乱
        cbbMeasure.Items.Clear()
        ' 为“基础条件中左右比较值”的下拉列表框添加选项
        Dim cn2 As New ADODB.Connection
        cn2.Open(reportconnstr)
        Dim rs2 As New ADODB.Recordset
        rs2 = cn2.Execute("select meacfilter from reportitem where item_id=" & ItemID)
        ' DBNull.ToString yields an empty string, so a null column skips parsing below.
        CMR = rs2.Fields("meacfilter").Value.ToString.Trim()
        rs2.Close()
        cn2.Close()
        If CMR <> "" Then
            CMR = CMR.TrimStart
            ' Substring keeps the following space, which the next TrimStart removes: "AND a>1 OR
            ' b<2" becomes "a>1 OR b<2", so the first entry carries no connective.
            If CMR.StartsWith("AND ") Then CMR = CMR.Substring(3)
            If CMR.StartsWith("OR ") Then CMR = CMR.Substring(2)
            CMR = CMR.TrimStart
            BreakStr(CMR)
        End If
        If MeasureItem <> "" Then
            ' Split does not trim, so spaces around commas stay part of each combo item.
            For Each s As String In MeasureItem.Split(",")
                cboBasicMeacLeftValue.Items.Add(s)
            Next
        End If
        If DimensionItem <> "" Then
            For Each s As String In DimensionItem.Split(",")
                cbbMeasure.Items.Add(s)
            Next
        End If
        cboBasicMeacLeftValue.Text = ""
        ' The form starts in numeric right-value mode, the same state rb1_Click sets.
        cbbMeasure.Enabled = False
        rb1.Checked = True
    End Sub
    ''' <summary>
    ''' Splits a filter string on " OR " and " AND " into list entries. Tracing "a&gt;1 OR b&lt;2
    ''' AND c=3" gives the entries "a&gt;1", then "OR b&lt;2", then "AND c=3".
    ''' </summary>
    Private Sub BreakStr(ByRef Str As String)
        '   处理前提条件
        Dim ForeStr As String
        '   处理后续条件
        Dim NextStr As String

        If Not IsDBNull(Str) Or Not Str = "" Then
            ForeStr = ""
            NextStr = ""
            While InStr(Str, " OR ") <> 0 Or InStr(Str, " AND ") <> 0

                ' The connective found in the previous pass becomes a new entry, and the clause
                ' text is appended to it at the end of this pass.
                If listBasicMeac.Items.Count > 0 Then
                    listBasicMeac.Items.Add(NextStr)
                End If
                If InStr(Str, " OR ") <> 0 And InStr(Str, " AND ") = 0 Then
                    ForeStr = Strings.Left(Str, InStr(Str, " OR ") - 1)
                    NextStr = "OR"
                    ' InStr is 1-based, so Len - pos - 3 is the count of characters after the
                    ' four-character " OR "; the AND branches use - 4 for " AND ".
                    Str = Trim(Strings.Right(Str, Len(Str) - InStr(Str, " OR ") - 3))
                End If
                If InStr(Str, " OR ") = 0 And InStr(Str, " AND ") <> 0 Then
                    ForeStr = Strings.Left(Str, InStr(Str, " AND ") - 1)
                    NextStr = "AND"
                    Str = Trim(Strings.Right(Str, Len(Str) - InStr(Str, " AND ") - 4))
                End If
                If InStr(Str, " OR ") <> 0 And InStr(Str, " AND ") <> 0 Then
                    ' When both connectives remain, whichever appears first in the string is split
                    ' off.
                    If InStr(Str, " OR ") > InStr(Str, " AND ") Then '先有And就怕And的
                        ForeStr = Strings.Left(Str, InStr(Str, " AND ") - 1)
                        NextStr = "AND"
                        Str = Trim(Strings.Right(Str, Len(Str) - InStr(Str, " AND ") - 4))
                    Else
                        ForeStr = Strings.Left(Str, InStr(Str, " OR ") - 1)
                        NextStr = "OR"
                        Str = Trim(Strings.Right(Str, Len(Str) - InStr(Str, " OR ") - 3))
                    End If
                End If
                If listBasicMeac.Items.Count = 0 Then
                    listBasicMeac.Items.Add(Trim(ForeStr))
                Else
                    listBasicMeac.Items.Item(listBasicMeac.Items.Count - 1) = listBasicMeac.Items.Item(listBasicMeac.Items.Count - 1).ToString & " " & Trim(ForeStr)
                End If
            End While
            ' The remaining text is the last clause, prefixed with the last connective; with no
            ' connective found, NextStr is empty and Trim leaves just the clause.
            listBasicMeac.Items.Add((NextStr & " " & Trim(Str)).Trim)
        Else
            listBasicMeac.Items.Clear()
        End If

    End Sub

    Private Sub btnBasicMeacAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBasicMeacAdd.Click
        '   增加按钮的单击事件
        '   定义一些用来暂存的变量
            Dim MyStr As String
            MyStr = ""
            Dim RightValueStr As String
            '基本度量值条件下左比较值不能置空
        If cboBasicMeacLeftValue.Text = "" Then
            TipMsg("左边项不能为空！", Tips.禁止)
            Exit Sub
        End If
        '基本度量值条件下右比较值不能置空
        If txtBasicMeacRightValue.Text = "" And cbbMeasure.Text = "" Then
            TipMsg("右边项不能为空！", Tips.禁止)
            Exit Sub
        End If
        If cboBasicMeacSign.Text = "" Then
            TipMsg("请选择运算符号！", Tips.提示)
            Exit Sub
        End If
        RightValueStr = ""
            If rb1.Checked Then
                ' IsNumeric must accept the text, or the clause is refused.
                If txtBasicMeacRightValue.Text <> "" AndAlso IsNumeric(txtBasicMeacRightValue.Text) Then
                    RightValueStr = txtBasicMeacRightValue.Text
                Else
                    TipMsg("请在右比较值中填写具体数值！", Tips.禁止)
                    Exit Sub
                End If
            Else
                If cbbMeasure.Text = "" Then
                    TipMsg("请在右比较值中选择比较值！", Tips.禁止)
                    Exit Sub
                Else
                    RightValueStr = cbbMeasure.Text
                End If
            End If

        ' No spaces are inserted between the parts, e.g. "m1" & ">" & "100" gives "m1>100 ".
        MyStr = cboBasicMeacLeftValue.Text & cboBasicMeacSign.Text & RightValueStr & " "
        ' Only entries after the first get the AND/OR prefix, matching the layout BreakStr
        ' produces.
        If listBasicMeac.Items.Count > 0 Then
            If cboBasicMeac1.Text = "" Then
                TipMsg("请选择［与或］运算符！", Tips.禁止)
                Exit Sub
            Else
                MyStr = cboBasicMeac1.Text & " " & MyStr
            End If
        End If
        listBasicMeac.Items.Add(MyStr)

    End Sub

    Private Sub btnBasicMeacDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBasicMeacDel.Click

        '用来暂存下一行的条件，因为如果删除的是第一行的话，那么在他的下一行的前面会带AND或OR这样的关键字，所以要将其去掉。
        Dim TmpStr As String
        '处理什么都没选择就删除的情况
        If listBasicMeac.SelectedIndex = -1 Then
            TipMsg("请在列表框中选择要删除的项！", Tips.提示)
            Exit Sub
        End If
        '删除第一行以后，后面的那一行中的逻辑关系词要改变
        If listBasicMeac.SelectedIndex = 0 And listBasicMeac.Items.Count > 1 Then
            '将原先第二行的内容暂存起来
            TmpStr = listBasicMeac.Items.Item(1).ToString
            TmpStr = TmpStr.TrimStart
            If TmpStr.StartsWith("AND ") Then TmpStr = TmpStr.Substring(3)
            If TmpStr.StartsWith("OR ") Then TmpStr = TmpStr.Substring(2)
            TmpStr = TmpStr.Trim
            ' Entry 1 is replaced by its connective-stripped text before entry 0 is removed, so
            ' the new first entry has no connective.
            listBasicMeac.Items.Remove(listBasicMeac.Items.Item(1))
            listBasicMeac.Items.Insert(1, TmpStr)
        End If
        listBasicMeac.Items.Remove(listBasicMeac.Items.Item(listBasicMeac.SelectedIndex))
    End Sub

    Private Sub btnBasicMeacSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBasicMeacSave.Click

        '用来暂存各个条件字符串的变量
        Dim MyLimit As String
        Dim i As Integer
        Dim cn As ADODB.Connection
        Dim InsertSql As String

        MyLimit = ""
        '判断用户做没做条件，如果没做的话就平返回,否则进行拼接运算
        If listBasicMeac.Items.Count = 0 Then
            TipMsg("请添加条件！", Tips.禁止)
            Exit Sub
        Else
            For i = 0 To listBasicMeac.Items.Count - 1
                ' Entries are joined with single spaces plus a trailing space, e.g. "a>1" and "OR
                ' b<2" give "a>1 OR b<2 ".
                MyLimit = MyLimit & listBasicMeac.Items(i).ToString & " "
            Next i
        End If
        cn = New ADODB.Connection
        cn.Open(reportconnstr)
        ' Single quotes are doubled so the text stays inside the SQL string literal.
        InsertSql = "update reportitem set meacfilter='" & MyLimit.Replace("'", "''") & "'where item_id=" & ItemID

        ' Finally closes the connection even if Execute throws; the exception still propagates,
        ' skipping the success tip and the form close.
        Try
            cn.Execute(InsertSql)
        Finally
            cn.Close()
        End Try
        TipMsg("保存成功！", Tips.提示)
        Me.Close()

    End Sub

    Private Sub btnBasicMeacSetNull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBasicMeacSetNull.Click
        Dim cn As ADODB.Connection
        Dim DelSql As String
        ' TipMsg returns the dialog result, and Cancel leaves the column untouched.
        If TipMsg("确实要将此条件清空吗？", Tips.询问1) = Windows.Forms.DialogResult.Cancel Then Exit Sub
        cn = New ADODB.Connection
        cn.Open(reportconnstr)
        DelSql = "update reportitem set meacfilter='' where item_id=" & ItemID
        Try
            cn.Execute(DelSql)
        Finally
            cn.Close()
        End Try
        ' The controls are reset only after the update has run.
        listBasicMeac.Items.Clear()
        cboBasicMeacLeftValue.Text = ""
        cbbMeasure.Text = ""
        txtBasicMeacRightValue.Text = ""
    End Sub

    Private Sub btnBasicMeacCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBasicMeacCancel.Click
        Me.Close()
    End Sub
    '  参考值为具体数值
    Private Sub rb1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb1.Click
        ' Switching to numeric mode empties and disables the measure combo, so the save path reads
        ' only the text box.
        If rb1.Checked = True Then
            txtBasicMeacRightValue.Enabled = True
            cbbMeasure.Text = ""
            cbbMeasure.Enabled = False
        End If
    End Sub
    '  参考值为度量值
    Private Sub rb2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb2.Click
        ' Switching to measure mode empties and disables the text box, so only the combo supplies
        ' the right value.
        If rb2.Checked = True Then
            cbbMeasure.Enabled = True
            txtBasicMeacRightValue.Text = ""
            txtBasicMeacRightValue.Enabled = False
        End If
    End Sub
End Class
