' Provides shared helpers for report-designer dialogs. They edit an expression through a modal
' editor, host a filter-editing control in a list row, and convert ReportSize values to and from
' integer sizes. They also supply fixed colour schemes for table areas and read a report's
' parameter names from the server. The methods share no state. setstyle1, unitconvert and
' getparemeterarray are Shared, so callers can use them without an instance.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports GlacialComponents.Controls
Imports Microsoft.ReportingServices.RdlObjectModel
Imports System.Drawing

Public Class PowerbiPublicForm

    ''' <summary>
    ''' ts is late-bound through Object, so any control with a Text property works. Its Text seeds
    ''' the editor and is overwritten only when the dialog returns OK. Cancelling leaves it
    ''' unchanged.
    ''' </summary>
    Public Sub showvalue(ByVal ts As Object, ByVal treenode As TreeNode, ByVal dataset As String)
        Dim ex As New express(treenode, CStr(ts.text), dataset)
        ex.ShowDialog()
        If ex.DialogResult = DialogResult.OK Then
            ts.Text = ex.TextBox1.Text
            ex.Close()

        Else
            ex.Close()
        End If
        ' Close on a dialog shown with ShowDialog only hides it, so Dispose is still needed to
        ' free the form.
        ex.Dispose()
    End Sub

    Public Sub addfilters(ByVal report As Report, ByVal datasetname As String, ByVal GlacialList1 As GlacialList, ByVal reportnode As TreeNode, ByVal ftexpress As String, ByVal fttype As String, _
                          ByVal ftoperator As Operators, ByVal ftvalue As String, ByVal ftvalue2 As String, Optional ByVal explist As List(Of Object) = Nothing)
        ' The row height is fixed at 120 so the hosted filter control fits inside one row.
        GlacialList1.ItemHeight = 120
        ' The new row's label is the count taken before the add, which equals the new row's
        ' zero-based index. For example, with two rows the new row is labelled "2".
        GlacialList1.Items.Add(GlacialList1.Items.Count.ToString)
        Dim addfilterfrm As New rp_addfilters(report, datasetname, reportnode, ftexpress, fttype, ftoperator, ftvalue, ftvalue2)
        GlacialList1.Items(GlacialList1.Items.Count - 1).SubItems(0).Control = addfilterfrm
        ' When explist is supplied, its entries replace the expression dropdown's items in order.
        ' When it is Nothing, the dropdown keeps whatever rp_addfilters loaded itself.
        If explist IsNot Nothing Then
            addfilterfrm.cbexpress.Items.Clear()
            For i = 0 To explist.Count - 1
                addfilterfrm.cbexpress.Items.Add(explist(i))
            Next
        End If

        GlacialList1.Refresh()
    End Sub
    ''' <summary>
    ''' Maps Type 3, 2 and 1 onto the same integer scale; any other Type gives 0. For example, Type
    ''' 2 with value 2 gives 2 * 567 / 15 = 75.6, rounded to 76. Type 3 with value 20 gives 20 / 10
    ''' * 567 / 15, also 76. Type 1 with value 1 gives 2.54 * 567 / 15 = 96.01, rounded to 96.
    ''' </summary>
    Public Shared Function unitconvert(ByVal reportsize1 As ReportSize) As Integer

        If reportsize1.Type = 3 Then
            ' The value is rounded to an integer before the divide by 10, so fractional input is
            ' lost first. For example, 20.4 and 19.6 both give 76.
            Return CInt(CInt(reportsize1.Value) / 10 * 567 * 1 / 15)

        ElseIf reportsize1.Type = 2 Then
            Return CInt(reportsize1.Value * 567 * 1 / 15)

        ElseIf reportsize1.Type = 1 Then
            Return CInt(reportsize1.Value * 2.54 * 567 * 1 / 15)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Inverse of the type-2 branch: it turns pixels back into centimetres, which the designer
    ''' stores as SizeTypes.Cm. For example, 76 * 15 / 567 = 2.01.
    ''' </summary>
    Public Shared Function unitconvert(ByVal sizeint As Integer) As Double
        Return sizeint * 15 / 567

    End Function
    ''' <summary>
    ''' Always returns six lists in a fixed order. Each list holds three entries for stylenum 0 to 4
    ''' and none for any other value. An entry may be a hex string, a Color or Nothing, so consumers
    ''' must accept all three forms.
    ''' </summary>
    Public Shared Function setstyle1(ByVal stylenum As Integer) As List(Of Object)

        Dim stylelist As New List(Of Object)

        Dim reportstyle1 As New List(Of Object) '报表主体列头
        Dim reportstyle2 As New List(Of Object) '报表主体行头

        Dim reportstyle3 As New List(Of Object) '报表主体数据

        Dim reportstyle4 As New List(Of Object) '报表主体合计列

        Dim reportstyle5 As New List(Of Object) '报表主体合计行

        Dim reportstyle6 As New List(Of Object) '报表主体合计合计

        Select Case stylenum
            Case 0      '黄绿

                reportstyle1.Add("#4e648a")
                reportstyle1.Add("#384c70")
                reportstyle1.Add(Color.White)

                reportstyle2.Add("#aab292")
                reportstyle2.Add("#949a7e")
                reportstyle2.Add(Color.White)

                reportstyle3.Add("#b8c09e")
                reportstyle3.Add("#aab292")

                reportstyle3.Add(Color.White)

                reportstyle4.Add("#d0d6be")
                reportstyle4.Add("#b8c09e")

                reportstyle4.Add(Color.White)

                reportstyle5.Add("#8a9a9a")
                reportstyle5.Add("#728586")


                reportstyle5.Add(Color.White)

                reportstyle6.Add("#e5e5e5")
                reportstyle6.Add(Nothing)
                reportstyle6.Add("#4d4d4d")



            Case 1      '蓝色系
                reportstyle1.Add("#7292cc")
                reportstyle1.Add("#4c68a2")
                reportstyle1.Add(Color.White)

                reportstyle2.Add("#c6daf8")
                reportstyle2.Add("#9eb6e4")
                reportstyle2.Add("#465678")

                reportstyle3.Add("#e6eefc")
                reportstyle3.Add("#c6daf8")

                reportstyle3.Add("#4c68a2")

                reportstyle4.Add("#FFFFFF")
                reportstyle4.Add("#e6eefc")

                reportstyle4.Add("#4c68a2")

                reportstyle5.Add("#9eb6e4")
                reportstyle5.Add("#7292cc")


                reportstyle5.Add(Color.White)

                reportstyle6.Add("#FFFFFF")
                reportstyle6.Add("#e6eefc")


                reportstyle6.Add("#4c68a2")


            Case 2

                reportstyle1.Add("#622424")

                reportstyle1.Add("#4e0000")
                reportstyle1.Add(Color.White)

                reportstyle2.Add("#de9646")

                reportstyle2.Add("#ea9e52")
                reportstyle2.Add("#4e0000")

                reportstyle3.Add("#e8a25a")
                reportstyle3.Add("#f3af67")

                reportstyle3.Add("#4e0000")

                reportstyle4.Add("#f6be80")
                reportstyle4.Add("#ffca90")


                reportstyle4.Add("#4e0000")

                reportstyle5.Add("#a81616")
                reportstyle5.Add("#920202")


                reportstyle5.Add(Color.White)

                reportstyle6.Add("#e5e5e5")
                reportstyle6.Add(Nothing)
                reportstyle6.Add(Color.Black)



            Case 3

                reportstyle1.Add("#949ca4")
                reportstyle1.Add("#7c8692")
                reportstyle1.Add(Color.White)

                reportstyle2.Add("#aab6c4")

                reportstyle2.Add("#96a4b2")
                reportstyle2.Add("#333333")

                reportstyle3.Add("#bec8ce")
                reportstyle3.Add("#aab6c4")

                reportstyle3.Add("#333333")

                reportstyle4.Add("#c8d8e4")
                reportstyle4.Add("#bec8ce")


                reportstyle4.Add("#333333")

                reportstyle5.Add("#8ca2ba")
                reportstyle5.Add("#748caa")


                reportstyle5.Add(Color.White)

                reportstyle6.Add("#e5e5e5")
                reportstyle6.Add(Nothing)
                reportstyle6.Add("#4d4d4d")

            Case 4

                ' Every area in this scheme uses the same three entries, with Nothing in the
                ' second slot.
                reportstyle1.Add(Color.LightGray)
                reportstyle1.Add(Nothing)
                reportstyle1.Add(Color.Black)

                reportstyle2.Add(Color.LightGray)
                reportstyle2.Add(Nothing)
                reportstyle2.Add(Color.Black)

                reportstyle3.Add(Color.LightGray)
                reportstyle3.Add(Nothing)
                reportstyle3.Add(Color.Black)

                reportstyle4.Add(Color.LightGray)
                reportstyle4.Add(Nothing)
                reportstyle4.Add(Color.Black)

                reportstyle5.Add(Color.LightGray)
                reportstyle5.Add(Nothing)
                reportstyle5.Add(Color.Black)

                reportstyle6.Add(Color.LightGray)
                reportstyle6.Add(Nothing)
                reportstyle6.Add(Color.Black)

        End Select

        stylelist.Add(reportstyle1)
        stylelist.Add(reportstyle2)
        stylelist.Add(reportstyle3)
        stylelist.Add(reportstyle4)
        stylelist.Add(reportstyle5)
        stylelist.Add(reportstyle6)

        Return stylelist
    End Function
    ''' <summary>
    ''' Returns the parameter names of the report at path. A path without "/" is treated as a
    ''' sibling of parentpath. For example, "Detail" with parent "/Sales/Summary" becomes
    ''' "/Sales/Detail".
    ''' </summary>
    Public Shared Function getparemeterarray(ByVal path As String, ByVal parentpath As String) As String()
        Dim parameterstr1 As String
        If path.IndexOf("/") < 0 Then
            ' If parentpath contains no "/", LastIndexOf gives -1 and the prefix is empty, so path
            ' is used unchanged.
            Dim parentdir As String = parentpath.Substring(0, parentpath.LastIndexOf("/") + 1)
            path = parentdir & path
        Else
        End If
        Dim rptdataset2 As New Report
        ' LoadReportDefinition returns a list whose element at index 1 is the loaded Report. The
        ' empty Report created above is only passed in.
        rptdataset2 = CType(PowerbiRptModify.LoadReportDefinition(PowerbiRptModify.public_rs2010, rptdataset2, path), List(Of Object))(1)
        Dim parameterslist As New List(Of Object)
        parameterslist = PowerbiRptModify.readParameters(rptdataset2)
        parameterstr1 = ""
        For i = 0 To parameterslist.Count - 1
            ' Every name gets a trailing comma, and empty entries are dropped. For example, two
            ' parameters give {"A","B"}, and no parameters give an empty array.
            parameterstr1 = parameterstr1 & (parameterslist(i).item(0).item(0) & ",")
        Next
        Return parameterstr1.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

End Class
