' Exports one report project's item tree from the report database into four semicolon-separated
' text files in a folder the user picks with the drive and directory lists. Button1_Click writes
' two header lines and the root KEY1 item, then exportitem walks the tree depth-first through the
' dotted-by-underscore node keys. For each item, exportitem can also write a matching logic, SQL
' or MDX definition row. Button1_Click owns the form-level connection that exportitem reuses for
' those lookups, so exportitem must run while that connection is open.
Imports System.IO
Public Class frmrpt_itemexport
    Dim sql As String
    Dim conn As ADODB.Connection
    Dim rst As ADODB.Recordset
    Private Sub frmrpt_itemexport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Takes the drive as the text before ":\" in elfolder, so elfolder must contain a drive
        ' prefix such as "D:\data"; without one, InStr returns 0 and Left is asked for -1
        ' characters.
        Drive1.Drive = Strings.Left(elfolder, InStr(elfolder, ":\") - 1)
        txtFolderAddress.Text = elfolder
        Dir1.Path = elfolder
    End Sub
    Private Sub Drive1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Drive1.SelectedIndexChanged
        ' Jumps the directory list to the root of the newly chosen drive; the resulting path
        ' change then updates the address box through Dir1's handler.
        Dir1.Path = Drive1.Drive
    End Sub

    Private Sub Dir1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dir1.DoubleClick, Dir1.SelectedIndexChanged
        txtFolderAddress.Text = Dir1.Path
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Whatever is in the address box at click time is the target folder, including text typed
        ' by hand.
        Dim exportfolder As String = txtFolderAddress.Text
        Dim fileitem As IO.StreamWriter = Nothing
        Dim filelg As IO.StreamWriter = Nothing
        Dim filesql As IO.StreamWriter = Nothing
        Dim filemdx As IO.StreamWriter = Nothing

        conn = New ADODB.Connection
        conn.Open(reportconnstr)
        Try

        ' Builds the column header line as the column count followed by each column name in table
        ' order, e.g. columns a, b, c give "3;a;b;c".
        Dim titlestr As String = ""
        Dim itemnum As Integer = 0
        sql = "select name from syscolumns where id=object_id('reportitem') order by colid"
        rst = conn.Execute(sql)
        rst.MoveFirst()
        Do Until rst.EOF
            itemnum = itemnum + 1
            titlestr = titlestr + ";" + Trim(rst.Fields("name").Value.ToString)
            rst.MoveNext()
        Loop
        titlestr = itemnum & titlestr

        sql = "select * from reportproject where pro_name='" & Replace(Trim(frmProject.cboProject.Text), "'", "''") & "'"
        rst = conn.Execute(sql)
        ' Takes pro_id from the first row only.
        If rst.EOF Then
            TipMsg("项目不存在", Tips.提示)
            ' Exit Sub inside the Try still runs the Finally, so the connection is closed; no
            ' files have been created yet at this point.
            Exit Sub
        End If
        pro_id = rst.Fields("pro_id").Value

        sql = "select * from reportitem where pro_id=" & pro_id & "and node_key='KEY1'" '查找key1节点
        rst = conn.Execute(sql)
        ' Every file name is "<project> <root item name>" plus a suffix; an existing file with the
        ' same name is overwritten.
        fileitem = File.CreateText(exportfolder & "\" & Trim(frmProject.cboProject.Text) & " " & Trim(rst.Fields("item_name").Value.ToString) & ".txt")
        filelg = File.CreateText(exportfolder & "\" & Trim(frmProject.cboProject.Text) & " " & Trim(rst.Fields("item_name").Value.ToString) & " lg" & ".txt")

        filesql = File.CreateText(exportfolder & "\" & Trim(frmProject.cboProject.Text) & " " & Trim(rst.Fields("item_name").Value.ToString) & " rptsql" & ".txt")

        filemdx = File.CreateText(exportfolder & "\" & Trim(frmProject.cboProject.Text) & " " & Trim(rst.Fields("item_name").Value.ToString) & " rptmdx" & ".txt")

        itemcontent = ""

        ' The item file starts with a "project;root item" line, then the column header line, then
        ' one line per item.
        itemcontent = itemcontent & Trim(frmProject.cboProject.Text) & ";" & Trim(rst.Fields("item_name").Value.ToString) & vbCrLf
        itemcontent = itemcontent & titlestr & vbCrLf

        itemcontent = itemcontent & Trim(rst.Fields("item_name").Value.ToString) & ";" & Trim(rst.Fields("node_key").Value.ToString) & _
              ";" & Trim(rst.Fields("rpt_cube").Value.ToString) & ";" & Trim(rst.Fields("rpt_dimensions").Value.ToString) & _
              ";" & Trim(rst.Fields("rpt_measures").Value.ToString) & ";" & Trim(rst.Fields("rpt_where").Value.ToString) & _
              ";" & Trim(rst.Fields("addtype").Value.ToString) & ";" & Trim(rst.Fields("pro_id").Value.ToString) & _
              ";" & Trim(rst.Fields("itemlink").Value.ToString) & ";" & Trim(rst.Fields("tabletype").Value.ToString) & _
              ";" & Trim(rst.Fields("rpt_dimensions2").Value.ToString) & ";" & Trim(rst.Fields("item_output").Value.ToString) & _
              ";" & Trim(rst.Fields("meacfilter").Value.ToString) & ";" & Trim(rst.Fields("topline").Value.ToString) & _
              ";" & Trim(rst.Fields("toplineoutputtype").Value.ToString) & ";" & Trim(rst.Fields("issql").Value.ToString) & ";" & Trim(rst.Fields("ismdx").Value.ToString) & ";" & olapdbname(rst.Fields("folapid").Value) & vbCrLf

        Dim lg As String = ""
        Dim rptsql As String = ""
        Dim rptmdx As String = ""

        fileitem.Write(itemcontent)
        ' lg, rptsql and rptmdx are empty here, so these writes add nothing; the three companion
        ' files get rows only from exportitem.
        filelg.Write(lg)
        filesql.Write(rptsql)
        filemdx.Write(rptmdx)

        ' The root itself gets no logic, SQL or MDX lookup; only its descendants do.
        Call exportitem(fileitem, filelg, filesql, filemdx, 1, "KEY1", pro_id)

        fileitem.Close()
        filelg.Close()
        filesql.Close()
        filemdx.Close()
        TipMsg("导出成功", Tips.提示)
        Finally
            ' Runs on success and on failure, so a half-written export still releases its files
            ' and the connection.
            If fileitem IsNot Nothing Then fileitem.Close()
            If filelg IsNot Nothing Then filelg.Close()
            If filesql IsNot Nothing Then filesql.Close()
            If filemdx IsNot Nothing Then filemdx.Close()
            conn.Close()
        End Try

    End Sub

    ''' <summary>Field 17 of an item line: the name of the item's OLAP database (t_olap), which the
    ''' import resolves to its id again.</summary>
    Private Function olapdbname(ByVal folapid As Object) As String
        Dim r = rptrows(reportconnstr, "select fname from t_olap where fid=?", CInt(folapid))
        ' Yields an empty field when no t_olap row has that id; otherwise returns the trimmed
        ' first column of the first row.
        Return If(r.Count = 0, "", Trim(CStr(r(0)(0))))
    End Function

    ''' <summary>
    ''' Recursively writes every descendant of nodekey in preorder: each child's item line and
    ''' companion rows come before its own children, and siblings follow nodeorder. Relies on the
    ''' form-level conn being open for the companion lookups.
    ''' </summary>
    Private Sub exportitem(ByVal vitem As IO.StreamWriter, ByVal lg As IO.StreamWriter, _
                           ByVal vrptsql As IO.StreamWriter, ByVal vrptmdx As IO.StreamWriter, _
                           ByVal nodeindex As Integer, ByVal nodekey As String, ByVal proid As Integer)

        Dim vitemstr As String = ""
        Dim keylen As Integer
        keylen = Len(nodekey) + 1

        Dim lgstr As String = ""
        Dim lgsql As String
        Dim vlg As ADODB.Recordset

        Dim rptsqlstr As String = ""
        Dim rptsqlsql As String
        Dim rstsql As ADODB.Recordset

        Dim rptmdxstr As String = ""
        Dim rptmdxsql As String
        Dim rstmdx As ADODB.Recordset

        Dim safekey As String = Replace(nodekey, "'", "''")

        ' Each recursion level opens its own connection because its recordset stays open while
        ' deeper levels run their own child queries.
        Dim connout As New ADODB.Connection
        Dim rstout As New ADODB.Recordset
        connout.Open(reportconnstr)
        Try
        ' A child's key is the parent key plus "_" and a number. Spaces are stripped before
        ' matching. For parent "KEY1", "KEY1_10" has 3 characters after its last "_" (reverse
        ' "01_1YEK" puts "_" at position 3), so its prefix is "KEY1" and it matches. Its nodeorder
        ' is right(7-4-1=2) = "10" = 10, so "KEY1_2" sorts before "KEY1_10". "KEY1_10_3" has
        ' prefix "KEY1_10" and is left to the next level.
        sql = "select *,cast(right(replace(node_key,' ',''),len(node_key)-len('" & safekey & "')-1) as int) as nodeorder from reportitem where" _
        & " left(replace(node_key,' ',''),len(node_key)-charindex('_',reverse(replace(node_key,' ','')))) ='" & safekey & "'" _
        & "and len(node_key)>len('" & safekey & "') and pro_id=" & proid & " order by nodeorder asc"
        rstout = connout.Execute(sql)
        If rstout.EOF = False Then
            rstout.MoveFirst()
            Do Until rstout.EOF
                vitemstr = Trim(rstout.Fields("item_name").Value.ToString) & ";" & Trim(rstout.Fields("node_key").Value.ToString) & _
               ";" & Trim(rstout.Fields("rpt_cube").Value.ToString) & ";" & Trim(rstout.Fields("rpt_dimensions").Value.ToString) & _
               ";" & Trim(rstout.Fields("rpt_measures").Value.ToString) & ";" & Trim(rstout.Fields("rpt_where").Value.ToString) & _
               ";" & Trim(rstout.Fields("addtype").Value.ToString) & ";" & Trim(rstout.Fields("pro_id").Value.ToString) & _
               ";" & Trim(rstout.Fields("itemlink").Value.ToString) & ";" & Trim(rstout.Fields("tabletype").Value.ToString) & _
               ";" & Trim(rstout.Fields("rpt_dimensions2").Value.ToString) & ";" & Trim(rstout.Fields("item_output").Value.ToString) & _
               ";" & Trim(rstout.Fields("meacfilter").Value.ToString) & ";" & Trim(rstout.Fields("topline").Value.ToString) & _
               ";" & Trim(rstout.Fields("toplineoutputtype").Value.ToString) & ";" & Trim(rstout.Fields("issql").Value.ToString) & ";" & Trim(rstout.Fields("ismdx").Value.ToString) & ";" & olapdbname(rstout.Fields("folapid").Value) & vbCrLf

                vitem.Write(vitemstr)

                ' Any addtype containing "logic" triggers a lookup; only the first matching
                ' reportlg row is written, and nothing is written when none exists.
                If InStr(Trim(rstout.Fields("addtype").Value.ToString), "logic") <> 0 Then
                    lgsql = "select * from reportlg where pro_id=" & proid & " and lgkey='" & Replace(Trim(rstout.Fields("node_key").Value.ToString), "'", "''") & "'"
                    vlg = conn.Execute(lgsql)
                    lgstr = ""
                    If vlg.EOF = False Then
                        lgstr = Trim(vlg.Fields("lgtitle").Value.ToString) & ";" & Trim(vlg.Fields("rowcontent").Value.ToString) & ";" & _
                            Trim(vlg.Fields("objectcontent").Value.ToString) & ";" & Trim(vlg.Fields("ischart").Value.ToString) & ";" & _
                            Trim(vlg.Fields("pro_id").Value.ToString) & ";" & Trim(vlg.Fields("lgkey").Value.ToString) & ";" & Trim(vlg.Fields("rownumber").Value.ToString) & vbCrLf
                    End If
                    lg.Write(lgstr)
                End If

                ' NULL issql reads as an empty string, which is not "0", so only an explicit "0"
                ' skips the SQL lookup.
                If IsDBNull(Trim(rstout.Fields("issql").Value.ToString)) Or Trim(rstout.Fields("issql").Value.ToString) = "0" Then
                Else
                    rptsqlsql = "select * from reportsql where pro_id=" & proid & "and sqlkey='" & Replace(Trim(rstout.Fields("node_key").Value.ToString), "'", "''") & "'"
                    rstsql = conn.Execute(rptsqlsql)
                    rptsqlstr = ""
                    If rstsql.EOF = False Then
                        ' Semicolons inside the stored connection string become "|" so they do not
                        ' split the line into extra fields.
                        rptsqlstr = Trim(rstsql.Fields("sqltitle").Value.ToString) & ";" & Trim(rstsql.Fields("sqlstr").Value.ToString) & ";" & _
                            Replace(Trim(rstsql.Fields("connstr").Value.ToString), ";", "|") & ";" & Trim(rstsql.Fields("addtype").Value.ToString) & ";" & _
                            Trim(rstsql.Fields("sqlkey").Value.ToString) & ";" & Trim(rstsql.Fields("pro_id").Value.ToString) & vbCrLf

                    End If
                    vrptsql.Write(rptsqlstr)
                End If

                ' Same rule as issql: only an explicit "0" skips the lookup, and only the first
                ' reportmdx row for the key is written.
                If IsDBNull(Trim(rstout.Fields("ismdx").Value.ToString)) Or Trim(rstout.Fields("ismdx").Value.ToString) = "0" Then
                Else
                    rptmdxsql = "select * from reportmdx where pro_id=" & proid & "and mdxkey='" & Replace(Trim(rstout.Fields("node_key").Value.ToString), "'", "''") & "'"
                    rstmdx = conn.Execute(rptmdxsql)
                    rptmdxstr = ""
                    If rstmdx.EOF = False Then
                        rptmdxstr = Trim(rstmdx.Fields("mdxtitle").Value.ToString) & ";" & Trim(rstmdx.Fields("mdxserver").Value.ToString) & _
                            ";" & Trim(rstmdx.Fields("mdxprovider").Value.ToString) & ";" & Trim(rstmdx.Fields("mdxkey").Value.ToString) & _
                            ";" & Trim(rstmdx.Fields("pro_id").Value.ToString) & ";" & Trim(rstmdx.Fields("mdxtxt").Value.ToString) & _
                            ";" & Trim(rstmdx.Fields("mdxolap").Value.ToString) & vbCrLf
                    End If
                    vrptmdx.Write(rptmdxstr)
                End If
                ' The child's untrimmed key is not passed; the trimmed key becomes the parent for
                ' the next level.
                Call exportitem(vitem, lg, vrptsql, vrptmdx, nodeindex + 1, Trim(rstout.Fields("node_key").Value.ToString), proid)
                rstout.MoveNext()
            Loop
        Else
            ' No children means a leaf, so recursion stops here; the Finally still closes this
            ' level's connection.
            Exit Sub
        End If
        Finally
            connout.Close()
        End Try

    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Closing the form discards the chosen folder; no export state is kept between openings.
        Me.Close()
    End Sub
End Class
