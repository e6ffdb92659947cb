' Edits a report's RDL object model in place. It adds or removes a chain of row-group header
' members next to a chosen header textbox, together with a matching body row. It also counts how
' many leaf rows a member spans, applies a uniform cell and text style to a textbox, and converts
' report variables to and from lists of name/expression pairs. The insert/remove routine searches
' the row hierarchy recursively and calls getrownum while placing members. It reads its group
' counter and grouping expression from the nested grouplist that callers pass in, and it changes
' that list. readvariable and savevariable form a round trip over the same pair format.
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel
Imports Microsoft.ReportingServices.RdlExpressions
Imports Microsoft.ReportingServices.RdlObjectModel
Imports Microsoft.ReportingServices
Imports Microsoft.ReportingServices.Designer.Components
Imports Microsoft.ReportingServices.Designer.Controls
Imports Microsoft.ReportingServices.Designer.Utility
Imports Microsoft.ReportingServices.Designer.Model
Partial Public Class PowerbiRptModify

    ''将组成员插入所有相应
    Public Shared Function insertgroupmembertoall_recursive(ByVal tablix As Tablix, ByVal members As tablixmember, ByVal toalltbname As String, ByVal grouplist As List(Of Object), Optional ByVal isdell As Boolean = False) As TablixMember
        ' Members without a header are neither matched nor searched further. The header's report
        ' item must be a Textbox, or the cast fails.
        If Not IsNothing(members.tablixheader) Then
            Dim tb1 = CType(members.tablixheader.CellContents.ReportItem, Textbox)
            ''匹配名称    不能添加到最下面的组内，不然死循环
            If tb1.Name = toalltbname Then
                '获取目标单元格的层数
                Dim a1 As Object = members
                ' a2 becomes the number of body rows, counted from the end of TablixBody, that lie
                ' after the target's rows. a31 ends as the top-level member (directly under the
                ' hierarchy) that contains the target, or the target itself when it is top-level.
                Dim a2 As Integer = 0
                Dim a31 As New TablixMember
                a31 = a1
                a1 = a1.parent
                While a1.GetType().Name <> "TablixHierarchy"
                    If a1.Parent.GetType().Name = "TablixHierarchy" Then
                        a31 = a1
                    End If
                    a1 = a1.Parent
                    ' Each ancestor level below the hierarchy adds the target's own child count
                    ' minus one.
                    a2 = a2 + members.TablixMembers.Count - 1
                End While
                Dim i As Object = members
                ' c counts header levels below the target's parent. It follows first children down
                ' to a leaf and counts the headers whose size is above zero, and it sets how deep
                ' the new member chain will be.
                Dim c = 0
                i = i.parent
                While i.TablixMembers.count > 0
                    i = i.TablixMembers(0)
                    If i.TablixHeader.size.value > 0 Then
                        c = c + 1
                    End If
                End While

                Dim t1 As TablixHierarchy = a1
                ' Adds the number of top-level siblings after a31. Example: four top-level members
                ' with a31 at index 1 add 4 - 1 - 1 = 2.
                For t = 0 To t1.TablixMembers.Count - 1
                    If t1.TablixMembers(t) Is a31 Then
                        a2 = a2 + t1.TablixMembers.Count - t - 1
                    End If
                Next
                ' Trims grouplist(0) to its first entry, the group counter, which the loop below
                ' overwrites.
                For n As Integer = grouplist(0).count - 1 To 0 Step -1
                    If n <> 0 Then
                        grouplist(0).RemoveAt(n)
                    End If
                Next
                '获取父元素
                Dim fm As Object = CType(members, ReportObjectBase).Parent
                ' tm and th start as fresh empty objects and are replaced by fm only in the branch
                ' that matches fm's type.
                Dim tm As New TablixMember
                Dim th As New TablixHierarchy
                Dim firststyle As New Style
                Dim firstparagraphstyle As New Style
                Dim firsttb As New Textbox
                Dim ss1 = -1
                ' Under a member, new headers take that parent's header textbox style and are
                ' appended as its last child. Under the hierarchy, they take the first row
                ' member's style and are placed right after the target, whose index ss1 is found
                ' by reference.
                If fm.GetType().Name = "TablixMember" Then
                    tm = fm
                    firsttb = CType(tm.TablixHeader.CellContents.ReportItem, Textbox)
                    firststyle = firsttb.Style
                    firstparagraphstyle = firsttb.Paragraphs(0).TextRuns(0).Style
                ElseIf fm.GetType().Name = "TablixHierarchy" Then
                    th = fm
                    Dim first = CType(tablix.TablixRowHierarchy.TablixMembers(0).TablixHeader.CellContents.ReportItem, Textbox)
                    firststyle = first.Style
                    firstparagraphstyle = first.Paragraphs(0).TextRuns(0).Style
                    For j = 0 To th.TablixMembers.Count - 1
                        If th.TablixMembers(j) Is members Then
                            ss1 = j
                        End If
                    Next
                End If
                Dim tm1size As ReportSize = If(tm.TablixHeader, members.TablixHeader).Size ' under the hierarchy there is no parent member: the member's own header size
                ' currentgroup starts from the caller's counter.
                Dim currentgroup As Integer = grouplist(0).item(0)
                Dim subtract = -1
                Dim insertmember1 As New TablixMember
                Dim insertmember2 As New TablixMember
                Dim subc = c - currentgroup
                '循环添加组行
                While c > 0
                    '组列的名称
                    Dim textboxname As String = birptweb.generateobname(public_textboxname, 1)

                    '看看要不要插入分组表达式
                    grouplist.Item(2).Item(0).item(1) = textboxname
                    ' Only the first, outermost header gets the total label, because from the
                    ' second pass on currentgroup is one ahead of the counter written on the pass
                    ' before. Example: counter 2 and c = 3 give labels 总计, empty, empty, and the
                    ' counter ends at 4.
                    If currentgroup = grouplist(0).item(0) Then
                        grouplist.Item(2).Item(2).Item(0).Item(0).Item(0) = "总计"
                    Else
                        grouplist.Item(2).Item(2).Item(0).Item(0).Item(0) = ""
                    End If
                    '在分组值列表grouplist的第一个值中累加
                    grouplist(0).item(0) = currentgroup

                    '创建新的分组项目
                    Dim newtbmember As New TablixMember
                    Dim newtextbox As New Textbox
                    Dim newcellcontents As New CellContents
                    Dim newheader As New TablixHeader

                    '设置组行的样式
                    newheader.Size = tm1size
                    newtextbox.Style = firststyle
                    newtextbox.Paragraphs(0).TextRuns(0).Style = firstparagraphstyle

                    Dim tn As New ReportExpression

                    ''组单元格绑定表达式
                    tn.Expression = grouplist.Item(2).item(2).item(0).item(0).item(0)
                    ' The header text is the grouplist expression chosen above, so it is either
                    ' the total label or empty.
                    newtextbox.Paragraphs(0).TextRuns(0).Value = tn

                    newtextbox.Name = textboxname
                    newcellcontents.ReportItem = newtextbox
                    newheader.CellContents = newcellcontents
                    newtbmember.TablixHeader = newheader

                    ' Each new member is added under the current one and the cursor moves down
                    ' into it, building a single chain c levels deep inside the placeholder
                    ' insertmember2.
                    insertmember2.TablixMembers.Add(newtbmember)

                    insertmember2 = insertmember2.TablixMembers(0)

                    currentgroup = currentgroup + 1
                    c = c - 1
                End While


                ' Walks Parent links back to the placeholder created before the loop, then takes
                ' its first child, the top of the chain. The chain is built even when isdell is
                ' set; in that case it is not inserted.
                While Not IsNothing(CType(insertmember2, ReportObjectBase).Parent)
                    insertmember2 = CType(CType(insertmember2, ReportObjectBase).Parent, TablixMember)
                End While
                insertmember2 = insertmember2.TablixMembers(0)
                ' Deletion mirrors insertion. Under a member, the last child is removed only while
                ' more than one remains. Under the hierarchy, the sibling after the target is
                ' removed only while more than two members exist.
                If Not isdell Then
                    If fm.GetType().Name = "TablixMember" Then
                        '添加组行
                        subtract = getrownum(tm) + 1
                        '插入组成员
                        tm.TablixMembers.Add(insertmember2)
                    ElseIf fm.GetType().Name = "TablixHierarchy" Then  '恢复主子表分组隐藏
                        ' Keeps the inserted block with the member before it when the report is
                        ' rendered.
                        insertmember2.KeepWithGroup = KeepWithGroupTypes.Before
                        '添加组行
                        subtract = getrownum(th.TablixMembers(ss1)) + 1
                        '插入组成员
                        th.TablixMembers.Insert(ss1 + 1, insertmember2)
                    End If
                Else
                    If fm.GetType().Name = "TablixMember" Then
                        '删除组行
                        If tm.TablixMembers.count > 1 Then
                            subtract = getrownum(tm) + 1
                            '删除组成员
                            tm.TablixMembers.RemoveAt(tm.tablixmembers.count - 1)
                        End If
                    ElseIf fm.GetType().Name = "TablixHierarchy" Then  '删除主子表分组
                        '删除组行
                        If th.TablixMembers.count > 2 Then
                            subtract = getrownum(th.TablixMembers(ss1)) + 2
                            '删除组成员
                            th.TablixMembers.removeat(ss1 + 1)
                        End If
                    End If

                End If
                '----------------------------------------------

                '复制TablixBody的最后一行
                Dim lastrow As TablixRow = tablix.TablixBody.TablixRows(tablix.TablixBody.TablixRows.Count - 1)
                ' The new body row takes the last row's height. Its cells are given the last row's
                ' Paragraphs and take firststyle, so their text follows the last row and their
                ' look follows the group header.
                Dim newrow As New TablixRow
                newrow.Height = lastrow.Height
                If Not isdell Then
                    For k = 0 To lastrow.TablixCells.Count - 1
                        Dim tb11 = CType(lastrow.TablixCells(k).CellContents.ReportItem, Textbox)
                        Dim tb2 As New Textbox
                        Dim newcell As New TablixCell
                        Dim newcellcontents As New CellContents
                        Dim textboxname As String = birptweb.generateobname(public_textboxname, 1)
                        tb2.Paragraphs = tb11.Paragraphs
                        tb2.Style = firststyle
                        tb2.Name = textboxname
                        newcellcontents.ReportItem = tb2
                        newcell.CellContents = newcellcontents
                        newrow.TablixCells.Add(newcell)
                    Next
                    newrow.TablixCells(0).CellContents.ReportItem.Style = firststyle
                    ' Inserting at Count - a2 puts the row above the rows of members that follow
                    ' the target. Example: 10 rows and a2 = 2 insert at index 8.
                    tablix.TablixBody.TablixRows.Insert(tablix.TablixBody.TablixRows.Count - a2, newrow)
                Else
                    '删除行
                    ' Under the hierarchy a2 counted the total's own member, which follows a31; under a
                    ' member it did not, so the total's row is one further up.
                    tablix.TablixBody.TablixRows.RemoveAt(tablix.TablixBody.TablixRows.Count - a2 - If(fm.GetType().Name = "TablixMember", 1, 0))
                End If
            Else
                '递归查找相对应的单元格
                For y = members.TablixMembers.Count - 1 To 0 Step -1
                    ' Children are searched from last to first. The recursive result is not used;
                    ' all changes happen in the shared tablix and grouplist.
                    insertgroupmembertoall_recursive(tablix, members.TablixMembers(y), toalltbname, grouplist, isdell)
                Next
            End If
        End If
        ' Returns the same member object that was passed in.
        Return members
    End Function
    ''获取member的行跨度
    Public Shared Function getrownum(tbmember As TablixMember) As Integer
        ' The shared count and group fields are reset before getgroup is called. Its result is
        ' read in triples, and the first element of each triple holds the group level at item(0).
        count = 0
        group = New List(Of Object)
        Dim grouplist2 As New List(Of Object)
        grouplist2 = getgroup(tbmember, True)
        Dim num = 0
        If grouplist2.Count > 0 Then
            Dim currentgroup = -1
            ' The first pass finds the deepest level, and the second counts entries at that level,
            ' which gives the row span. Example: levels 0, 1, 1 give a span of 2.
            For i As Integer = 0 To grouplist2.Count / 3 - 1
                If grouplist2(3 * i).item(0) > currentgroup Then
                    currentgroup = grouplist2(3 * i).item(0)
                End If
            Next
            For j As Integer = 0 To grouplist2.Count / 3 - 1
                If grouplist2(3 * j).item(0) = currentgroup Then
                    num = num + 1
                End If
            Next
        Else '组成员为1的时候
            ' A member with no groups spans one row.
            num = 1

        End If
        Return num


    End Function
    Shared Function settbstylelist(textbox1 As Textbox, stylelist As List(Of Object)) As Textbox
        ' stylelist needs at least three entries (border, background, font colour). A fourth entry
        ' is the font family; without one, Tahoma applies. The font weight stays default either
        ' way.
        If stylelist.Count > 3 Then
            textbox1 = settextboxstyle(textbox1, stylelist(0), stylelist(1), stylelist(2), stylelist(3))
        Else
            textbox1 = settextboxstyle(textbox1, stylelist(0), stylelist(1), stylelist(2))
        End If
        Return textbox1
    End Function
    ''设置单元格样式
    Shared Function settextboxstyle(textbox1 As Textbox, bordercolor As Object, backcolor As Object, color1 As Object, Optional FontFamily1 As String = "Tahoma", Optional FontWeight1 As FontWeights = FontWeights.Default) As Textbox
        ' Replaces the textbox's whole style and its first run's style rather than merging, so
        ' earlier settings on either are lost.
        Dim runstyle As New Style
        runstyle.FontFamily = getreportexpress(FontFamily1)
        Dim fontweightexp As New ReportExpression(Of FontWeights)
        runstyle.FontWeight = getreportexpress(FontWeight1, fontweightexp)
        Dim colorexp As New ReportExpression(Of ReportColor)
        ' A String colour becomes an expression, and any other value is stored as
        ' ReportColor.Color. Nothing leaves the expression empty, but it is still assigned.
        If color1 IsNot Nothing Then
            If color1.GetType().Name = "String" Then
                colorexp.Expression = color1
            Else
                Dim fontcolor As New ReportColor
                fontcolor.Color = color1
                colorexp.Value = fontcolor
            End If
        End If
        runstyle.Color = colorexp
        Dim cellstyle As New Style
        Dim backcolorexp As New ReportExpression(Of ReportColor)
        Dim bordercolorexp As New ReportExpression(Of ReportColor)
        If backcolor IsNot Nothing Then
            If backcolor.GetType().Name = "String" Then
                backcolorexp.Expression = backcolor
            Else
                Dim bgcolor As New ReportColor
                bgcolor.Color = backcolor
                backcolorexp.Value = bgcolor
            End If
        End If
        cellstyle.BackgroundColor = backcolorexp
        Dim cellborder As New Border
        ' With a Nothing border colour the border gets no colour, but its style is still set to
        ' solid.
        If bordercolor IsNot Nothing Then
            If bordercolor.GetType().Name = "String" Then
                Dim bordercolorstr As String = bordercolor
                cellborder.Color = getreportexpress(bordercolorstr, bordercolorexp)
            Else
                Dim bdcolor As New ReportColor
                bdcolor.Color = bordercolor
                bordercolorexp.Value = bdcolor
                cellborder.Color = bordercolorexp
            End If
        End If
        Dim borderstyleexp As New ReportExpression(Of BorderStyles)
        cellborder.Style = getreportexpress(BorderStyles.Solid, borderstyleexp)
        cellstyle.Border = cellborder
        textbox1.Style = cellstyle
        textbox1.Paragraphs(0).TextRuns(0).Style = runstyle
        textbox1.CanGrow = True
        textbox1.CanGrow = True
        Return textbox1
    End Function
    '--------------------------------------------------------------------

    '''获取过滤器列表
    Shared Function readvariable(ByVal report As Report) As List(Of Object)
        ' Each entry is a two-item list, the variable name and then its value expression text, in
        ' the order savevariable reads them.
        Dim variablelist As New List(Of Object)

        For i = 0 To report.Variables.Count - 1
            Dim variablelist2 As New List(Of Object)
            variablelist2.Add(report.Variables(i).Name)
            variablelist2.Add(report.Variables(i).Value.Expression)
            variablelist.Add(variablelist2)
        Next
        Return variablelist
    End Function
    ''将过滤器列表保存到RDL文件中
    Shared Function savevariable(ByVal report As Report, ByVal variablelist As List(Of Object)) As Report
        ' Existing variables are cleared first, so the list fully replaces them. An empty list
        ' leaves the report with no variables.
        report.Variables.Clear()
        For i = 0 To variablelist.Count - 1
            Dim newvariable As New Variable
            newvariable.Name = variablelist(i).item(0)
            newvariable.Value = getreportexpress(variablelist(i).item(1))
            report.Variables.Add(newvariable)
        Next
        Return report
    End Function
    Shared Sub UpdateReportDefinition()

    End Sub
End Class
