' Gathers report-designer helpers together with a modal editor that picks a linked report.
' PowerbiPublicForm opens an expression dialog, converts report sizes to and from pixels, builds
' fixed colour palettes, uploads a serialized report through ReportingService2010 and reads
' another report's parameter list. ReportParametersEditor ties these together: after the user
' picks a report, it resolves the path against the report being edited, reads that report's
' parameters through getparemeterarray and stores them in GlobalClass._参数.
Imports Microsoft.ReportingServices.RdlObjectModel
Imports System.IO
Imports Microsoft.ReportingServices.RdlObjectModel.Serialization
Imports public_rpt.ReportService2010
Imports System.Data.DataTable
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Design
Imports System.ComponentModel
Imports Microsoft.ReportingServices.Designer.Controls
Public Class PowerbiPublicForm
    ''' <summary>
    ''' ts is late-bound and needs a readable and writable Text property. Its text seeds the express
    ''' dialog, and only an OK result copies the dialog's TextBox1 text back, so Cancel leaves ts
    ''' unchanged.
    ''' </summary>
    Public Sub showvalue(ByVal ts As Object, ByVal treenode As System.Windows.Forms.TreeNode, ByVal dataset As String)
        '添加一个文本框 和一个显示的值
        Dim express1 As express = New express(treenode, ts.text, dataset)
        express1.ShowDialog()
        If express1.DialogResult = DialogResult.OK Then
            ts.Text = express1.TextBox1.Text
            express1.Close()
        Else
            express1.Close()
        End If
        ' Dispose runs on both paths because a form shown with ShowDialog is not disposed when it
        ' closes.
        express1.Dispose()
    End Sub


    ''' <summary>
    ''' Converts a report size to pixels at 567 twips per cm and 15 twips per pixel, which is 37.8
    ''' px per cm. For example, 2 cm → 2 * 567 / 15 = 75.6 → 76.
    ''' Any unit other than mm, cm or inch returns 0.
    ''' </summary>
    Public Shared Function unitconvert(ByVal reportsize1 As ReportSize) As Integer
        Dim sizeint As Integer
        If reportsize1.Type = Microsoft.ReportingServices.RdlObjectModel.SizeTypes.Mm Then
            ' The millimetre value is rounded by CInt before scaling, and the Double result is
            ' rounded again when stored. For example, 25.4 mm becomes 25, then 25 / 10 * 567 / 15
            ' = 94.5, which is stored as 94 under round-half-to-even.
            sizeint = CInt(reportsize1.Value) / 10 * 567 * 1 / 15
        ElseIf reportsize1.Type = Microsoft.ReportingServices.RdlObjectModel.SizeTypes.Cm Then
            sizeint = reportsize1.Value * 567 * 1 / 15
        ElseIf reportsize1.Type = Microsoft.ReportingServices.RdlObjectModel.SizeTypes.Inch Then
            ' Inches are converted through centimetres: 1 inch → 2.54 * 567 / 15 = 96.012 → 96.
            sizeint = reportsize1.Value * 2.54 * 567 * 1 / 15
        End If
        Return sizeint
    End Function
    ''' <summary>
    ''' This runs the inverse direction at the same 37.8 px per cm, but the result is in
    ''' millimetres: 76 px → 76 * 10 * 15 / 567 ≈ 20.1.
    ''' </summary>
    Public Shared Function unitconvert(ByVal sizeint As Integer) As Double

        Dim sizedou As Double = (sizeint * 10 * 15) / 567
        Return sizedou
    End Function
    ''' <summary>
    ''' Returns six lists in the Add order at the end of the method (danlist, duo11list, duo22list,
    ''' daoliushuilist, duo1list, duo2list), and callers read them by position. For styles 0 to 4
    ''' each list holds three entries that mix hex strings, Color values and Nothing, so callers
    ''' must handle all three kinds. Any other stylenum gives six empty lists.
    ''' </summary>
    Public Shared Function setstyle1(ByVal stylenum As Integer) As List(Of Object)
        Dim returnlist As New List(Of Object)
        Dim danlist As New List(Of Object)
        Dim duo11list As New List(Of Object)
        Dim duo22list As New List(Of Object)

        Dim daoliushuilist As New List(Of Object)
        Dim duo1list As New List(Of Object)
        Dim duo2list As New List(Of Object)
        Select Case stylenum
            Case 0
                danlist.Add("#4e648a")
                danlist.Add("#384c70")
                danlist.Add(Color.White)


                duo11list.Add("#aab292")
                duo11list.Add("#949a7e")
                duo11list.Add(Color.White)

                duo22list.Add("#b8c09e")
                duo22list.Add("#aab292")
                duo22list.Add(Color.White)

                daoliushuilist.Add("#d0d6be")
                daoliushuilist.Add("#b8c09e")
                daoliushuilist.Add(Color.White)


                duo1list.Add("#8a9a9a")
                duo1list.Add("#728586")
                duo1list.Add(Color.White)

                duo2list.Add("#e5e5e5")
                duo2list.Add(Nothing)
                duo2list.Add("#4d4d4d")

            Case 1
                danlist.Add("#7292cc")
                danlist.Add("#4c68a2")
                danlist.Add(Color.White)

                duo11list.Add("#c6daf8")
                duo11list.Add("#9eb6e4")
                duo11list.Add("#465678")

                duo22list.Add("#e6eefc")
                duo22list.Add("#c6daf8")
                duo22list.Add("#4c68a2")

                daoliushuilist.Add("#FFFFFF")
                daoliushuilist.Add("#e6eefc")
                daoliushuilist.Add("#4c68a2")

                duo1list.Add("#9eb6e4")
                duo1list.Add("#7292cc")
                duo1list.Add(Color.White)

                duo2list.Add("#FFFFFF")
                duo2list.Add("#e6eefc")
                duo2list.Add("#4c68a2")
            Case 2
                danlist.Add("#622424")
                danlist.Add("#4e0000")
                danlist.Add(Color.White)

                duo11list.Add("#de9646")
                duo11list.Add("#ea9e52")
                duo11list.Add("#4e0000")

                duo22list.Add("#e8a25a")
                duo22list.Add("#f3af67")
                duo22list.Add("#4e0000")

                daoliushuilist.Add("#f6be80")
                daoliushuilist.Add("#ffca90")
                daoliushuilist.Add("#4e0000")

                duo1list.Add("#a81616")
                duo1list.Add("#920202")
                duo1list.Add(Color.White)

                duo2list.Add("#e5e5e5")
                duo2list.Add(Nothing)
                duo2list.Add(Color.Black)

            Case 3
                danlist.Add("#949ca4")
                danlist.Add("#7c8692")
                danlist.Add(Color.White)

                duo11list.Add("#aab6c4")
                duo11list.Add("#96a4b2")
                duo11list.Add("#333333")

                duo22list.Add("#bec8ce")
                duo22list.Add("#aab6c4")
                duo22list.Add("#333333")

                daoliushuilist.Add("#c8d8e4")
                daoliushuilist.Add("#bec8ce")
                daoliushuilist.Add("#333333")

                duo1list.Add("#8ca2ba")
                duo1list.Add("#748caa")
                duo1list.Add(Color.White)

                duo2list.Add("#e5e5e5")
                duo2list.Add(Nothing)
                duo2list.Add("#4d4d4d")

            ' Style 4 fills every list with the same LightGray, Nothing, Black triple.
            Case 4
                danlist.Add(Color.LightGray)
                danlist.Add(Nothing)
                danlist.Add(Color.Black)

                duo11list.Add(Color.LightGray)
                duo11list.Add(Nothing)
                duo11list.Add(Color.Black)

                duo22list.Add(Color.LightGray)
                duo22list.Add(Nothing)
                duo22list.Add(Color.Black)

                daoliushuilist.Add(Color.LightGray)
                daoliushuilist.Add(Nothing)
                daoliushuilist.Add(Color.Black)

                duo1list.Add(Color.LightGray)
                duo1list.Add(Nothing)
                duo1list.Add(Color.Black)

                duo2list.Add(Color.LightGray)
                duo2list.Add(Nothing)
                duo2list.Add(Color.Black)
        End Select
        returnlist.Add(danlist)
        returnlist.Add(duo11list)
        returnlist.Add(duo22list)
        returnlist.Add(daoliushuilist)
        returnlist.Add(duo1list)
        returnlist.Add(duo2list)
        Return returnlist
    End Function
    ''' <summary>
    ''' Serializes m_report to RDL in memory, uploads those bytes to path, and returns the same
    ''' content as XML text; the warnings array from SetItemDefinition is discarded.
    ''' </summary>
    Public Shared Function PublishReportDefinition(ByVal m_reportService As ReportingService2010, ByVal m_report As Report, ByVal path As String) As String

        '修改报表定义
        Console.WriteLine("Publishing Report Definition")
        Dim publishpath As String = path
        Dim rdlSerialize As RdlSerializer = New RdlSerializer
        Dim xmlstring As String
        Using stream As MemoryStream = New MemoryStream()
            rdlSerialize.Serialize(stream, m_report)
            ' ToArray copies the whole buffer whatever the Position, but StreamReader reads from
            ' the current position, so the stream must be rewound after Serialize to get the text.
            stream.Position = 0
            Dim definition() As Byte = stream.ToArray()
            Dim sr As New StreamReader(stream)
            xmlstring = sr.ReadToEnd
            Dim warnings() As Warning = m_reportService.SetItemDefinition(publishpath, definition, Nothing)
        End Using
        Return xmlstring
    End Function
    '串联数字化函数
    Public Shared Function getparemeterarray(ByVal path As String, ByVal parentpath As String) As String()
        ' A path without '/' is treated as a sibling of parentpath, so 'Sales' with parentpath
        ' '/Reports/Main' becomes '/Reports/Sales'. If parentpath has no '/', LastIndexOf gives
        ' -1, the prefix is empty and path stays as given.
        If path.IndexOf("/") < 0 Then
            Dim dirctory As String = parentpath.Substring(0, parentpath.LastIndexOf("/") + 1)
            path = dirctory + path
        End If
        Dim returnstr As String()
        Dim report1 As New Report
        ' The element at index 1 of the list returned by LoadReportDefinition is taken as the
        ' loaded Report; the New Report above is only passed in and then replaced.
        report1 = CType(public_rpt.PowerbiRptModify.LoadReportDefinition(public_rpt.PowerbiRptModify.public_rs2010, report1, path), List(Of Object))(1)
        Dim parameterlist As New List(Of Object)
        parameterlist = public_rpt.PowerbiRptModify.readParameters(report1)
        Dim returnstring As String = ""
        For i = 0 To parameterlist.Count - 1
            ' The first item of the first item of each entry is appended with a trailing comma.
            ' RemoveEmptyEntries then drops the final empty piece and any empty value, while a
            ' value containing a comma splits into several entries. No parameters gives an empty
            ' array.
            returnstring = returnstring & (parameterlist(i).item(0).item(0) & ",")
        Next
        returnstr = returnstring.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
        Return returnstr

    End Function

End Class

Public Class ReportParametersEditor
    Inherits System.Drawing.Design.UITypeEditor


    ' Returns a full Edit value which will be displayed to the user
    Public Shared modify_object As Object
    ''' <summary>
    ''' reportpath starts empty, so a cancelled dialog or an empty selection returns value unchanged
    ''' and the grid sees no edit. For a chosen path, GlobalClass._参数 is refreshed first, so the
    ''' parameter-name dropdown then lists that report's parameters.
    ''' </summary>
    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim showdialog1 As New selectactionreport(public_rpt.ReportService2005.ItemTypeEnum.Report)
        Dim reportpath As String = ""
        showdialog1.ShowDialog()
        If showdialog1.DialogResult = DialogResult.OK Then
            reportpath = showdialog1.reportpath
        End If
        showdialog1.Dispose()
        If reportpath.Length > 0 Then
            GlobalClass._参数 = PowerbiPublicForm.getparemeterarray(reportpath, modify_object.reportpath)
            Return reportpath
        Else
            Return value
        End If

    End Function


    ' Indicate that we want to show the Edit value on the Properties view
    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        ' Modal makes the grid show an ellipsis button that calls EditValue.
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        ' Returning False means no preview is painted beside the value in the grid.
        Return False
    End Function

End Class
