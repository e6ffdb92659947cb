' Builds parts of a report definition through the RDL object model. The two getfieldexp overloads
' turn entries such as "Sum(Amount)", "Amount" or ready-made "Fields!" expressions into a value
' expression plus a bare field name. generatecolumnsgroupmember uses that parsing in a recursive
' walk that nests one column group per entry of namelist and hangs detail headers under the
' innermost member. It consumes namelist, and sometimes stylelist, in place as it descends, so
' callers see them shortened afterwards. addchart adds a chart with a default area, two axes and a
' legend to the report body, then passes the report to savechart.
Imports Microsoft.ReportingServices.RdlObjectModel
Partial Public Class PowerbiRptModify

    ''' <summary>
    ''' Returns a two-item list: index 0 holds the expressions and index 1 the matching field names,
    ''' in input order. For example, "Sum(Amount)" gives "=Sum(Fields!Amount.Value)" and "Amount",
    ''' while "Amount" gives "=Fields!Amount.Value" and "Amount".
    ''' </summary>
    Shared Function getfieldexp(ByVal detailnamelist As List(Of Object)) As List(Of Object)
        Dim rsh As New List(Of Object)
        Dim rshexp As New List(Of Object)
        Dim detailnames As New List(Of Object)
        Dim detailname As String
        Dim rettype As String
        Dim fieldname As String
        For iii As Integer = 0 To detailnamelist.Count - 1
            detailname = detailnamelist(iii)
            rettype = Nothing
            fieldname = Nothing

            If detailname.ToLower.IndexOf("fields") < 0 Then
                ' The index must be above 0, so text that starts with "(" falls to the plain-field
                ' branch.
                If detailname.IndexOf("(") > 0 Then
                    rettype = detailname.Substring(0, detailname.IndexOf("("))
                    ' The length is the total length minus the function name minus the two
                    ' parentheses, which assumes ")" is the last character. For "Sum(Amount)" that
                    ' is 11 - 3 - 2 = 6 characters from index 4, giving "Amount".
                    fieldname = detailname.ToString.Substring(detailname.ToString.IndexOf("(") + 1, detailname.ToString.Length - rettype.Length - 2)
                    rshexp.Add("=" & rettype & "(Fields!" & fieldname & ".Value)")
                    detailnames.Add(fieldname)
                Else
                    rshexp.Add("=Fields!" & detailname & ".Value")
                    detailnames.Add(detailname)
                End If

            Else
                ' Text containing "fields" in any case is kept as a finished expression. Its name
                ' is the text between the first "!" and the first ".", so "=Fields!Amount.Value"
                ' yields "Amount".
                rshexp.Add(detailname)
                detailname = detailname.Substring(detailname.IndexOf("!") + 1, detailname.IndexOf(".") - detailname.IndexOf("!") - 1)
                detailnames.Add(detailname)
            End If

        Next
        rsh.Add(rshexp)
        rsh.Add(detailnames)
        Return (rsh)
    End Function
    ''' <summary>
    ''' Single-value form of the overload above with the same parsing rules. It returns the
    ''' expression at index 0 and the field name at index 1.
    ''' </summary>
    Shared Function getfieldexp(ByVal detailnamestring As String) As List(Of Object)
        Dim rsh As New List(Of Object)
        Dim rshexp As String
        Dim detailnames As String
        Dim detailname As String
        Dim rettype As String
        Dim fieldname As String

        detailname = detailnamestring
        rettype = Nothing
        fieldname = Nothing

        If detailname.ToLower.IndexOf("fields") < 0 Then
            If detailname.IndexOf("(") > 0 Then
                rettype = detailname.Substring(0, detailname.IndexOf("("))
                fieldname = detailname.ToString.Substring(detailname.ToString.IndexOf("(") + 1, detailname.ToString.Length - rettype.Length - 2)
                rshexp = "=" & rettype & "(Fields!" & fieldname & ".Value)"
                detailnames = fieldname
            Else
                rshexp = "=Fields!" & detailname & ".Value"
                detailnames = detailname
            End If

        Else
            rshexp = detailname
            detailnames = detailname.Substring(detailname.IndexOf("!") + 1, detailname.IndexOf(".") - detailname.IndexOf("!") - 1)
        End If
        rsh.Add(rshexp)
        rsh.Add(detailnames)
        Return (rsh)
    End Function
    ''' <summary>
    ''' Configures member from the first entry of namelist, then recurses into its first child for
    ''' each remaining entry, and at the innermost level appends one header member per detail name.
    ''' It returns the member reached at this level: the first child after a recursion, or the
    ''' innermost member when headers were added.
    ''' </summary>
    Shared Function generatecolumnsgroupmember(ByVal tablix1 As Tablix, ByVal member As TablixMember, ByVal namelist As Object, ByVal columnsnum As Integer, ByVal detailnamelist As Object, ByVal stylelist As List(Of Object), ByVal allstylelist As List(Of Object), ByVal columnsistotal1 As Boolean, ByVal sort As List(Of Boolean)) As TablixMember
        Dim detailnames As New List(Of Object)
        Dim rshexp As New List(Of Object)
        Dim code As Object
        ' Index 1 gives the bare names used as header captions, and index 0 gives the full
        ' expressions used for sorting.
        detailnames = getfieldexp(detailnamelist)(1)
        rshexp = getfieldexp(detailnamelist)(0)
        If namelist.Count > 0 Then
            code = getfieldexp(namelist(0))(0)
            member.TablixHeader = createheader(code, 6, stylelist(0), Nothing)

            Dim newtablixmember = New TablixMember
            Dim toggle2 = New TablixMember
            Dim group2 = New Group

            ' The suffix is namelist's count plus one, taken before the RemoveAt below. With three
            ' entries left, for example, the suffix is 4, so each nesting level gets a distinct
            ' group name.
            group2.Name = tablix1.Name & "_columnsgroup_" + getfieldexp(namelist(0))(1) + (namelist.count + 1).ToString

            group2.GroupExpressions.Add(getreportexpress(code))

            member.Group = group2
            Dim newsort As New SortExpression

            newsort.Value = getreportexpress(code)
            ' The group expression also sorts this column group in descending order.
            newsort.Direction = SortDirections.Descending
            member.SortExpressions.Add(newsort)

            '隐藏成员
            If Not member.Parent Is Nothing Then
                ' Nested levels start hidden and are toggled from the parent's header item, so the
                ' parent must already carry a TablixHeader with a report item.
                Dim parentmember As TablixMember = member.Parent

                Dim hiddenexpression As New ReportExpression(Of Boolean)
                hiddenexpression.Value = True

                member.Visibility.Hidden = hiddenexpression
                member.Visibility.ToggleItem = parentmember.TablixHeader.CellContents.ReportItem.Name
            End If

            ' This removes the entry from the caller's list, so the next recursion level reads the
            ' new first entry.
            namelist.RemoveAt(0)
            If namelist.count > 0 Then
                member.TablixMembers.Add(newtablixmember)
                '添加合计头
                If columnsistotal1 = True Then

                    Dim newtotaltablixmember = New TablixMember
                    ' The total member is added after the group child, so TablixMembers(0) below
                    ' still selects the group child.
                    newtotaltablixmember = generatecoulumnstotalmember(tablix1, namelist, columnsnum, detailnamelist, newtotaltablixmember, stylelist(0), allstylelist, Nothing)
                    member.TablixMembers.Add(newtotaltablixmember)
                End If
                member = member.TablixMembers(0)
                ' The first style is dropped only while more than three remain, so the last three
                ' styles keep applying to deeper levels.
                If stylelist.Count > 3 Then
                    stylelist.RemoveAt(0)
                End If
                ' Passing Nothing for sort is consistent here, because namelist is non-empty and
                ' the nested call takes a branch that never reads sort.
                generatecolumnsgroupmember(tablix1, member, namelist, columnsnum, detailnamelist, stylelist, allstylelist, columnsistotal1, Nothing)


            Else
                ' Walks down first children to the innermost member before attaching the detail
                ' headers.
                While (member.TablixMembers.Count > 0)
                    member = member.TablixMembers(0)
                End While
                For iii As Integer = 0 To detailnamelist.Count - 1
                    Dim newmember3 = New TablixMember
                    newmember3.TablixHeader = createheader(detailnames(iii), 6, allstylelist(0), Nothing)
                    member.TablixMembers.Add(newmember3)
                Next

            End If
        Else
            'namelist.Count=0
            While (member.TablixMembers.Count > 0)
                member = member.TablixMembers(0)
            End While
            For iii As Integer = 0 To detailnamelist.Count - 1
                Dim newmember3 = New TablixMember
                Dim sortexp As String = Nothing
                ' sort needs at least as many entries as detailnamelist. A True entry passes that
                ' column's expression to createheader as its sort expression, and False passes
                ' Nothing.
                If sort(iii) Then
                    sortexp = rshexp(iii)
                End If
                newmember3.TablixHeader = createheader(detailnames(iii), 6, allstylelist(0), sortexp)
                member.TablixMembers.Add(newmember3)
            Next
        End If

        Return (member)
    End Function
    ''' <summary>
    ''' newchart(0).item(1) supplies the chart name. A clash with an existing body item shows a
    ''' message box and returns Nothing instead of the report, so callers must check for Nothing.
    ''' </summary>
    Shared Function addchart(ByVal m_report As Report, ByVal newchart As List(Of Object)) As Report
        Dim chart As New Chart
        Dim chart1 As ChartArea
        Dim chartlegend As ChartLegend
        Dim chartwidth As ReportSize
        Dim chartheight As ReportSize
        Dim position As ChartPositions
        Dim categoryAxes1 As ChartAxis
        Dim valueAxes1 As ChartAxis
        For iii As Integer = 0 To m_report.Body.ReportItems.Count - 1
            If m_report.Body.ReportItems(iii).Name = newchart(0).item(1) Then
                MsgBox("已存在同名对象！", 0, "温馨提示！")
                Return Nothing
            End If
        Next
        chart.Name = newchart(0).item(1)
        chart1 = New ChartArea
        categoryAxes1 = New ChartAxis
        valueAxes1 = New ChartAxis
        chart1.Name = "Default"
        categoryAxes1.Name = "Primary"
        valueAxes1.Name = "Secondary"
        ' The same two axis objects are added to both the value axis collection and the category
        ' axis collection.
        chart1.ChartValueAxes.Add(categoryAxes1)
        chart1.ChartValueAxes.Add(valueAxes1)
        chart1.ChartCategoryAxes.Add(categoryAxes1)
        chart1.ChartCategoryAxes.Add(valueAxes1)
        chart.ChartAreas.Add(chart1)

        ' The chart gets a fixed size of 120 mm wide by 100 mm high, with its single legend at
        ' bottom center.
        chartheight = New ReportSize(100, SizeTypes.Mm)
        chartwidth = New ReportSize(120, SizeTypes.Mm)
        chart.Height = chartheight
        chart.Width = chartwidth

        chartlegend = New ChartLegend

        position = New ChartPositions   '图例位置

        position = ChartPositions.BottomCenter
        chartlegend.Name = "Legend1"
        chartlegend.Position = position
        chart.ChartLegends.Add(chartlegend)
        ' The chart is added to the body before savechart receives the report and the original
        ' newchart list, and savechart's result is returned.
        m_report.Body.ReportItems.Add(chart)
        m_report = savechart(m_report, newchart)
        Return (m_report)
    End Function
End Class
