''' <summary>
''' Shared helpers for editing Reporting Services report definitions: a modal expression dialog that
''' edits a control's text, conversion between RDL sizes and integer units, colour tables for five
''' preset styles, publishing a serialized report, and reading a report's parameter names. Only
''' showvalue needs an instance, and no member keeps state. getparemeterarray loads a definition
''' through public_rpt.PowerbiRptModify, while PublishReportDefinition writes one back through the
''' ReportingService2010 proxy.
''' </summary>
Public Class PowerbiPublicForm
    ''' <summary>
    ''' ts is late bound, so any object with a readable and writable Text property works; its text
    ''' changes only when the dialog returns OK.
    ''' </summary>
    Public Sub showvalue(ByVal ts As Object, ByVal treenode As TreeNode, ByVal dataset As String)
        Dim expr As New express(treenode, ts.text, dataset)
        expr.ShowDialog()
        If expr.DialogResult = DialogResult.OK Then
            ts.Text = expr.TextBox1.Text
            expr.Close()
        Else
            expr.Close()
        End If
        ' A form shown with ShowDialog is only hidden when it closes, so this Dispose is what
        ' frees it.
        expr.Dispose()
    End Sub
    '單位換算'
    Public Shared Function unitconvert(ByVal reportsize1 As Microsoft.ReportingServices.RdlObjectModel.ReportSize) As Integer
        ' Every unit is converted to centimetres, then multiplied by 567/15 = 37.8 units per
        ' centimetre. Example: 1 in gives 2.54 × 37.8 = 96.01, which becomes 96; 2.5 cm gives
        ' 94.5, which CInt rounds to the even value 94.
        If reportsize1.Type = Microsoft.ReportingServices.RdlObjectModel.SizeTypes.Millimeter Then
            ' Value is rounded to whole millimetres first, so 25.4 mm becomes 25 mm, then 2.5 cm,
            ' then 94.
            Return CInt(CInt(reportsize1.Value) / 10 * 567 / 15)
        ElseIf reportsize1.Type = Microsoft.ReportingServices.RdlObjectModel.SizeTypes.Centimeter Then
            Return CInt(reportsize1.Value * 567 / 15)
        ElseIf reportsize1.Type = Microsoft.ReportingServices.RdlObjectModel.SizeTypes.Inch Then
            Return CInt(reportsize1.Value * 2.54 * 567 / 15)
        Else
            ' Other size types, such as points, yield 0 rather than an error.
            Return 0
        End If
    End Function
    ''' <summary>
    ''' This is the inverse of the other overload, but the result is in millimetres: 96 × 150 / 567
    ''' ≈ 25.4. A round trip loses the rounding done going forward.
    ''' </summary>
    Public Shared Function unitconvert(ByVal sizeint As Integer) As Double
        Return CDbl(sizeint * 10 * 15 / 567)
    End Function

    '設定style陣列'
    Public Shared Function setstyle1(ByVal stylenum As Integer) As List(Of Object)
        Dim style1 As New List(Of Object)
        Dim listtitle As New List(Of Object)
        Dim listsecondTitle As New List(Of Object)
        Dim listsecondTitle0 As New List(Of Object)
        Dim listsecondTitle2 As New List(Of Object)
        Dim listdata As New List(Of Object)
        Dim listsecondTitle3 As New List(Of Object)
        Select Case stylenum
            Case 0 '黑'
                listtitle.Add("#4e648a")
                listtitle.Add("#384c70")
                listtitle.Add(Color.White)
                listsecondTitle.Add("#aab292")
                listsecondTitle.Add("#949a7e")
                listsecondTitle.Add(Color.White)
                listsecondTitle0.Add("#b8c09e")
                listsecondTitle0.Add("#aab292")
                listsecondTitle0.Add(Color.White)
                listsecondTitle2.Add("#d0d6be")
                listsecondTitle2.Add("#b8c09e")
                listsecondTitle2.Add(Color.White)
                listsecondTitle3.Add("#8a9a9a")
                listsecondTitle3.Add("#728586")
                listsecondTitle3.Add(Color.White)
                listdata.Add("#e5e5e5")
                listdata.Add(Nothing)
                listdata.Add("#4d4d4d")
            Case 1 '藍' 
                listtitle.Add("#7292cc")
                listtitle.Add("#4c68a2")
                listtitle.Add(Color.White)
                listsecondTitle.Add("#c6daf8")
                listsecondTitle.Add("#9eb6e4")
                listsecondTitle.Add("#465678")
                listsecondTitle0.Add("#e6eefc")
                listsecondTitle0.Add("#c6daf8")
                listsecondTitle0.Add("#4c68a2")
                listsecondTitle2.Add("#FFFFFF")
                listsecondTitle2.Add("#e6eefc")
                listsecondTitle2.Add("#4c68a2")
                listsecondTitle3.Add("#9eb6e4")
                listsecondTitle3.Add("#7292cc")
                listsecondTitle3.Add(Color.White)
                listdata.Add("#FFFFFF")
                listdata.Add("#e6eefc")
                listdata.Add("#4c68a2")
            Case 2 '紅' 
                listtitle.Add("#622424")
                listtitle.Add("#4e0000")
                listtitle.Add(Color.White)
                listsecondTitle.Add("#de9646")
                listsecondTitle.Add("#ea9e52")
                listsecondTitle.Add("#4e0000")
                listsecondTitle0.Add("#e8a25a")
                listsecondTitle0.Add("#f3af67")
                listsecondTitle0.Add("#4e0000")
                listsecondTitle2.Add("#f6be80")
                listsecondTitle2.Add("#ffca90")
                listsecondTitle2.Add("#4e0000")
                listsecondTitle3.Add("#a81616")
                listsecondTitle3.Add("#920202")
                listsecondTitle3.Add(Color.White)
                listdata.Add("#e5e5e5")
                listdata.Add(Nothing)
                listdata.Add(Color.Black)
            Case 3 '白'
                listtitle.Add("#949ca4")
                listtitle.Add("#7c8692")
                listtitle.Add(Color.White)
                listsecondTitle.Add("#aab6c4")
                listsecondTitle.Add("#96a4b2")
                listsecondTitle.Add("#333333")
                listsecondTitle0.Add("#bec8ce")
                listsecondTitle0.Add("#aab6c4")
                listsecondTitle0.Add("#333333")
                listsecondTitle2.Add("#c8d8e4")
                listsecondTitle2.Add("#bec8ce")
                listsecondTitle2.Add("#333333")
                listsecondTitle3.Add("#8ca2ba")
                listsecondTitle3.Add("#748caa")
                listsecondTitle3.Add(Color.White)
                listdata.Add("#e5e5e5")
                listdata.Add(Nothing)
                listdata.Add("#4d4d4d")
            Case 4
                listtitle.Add(Color.LightGray)
                listtitle.Add(Nothing)
                listtitle.Add(Color.Black)
                listsecondTitle.Add(Color.LightGray)
                listsecondTitle.Add(Nothing)
                listsecondTitle.Add(Color.Black)
                listsecondTitle0.Add(Color.LightGray)
                listsecondTitle0.Add(Nothing)
                listsecondTitle0.Add(Color.Black)
                listsecondTitle2.Add(Color.LightGray)
                listsecondTitle2.Add(Nothing)
                listsecondTitle2.Add(Color.Black)
                listsecondTitle3.Add(Color.LightGray)
                listsecondTitle3.Add(Nothing)
                listsecondTitle3.Add(Color.Black)
                listdata.Add(Color.LightGray)
                listdata.Add(Nothing)
                listdata.Add(Color.Black)
        End Select

        style1.Add(listtitle)
        style1.Add(listsecondTitle)
        style1.Add(listsecondTitle0)
        style1.Add(listsecondTitle2)
        style1.Add(listsecondTitle3)
        style1.Add(listdata)
        Return style1
    End Function
    ''' <summary>
    ''' The report is serialized once and used twice. The bytes go to SetItemDefinition, which
    ''' replaces the definition stored at path, and the same XML is returned as text.
    ''' </summary>
    Public Shared Function PublishReportDefinition(ByVal m_reportService As public_rpt.ReportService2010.ReportingService2010, ByVal m_report As Microsoft.ReportingServices.RdlObjectModel.Report, ByVal path As String) As String
        Console.WriteLine("Publishing Report Definition")

        Dim p As String = path

        Dim serializer As New Microsoft.ReportingServices.RdlObjectModel.Serialization.RdlSerializer
        Dim strxml As String
        Using stream As New System.IO.MemoryStream
            serializer.Serialize(stream, m_report)
            ' ToArray copies the whole buffer whatever the position, but StreamReader reads from
            ' the current position. Without this rewind, strxml would be empty.
            stream.Position = 0
            Dim definition As Byte() = stream.ToArray()
            Dim reader As New System.IO.StreamReader(stream)
            strxml = reader.ReadToEnd()
            ' The returned warnings are not inspected, so a failed call surfaces only as an
            ' exception from the proxy.
            Dim warnings As public_rpt.ReportService2010.Warning() = _
                m_reportService.SetItemDefinition(p, definition, Nothing)

        End Using
        Return strxml
    End Function

    '讀取parameter並排序'
    Public Shared Function getparemeterarray(ByVal path As String, ByVal parentpath As String) As String()
        Dim filename As String

        ' A bare name is resolved next to parentpath, so "Detail" with "/Reports/Sales" gives
        ' "/Reports/Detail". If parentpath has no slash, the prefix is empty.
        If path.IndexOf("/") < 0 Then
            Dim parentfolder As String = parentpath.Substring(0, parentpath.LastIndexOf("/") + 1)
            path = parentfolder + path
        End If
        Dim m_report As New Microsoft.ReportingServices.RdlObjectModel.Report
        ' LoadReportDefinition returns a list whose element 1 is the loaded Report, which replaces
        ' the empty Report passed in.
        m_report = CType(public_rpt.PowerbiRptModify.LoadReportDefinition(public_rpt.PowerbiRptModify.public_rs2010, m_report, path), List(Of Object))(1)
        Dim parameterlist As New List(Of Object)
        parameterlist = public_rpt.PowerbiRptModify.readParameters(m_report)
        filename = ""
        For i As Integer = 0 To parameterlist.Count - 1 Step 1
            ' Each parameter's name is read late bound as item(0).item(0) and followed by a comma.
            ' The trailing comma is dropped by the Split below.
            filename &= parameterlist(i).item(0).item(0) & ","
        Next
        ' Empty entries are dropped, so two parameters give {"a","b"} and none gives an empty
        ' array. A name that contains a comma is split into pieces.
        Return filename.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
    End Function
    ' The region a tablix_detail edits (013): value cells, value headers, row headers.
    Public Enum modifytype
        数值
        数值标题
        行标题
    End Enum
End Class
