' Adds grouping levels to the row hierarchy of a named tablix in an RDL report, then rebuilds the
' tablix's body rows to fit. Both functions find the tablix by type name and item name. They take
' new textbox names from birptweb, seeded by the shared public_textboxname. They edit nested
' List(Of Object) structures whose slots are read by position. Each function ends by passing the
' row list from readtablix to modifybody_tablix_detail.
Imports Microsoft.ReportingServices.RdlObjectModel
Partial Public Class PowerbiRptModify

    ''' <summary>
    ''' Inserts the group in grouplist under each top-level row member whose getgroup list has an
    ''' entry equal to grouplist(0).item(0), then trims the detail rows; grouplist is changed in
    ''' place on every match.
    ''' </summary>
    Shared Function insertgroupmember(ByVal m_report As Report, ByVal oldtablixname As String, ByVal grouplist As List(Of Object), ByVal reportpath As String, Optional ByVal isdel As Boolean = False) As Report
        For i As Integer = 0 To m_report.Body.ReportItems.Count - 1
            If m_report.Body.ReportItems(i).GetType().Name = "Tablix" And m_report.Body.ReportItems(i).Name = oldtablixname Then
                Dim m_tablix As Tablix = m_report.Body.ReportItems(i)
                ' This shared seed lets generateobname give each new textbox a distinct name.
                public_textboxname = birptweb.getobjectname(reportpath, 1)

                For j As Integer = 0 To m_tablix.TablixRowHierarchy.TablixMembers.Count - 1
                    count = 0
                    ' getgroup returns a flat list of triples: slot 0 holds group expressions and
                    ' slot 2 the header cell, so entries are read at k*3 and k*3+2.
                    Dim memberlist As List(Of Object) = getgroup(m_tablix.TablixRowHierarchy.TablixMembers(j), True)
                    Dim topname As String = Nothing
                    Dim topgroupstr As Object = grouplist(0).item(0)

                    For k As Integer = 0 To memberlist.Count / 3 - 1
                        If memberlist(k * 3).item(0) = topgroupstr Then
                            topname = memberlist(k * 3 + 2).item(0).item(1)
                            Dim addtextboxname As Object = birptweb.generateobname(public_textboxname, 1)
                            ' grouplist(0) is reduced to the matched expression alone.
                            ' grouplist(2) then gets a fresh header name and the matched header's
                            ' nested value.
                            grouplist(0).clear()
                            grouplist(0).add(topgroupstr)
                            grouplist(2).item(0).item(1) = addtextboxname
                            grouplist(2).item(2).item(0).item(0).item(0) = memberlist(k * 3 + 2).item(2).item(0).item(0).item(0)
                            Dim textbox As Textbox = m_tablix.TablixRowHierarchy.TablixMembers(j).TablixHeader.CellContents.ReportItem
                            ' topname, the matched header's textbox name, tells
                            ' insertmember_recursive where to insert.
                            m_tablix.TablixRowHierarchy.TablixMembers(j) = insertmember_recursive(m_tablix.TablixRowHierarchy.TablixMembers(j), topname, grouplist, isdel)
                        End If
                    Next
                    m_report.Body.ReportItems(i) = m_tablix
                Next
            End If
        Next
        ' The tablix is read again after insertion so that the row data reflects the new
        ' hierarchy.
        Dim rowlevel As New List(Of Object)
        For i As Integer = 0 To m_report.Body.ReportItems.Count - 1
            If m_report.Body.ReportItems(i).GetType().Name = "Tablix" And m_report.Body.ReportItems(i).Name = oldtablixname Then
                Dim m_tablix As Tablix = m_report.Body.ReportItems(i)
                rowlevel = readtablix(m_tablix)
            End If
        Next
        ' For each rowlevel(4) entry, the largest level among its triples is found, then how many
        ' triples share each level from 1 to that maximum; the biggest count is added. Example:
        ' levels 1,2,2 give a maximum of 2 and counts [1,2], so rowspan grows by 2.
        Dim rowspan As Integer = 0
        For i As Integer = 0 To rowlevel(4).count - 1
            Dim maxlevel As Integer = -1
            Dim maxcolspan As Integer = -1
            For j As Integer = 0 To rowlevel(4).item(i).count / 3 - 1
                If rowlevel(4).item(i).item(j * 3).item(0) > maxcolspan Then
                    maxcolspan = rowlevel(4).item(i).item(j * 3).item(0)
                End If
            Next
            Dim countlist As New List(Of Integer)
            For u As Integer = 1 To maxcolspan
                Dim count As Integer = 0
                For j As Integer = 0 To rowlevel(4).item(i).count / 3 - 1
                    If rowlevel(4).item(i).item(j * 3).item(0) = u Then
                        count += 1
                    End If
                Next
                countlist.Add(count)
            Next
            maxcolspan = -1
            For u As Integer = 0 To countlist.Count - 1
                If countlist(u) > maxcolspan Then
                    maxcolspan = countlist(u)
                End If
            Next
            rowspan += maxcolspan
        Next
        ' Surplus rows are removed from the second-to-last position, so the last row is kept until
        ' the count equals rowspan.
        While rowspan < rowlevel(2).item(1).count
            rowlevel(2).item(1).RemoveAt(rowlevel(2).item(1).count - 2)
        End While
        m_report = modifybody_tablix_detail(m_report, oldtablixname, rowlevel(2).item(1))
        Return m_report
    End Function
    ''' <summary>
    ''' Applies the group to every top-level row member and appends one detail row shaped like the
    ''' current last row.
    ''' </summary>
    Shared Function insertgroupmembertoall(ByVal m_report As Report, ByVal oldtablixname As String, ByVal grouplist As List(Of Object), ByVal reportpath As String, Optional ByVal isdel As Boolean = False) As Report
        For i As Integer = 0 To m_report.Body.ReportItems.Count - 1
            If m_report.Body.ReportItems(i).GetType().Name = "Tablix" And m_report.Body.ReportItems(i).Name = oldtablixname Then
                Dim m_tablix As Tablix = m_report.Body.ReportItems(i)
                Dim m_tablix2 As Tablix = m_report.Body.ReportItems(i)
                Dim rowlevel As New List(Of Object)
                rowlevel = readtablix(m_tablix)
                ' addstr is the header textbox name from grouplist(2), passed to each recursive
                ' call.
                Dim addstr As String = grouplist(2).Item(0).item(1)
                public_textboxname = birptweb.getobjectname(reportpath, 1)
                ' Walking from last to first means anything added at or after position j leaves
                ' the positions still to visit unchanged.
                For j As Integer = m_tablix.TablixRowHierarchy.TablixMembers.Count - 1 To 0 Step -1
                    insertgroupmembertoall_recursive(m_tablix, m_tablix.TablixRowHierarchy.TablixMembers(j), addstr, grouplist, isdel)
                Next
                rowlevel = readtablix(m_tablix)
                ' The new row takes one cell per cell of the last row, each with a generated
                ' textbox name, an empty second list and the source cell's item(2).
                Dim cellcontent As Object = rowlevel(2).item(1).item(rowlevel(2).item(1).count - 1)
                Dim addcellcontent As New List(Of Object)
                For k As Integer = 0 To cellcontent.count - 1
                    Dim item1 As New List(Of Object)
                    Dim item1_1 As New List(Of Object)
                    Dim item2 As New List(Of Object)
                    Dim addtextboxname As String = birptweb.generateobname(public_textboxname, 1)
                    item1_1.Add("TextBox")
                    item1_1.Add(addtextboxname)
                    item1_1.Add("")
                    item1_1.Add("")
                    item1_1.Add(Nothing)
                    Dim text As Object = cellcontent.item(k).item(2)
                    item1.Add(item1_1)
                    item1.Add(item2)
                    item1.Add(text)
                    addcellcontent.Add(item1)
                Next
                rowlevel(2).item(1).add(addcellcontent)
                m_report = modifybody_tablix_detail(m_report, oldtablixname, rowlevel(2).item(1))
            End If
        Next
        Return m_report
    End Function
End Class
