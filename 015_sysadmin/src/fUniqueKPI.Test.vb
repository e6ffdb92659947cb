' fUniqueKPI.btnTest_Click (测试), which the constructor joins to btnTest: works like 008's
' frmrpt_SQL.btnTest_Click (the SQL test of a report item), with this form's GetData.
' SQL: the connection string loses its OLE DB Provider part, the test times replace the date
' placeholders, the rows go to DataGridView1. MDX: the statement btnSave would store is run on the
' OLAP database of the account (the OLAP engine's work: through the ADOMD.NET stand-in it fails
' with its error, which is shown).
Imports System.Data.SqlClient

Partial Public Class fUniqueKPI

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If rdoSQL.Checked Then
            If txtSQL.Text.Trim = "" Then Exit Sub
            Dim sqlconnstr As String = Trim(txtConn.Text)
            If InStr(LCase(sqlconnstr), "provider") > 0 Then
                sqlconnstr = Microsoft.VisualBasic.Left(sqlconnstr, InStr(LCase(sqlconnstr), "provider") - 1) & Microsoft.VisualBasic.Right(sqlconnstr, Len(sqlconnstr) - InStr(InStr(LCase(sqlconnstr), "provider"), sqlconnstr, ";"))
            End If
            Dim strsql As String = txtSQL.Text
            If (InStr(strsql, "@@@@@@") > 0 And txtTestTimeStart.Text.Trim = "") Or (InStr(strsql, "######") > 0 And txtTestTimeEnd.Text.Trim = "") Then
                TipMsg(labTestTime.Text, Tips.提示)
                Exit Sub
            End If
            strsql = Replace(strsql, "@@@@@@", "'" & Replace(txtTestTimeStart.Text.Trim, "'", "''") & "'")
            strsql = Replace(strsql, "######", "'" & Replace(txtTestTimeEnd.Text.Trim, "'", "''") & "'")
            Try
                BindingSource1.DataSource = GetData(strsql, sqlconnstr)
                DataGridView1.AutoGenerateColumns = True
                DataGridView1.DataSource = BindingSource1
            Catch ex As SqlException
                btnSave.Enabled = False
                TipMsg(ex.Message, Tips.错误)
            End Try
        ElseIf rdoMDX.Checked Then
            Dim mdx As String = " SELECT " & Trim(txtMDXRows.Text) & " ON ROWS, " & Trim(txtMDXColumns.Text) & " ON COLUMNS " & " FROM " & Trim(txtMDXFrom.Text)
            If Trim(txtMDXWhere.Text) <> "" Then mdx = mdx & " WHERE " & Trim(txtMDXWhere.Text)
            Try
                Dim conn As New Microsoft.AnalysisServices.AdomdClient.AdomdConnection("Data Source=" & Trim(txtMDXServer.Text) & ";Initial Catalog=" & Trim(txtOLAP.Text))
                conn.Open()
                Dim cs = New Microsoft.AnalysisServices.AdomdClient.AdomdCommand(mdx, conn).ExecuteCellSet()
                conn.Close()
                btnSave.Enabled = True
            Catch ex As Exception
                btnSave.Enabled = False
                TipMsg(ex.Message, Tips.错误)
            End Try
        End If
    End Sub
End Class
