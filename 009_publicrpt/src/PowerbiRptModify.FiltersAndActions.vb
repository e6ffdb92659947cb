' Converts report-item filters and drillthrough actions between the RDL object model and flat
' lists, and rebuilds filters from such lists. getfilters and modifyfilters share a positional
' layout per filter, so a list read by getfilters can be edited and written back through
' modifyfilters. The untyped parameters are bound at run time, so any object with Filters or
' ActionInfo members of the expected shape is accepted.
Imports System.Runtime.InteropServices.Marshal
Imports GL = GlacialComponents.Controls.GLColumn
Imports GLE = GlacialComponents.Controls.GLColumnEnums
Imports GlacialComponents.Controls
Imports Rdl = Microsoft.ReportingServices.RdlObjectModel

Partial Public Class PowerbiRptModify

    ''' <summary>
    ''' Each entry is a seven-item list: field expression, first value's data type, operator, first
    ''' value expression, that data type again, second value expression and second value's data
    ''' type. The last two stay Nothing when a filter has one value. FilterValues.Item(0) is read
    ''' unconditionally, so every filter needs at least one value.
    ''' </summary>
    Public Shared Function getfilters(o) As List(Of Object)
        Dim filterlist As New List(Of Object)()
        Dim m As Integer = 0
        For m = 0 To o.Filters.Count - 1
            Dim filter1 As New List(Of String)()
            Dim dt As Object = Nothing
            Dim toval As String = Nothing
            Dim frmval As String = Nothing
            Dim field As Object = o.Filters.Item(m).FilterExpression.Expression
            Dim frm As Object = o.Filters.Item(m).FilterValues.Item(0).Expression
            If o.Filters.Item(m).FilterValues.Count > 1 Then
                frmval = o.Filters.Item(m).FilterValues.Item(1).Expression
                toval = o.Filters.Item(m).FilterValues.Item(1).DataType
            End If
            Dim datatype As Object = o.Filters.Item(m).FilterValues.Item(0).DataType
            Dim op As Object = o.Filters.Item(m).Operator
            Dim valtype As Object = datatype
            filter1.Add(field)
            filter1.Add(valtype)
            filter1.Add(op)
            filter1.Add(frm)
            filter1.Add(datatype)
            filter1.Add(frmval)
            filter1.Add(toval)
            filterlist.Add(filter1)
        Next
        Return filterlist

    End Function

    Public Shared Function modifyfilters(o As Object, filterslist As List(Of Object))
        ' Existing filters are removed first, so a Nothing or empty list leaves the object with no
        ' filters at all.
        o.Filters.clear()
        If Not filterslist Is Nothing Then
            If filterslist.Count > 0 Then
                For l As Integer = 0 To filterslist.Count - 1
                    Dim filterx As New Rdl.Filter
                    Dim re As New Rdl.ReportExpression
                    Dim dr As New Rdl.ReportExpression

                    ' Reads positions 0, 1, 2, 3 and 5 of the getfilters layout; positions 4 and 6
                    ' are not used.
                    re.Expression = filterslist(l).item(0)
                    filterx.Operator = filterslist(l).item(2)

                    dr.Expression = filterslist(l).item(3)
                    dr.DataType = filterslist(l).item(1)
                    filterx.FilterValues.Add(dr)
                    filterx.FilterExpression = re

                    ' Only a Between operator gets a second value, and it is taken from position
                    ' 5.
                    If filterslist(l).item(2) = Rdl.Operators.Between Then
                        Dim e1 As New Rdl.ReportExpression
                        e1.Expression = filterslist(l).item(5)
                        Dim exp As String = filterslist(l).item(5)
                        ' The data type is set unless the text starts with "=". That covers text
                        ' without "=" (IndexOf gives -1) and text with "=" later on, while
                        ' "=Fields!X.Value" gets no data type.
                        If exp.IndexOf("=") <> 0 Then
                            e1.DataType = filterslist(l).item(1)
                        End If
                        filterx.FilterValues.Add(e1)
                    End If


                    o.filters.add(filterx)
                Next
            End If
        End If
        Return o
    End Function
    ''' <summary>
    ''' Only the first action is inspected, and only when it is a drillthrough. The result is flat:
    ''' the report name expression, then a name and a value expression for each parameter, so two
    ''' parameters give five entries. With no such action the list comes back empty.
    ''' </summary>
    Public Shared Function getaction(o) As List(Of Object)
        Dim linklist As New List(Of Object)()
        If Not o.ActionInfo Is Nothing Then
            If o.ActionInfo.Actions.count > 0 AndAlso Not o.ActionInfo.Actions.Item(0).Drillthrough Is Nothing Then
                Dim ln = o.ActionInfo.Actions.Item(0).Drillthrough.ReportName.Expression
                linklist.Add(ln)
                If Not o.ActionInfo.Actions.Item(0).Drillthrough.Parameters Is Nothing Then
                    For m = 0 To o.ActionInfo.Actions.Item(0).Drillthrough.Parameters.Count - 1
                        Dim lname As Object
                        Dim lv As Object
                        lv = o.ActionInfo.Actions.Item(0).Drillthrough.Parameters.Item(m).Value.Expression
                        lname = o.ActionInfo.Actions.Item(0).Drillthrough.Parameters.Item(m).Name
                        linklist.Add(lname)
                        linklist.Add(lv)
                    Next
                End If
            End If
        End If
        Return linklist
    End Function
End Class
