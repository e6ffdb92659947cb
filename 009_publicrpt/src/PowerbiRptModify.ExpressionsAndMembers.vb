' Builds and rewrites parts of a report definition through the RDL object model: it wraps strings
' as report expressions, flattens a chart's group hierarchy into a list and rebuilds it, adds
' gauge panels, and assembles tablix row and column hierarchies. Chart groups travel as a flat
' list of six entries per level, which getchartgroup writes and savechartgroup reads back in the
' same order. The tablix builders recurse down the first child of each member and consume the
' caller's name list as they go. They climb back through Parent when the root is needed. The
' class-level rowgrouponename is set by generaterowgroupmember for the outermost row group and
' read by createheader, so headers with a sort get a different expression and scope depending on
' whether a row group was built first.
Imports Microsoft.ReportingServices.RdlObjectModel
Imports System.xml
Partial Public Class PowerbiRptModify

    ''' <summary>
    ''' Wraps the string in a new ReportExpression, the form used here for textbox values, labels,
    ''' and group and sort expressions.
    ''' </summary>
    Public Shared Function getreportexpress(ByVal value As String) As ReportExpression
        Dim express = New ReportExpression()
        express.Expression = value
        Return express
    End Function
    ''' <summary>
    ''' Late-bound variant that writes the string into the Expression property of whatever object is
    ''' passed and returns that same object, so an object without Expression fails only at run time.
    ''' </summary>
    Public Shared Function getreportexpress(ByVal value As String, expresstype As Object)
        expresstype.Expression = value
        Return expresstype
    End Function
    ''' <summary>
    ''' Both parameters are Object, so the Value property is resolved at run time; this suits
    ''' objects that carry a value rather than expression text.
    ''' </summary>
    Public Shared Function getreportexpress(ByVal value, expresstype)
        expresstype.value = value
        Return expresstype
    End Function
    ''' <summary>
    ''' Appends one six-entry block per grouped level to the class-level chartgroup list and bumps
    ''' the class-level count, then follows only the first child member. Nothing here clears either
    ''' one, so repeated calls keep appending to the same list.
    ''' </summary>
    Public Shared Function getchartgroup(ByVal chartmember As Microsoft.ReportingServices.RdlObjectModel.ChartMember) As List(Of Object)

        ' A member without a group adds nothing and ends the descent, even if it has children.
        If IsNothing(chartmember.Group) = False Then
            count = count + 1

            chartgroup.add(count)
            chartgroup.add(chartmember.Group.Name)

            ' Only the first group expression is kept; Nothing fills the slot when there is none,
            ' so every block stays exactly six entries long.
            If chartmember.Group.GroupExpressions.Count > 0 Then
                chartgroup.add(chartmember.Group.GroupExpressions(0).Expression)
            Else
                chartgroup.add(Nothing)
            End If

            ' Sort expression and direction take two slots, both Nothing when the member has no
            ' sort, which keeps the offsets savechartgroup relies on.
            If chartmember.SortExpressions.Count > 0 Then
                chartgroup.add(chartmember.SortExpressions(0).Value.Expression)
                chartgroup.add(chartmember.SortExpressions(0).Direction)
            Else
                chartgroup.add(Nothing)
                chartgroup.add(Nothing)
            End If

            Dim filtersList = New List(Of Object)()
            filtersList = getfilters(chartmember.Group)
            chartgroup.add(filtersList)

            ' The recursive result is ignored because every level appends to the same shared list.
            If chartmember.ChartMembers.Count > 0 Then
                getchartgroup(chartmember.ChartMembers(0))
            End If
        End If

        Return chartgroup
    End Function
    ''' <summary>
    ''' Rebuilds a nested chart member chain from blocks shaped like getchartgroup's output; entry
    ''' 0, the counter, is read by nothing here. With 12 entries, the passed member gets the first
    ''' group and a new child gets the second.
    ''' </summary>
    Public Shared Function savechartgroup(ByVal chartmember1 As Microsoft.ReportingServices.RdlObjectModel.ChartMember, ByVal chartmemberlist As List(Of Object)) As Microsoft.ReportingServices.RdlObjectModel.ChartMember
        If chartmemberlist.Count >= 6 Then
            Dim chartmembergroup = New Group()
            chartmembergroup.Name = chartmemberlist(1)
            ' Entry 2 feeds both the member label and the group expression, so the label shows the
            ' grouped value.
            chartmember1.Label = getreportexpress(chartmemberlist(2))
            chartmembergroup.GroupExpressions.Add(getreportexpress(chartmemberlist(2)))

            Dim sortexpress = New Microsoft.ReportingServices.RdlObjectModel.SortExpression
            sortexpress.Value = getreportexpress(CStr(chartmemberlist(3)))

            ' CInt requires entry 4 to be a number or numeric string; a Nothing direction converts
            ' to 0.
            sortexpress.Direction = CInt(chartmemberlist(4))
            ' Existing sort expressions are cleared so the member ends up with exactly the one
            ' from the list.
            chartmember1.SortExpressions.Clear()
            chartmember1.SortExpressions.Add(sortexpress)

            '设置过滤
            chartmembergroup = modifyfilters(chartmembergroup, chartmemberlist(5))

            chartmember1.Group = chartmembergroup
            ' The consumed block is removed from the caller's list, so the next recursion starts
            ' at its own index 0.
            For index = 0 To 5
                chartmemberlist.RemoveAt(0)
            Next
        End If

        ' Leftover entries get a fresh child member as the next level. The variable is reassigned
        ' to that child, so the function returns the first child rather than the member passed in.
        If chartmemberlist.Count > 0 Then
            Dim chart_member_chile = New ChartMember
            chartmember1.ChartMembers.Add(chart_member_chile)
            chartmember1 = chartmember1.ChartMembers(0)
            savechartgroup(chartmember1, chartmemberlist)
        End If

        Return chartmember1
    End Function

    ''' <summary>
    ''' Rejects a gauge panel whose name, taken from newgaugelist(0).item(1), matches any existing
    ''' body item; it shows a message and returns Nothing, which callers must handle instead of a
    ''' Report.
    ''' </summary>
    Public Shared Function addgaugepanel(ByVal m_report As Report, ByVal path As String, ByVal num As Integer, ByVal newgaugelist As List(Of Object)) As Report
        Dim index As Integer
        For index = 0 To CInt(m_report.Body.ReportItems.Count - 1)
            Dim gaugepanelname As String = m_report.Body.ReportItems(index).Name
            If gaugepanelname = newgaugelist(0).item(1) Then
                MsgBox("已存在同名对象！", MsgBoxStyle.OkOnly, "温馨提示！")
                Return Nothing
            End If
        Next
        ' The panel is added to the body before savegaugepanel runs, so that step sees it among
        ' the report items.
        Dim gaugepanel1 As GaugePanel = insertnewobject(path, num, newgaugelist(0).item(1))
        m_report.Body.ReportItems.Add(gaugepanel1)
        m_report = savegaugepanel(m_report, newgaugelist)
        Return m_report
    End Function
    ''' <summary>
    ''' Turns a list of header texts into a chain of nested members, one level per name. For
    ''' example, names A, B, C give the passed member header A, its first child header B and that
    ''' child's first child header C.
    ''' </summary>
    Public Shared Function generatemember(ByVal namelist As List(Of Object), ByVal member As Microsoft.ReportingServices.RdlObjectModel.TablixMember, ByVal stylelist As List(Of Object), Optional ByVal sizenum As Double = 25) As TablixMember
        If namelist.Count > 0 Then

            member.TablixHeader = createheader(namelist(0), sizenum, stylelist, Nothing)
            Dim member_child = New Microsoft.ReportingServices.RdlObjectModel.TablixMember
            ' Removing the used name shrinks the caller's list; after the call it is empty.
            namelist.RemoveAt(0)
            If namelist.Count > 0 Then
                member.TablixMembers.Add(member_child)
                member = member.TablixMembers(0)
                member = generatemember(namelist, member, stylelist, sizenum)
            End If
        End If
        ' The returned member is the innermost one created, not the root; callers climb Parent to
        ' get back to the top.
        Return member
    End Function
    ''' <summary>
    ''' Adds one column per detail field, fills every existing row with detail cells, then builds a
    ''' total column header chain with one leaf per detail field and attaches it under member.
    ''' </summary>
    Public Shared Function generatecoulumnstotalmember(ByVal tablix1 As Microsoft.ReportingServices.RdlObjectModel.Tablix, ByVal namelist As List(Of Object), ByVal columnsnum As Integer, ByVal detailnamelist As List(Of Object), ByVal member As Microsoft.ReportingServices.RdlObjectModel.TablixMember, ByVal stylelist As List(Of Object), ByVal allstylelist As List(Of Object), ByVal sort As List(Of Boolean)) As Microsoft.ReportingServices.RdlObjectModel.TablixMember
        ' getfieldexp yields two parallel lists: item(0) holds the expressions placed in cells and
        ' sort settings, and item(1) holds the display names used as header text.
        Dim expresslist As List(Of Object) = getfieldexp(detailnamelist).item(0)
        Dim expressnamelist As List(Of Object) = getfieldexp(detailnamelist).item(1)
        Dim i As Integer
        Dim j As Integer
        '新增明细列
        For j = 0 To detailnamelist.Count * 1 - 1
            Dim tablix_column = New Microsoft.ReportingServices.RdlObjectModel.TablixColumn()
            Dim columnswidth As New Microsoft.ReportingServices.RdlObjectModel.ReportSize(25, Microsoft.ReportingServices.RdlObjectModel.SizeTypes.Mm)
            tablix_column.Width = columnswidth
            tablix1.TablixBody.TablixColumns.Add(tablix_column)
        Next
        For i = 0 To CInt(tablix1.TablixBody.TablixRows.Count - 1)
            For j = 0 To detailnamelist.Count - 1
                Dim tablix_cell As Microsoft.ReportingServices.RdlObjectModel.TablixCell = New Microsoft.ReportingServices.RdlObjectModel.TablixCell()
                Dim textboxt = New Microsoft.ReportingServices.RdlObjectModel.Textbox()
                textboxt.CanGrow = True
                textboxt.CanShrink = True
                Dim style1 As Microsoft.ReportingServices.RdlObjectModel.Style = New Microsoft.ReportingServices.RdlObjectModel.Style()
                Dim style2 As Microsoft.ReportingServices.RdlObjectModel.Style = New Microsoft.ReportingServices.RdlObjectModel.Style()
                ' Row 0 takes its style from stylelist; later rows reuse the style objects of
                ' their own first cell, so detail cells match the row they sit in.
                If i = 0 Then
                    textboxt = settbstylelist(textboxt, stylelist)
                Else
                    Dim cloneName As Microsoft.ReportingServices.RdlObjectModel.Textbox = CType(tablix1.TablixBody.TablixRows(i).TablixCells(0).CellContents.ReportItem, Microsoft.ReportingServices.RdlObjectModel.Textbox)
                    cloneName.CanGrow = True
                    cloneName.CanShrink = True
                    style1 = cloneName.Style

                    style2 = cloneName.Paragraphs(0).TextRuns(0).Style

                    textboxt.Style = style1
                    textboxt.Paragraphs(0).TextRuns(0).Style = style2
                End If
                ' Each textbox gets a generated name, because textbox names must be unique within
                ' a report.
                textboxt.Name = birptweb.generateobname(public_textboxname, 1)
                textboxt.Paragraphs(0).TextRuns(0).Value = getreportexpress(expresslist(j))

                Dim cell_content As New Microsoft.ReportingServices.RdlObjectModel.CellContents()
                cell_content.ReportItem = textboxt
                tablix_cell.CellContents = cell_content
                ' Append the cell while the row has fewer than twice the detail count of cells, or
                ' at least columnsnum times that count; otherwise insert it at index
                ' detailnamelist.Count plus j. With 2 detail fields and columnsnum 3, rows of 0–3 or 6+
                ' cells append, rows of 4 or 5 insert from index 2.
                If tablix1.TablixBody.TablixRows(i).TablixCells.Count < detailnamelist.Count * 2 Or tablix1.TablixBody.TablixRows(i).TablixCells.Count >= columnsnum * detailnamelist.Count Then
                    tablix1.TablixBody.TablixRows(i).TablixCells.Add(tablix_cell)
                Else
                    tablix1.TablixBody.TablixRows(i).TablixCells.Insert(detailnamelist.Count + j, tablix_cell)
                End If
            Next
        Next
        '设置总计标题

        Dim totalmember As Microsoft.ReportingServices.RdlObjectModel.TablixMember = generategrouptotal(namelist.Count, stylelist, 6)
        ' The total chain is as deep as namelist, with 6 mm headers; the loop walks to its
        ' innermost member so the detail headers land at the bottom.
        While totalmember.TablixMembers.Count > 0
            totalmember = totalmember.TablixMembers(0)
        End While

        ' One header per detail field sits under the innermost total member, all styled with
        ' allstylelist(0).
        For j = 0 To detailnamelist.Count - 1
            Dim child_member = New Microsoft.ReportingServices.RdlObjectModel.TablixMember()
            Dim sortexpress As String = Nothing
            If IsNothing(sort) = False Then
                If sort.Count > 0 Then
                    ' When sort is non-empty it needs at least as many entries as detail fields; a
                    ' true entry gives that header an interactive sort on the field's expression.
                    If sort(j) = True Then
                        sortexpress = expresslist(j)
                    End If
                End If
            End If
            child_member.TablixHeader = createheader(expressnamelist(j), 6, allstylelist(0), sortexpress)
            totalmember.TablixMembers.Add(child_member)
        Next
        ' The chain is climbed back to its root before it is attached, so the whole total
        ' hierarchy hangs under member.
        While totalmember.Parent IsNot Nothing
            totalmember = totalmember.Parent
        End While
        member.TablixMembers.Add(totalmember)
        Return member
    End Function
    ''' <summary>
    ''' Builds a 6 mm row with one styled cell per expression in namelist.
    ''' </summary>
    Public Shared Function genaratedetailrow(ByVal namelist As List(Of Object), ByVal stylelist As List(Of Object)) As Microsoft.ReportingServices.RdlObjectModel.TablixRow

        Dim rowz As New Microsoft.ReportingServices.RdlObjectModel.TablixRow()
        Dim heights As New Microsoft.ReportingServices.RdlObjectModel.ReportSize(6, Microsoft.ReportingServices.RdlObjectModel.SizeTypes.Mm)
        rowz.Height = heights
        If namelist.Count > 0 Then
            Dim i As Integer
            For i = 0 To CInt(namelist.Count - 1)
                Dim tablix_cell As Microsoft.ReportingServices.RdlObjectModel.TablixCell = New Microsoft.ReportingServices.RdlObjectModel.TablixCell()
                Dim textboxt = New Microsoft.ReportingServices.RdlObjectModel.Textbox()
                textboxt.CanGrow = True
                textboxt.CanShrink = True
                textboxt = settbstylelist(textboxt, stylelist)
                textboxt.Name = birptweb.generateobname(public_textboxname, 1)
                textboxt.Paragraphs(0).TextRuns(0).Value = getreportexpress(namelist(i))

                Dim cell_content As New Microsoft.ReportingServices.RdlObjectModel.CellContents()
                cell_content.ReportItem = textboxt
                tablix_cell.CellContents = cell_content
                rowz.TablixCells.Add(tablix_cell)
            Next
        Else
            ' An empty list still yields one blank cell, so the row is never cell-less.
            Dim tablix_cell As Microsoft.ReportingServices.RdlObjectModel.TablixCell = New Microsoft.ReportingServices.RdlObjectModel.TablixCell()
            Dim textboxt = New Microsoft.ReportingServices.RdlObjectModel.Textbox()
            textboxt.CanGrow = True
            textboxt.CanShrink = True
            textboxt = settbstylelist(textboxt, stylelist)
            textboxt.Name = birptweb.generateobname(public_textboxname, 1)
            textboxt.Paragraphs(0).TextRuns(0).Value = ""

            Dim cell_content As New Microsoft.ReportingServices.RdlObjectModel.CellContents()
            cell_content.ReportItem = textboxt
            tablix_cell.CellContents = cell_content
            rowz.TablixCells.Add(tablix_cell)
        End If

        Return rowz
    End Function

    ''' <summary>
    ''' Builds a header chain of num levels whose top reads 总计 and whose lower levels are blank,
    ''' then returns its root. With num 3 that is 总计 over two empty headers; with num 0 it is a
    ''' member with no header.
    ''' </summary>
    Public Shared Function generategrouptotal(ByVal num As Integer, ByVal stylelist As List(Of Object), Optional ByVal sizenum As Double = 25) As Microsoft.ReportingServices.RdlObjectModel.TablixMember
        Dim member As New Microsoft.ReportingServices.RdlObjectModel.TablixMember()
        Dim totalnamelist = New List(Of Object)()
        Dim j As Integer
        For j = 0 To num - 1
            If j = 0 Then
                totalnamelist.Add("总计")
            Else
                totalnamelist.Add("")
            End If
        Next
        member = generatemember(totalnamelist, member, stylelist, sizenum)
        While member.Parent IsNot Nothing
            member = member.Parent
        End While
        Return member
    End Function

    ''' <summary>
    ''' Recursively builds the row group hierarchy, one level per entry in namelist. The caller's
    ''' namelist and stylelist1 are mutated as it goes.
    ''' </summary>
    Public Shared Function generaterowgroupmember(ByVal tablix1 As Microsoft.ReportingServices.RdlObjectModel.Tablix, ByVal member As Microsoft.ReportingServices.RdlObjectModel.TablixMember, ByVal namelist As Object, ByVal detailrowlist As Object, ByVal stylelist1 As List(Of Object), ByVal rowistotal1 As Boolean) As Microsoft.ReportingServices.RdlObjectModel.TablixMember
        If namelist.Count > 0 Then
            '新增行层级的表头
            Dim name As Object = getfieldexp(namelist(0)).item(0)
            member.TablixHeader = createheader(name, 25, stylelist1(0), Nothing)

            Dim member_child = New Microsoft.ReportingServices.RdlObjectModel.TablixMember()
            Dim child_member_total = New Microsoft.ReportingServices.RdlObjectModel.TablixMember()
            Dim chartgroup = New Microsoft.ReportingServices.RdlObjectModel.Group
            ' The group name joins the tablix name, the field's item(1) and the remaining count
            ' plus one. Tablix T1, field Region and two names left gives T1_rowgroup_Region3, so
            ' each level gets a distinct suffix.
            chartgroup.Name = tablix1.Name + "_rowgroup_" + getfieldexp(namelist(0)).item(1) + (namelist.count + 1).ToString()
            ' Only the outermost level, the one without a parent, records its group name in
            ' rowgrouponename for createheader to use as the sort scope.
            If member.Parent Is Nothing Then
                rowgrouponename = chartgroup.Name
            End If
            chartgroup.GroupExpressions.Add(getreportexpress(name))
            member.Group = chartgroup

            Dim sortexpress = New Microsoft.ReportingServices.RdlObjectModel.SortExpression
            sortexpress.Value = getreportexpress(CStr(name))
            ' Every row group sorts descending on its own group expression.
            sortexpress.Direction = Microsoft.ReportingServices.RdlObjectModel.SortDirections.Descending
            member.SortExpressions.Add(sortexpress)

            ' Nested levels start hidden and are toggled by the textbox in the parent's header,
            ' giving drill-down rows.
            If member.Parent IsNot Nothing Then
                Dim parentitem = CType(member.Parent, Microsoft.ReportingServices.RdlObjectModel.TablixMember)
                Dim booltrue As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Boolean)
                booltrue.Value = True
                member.Visibility.Hidden = booltrue
                member.Visibility.ToggleItem = CType(parentitem.TablixHeader.CellContents.ReportItem, Microsoft.ReportingServices.RdlObjectModel.ReportItem).Name
            End If
            namelist.RemoveAt(0)
            If namelist.Count > 0 Then
                member.TablixMembers.Add(member_child)
                ' With totals on, each non-innermost level inserts a detail row at the top of the
                ' body and adds a total member after the child. Its depth matches the levels still
                ' to come.
                If rowistotal1 = True Then
                    tablix1.TablixBody.TablixRows.Insert(0, genaratedetailrow(detailrowlist, stylelist1(0)))
                    child_member_total = generategrouptotal(namelist.Count, stylelist1(0))
                    member.TablixMembers.Add(child_member_total)
                End If

                ' Index 0 is member_child, because it was added before the total member.
                member = member.TablixMembers(0)
                ' A style entry is dropped for each deeper level only while more than three
                ' remain, so the innermost levels keep reusing the last three styles.
                If stylelist1.Count > 3 Then
                    stylelist1.RemoveAt(0)
                End If

                generaterowgroupmember(tablix1, member, namelist, detailrowlist, stylelist1, rowistotal1)
            End If
        End If
        ' After recursion this is the first child of the passed member, not the passed member
        ' itself.
        Return member
    End Function
    ''' <summary>
    ''' Creates a header cell of the given size in mm holding one styled textbox whose value is
    ''' name. A non-Nothing sort adds an interactive sort to that textbox.
    ''' </summary>
    Public Shared Function createheader(ByVal name As String, ByVal sizedouble As Double, ByVal stylelist As List(Of Object), ByVal sort As String) As Microsoft.ReportingServices.RdlObjectModel.TablixHeader
        Dim tablixheade = New Microsoft.ReportingServices.RdlObjectModel.TablixHeader()
        Dim newsize As New Microsoft.ReportingServices.RdlObjectModel.ReportSize(sizedouble, Microsoft.ReportingServices.RdlObjectModel.SizeTypes.Mm)
        tablixheade.Size = newsize
        Dim cell_content As New Microsoft.ReportingServices.RdlObjectModel.CellContents()
        Dim textboxt = New Microsoft.ReportingServices.RdlObjectModel.Textbox()
        If IsNothing(sort) = False Then
            Dim usersort = New Microsoft.ReportingServices.RdlObjectModel.UserSort()
            ' Before any row group is recorded, the text between the first parentheses becomes the
            ' sort expression. For example, =Sum(Fields!Amount.Value) becomes
            ' =Fields!Amount.Value. VB's = Nothing also matches an empty name.
            If rowgrouponename = Nothing AndAlso sort.IndexOf("(") >= 0 Then
                sort = "=" & sort.Substring(sort.IndexOf("(") + 1, sort.IndexOf(")") - sort.IndexOf("(") - 1)
            End If
            usersort.SortExpression = getreportexpress(sort)
            ' The sort scope is the outermost row group, or no scope when none was recorded yet.
            usersort.SortExpressionScope = rowgrouponename
            textboxt.UserSort = usersort
        End If

        textboxt.CanGrow = True
        textboxt.CanShrink = True

        textboxt = settbstylelist(textboxt, stylelist)
        textboxt.Name = birptweb.generateobname(public_textboxname, 1)
        textboxt.Paragraphs(0).TextRuns(0).Value = getreportexpress(name)

        cell_content.ReportItem = textboxt
        tablixheade.CellContents = cell_content
        Return tablixheade
    End Function
End Class
