' Reads the items on a report definition's body into nested lists of plain values, and can resize
' a table so its cells share a given total size. readbody sends each body item to a reader chosen
' by its runtime type name; readtablix is the reader for tables. readtablix collects column sizes,
' cell textboxes, corner cells and, through getgroup and sort, the row and column group
' hierarchies. getrowgroup and getcolumnsgroup reuse getgroup's flat triples to find a named
' table's group entries. Before every getgroup call the class-level group and count are reset. For
' sizing, getunitdouble converts sizes to one unit, gettablixsize and gettablixnumrow_columnn
' measure, and savetablixsize with modifygroupsize writes even sizes back.
Imports Microsoft.ReportingServices.RdlObjectModel
Partial Public Class PowerbiRptModify

    ''' <summary>
    ''' Returns six entries in fixed order: ["Tablix", name, dataset name], the getfilters result,
    ''' the body list, the corner rows, the row groups and the column groups. Position is the only
    ''' marker of each part.
    ''' </summary>
    Public Shared Function readtablix(ByVal tablix As Tablix) As List(Of Object)
        Dim result_tablix As New List(Of Object)
        Dim tablixname = tablix.Name
        Dim dataset_name = tablix.DataSetName
        Dim filters = getfilters(tablix)
        Dim tablix1 As New List(Of String)
        tablix1.Add("Tablix")
        tablix1.Add(tablixname)
        tablix1.Add(dataset_name)
        Dim list2 As New List(Of Object)
        Dim list7 As New List(Of String)
        ' Each column adds two strings, the width's value and then its type, converted because
        ' list7 is a List(Of String). Two columns give value1, type1, value2, type2.
        For i = 0 To tablix.TablixBody.TablixColumns.Count - 1
            Dim columnwidth = tablix.TablixBody.TablixColumns(i).Width.Value
            Dim columnwidthtype = tablix.TablixBody.TablixColumns(i).Width.Type
            list7.Add(columnwidth)
            list7.Add(columnwidthtype)
        Next
        Dim listrow1 As New List(Of Object)
        'text row column

        For i = 0 To tablix.TablixBody.TablixRows.Count - 1
            Dim listcolumn As New List(Of Object)
            For j = 0 To tablix.TablixBody.TablixRows(i).TablixCells.Count - 1
                ' Empty cells and non-Textbox items still go through gettextbox with this
                ' growable, shrinkable placeholder, so every row keeps one entry per cell. A real
                ' Textbox replaces it and keeps its own CanGrow and CanShrink.
                Dim cell As New Textbox
                cell.CanGrow = True
                cell.CanShrink = True
                If (tablix.TablixBody.TablixRows(i).TablixCells(j).CellContents IsNot Nothing) AndAlso TypeOf tablix.TablixBody.TablixRows(i).TablixCells(j).CellContents.ReportItem Is Textbox Then
                    ' Only Textbox cell items are read; other item types keep the
                    ' placeholder.
                    cell = tablix.TablixBody.TablixRows(i).TablixCells(j).CellContents.ReportItem

                End If
                Dim list6 As New List(Of Object)
                list6 = gettextbox(cell)

                listcolumn.Add(list6)
            Next
            listrow1.Add(listcolumn)
        Next
        ' list2 holds the column sizes first, then the rows, each a list of per-cell gettextbox
        ' results.
        list2.Add(list7)
        list2.Add(listrow1)

        Dim list5 As New List(Of Object)
        ' The corner is optional; without one, the fourth entry is an empty list. Corner cells are
        ' cast straight to Textbox, and CanGrow and CanShrink are set on the report's own
        ' textboxes, changing the loaded report.
        If tablix.TablixCorner IsNot Nothing Then
            For i = 0 To tablix.TablixCorner.TablixCornerRows.Count - 1
                Dim cell1 As New List(Of Object)
                For j = 0 To tablix.TablixCorner.TablixCornerRows(i).Count - 1
                    Dim cell As Textbox = tablix.TablixCorner.TablixCornerRows(i).Item(j).CellContents.ReportItem
                    cell.CanGrow = True
                    cell.CanShrink = True
                    Dim list6 As List(Of Object)
                    list6 = gettextbox(cell)
                    cell1.Add(list6)
                Next
                list5.Add(cell1)
            Next
        End If
        Dim listgroup_row As New List(Of Object)
        'row group
        For i = 0 To tablix.TablixRowHierarchy.TablixMembers.Count - 1
            ' group and count are reset to an empty list and zero before each getgroup call.
            ' getgroup's flat list is then ordered by sort, which reads it as consecutive triples.
            group = New List(Of Object)
            count = 0
            Dim listgroup = New List(Of Object)
            listgroup = getgroup(tablix.TablixRowHierarchy.TablixMembers(i), True)
            listgroup = sort(listgroup)
            listgroup_row.Add(listgroup)
        Next
        Dim listgroup_column As New List(Of Object)

        ' The column hierarchy gets the same treatment, giving one sorted list per top-level
        ' column member.
        For i = 0 To tablix.TablixColumnHierarchy.TablixMembers.Count - 1
            group = New List(Of Object)
            count = 0
            Dim listgroup = New List(Of Object)
            listgroup = getgroup(tablix.TablixColumnHierarchy.TablixMembers(i), True)
            listgroup = sort(listgroup)
            listgroup_column.Add(listgroup)
        Next

        result_tablix.Add(tablix1)
        result_tablix.Add(filters)
        result_tablix.Add(list2)

        result_tablix.Add(list5)
        result_tablix.Add(listgroup_row)
        result_tablix.Add(listgroup_column)
        Return result_tablix
    End Function
    ''' <summary>
    ''' Returns only the corner rows, built the same way as the fourth entry of readtablix,
    ''' including setting CanGrow and CanShrink on the report's corner textboxes.
    ''' </summary>
    Public Shared Function getdetaillabel(ByVal tablix As Tablix)
        Dim list5 As New List(Of Object)
        If tablix.TablixCorner IsNot Nothing Then
            For i = 0 To tablix.TablixCorner.TablixCornerRows.Count - 1
                Dim cell1 As New List(Of Object)
                For j = 0 To tablix.TablixCorner.TablixCornerRows(i).Count - 1
                    Dim cell As Textbox = tablix.TablixCorner.TablixCornerRows(i).Item(j).CellContents.ReportItem
                    cell.CanGrow = True
                    cell.CanShrink = True
                    Dim list6 As List(Of Object)
                    list6 = gettextbox(cell)
                    cell1.Add(list6)
                Next
                list5.Add(cell1)
            Next
        End If
        Return list5
    End Function
    ''' <summary>
    ''' Returns [height, width], both of type 3, after converting every part with getunitdouble.
    ''' Width is the body column widths plus row-hierarchy header sizes; height is the body row
    ''' heights plus column-hierarchy header sizes.
    ''' </summary>
    Public Shared Function gettablixsize(ByVal tablix As Tablix) As List(Of ReportSize)
        Dim tablixsize As New List(Of ReportSize)
        Dim width As Double = 0
        For i = 0 To tablix.TablixBody.TablixColumns.Count - 1
            width = width + getunitdouble(tablix.TablixBody.TablixColumns(i).Width)
        Next
        Dim height As Double = 0
        For j = 0 To tablix.TablixBody.TablixRows.Count - 1
            height = height + getunitdouble(tablix.TablixBody.TablixRows(j).Height)
        Next
        ' Only the first top-level member and then each first child are followed. A header counts
        ' only while its member has children, so the innermost header is not added. For a chain
        ' top→leaf with header sizes 20 and 15 of type 3, only 20 is added.
        If tablix.TablixRowHierarchy.TablixMembers.Count > 0 Then
            Dim row As TablixMember = tablix.TablixRowHierarchy.TablixMembers(0)
            While row.TablixMembers.Count > 0
                If row.TablixHeader IsNot Nothing Then width = width + getunitdouble(row.TablixHeader.Size)
                row = row.TablixMembers(0)
            End While

        End If
        If tablix.TablixColumnHierarchy.TablixMembers.Count > 0 Then
            Dim column As TablixMember = tablix.TablixColumnHierarchy.TablixMembers(0)
            While column.TablixMembers.Count > 0
                If column.TablixHeader IsNot Nothing Then height = height + getunitdouble(column.TablixHeader.Size)
                column = column.TablixMembers(0)
            End While

        End If
        Dim width1 As New ReportSize((width), 3)
        Dim height1 = New ReportSize(height, 3)
        tablixsize.Add(height1)
        tablixsize.Add(width1)
        Return tablixsize
    End Function
    ''' <summary>
    ''' Returns [rows, columns]: body rows plus one per level of the column hierarchy's first-child
    ''' chain, and body columns plus one per level of the row hierarchy's chain.
    ''' </summary>
    Public Shared Function gettablixnumrow_columnn(ByVal tablix As Tablix) As List(Of Integer)
        Dim listnumber As New List(Of Integer)
        Dim numberrow As Integer = 0
        Dim numbercolumn As Integer = 0
        numbercolumn = numbercolumn + tablix.TablixBody.TablixColumns.Count

        numberrow = numberrow + tablix.TablixBody.TablixRows.Count

        ' Unlike gettablixsize, the top member counts even without children. Three body columns
        ' with a row chain top→child give 3 + 1 + 1 = 5 columns.
        If tablix.TablixRowHierarchy.TablixMembers.Count > 0 Then
            Dim row As TablixMember = tablix.TablixRowHierarchy.TablixMembers(0)
            numbercolumn = numbercolumn + 1
            While row.TablixMembers.Count > 0
                numbercolumn = numbercolumn + 1
                row = row.TablixMembers(0)

            End While

        End If

        If tablix.TablixColumnHierarchy.TablixMembers.Count > 0 Then
            Dim column As TablixMember = tablix.TablixColumnHierarchy.TablixMembers(0)

            numberrow = numberrow + 1
            While column.TablixMembers.Count > 0

                numberrow = numberrow + 1

                column = column.TablixMembers(0)
            End While

        End If
        listnumber.Add(numberrow)
        listnumber.Add(numbercolumn)
        Return listnumber
    End Function
    ''' <summary>
    ''' Spreads the given totals evenly and changes the tablix in place. Each body column and
    ''' row-hierarchy header gets widthsize divided by the column count. Each body row and
    ''' column-hierarchy header gets heightsize divided by the row count. A width of 100 over 4 body
    ''' columns and one row-header level gives 100/5 = 20 each.
    ''' </summary>
    Public Shared Function savetablixsize(ByVal tablix As Tablix, ByVal heightsize As ReportSize, ByVal widthsize As ReportSize) As Tablix
        Dim tablixsize As New List(Of ReportSize)
        ' Index 1 is the column count and index 0 the row count, in the order
        ' gettablixnumrow_columnn returns them. `/` divides as Double, and the new sizes keep the
        ' unit type that was passed in.
        Dim columnwidth = New ReportSize(widthsize.Value / gettablixnumrow_columnn(tablix)(1), widthsize.Type)
        Dim rowheight = New ReportSize(heightsize.Value / gettablixnumrow_columnn(tablix)(0), heightsize.Type)
        For i = 0 To tablix.TablixBody.TablixColumns.Count - 1
            tablix.TablixBody.TablixColumns(i).Width = columnwidth
        Next
        For j = 0 To tablix.TablixBody.TablixRows.Count - 1
            tablix.TablixBody.TablixRows(j).Height = rowheight
        Next
        ' Row headers take the column width and column headers the row height, matching how
        ' gettablixnumrow_columnn counts row levels as columns and column levels as rows.
        For k = 0 To tablix.TablixRowHierarchy.TablixMembers.Count - 1
            Dim member1 As TablixMember = tablix.TablixRowHierarchy.TablixMembers(k)
            modifygroupsize(member1, columnwidth)

        Next
        For l = 0 To tablix.TablixColumnHierarchy.TablixMembers.Count - 1
            Dim member1 As TablixMember = tablix.TablixColumnHierarchy.TablixMembers(l)
            modifygroupsize(member1, rowheight)

        Next

        Return tablix
    End Function
    ''' <summary>
    ''' Sets the header size of member1 and of each direct child, then recurses on each grandchild,
    ''' so every header in the subtree is set once. Members without a header are skipped.
    ''' </summary>
    Public Shared Sub modifygroupsize(ByVal member1 As TablixMember, ByVal size1 As ReportSize)
        If member1.TablixHeader IsNot Nothing Then member1.TablixHeader.Size = size1

        For i = 0 To member1.TablixMembers.Count - 1

            If member1.TablixMembers(i).TablixHeader IsNot Nothing Then member1.TablixMembers(i).TablixHeader.Size = size1
            For j = 0 To member1.TablixMembers(i).TablixMembers.Count - 1

                modifygroupsize(member1.TablixMembers(i).TablixMembers(j), size1)

            Next
        Next
    End Sub
    ''' <summary>
    ''' Converts to the unit of type 3: type 3 is kept as is, type 2 is multiplied by 10 and type 1
    ''' by 25.4, while any other type gives 0. For example, 1.5 of type 1 gives 38.1.
    ''' </summary>
    Public Shared Function getunitdouble(ByVal reportsize1 As ReportSize) As Double
        Dim unit As Double = 0
        If reportsize1.Type = 3 Then
            unit = unit + (reportsize1.Value)
        ElseIf reportsize1.Type = 2 Then
            unit = unit + (reportsize1.Value * 10)
        ElseIf reportsize1.Type = 1 Then
            unit = unit + (reportsize1.Value * 2.54 * 10)
        End If

        Return unit
    End Function
    ''' <summary>
    ''' Reads ss1 as consecutive triples and bubble-sorts them in place by item(0) of each triple's
    ''' first entry, moving all three entries together. The same list is returned, and the
    ''' late-bound entries must support item(0) and `&gt;`.
    ''' </summary>
    Public Shared Function sort(ByVal ss1 As List(Of Object)) As List(Of Object)
        Dim temp
        ' With 9 entries there are 3 triples, so j runs 0 to 1 and pass j compares triples up to
        ' index 1 - j. Keys 2, 0, 1 become 0, 1, 2 after the two passes.
        For j As Integer = 0 To ss1.Count / 3 - 2
            For i As Integer = 0 To ss1.Count / 3 - 2 - j

                If ss1(i * 3).item(0) > ss1((i + 1) * 3).item(0) Then
                    temp = ss1(i * 3)
                    ss1(i * 3) = ss1((i + 1) * 3)
                    ss1((i + 1) * 3) = temp
                    temp = ss1(i * 3 + 1)
                    ss1(i * 3 + 1) = ss1((i + 1) * 3 + 1)
                    ss1((i + 1) * 3 + 1) = temp
                    temp = ss1(i * 3 + 2)
                    ss1(i * 3 + 2) = ss1((i + 1) * 3 + 2)
                    ss1((i + 1) * 3 + 2) = temp
                End If
            Next
        Next
        Return ss1
    End Function
    ''' <summary>
    ''' Matches body items whose type name is exactly "Tablix" and whose name equals tablixname,
    ''' with `And` evaluating both tests. From each triple whose first entry's item(1) equals a name
    ''' from AllGroups, it collects item(2). Results follow AllGroups order, then top-level member
    ''' order, then triple order. getgroup runs again for every group.
    ''' </summary>
    Public Shared Function getrowgroup(ByVal report As Report, ByVal tablixname As String) As List(Of Object)
        Dim result1 As New List(Of Object)
        For j = 0 To report.Body.ReportItems.Count - 1
            If report.Body.ReportItems(j).GetType.Name = "Tablix" And report.Body.ReportItems(j).Name = tablixname Then
                Dim tab1 As Tablix = report.Body.ReportItems(j)
                Dim listgroups As IEnumerable(Of Group)
                listgroups = tab1.AllGroups
                For Each group1 As Group In listgroups

                    For k = 0 To tab1.TablixRowHierarchy.TablixMembers.Count - 1
                        group = New List(Of Object)
                        count = 0
                        Dim listgroup = New List(Of Object)
                        listgroup = getgroup(tab1.TablixRowHierarchy.TablixMembers(k), True)
                        For i As Integer = 0 To listgroup.Count / 3 - 1
                            ' Skips first entries too short to hold a group name at item(1).
                            If listgroup(i * 3).count > 1 Then
                                If (listgroup(i * 3).item(1) = group1.Name) Then
                                    result1.Add(listgroup(i * 3).item(2))
                                End If

                            End If
                        Next

                    Next


                Next
            End If
        Next
        Return result1
    End Function
    ''' <summary>
    ''' Uses the same matching over the column hierarchy and returns [matches, num_first /
    ''' num_last].
    ''' </summary>
    Public Shared Function getcolumnsgroup(ByVal report As Report, ByVal tablixname As String) As List(Of Object)
        Dim result1 As New List(Of Object)
        Dim result As New List(Of Object)
        Dim preindex As Integer = -1
        Dim num_first As Integer = 0
        Dim num_last As Integer = 0
        For j = 0 To report.Body.ReportItems.Count - 1
            If report.Body.ReportItems(j).GetType.Name = "Tablix" And report.Body.ReportItems(j).Name = tablixname Then
                Dim tab1 As Tablix = report.Body.ReportItems(j)
                Dim listgroups As IEnumerable(Of Group)
                listgroups = tab1.AllGroups
                For Each group1 As Group In listgroups

                    For k = 0 To tab1.TablixColumnHierarchy.TablixMembers.Count - 1
                        preindex = -1
                        group = New List(Of Object)
                        count = 0
                        Dim listgroup = New List(Of Object)
                        listgroup = getgroup(tab1.TablixColumnHierarchy.TablixMembers(k), True)
                        For i As Integer = 0 To listgroup.Count / 3 - 1
                            If listgroup(i * 3).count > 1 Then
                                If (listgroup(i * 3).item(1) = group1.Name) Then
                                    num_first = 0
                                    num_last = 0
                                    result1.Add(listgroup(i * 3).item(2))
                                    ' preindex serves only as a flag that the current member had a
                                    ' match; its value is not read again.
                                    preindex = listgroup(i * 3).item(0)
                                End If

                            End If
                        Next
                        ' For a matched member, tempindex becomes the largest item(0) among its
                        ' triples. num_first counts triples at that value and num_last those one
                        ' below. Counts reset only on a match, so the ratio reflects the last
                        ' matched member. Six triples at the maximum and three one below give 2.
                        If preindex <> -1 Then
                            Dim tempindex As Integer = -1
                            For i As Integer = 0 To listgroup.Count / 3 - 1

                                If listgroup(i * 3).item(0) > tempindex Then tempindex = listgroup(i * 3).item(0)
                            Next
                            For i As Integer = 0 To listgroup.Count / 3 - 1
                                If (listgroup(i * 3).item(0)) = tempindex Then
                                    num_first = num_first + 1
                                ElseIf (listgroup(i * 3).item(0)) = tempindex - 1 Then
                                    num_last = num_last + 1
                                End If
                            Next

                        End If
                    Next
                Next
            End If
        Next
        result.Add(result1)
        ' Integer `/` yields a Double. With no match both counts stay 0 and the ratio is NaN; with
        ' only num_last at 0 it is positive infinity.
        result.Add(num_first / num_last)
        Return result
    End Function
    ''' <summary>
    ''' Walks body items in order and appends one entry per item whose exact runtime type name is
    ''' recognized. Other items add nothing, so result positions can differ from ReportItems
    ''' indexes.
    ''' </summary>
    Public Shared Function readbody(ByVal m_report As Report) As List(Of Object)
        Dim result As New List(Of Object)
        For i = 0 To m_report.Body.ReportItems.Count - 1
            Dim list As New List(Of Object)
            Dim list1 As New List(Of Object)
            Dim list2 As New List(Of Object)
            Dim list3 As New List(Of Object)
            Dim lis4 As New List(Of Object)
            If m_report.Body.ReportItems(i).GetType.Name = "Tablix" Then
                Dim tablix As Tablix = m_report.Body.ReportItems(i)
                list = readtablix(tablix)
                result.Add(list)
            ElseIf m_report.Body.ReportItems(i).GetType.Name = "Textbox" Then
                'read textbox
                Dim textbox As Textbox = m_report.Body.ReportItems(i)
                list1 = gettextbox(textbox)
                result.Add(list1)

            ElseIf m_report.Body.ReportItems(i).GetType.Name = "GaugePanel" Then
                Dim gaugepannel As GaugePanel = m_report.Body.ReportItems(i)
                list2 = readgaugepanel(gaugepannel)
                result.Add(list2)
            ElseIf m_report.Body.ReportItems(i).GetType.Name = "Chart" Then
                Dim chart As Chart = m_report.Body.ReportItems(i)
                list3 = readchart(chart)
                result.Add(list3)
            ElseIf m_report.Body.ReportItems(i).GetType.Name = "Image" Then
                Dim image As Image = m_report.Body.ReportItems(i)
                Dim listimage As New List(Of Object)
                listimage.Add("Image")
                listimage.Add(image.Name)
                For j = 0 To m_report.EmbeddedImages.Count - 1
                    If m_report.EmbeddedImages(j).Name = image.Value.Expression Then
                        listimage.Add(ByteArrayToImage(m_report.EmbeddedImages(j).ImageData.Bytes))
                    End If

                Next
                ' AutoSize maps directly, Fit stretches, FitProportional zooms, and any other
                ' Sizing value becomes Normal.
                Dim size As PictureBoxSizeMode
                If image.Sizing = Sizings.AutoSize Then
                    size = PictureBoxSizeMode.AutoSize
                ElseIf image.Sizing = Sizings.Fit Then
                    size = PictureBoxSizeMode.StretchImage
                ElseIf image.Sizing = Sizings.FitProportional Then
                    size = PictureBoxSizeMode.Zoom
                Else
                    size = PictureBoxSizeMode.Normal
                End If

                listimage.Add(size)
                lis4.Add(listimage)
                result.Add(lis4)
            End If
        Next
        Return result
    End Function
    ''' <summary>
    ''' Makes the same walk as readbody but keeps only Tablix items, each as readtablix output.
    ''' </summary>
    Public Shared Function readbody_tablix(ByVal m_report As Report) As List(Of Object)
        Dim result As New List(Of Object)
        For i = 0 To m_report.Body.ReportItems.Count - 1

            Dim list As New List(Of Object)
            If m_report.Body.ReportItems(i).GetType.Name = "Tablix" Then
                Dim tablix As Tablix = m_report.Body.ReportItems(i)
                list = readtablix(tablix)
                result.Add(list)
            End If
        Next
        Return result
    End Function
End Class
