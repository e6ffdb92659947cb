' The query builder that rp_modify_datasets opens (ToolStripButton1) for
' a shared SQL data source of /元数据数据源. The source's connection string is the t_connstr row of
' that name in the dw the console is connected to; the user picks a table or view and its columns, and the select statement is
' built into RichTextBox9 (the caller reads it after OK).
Public Class querydesign
    Inherits Form
    Public RichTextBox9 As New RichTextBox With {.Dock = DockStyle.Fill}
    Public connstr As String
    Private WithEvents ListBox1 As New ListBox With {.Dock = DockStyle.Left, .Width = 180}
    Private ListBox2 As New CheckedListBox With {.Dock = DockStyle.Left, .Width = 180, .CheckOnClick = True}
    Private WithEvents ToolStrip1 As New ToolStrip
    Private WithEvents btbuild As New ToolStripButton("生成"), btok As New ToolStripButton("确定"), btcancel As New ToolStripButton("退出")

    Public Sub New(ByVal sharename As String, ByVal sql As String)
        Text = "查询构建器 - " & sharename
        Size = New Size(760, 420)
        RichTextBox9.Text = sql
        ToolStrip1.Items.AddRange(New ToolStripItem() {btok, btbuild, btcancel})
        Controls.Add(RichTextBox9) : Controls.Add(ListBox2) : Controls.Add(ListBox1) : Controls.Add(ToolStrip1)
        Using cn As New SqlClient.SqlConnection(SqlConn(PowerbiRptModify.conndw)), cmd As New SqlClient.SqlCommand("select fconnstr from t_connstr where fname=@name", cn)
            cmd.Parameters.AddWithValue("@name", sharename)
            cn.Open()
            connstr = SqlConn("" & cmd.ExecuteScalar())
        End Using
        For Each r As DataRow In Query("select name from sysobjects where xtype='U' or xtype='V' order by name", Nothing).Rows
            ListBox1.Items.Add(r(0))
        Next
    End Sub

    ' An OLE DB string without its Provider segment, for SqlClient.
    Private Shared Function SqlConn(ByVal s As String) As String
        Return String.Join(";", s.Split(";"c).Where(Function(p) Not p.Trim.ToLower.StartsWith("provider")))
    End Function

    Private Function Query(ByVal sql As String, ByVal table As String) As DataTable
        Dim dt As New DataTable
        Using cn As New SqlClient.SqlConnection(connstr), da As New SqlClient.SqlDataAdapter(sql, cn)
            If table IsNot Nothing Then da.SelectCommand.Parameters.AddWithValue("@t", table)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ListBox1.SelectedIndexChanged
        ListBox2.Items.Clear()
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        For Each r As DataRow In Query("select name from syscolumns where id=OBJECT_ID(@t) order by colid", ListBox1.SelectedItem.ToString).Rows
            ListBox2.Items.Add(r(0))
        Next
    End Sub

    Private Sub btbuild_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btbuild.Click
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        Dim cols = ListBox2.CheckedItems.Cast(Of Object).Select(Function(c) "[" & c.ToString & "]").ToList
        RichTextBox9.Text = "select " & If(cols.Count = 0, "*", String.Join(",", cols)) & vbCrLf & " from [" & ListBox1.SelectedItem.ToString & "]"
    End Sub

    Private Sub btok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btok.Click
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btcancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btcancel.Click
        DialogResult = DialogResult.Cancel
    End Sub
End Class
