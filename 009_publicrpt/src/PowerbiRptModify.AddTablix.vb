' Builds a new RDL Tablix from a nested list description and appends it to the report body. In the
' description, slot 0 holds the tablix name and dataset name, slot 1 the detail fields, slot 2 the
' row-group fields, slot 3 the column-group fields, slot 4 the filters and slot 5 extra column
' data for the column-group helper. The method builds, in this order, the body columns, the
' corner, the row hierarchy with its detail and total rows, and the column hierarchy. Members
' returned by the helpers may sit inside a nested chain, so the code climbs Parent to the
' outermost member before adding it. Styles are chosen from stylelist by index: 0 for headers, 4
' for the total row, 5 for the detail row, and 1 onward as the group style lists.
Imports Microsoft.ReportingServices.RdlExpressions
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel
Imports GlacialList
Imports Microsoft.ReportingServices.RdlObjectModel

Partial Public Class PowerbiRptModify
    ''' <summary>
    ''' The total flags only take effect when matching groups exist: rowistotal needs row-group
    ''' fields in slot 2, and columnsistotal needs column-group fields in slot 3.
    ''' </summary>
    Public Shared Function addtablix(ByVal m_report As Report, ByVal newtablix As Object, ByVal stylelist As List(Of Object), ByVal rowistotal As Boolean, ByVal columnsistotal As Boolean) As Report '创建tablix
        Dim tablix As New Tablix '------------------------------------------@@@@@@@@@@@@@@新的tablix生成
        '创建Tablix名
        For m As Integer = 0 To m_report.Body.ReportItems.Count - 1
            ' Only top-level body items are compared. On a clash the method shows a message and
            ' returns Nothing with the report untouched, so callers must check for Nothing.
            If m_report.Body.ReportItems(m).Name = newtablix.Item(0).item(0) Then
                MsgBox("已存在同名对象！", , "温馨提示！")
                Return Nothing
            End If
        Next
        tablix.Name = newtablix.Item(0).item(0)
        tablix.DataSetName = newtablix.Item(0).item(1)
        ' modifyfilters returns the tablix it configured, so the result is reassigned.
        tablix = modifyfilters(tablix, newtablix(4)) '设置过滤器

        '创建tablixcolumns
        If newtablix.Item(1).count > 0 Then
            Dim n As Integer = 0
            ' One 25pt body column is added per detail field. With no fields the Else branch adds
            ' a single column, so the body is never left without columns.
            For n = 0 To newtablix.Item(1).count - 1
                Dim tablixcolumn As New TablixColumn
                Dim width As New ReportSize(25, SizeTypes.Point)
                tablixcolumn.Width = width
                tablix.TablixBody.TablixColumns.Add(tablixcolumn)
            Next
        Else '默认有一列
            Dim tablixcolumn As New TablixColumn
            Dim width As New ReportSize(25, SizeTypes.Point)
            tablixcolumn.Width = width
            tablix.TablixBody.TablixColumns.Add(tablixcolumn)
        End If

        '创建Tablixcorner
        If newtablix.Item(2).count > 0 Then '新建tablixcorner
            Dim tablixcorner As New TablixCorner
            ' The corner is built only when row groups exist. It has one blank grey row per
            ' column-group field and one cell per row-group field. For example, 2 column groups
            ' and 3 row groups give two blank rows of 3 cells, plus the label row added below.
            For n As Integer = 0 To newtablix.Item(3).count - 1
                Dim tablixcornerrow As New TablixCornerRow
                For m As Integer = 0 To newtablix.Item(2).count - 1
                    Dim tablixcornercell As New TablixCornerCell
                    Dim textbox As New Textbox
                    textbox.CanGrow = True
                    textbox.CanShrink = True
                    textbox.Name = birptweb.generateobname(public_textboxname, 1)
                    textbox.Paragraphs(0).TextRuns(0).Value = getreportexpress("")
                    textbox = settextboxstyle(textbox, Color.LightGray, Nothing, Color.Black, "Tahoma", FontWeights.Default)
                    Dim TablixCornerCellcontent As New CellContents
                    TablixCornerCellcontent.ReportItem = textbox
                    tablixcornercell.CellContents = TablixCornerCellcontent
                    tablixcornerrow.Add(tablixcornercell)
                Next
                tablixcorner.TablixCornerRows.Add(tablixcornerrow)
            Next
            ' The last corner row labels each row-group field, using the header style
            ' stylelist(0).
            Dim tablixcornerrow1 As New TablixCornerRow
            For m As Integer = 0 To newtablix.Item(2).count - 1
                Dim tablixcornercell As New TablixCornerCell
                Dim textbox As New Textbox
                textbox.CanGrow = True
                textbox.CanShrink = True
                textbox.Name = birptweb.generateobname(public_textboxname, 1)
                textbox = settbstylelist(textbox, stylelist(0))
                textbox.Paragraphs(0).TextRuns(0).Value = getreportexpress(newtablix.Item(2).Item(m))
                Dim TablixCornerCellcontent As New CellContents
                TablixCornerCellcontent.ReportItem = textbox
                tablixcornercell.CellContents = TablixCornerCellcontent
                tablixcornerrow1.Add(tablixcornercell)
            Next
            tablixcorner.TablixCornerRows.Add(tablixcornerrow1)
            tablix.TablixCorner = tablixcorner
        End If
        '创建行组成员
        '分组成员 定义
        Dim rowgroupmember As New TablixMember
        Dim detailrowgroupmember As New TablixMember
        Dim totalrowmember As New TablixMember

        Dim rowgroups As New List(Of Object) '分组组名
        Dim togpmembers As New List(Of Object) '分组头对应文本element
        Dim torowmembers As New List(Of Object) '合计对应文本element
        Dim detailrowstylelist As New List(Of Object) '行样式列表
        For n As Integer = 0 To newtablix.Item(2).count - 1 '创建行分组成员
            rowgroups.Add(newtablix.Item(2).Item(n))
            ' Only the outermost total level gets the "总计" label, so the total row shows it once
            ' in the first group column and leaves the deeper levels blank.
            togpmembers.Add(newtablix.Item(2).Item(n)) '分组和对应的分组头membername不能一致
            If n = 0 Then
                torowmembers.Add("总计")
            Else
                torowmembers.Add("")
            End If
        Next
        '获取每一行对应的样式
        For n As Integer = 1 To stylelist.Count - 1
            detailrowstylelist.Add(stylelist(n))
        Next
        '创建每一行的行数据
        Dim gpdtxtvalue As New List(Of Object)
        ' The same field expression list feeds both the detail row and the total row.
        gpdtxtvalue = getfieldexp(newtablix.Item(1)).item(0)
        '创建分组
        rowgrouponename = Nothing
        If newtablix.Item(2).count > 0 Or newtablix.Item(3).count > 0 Then '创建行分组
            rowgroupmember = generaterowgroupmember(tablix, rowgroupmember, togpmembers, gpdtxtvalue, detailrowstylelist, rowistotal) '最外层
            Do While rowgroupmember.Parent IsNot Nothing 'TablixMember是否有父对象 赋值给rowgroupmember
                rowgroupmember = rowgroupmember.Parent
            Loop
        Else '没有行数据则创建一个内置组
            ' A Group without group expressions is a details group, so the single row repeats once
            ' per dataset record.
            Dim newrowgroup1 As New Group
            newrowgroup1.Name = tablix.Name & "_详细分组"
            rowgroupmember.Group = newrowgroup1
        End If
        tablix.TablixRowHierarchy.TablixMembers.Add(rowgroupmember)

        '创建详细行并添加
        tablix.TablixBody.TablixRows.Insert(0, genaratedetailrow(gpdtxtvalue, stylelist(5)))

        ' Totals need at least one row group. The total member's header is 25 wide and uses
        ' stylelist(4), as does its body row.
        If rowistotal = True Then '是否创建合计行
            If newtablix.Item(2).count > 0 Then
                totalrowmember = generatemember(torowmembers, totalrowmember, stylelist(4), 25)
                Do While totalrowmember.Parent IsNot Nothing 'TablixMember是否有父对象 赋值给totalrowmember
                    totalrowmember = totalrowmember.Parent
                Loop
                tablix.TablixRowHierarchy.TablixMembers.Add(totalrowmember)
                tablix.TablixBody.TablixRows.Add(genaratedetailrow(gpdtxtvalue, stylelist(4)))
            End If
        End If
        '创建列组成员
        Dim columngroupmember As New TablixMember
        Dim cgpmembers As New List(Of Object) '分组头对应文本element
        Dim cdmembers As New List(Of Object) '详细行对应文本element
        Dim cgpstylelist As New List(Of Object) '分组头样式列表
        For n As Integer = 0 To newtablix.Item(3).count - 1
            cgpmembers.Add(newtablix.Item(3).Item(n))
            cdmembers.Add(newtablix.Item(3).Item(n))
        Next
        For n As Integer = 1 To stylelist.Count - 1
            cgpstylelist.Add(stylelist(n))
        Next
        '列成员创建
        If newtablix.Item(5).count > 0 Then
            ' A column-group structure is built only when slot 5 has entries. Otherwise one blank
            ' header member of size 6 stands in for the single column.
            columngroupmember = generatecolumnsgroupmember(tablix, columngroupmember, cgpmembers, newtablix.item(3).count, newtablix.Item(1), cgpstylelist, stylelist, columnsistotal, newtablix.Item(5))
        Else '默认创建一个列头成员
            Dim colmember As New TablixMember
            colmember.TablixHeader = createheader("", 6, stylelist(0), Nothing)
            columngroupmember.TablixMembers.Add(colmember)
        End If
        Do While columngroupmember.Parent IsNot Nothing
            columngroupmember = columngroupmember.Parent
        Loop
        ' With column groups, the outermost member is added as one entry. Without them, its
        ' children are added directly, so the headers line up one-to-one with the body columns.
        If newtablix.Item(3).count > 0 Then '添加tablixcolumhierarchy
            tablix.TablixColumnHierarchy.TablixMembers.Add(columngroupmember)
        Else
            For Each mem As TablixMember In columngroupmember.TablixMembers
                tablix.TablixColumnHierarchy.TablixMembers.Add(mem)
            Next
        End If
        If columnsistotal = True Then '列总计
            If newtablix.item(3).count > 0 Then
                '创建详细列，行合计列/删除列
                Dim tablixcolumnmember As New TablixMember
                ' The column total is built from the same column-group fields and detail fields as
                ' the groups.
                tablixcolumnmember = generatecoulumnstotalmember(tablix, cdmembers, newtablix.item(3).count, newtablix.Item(1), tablixcolumnmember, stylelist(0), stylelist, newtablix.Item(5))
                Do While tablixcolumnmember.Parent IsNot Nothing
                    tablixcolumnmember = tablixcolumnmember.Parent
                Loop
                ' If the outermost member carries no header, its first child is added to the
                ' hierarchy instead.
                If tablixcolumnmember.TablixHeader Is Nothing Then
                    tablixcolumnmember = tablixcolumnmember.TablixMembers(0)
                End If
                tablix.TablixColumnHierarchy.TablixMembers.Add(tablixcolumnmember)  '添加
            End If

        End If
        ' The tablix is appended last, only after all parts are built, and the same report
        ' instance is returned.
        m_report.Body.ReportItems.Add(tablix)
        Return m_report
    End Function

End Class
