' Rewrites a named tablix in a report body from nested late-bound lists and returns the same
' report. Each public method scans Body.ReportItems for a Tablix with the given name and changes
' that object in place. The detail method rebuilds body cells, columns and column headers. The
' left method refills corner cells. The two group methods walk the row and column hierarchies
' through savegroup or delgroup, resetting the shared count field before each top-level member.
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel
Imports Microsoft.ReportingServices.RdlObjectModel
Imports System.Xml.Serialization
Imports System.Web.Services.Protocols
Imports System.Security.Cryptography.X509Certificates
Imports System.Collections.Generic
Imports GlacialComponents.Controls

Partial Public Class PowerbiRptModify


#Region "body修改data字段"
    ''' <summary>
    ''' Each detaillist entry is one body row and holds that row's cell items. The number of rows
    ''' kept follows detaillist. Columns and column headers follow the number of cells in row 0.
    ''' </summary>
    Public Shared Function modifybody_tablix_detail(ByVal m_report As Report, ByVal oldtablixname As String, ByVal detaillist As List(Of Object)) As Report
        For i As Integer = 0 To m_report.Body.ReportItems.Count - 1
            ' The match is a string compare on the runtime type name plus the item Name. And is
            ' not short-circuit, so Name is read for every item.
            If m_report.Body.ReportItems(i).GetType().Name = "Tablix" And m_report.Body.ReportItems(i).Name = oldtablixname Then

                Dim tbix_detail As Tablix = DirectCast(m_report.Body.ReportItems(i), Tablix)   '原tablix_detail

                ' Rows are trimmed only when detaillist is shorter; a longer detaillist adds no
                ' rows, and its extra entries are ignored.
                If detaillist.Count < tbix_detail.TablixBody.TablixRows.Count Then     ''clear the values that do not need
                    While detaillist.Count < tbix_detail.TablixBody.TablixRows.Count
                        ' Removing at Count-2 keeps the last row. For example, with 4 rows and 2
                        ' entries, index 2 is removed and then index 1, leaving the first and last
                        ' rows.
                        tbix_detail.TablixBody.TablixRows.RemoveAt(tbix_detail.TablixBody.TablixRows.Count - 2)   '最后一行的textbox需要保存至TablixColumnHierarchy
                    End While
                End If

                For rowindex As Integer = 0 To tbix_detail.TablixBody.TablixRows.Count - 1
                    Dim savelist As New List(Of Object)  '保存textbox
                    Dim t_style, ts_style As New Style
                    ' Reads the first cell's textbox before the cells are cleared and sets it to
                    ' grow and shrink.
                    Dim txtbox As Textbox = DirectCast(tbix_detail.TablixBody.TablixRows(rowindex).TablixCells(0).CellContents.ReportItem, Textbox)
                    txtbox.CanGrow = True
                    txtbox.CanShrink = True
                    ts_style = CType(txtbox.Paragraphs(0).TextRuns(0), ReportElement).Style
                    t_style = CType(txtbox, ReportElement).Style


                    ' The old cells are dropped and rebuilt, one per item in detaillist(rowindex).
                    tbix_detail.TablixBody.TablixRows(rowindex).TablixCells.Clear()
                    For x As Integer = 0 To detaillist.Item(rowindex).Count - 1 '行下item数目
                        Dim tablixlist As New List(Of Object)
                        Dim tablixcell As New TablixCell
                        Dim tbox As New Textbox
                        tbox.CanGrow = True
                        tbox.CanShrink = True
                        Dim cnts As New CellContents
                        ' Each item is a list. Its element 0 supplies entries 1 to 4, and elements
                        ' 1 to 3 are passed whole. The final argument is taken from element 2,
                        ' three levels down.
                        Dim item = detaillist.Item(rowindex).item(x)


                        cnts.ReportItem = modifytextbox(tbox, item.Item(0).item(1), item.Item(0).item(2), item.Item(0).item(3), item.Item(0).item(4), item.Item(1), item.Item(2), item.Item(3), item.Item(2).item(0).item(0).item(1))

                        tablixcell.CellContents = cnts
                        tbix_detail.TablixBody.TablixRows(rowindex).TablixCells.Add(tablixcell)
                    Next

                    ' The width and unit are read from the first column before the clear. Every
                    ' rebuilt column therefore gets that same size.
                    Dim colwid As Double = tbix_detail.TablixBody.TablixColumns(0).Width.Value
                    Dim coltype = tbix_detail.TablixBody.TablixColumns(0).Width.Type

                    tbix_detail.TablixBody.TablixColumns.Clear()

                    ' The column count comes from row 0's cells, not from the current row. Because
                    ' this runs inside the row loop, the columns are rebuilt once per row.
                    For k As Integer = 0 To tbix_detail.TablixBody.TablixRows(0).TablixCells.Count - 1


                        Dim tablixcolumn As New TablixColumn
                        Dim sizes As New ReportSize(colwid, coltype)
                        tablixcolumn.Width = sizes

                        tbix_detail.TablixBody.TablixColumns.Add(tablixcolumn)
                    Next

                    ' a totals getrownum over every top-level column member. The branch below
                    ' compares that total with row 0's cell count.
                    Dim a As Integer = 0
                    For k As Integer = 0 To tbix_detail.TablixColumnHierarchy.TablixMembers.Count - 1     ' 一列分成几行
                        a = a + getrownum(tbix_detail.TablixColumnHierarchy.TablixMembers(k))
                    Next

                    ' With 5 cells and a = 3, the loop adds 2 members and stops when 5 > 3 + 2
                    ' fails. When the counts are equal, nothing is added.
                    If tbix_detail.TablixBody.TablixRows(0).TablixCells.Count >= a Then     '列数填充
                        Dim j As Integer = 0
                        While tbix_detail.TablixBody.TablixRows(0).TablixCells.Count > (a + j)
                            Dim tix_member As New TablixMember
                            ' Each new header copies the last existing member's header size,
                            ' textbox style, text-run style and value, so the added columns repeat
                            ' the last header.
                            Dim ttextbox = DirectCast(tbix_detail.TablixColumnHierarchy.TablixMembers(tbix_detail.TablixColumnHierarchy.TablixMembers.Count - 1).TablixHeader.CellContents.ReportItem, Textbox)
                            Dim tximember As New TablixHeader
                            tximember.Size = tbix_detail.TablixColumnHierarchy.TablixMembers(tbix_detail.TablixColumnHierarchy.TablixMembers.Count - 1).TablixHeader.Size  '复制原来的样式
                            Dim headtxtbox As New Textbox
                            headtxtbox.CanGrow = True
                            headtxtbox.CanShrink = True
                            ' The header textbox gets a fresh name from birptweb.generateobname,
                            ' because RDL report item names must be unique.
                            headtxtbox.Name = birptweb.generateobname(public_textboxname, 1)
                            CType(headtxtbox, ReportElement).Style = CType(ttextbox, ReportElement).Style
                            CType(headtxtbox.Paragraphs(0).TextRuns(0), ReportElement).Style = CType(ttextbox.Paragraphs(0).TextRuns(0), ReportElement).Style
                            headtxtbox.Paragraphs(0).TextRuns(0).Value = ttextbox.Paragraphs(0).TextRuns(0).Value


                            tximember.CellContents.ReportItem = headtxtbox
                            tix_member.TablixHeader = tximember
                            tbix_detail.TablixColumnHierarchy.TablixMembers.Add(tix_member)
                            j = j + 1
                        End While

                    Else
                        ' This branch compares the raw top-level member count, not a, with row 0's
                        ' cells. It removes members from the end until the member count is no
                        ' greater.
                        While tbix_detail.TablixColumnHierarchy.TablixMembers.Count > tbix_detail.TablixBody.TablixRows(0).TablixCells.Count '列数过多删除
                            Dim s = tbix_detail.TablixColumnHierarchy.TablixMembers(0)
                            tbix_detail.TablixColumnHierarchy.TablixMembers.RemoveAt(tbix_detail.TablixColumnHierarchy.TablixMembers.Count - 1)
                        End While
                    End If

                    ' Writes back the same Tablix object; the edits were already made through
                    ' tbix_detail.
                    m_report.Body.ReportItems(i) = tbix_detail
                Next
            End If
        Next
        Return m_report
    End Function
#End Region

#Region "body修改left"
    ''' <summary>
    ''' Fills the existing corner cells from detaillist. It does nothing when the tablix has no
    ''' TablixCorner.
    ''' </summary>
    Public Shared Function modifybody_tablix_left(ByVal m_report As Report, ByVal oldtablixname As String, ByVal detaillist As List(Of Object)) As Report
        For i As Integer = 0 To m_report.Body.ReportItems.Count - 1
            If m_report.Body.ReportItems(i).GetType().Name = "Tablix" And m_report.Body.ReportItems(i).Name = oldtablixname Then

                Dim tbix_detail As Tablix = DirectCast(m_report.Body.ReportItems(i), Tablix)   '原tablix
                If tbix_detail.TablixCorner IsNot Nothing Then

                    ' Iterates over the corner rows. detaillist needs at least as many entries as
                    ' there are corner rows.
                    For rowindex As Integer = 0 To tbix_detail.TablixCorner.TablixCornerRows.Count - 1
                        Dim savelist As New List(Of Object)  '保存textbox
                        Dim t_style, ts_style As New Style
                        Dim txtbox As Textbox = DirectCast(tbix_detail.TablixCorner.TablixCornerRows(rowindex).Item(0).CellContents.ReportItem, Textbox)
                        txtbox.CanGrow = True
                        txtbox.CanShrink = True
                        ts_style = CType(txtbox.Paragraphs(0).TextRuns(0), ReportElement).Style
                        t_style = CType(txtbox, ReportElement).Style


                        For x As Integer = 0 To detaillist.Item(rowindex).Count - 1 '行下item数目
                            Dim tablixlist As New List(Of Object)
                            Dim tablixcell As New TablixCell
                            Dim tbox As New Textbox
                            tbox.CanGrow = True
                            tbox.CanShrink = True
                            Dim item = detaillist.Item(rowindex).item(x)

                            ' Uses the same item shape as the detail body: element 0 entries 1 to
                            ' 4, then elements 1 to 3, then a value nested inside element 2.
                            tbox = modifytextbox(tbox, item.Item(0).item(1), item.Item(0).item(2), item.Item(0).item(3), item.Item(0).item(4), item.Item(1), item.Item(2), item.item(3), item.item(2).item(0).item(0).item(1))
                            ' Only replaces the ReportItem of an existing corner cell. Cell x must
                            ' already exist in that row, because no cells are added here.
                            tbix_detail.TablixCorner.TablixCornerRows(rowindex).Item(x).CellContents.ReportItem = tbox

                        Next
                        m_report.Body.ReportItems(i) = tbix_detail
                    Next
                End If
            End If
        Next
        Return m_report
    End Function
#End Region

#Region "body修改rowgroup"
    ''' <summary>
    ''' Passes every top-level member of both hierarchies through savegroup with the same txtboxname
    ''' and grouplist. Each returned member replaces the original at its index.
    ''' </summary>
    Public Shared Function modifybody_tablix_rowgroup(ByVal m_report As Report, ByVal oldtablixname As String, ByVal grouplist As List(Of Object), ByVal txtboxname As String) As Report
        For i As Integer = 0 To m_report.Body.ReportItems.Count - 1
            If m_report.Body.ReportItems(i).GetType().Name = "Tablix" And m_report.Body.ReportItems(i).Name = oldtablixname Then

                Dim tbix_detail As Tablix = DirectCast(m_report.Body.ReportItems(i), Tablix)   '原tablix
                Dim savelist As New List(Of Object)

                For rowindex As Integer = 0 To tbix_detail.TablixRowHierarchy.TablixMembers.Count - 1
                    ' The shared count field is reset before each top-level member, so any tally
                    ' savegroup keeps in it restarts per member.
                    count = 0
                    tbix_detail.TablixRowHierarchy.TablixMembers(rowindex) = savegroup(tbix_detail.TablixRowHierarchy.TablixMembers(rowindex), txtboxname, grouplist, Nothing, Nothing)
                Next

                For colindex As Integer = 0 To tbix_detail.TablixColumnHierarchy.TablixMembers.Count - 1
                    count = 0
                    tbix_detail.TablixColumnHierarchy.TablixMembers(colindex) = savegroup(tbix_detail.TablixColumnHierarchy.TablixMembers(colindex), txtboxname, grouplist, Nothing, Nothing)
                Next

                m_report.Body.ReportItems(i) = tbix_detail
            End If
        Next
        Return m_report
    End Function
#End Region

#Region "body删除rowgroup"
    ''' <summary>
    ''' Every top-level row and column member is passed through delgroup. The value it uses is taken
    ''' from grouplist(2), element 0, entry 1.
    ''' </summary>
    Public Shared Function delbody_tablix_rowgroup(ByVal m_report As Report, ByVal oldtablixname As String, ByVal grouplist As List(Of Object)) As Report
        For i As Integer = 0 To m_report.Body.ReportItems.Count - 1
            If m_report.Body.ReportItems(i).GetType().Name = "Tablix" And m_report.Body.ReportItems(i).Name = oldtablixname Then

                Dim tbix_detail As Tablix = DirectCast(m_report.Body.ReportItems(i), Tablix)   '原tablix
                Dim savelist As New List(Of Object)

                For rowindex As Integer = 0 To tbix_detail.TablixRowHierarchy.TablixMembers.Count - 1
                    ' count is reset per top-level member here too, so each delgroup walk starts
                    ' from zero.
                    count = 0
                    tbix_detail.TablixRowHierarchy.TablixMembers(rowindex) = delgroup(tbix_detail.TablixRowHierarchy.TablixMembers(rowindex), grouplist(2).item(0).item(1), False)
                Next

                For colindex As Integer = 0 To tbix_detail.TablixColumnHierarchy.TablixMembers.Count - 1
                    count = 0
                    ' Column members get the same call and flag as row members, so a matching
                    ' group is handled in either hierarchy.
                    tbix_detail.TablixColumnHierarchy.TablixMembers(colindex) = delgroup(tbix_detail.TablixColumnHierarchy.TablixMembers(colindex), grouplist(2).item(0).item(1), False)
                Next

                m_report.Body.ReportItems(i) = tbix_detail
            End If
        Next
        Return m_report
    End Function
#End Region

End Class
