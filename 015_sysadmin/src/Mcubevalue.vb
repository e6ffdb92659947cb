' getcubevalue, called by Mindexcal.getvalue: reads one cell of the cube (the measure `position` at
' the member members1.members2, within the slicer getvalue builds from the period and the branch)
' from the OLAP database olapname on asserver. MDX is the OLAP engine's work: through the ADOMD.NET
' stand-in the query fails with its error, which getvalue records in errcode.
Imports Microsoft.AnalysisServices.AdomdClient

Module Mcubevalue
    Public Function getcubevalue(ByVal cube, ByVal members1, ByVal members2, ByVal position, ByVal slicer)
        Dim tuple As String = members1 & "." & members2
        If slicer <> "" Then tuple = tuple & "," & Mid(slicer, 2, Len(slicer) - 2)
        Dim mdx As String = "SELECT {[Measures]." & position & "} ON COLUMNS FROM " & cube & " WHERE (" & tuple & ")"
        Dim conn As New AdomdConnection("Data Source=" & asserver & ";Initial Catalog=" & olapname)
        conn.Open()
        Try
            Return New AdomdCommand(mdx, conn).ExecuteCellSet()(0).Value
        Finally
            conn.Close()
        End Try
    End Function
End Module
