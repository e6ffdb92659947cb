' Restructures the member hierarchy and corner cells of tablixes in a report definition, finding
' members by the name of the textbox in their header cell. savegroup and delgroup walk a member
' tree recursively through late-bound Object calls, then set or clear the grouping on each
' matching member. insertmember_recursive either puts a new header member between a matched member
' and its children, then calls savegroup on it, or removes the matched member and splices its
' children into the parent. grouplist is positional: item 0 holds group settings, item 1 filters,
' item 2 textbox settings. del_left removes or duplicates one cell in every corner row.
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports Microsoft.ReportingServices.RdlObjectModel


Partial Public Class PowerbiRptModify

    ''' <summary>
    ''' Works on any member-like object with TablixHeader, TablixMembers, Group, SortExpressions and
    ''' Visibility, because every access is late-bound. It returns the same object after editing it
    ''' in place, so callers may assign the result back.
    ''' </summary>
    Public Shared Function savegroup(o As Object, txtboxname As String, grouplist As List(Of Object), Optional style1 As Style = Nothing, Optional style2 As Style = Nothing) As Object

        If o.TablixHeader IsNot Nothing Then

            ' The header cell is assumed to hold a Textbox; any other report item fails this
            ' conversion at run time.
            Dim textbox1 As Textbox = o.TablixHeader.CellContents.ReportItem
            If textbox1.Name = txtboxname Then
                'save as group
                Dim newgroup As New Microsoft.ReportingServices.RdlObjectModel.Group
                ' An empty filter list is passed on as Nothing rather than as the empty list.
                If (grouplist(1).Count > 0) Then
                    modifyfilters(newgroup, grouplist(1))
                Else
                    modifyfilters(newgroup, nothing)
                End If


                ' A group settings list with one item or fewer keeps the member's existing group,
                ' sort and visibility, and only the textbox is reformatted below. Otherwise items
                ' 1 to 6 are read as name, group expression, sort expression, sort direction,
                ' hidden flag and toggle item.
                If grouplist(0).count > 1 Then

                    Dim rexp1 As New ReportExpression
                    rexp1.Expression = grouplist(0).item(2)
                    newgroup.GroupExpressions.Clear()
                    newgroup.GroupExpressions.Add(rexp1)

                    newgroup.Name = grouplist(0).item(1)

                    o.Group = newgroup

                    'end作为group
                    'sort手动设置
                    Dim se As New SortExpression
                    Dim se1 As New SortExpression
                    Dim rexp2 As New ReportExpression
                    rexp2.Expression = grouplist(0).item(3)
                    se1.Value = rexp2
                    se1.Direction = grouplist(0).item(4)
                    ' Existing sorts are cleared, so the member ends up with exactly one sort
                    ' expression.
                    o.SortExpressions.clear()

                    o.SortExpressions.add(se1)

                    'hiddenexpression
                    Dim re As New ReportExpression(Of Boolean)
                    re.Value = grouplist(0).item(5)
                    o.Visibility.Hidden = re

                    'toggle文本框
                    o.Visibility.ToggleItem = grouplist(0).item(6)

                End If

                ' Item 2 of grouplist supplies the textbox settings: four values from its first
                ' sub-list, plus its items 1 and 2. The captured styles are passed through
                ' unchanged.
                o.TablixHeader.CellContents.ReportItem = modifytextbox( _
                                           textbox1, _
                                        grouplist(2).item(0).item(1), _
                                         grouplist(2).item(0).item(2), _
                                         grouplist(2).item(0).item(3), _
                                        grouplist(2).item(0).item(4), _
                                        grouplist(2).item(1), _
                                        grouplist(2).item(2), _
                                        style1, _
                                        style2)
            End If
        End If

        If o.TablixMembers IsNot Nothing Then
            For x As Integer = 0 To o.TablixMembers.Count - 1 '遍历所有tablix成员
                If o.TablixMembers.item(x).TablixHeader IsNot Nothing Then
                    ' The recursion descends only into children that have a header, and writes
                    ' each returned child back into the same slot.
                    o.TablixMembers.item(x) = savegroup(o.TablixMembers.item(x), txtboxname, grouplist, style1, style2)
                End If
            Next


        End If
        Console.WriteLine("dd")
        Return o
    End Function


    ''' <summary>
    ''' Clears the group and sorts of members whose header textbox matches. Visibility and textbox
    ''' formatting are left as they are.
    ''' </summary>
    Public Shared Function delgroup(o As Object, txtboxname As String, isdelall As Boolean) As Object

        If o.TablixHeader IsNot Nothing Then

            Dim textbox1 As Textbox = o.TablixHeader.CellContents.ReportItem
            If textbox1.Name = txtboxname Then
            ' When isdelall is True, the matching member at this level is skipped. Every recursive
            ' call passes False, so matching descendants are still cleared.
            If isdelall = False Then
                o.group = Nothing
                    o.SortExpressions.clear()
                End If


            End If
        End If


        If o.TablixMembers IsNot Nothing Then
            For x As Integer = 0 To o.TablixMembers.Count - 1 '遍历所有tablix成员
                If o.TablixMembers.item(x).TablixHeader IsNot Nothing Then
                    o.TablixMembers.item(x) = delgroup(o.TablixMembers.item(x), txtboxname, False)
                End If
            Next


        End If
        Console.WriteLine("dd")
        Return o
    End Function

    ''' <summary>
    ''' Mutates the tree in place and also returns the starting member. A member without a header is
    ''' returned untouched, and its children are never searched.
    ''' </summary>
    Public Shared Function insertmember_recursive(members As TablixMember, beforemembertbname As String, grouplist As List(Of Object), Optional isdel As Boolean = False) As TablixMember

        ' The name for the new header textbox comes from the textbox settings in grouplist.
        Dim tbname As String = grouplist(2).item(0).item(1)

        If members.TablixHeader IsNot Nothing Then
            Dim textbox1 As Textbox = members.TablixHeader.CellContents.ReportItem
            ' Every header textbox that is visited is made growable and shrinkable, whether or not
            ' it matches.
            textbox1.CanGrow = True
            textbox1.CanShrink = True

            If textbox1.Name = beforemembertbname Then

                Dim newmember_before As New TablixMember

                ' newmember_before only holds the matched member's children in order, so they can
                ' be moved under the new member or into the parent.
                For u = 0 To members.TablixMembers.Count - 1 '新member末尾添加原有的所有memberlist
                    newmember_before.TablixMembers.Add(members.TablixMembers.Item(u))
                Next


                ' The formatting of the matched textbox, its first text run and the header size
                ' are captured here, so the new header matches the level it is placed below.
                Dim style1 As Style = textbox1.Style
                Dim style2 As Style = textbox1.Paragraphs.Item(0).TextRuns.Item(0).Style
                Dim size As Object = members.TablixHeader.Size
                '添加新member
                Dim newmember_this As New TablixMember

                Dim tbx As New Textbox
                tbx.CanGrow = True
                tbx.CanShrink = True

                Dim cc As New CellContents
                Dim nw_member As New TablixHeader
                nw_member.Size = size
                tbx.Name = tbname

                cc.ReportItem = tbx
                nw_member.CellContents = cc
                newmember_this.TablixHeader = nw_member

                ' Insertion: the matched member's only remaining child becomes newmember_this,
                ' which takes over all the former children. For example, M with children [c1, c2]
                ' becomes M with child N, and N has children [c1, c2].
                If Not isdel Then
                    '添加到成员
                    members.TablixMembers.Clear()
                    '再把member装入
                    For u = 0 To newmember_before.TablixMembers.Count - 1
                        newmember_this.TablixMembers.Add(newmember_before.TablixMembers.Item(u))
                    Next
                    members.TablixMembers.Add(newmember_this)

                    ' grouplist is the caller's list, and this edit writes the new name into it.
                    ' The group name and the textbox name then both point at the new textbox, so
                    ' the savegroup call below finds it.
                    If grouplist.item(0).count > 1 Then '使用grouplist参数的其他项目保持不变
                        grouplist.item(0).item(1) = tbname '更新grouplist参数集合
                    End If
                    grouplist.item(2).item(0).item(1) = tbname '更新grouplist参数集合
                    members = savegroup(members, tbname, grouplist, style1, style2)
                Else
                    ' Deletion: the parent kind is chosen by the runtime type name, and any other
                    ' parent leaves the tree unchanged.
                    Dim parent As Object = members.Parent
                    If parent.GetType.Name = "TablixMember" Then
                        Dim p As TablixMember = parent
                        ' The removed member's children take its place, and the parent's other
                        ' children stay.
                        '再把member装入
                        For u = 0 To p.TablixMembers.Count - 1
                            If p.TablixMembers.Item(u) Is members Then
                                ' The matched member is removed first, so its children are
                                ' inserted starting at the freed index u.
                                p.TablixMembers.RemoveAt(u)
                                For uu = 0 To newmember_before.TablixMembers.Count - 1
                                    p.TablixMembers.Insert(u + uu, newmember_before.TablixMembers.Item(uu))
                                Next
                                Exit For
                            End If
                        Next
                    ElseIf parent.GetType.Name = "TablixHierarchy" Then
                        Dim p As TablixHierarchy = parent
                        '再把member装入

                        For u = 0 To p.TablixMembers.Count - 1
                            If p.TablixMembers.Item(u) Is members Then
                                For uu = 0 To newmember_before.TablixMembers.Count - 1
                                    p.TablixMembers.Insert(u + uu, newmember_before.TablixMembers.Item(uu))
                                Next
                                ' Here the children go in before the matched member, which then
                                ' sits at u plus the child count. For example, [A, M, B] with M's
                                ' children [c1, c2] becomes [A, c1, c2, M, B], then index 3 is
                                ' removed, giving [A, c1, c2, B].
                                p.TablixMembers.RemoveAt(u + newmember_before.TablixMembers.Count)
                                Exit For
                            End If

                        Next

                    End If


                End If

            Else



                ' Children are visited from last to first, so a deletion that splices
                ' grandchildren into this list does not shift the indices still to be visited. The
                ' return value is not needed, because every change is made in place.
                For u = members.TablixMembers.Count - 1 To 0 Step -1
                    insertmember_recursive(members.TablixMembers.Item(u), beforemembertbname, grouplist, isdel)
                Next


            End If
        End If
        Return members
    End Function

    '删除范围所在的列
    Public Shared Function del_left(m_report As Report, oldtablixname As String, columnnum As Integer, Optional isdel As Boolean = True) As Report
        ' Only tablixes in the report body whose name matches are edited, and only their corner
        ' rows are touched.
        For i = 0 To m_report.Body.ReportItems.Count - 1
            If m_report.Body.ReportItems(i).GetType.Name = "Tablix" And m_report.Body.ReportItems(i).Name = oldtablixname Then
                Dim old_tb As Tablix = m_report.Body.ReportItems(i)

                '添加corner到主体
                If old_tb.TablixCorner IsNot Nothing Then

                    For im = 0 To old_tb.TablixCorner.TablixCornerRows.Count - 1

                        If isdel = True Then
                            ' columnnum is 1-based: for example, columnnum 2 removes index 1, the
                            ' second cell of each corner row.
                            old_tb.TablixCorner.TablixCornerRows(im).RemoveAt(columnnum - 1)

                        Else
                            '向composition右边插入c列
                            Dim newcornercell As New TablixCornerCell
                            Dim cc As New CellContents
                            '添加textbox
                            Dim tb_this As New Textbox
                            ' In insert mode, the cell at columnnum - 1 serves as the template,
                            ' and the new cell is placed just after it. For example, columnnum 2
                            ' copies the second cell and inserts the copy as the third.
                            tb_this.Name = birptweb.generateobname(public_textboxname, 1)
                            tb_this.CanGrow = True
                            tb_this.CanShrink = True
                            '设置这个textbox
                            Dim tb_save As Textbox = CType(old_tb.TablixCorner.TablixCornerRows.Item(im).Item(columnnum - 1).CellContents.ReportItem, Textbox)
                            ' The new textbox takes the template's container style and first
                            ' text-run style, and its value is built from the template's
                            ' expression text.
                            tb_this.Style = tb_save.Style
                            tb_this.Paragraphs.Item(0).TextRuns.Item(0).Style = tb_save.Paragraphs.Item(0).TextRuns.Item(0).Style
                            tb_this.Paragraphs.Item(0).TextRuns.Item(0).Value = getreportexpress(tb_save.Paragraphs.Item(0).TextRuns.Item(0).Value.Expression)


                            cc.ReportItem = tb_this
                            newcornercell.CellContents = cc

                            '插入这列
                            old_tb.TablixCorner.TablixCornerRows.Item(im).Insert(columnnum, newcornercell)

                        End If

                    Next


                End If


            End If

        Next


        ' The same report object is returned after its matching tablixes have been edited in
        ' place.
        Return m_report
    End Function


End Class
