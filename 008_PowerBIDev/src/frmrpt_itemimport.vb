Public Class frmrpt_itemimport
    ''' <summary>
    ''' Shared loop counters; Button1_Click reuses i in both the header-comparison loop and the
    ''' per-row column mapping, so the two loops must not overlap.
    ''' </summary>
    Dim i, j As Integer
    Dim sql As String
    Dim conn As ADODB.Connection
    Dim rst As ADODB.Recordset

    ''' <summary>
    ''' Owner form whose tvwItem tree and cboProject list getRefreshtvwItem rebuilds.
    ''' </summary>
    Dim frmProject As frmProject
    Public vproname As String

    ''' <summary>
    ''' Keeps the owner form so the tree-refresh methods can reach its controls.
    ''' </summary>
    Public Sub New(ByVal frm As frmProject)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.frmProject = frm
    End Sub
    ''' <summary>
    ''' Cancel clears the shared fileiteminport value before closing, so nothing is recorded as
    ''' imported.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        fileiteminport = ""
        Me.Close()
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim vnodeitem As String
        Dim vprojectid As Integer

        Dim folderaddress As String = txtFolderAddress.Text

        '选择处理
        If folderaddress = "" Then Exit Sub

        ' The path must name an existing file; otherwise the click returns silently without
        ' opening a connection.
        If System.IO.File.Exists(folderaddress) = False Then
            Exit Sub
        End If

        '连接数据库
        conn = New ADODB.Connection
        conn.Open(reportconnstr)
        ' sp_columns returns one row per reportitem column in table order; the names are joined
        ' into vcolumn and counted in cnt, e.g. three columns give "item_id;item_name;node_key"
        ' and cnt = 3.
        sql = "EXEC sp_columns  @table_name = 'reportitem' "
        rst = conn.Execute(sql)
        Dim vcolumn As String = ""
        Dim cnt As Integer = 0
        If rst.EOF = False Then
            rst.MoveFirst()
            While rst.EOF = False
                cnt = cnt + 1
                If vcolumn = "" Then
                    vcolumn = Trim(rst.Fields("column_name").Value.ToString)
                Else
                    vcolumn = vcolumn & ";" & Trim(rst.Fields("column_name").Value.ToString)
                End If
                rst.MoveNext()
            End While
        Else
            Exit Sub
        End If

        '检查文件名是否正确
        If Microsoft.VisualBasic.Right(LCase(folderaddress), 7) = " lg.txt" Or Microsoft.VisualBasic.Right(LCase(folderaddress), 11) = " rptsql.txt" Or Microsoft.VisualBasic.Right(LCase(folderaddress), 11) = " rptmdx.txt" Then
            TipMsg("请选择末尾不是< lg.txt>且不是< rptsql.txt>,< rptmdx.txt>的同名文件", Tips.提示)
            conn.Close()
            Exit Sub
        End If

        Dim hdsqlcol, strline, str, sqlstr(), sql1() As String
        Dim strcol As String
        Dim itemlevel, haveitem, colnum As Integer
        Dim hdcolumn As String = ""
        Dim str1 As String

        ' itemlevel is the 1-based number of the line just read and decides how that line is
        ' parsed.
        itemlevel = 0
        Dim sr As System.IO.StreamReader
        '编码
        sr = OpenImportFile(folderaddress)


        str = sr.ReadLine
        '循环语句，循环读取 txt 文档的每一行
        While Not str Is Nothing
            itemlevel = itemlevel + 1

            strline = str
            If itemlevel = 2 Or itemlevel = 1 Then
                If itemlevel = 1 Then
                    vproname = Microsoft.VisualBasic.Left(strline, InStr(strline, ";") - 1)
                    vnodeitem = Microsoft.VisualBasic.Right(strline, Len(strline) - InStr(strline, ";"))
                    Dim reporttype As String = "bymonth"
                    Dim repeatitem As String = ""
                    ' Scheme names must be unique within projid; a clash stops the import before
                    ' any row is written.
                    sql = "select * from reportproject where pro_name='" & sqltext(vproname) & "' and fprojid=" & projid
                    rst = conn.Execute(sql)
                    If rst.EOF = False Then
                        TipMsg("已有同名方案,请先修改此记事本文件的首行对应部分", Tips.提示)
                        sr.Close()
                        conn.Close()
                        Exit Sub
                    End If
                    sql = "insert into reportproject(pro_name,rpt_title,rpt_bytime,rpt_br,fprojid)"
                    sql = sql & "values ('" & sqltext(vproname) & "','" & sqltext(vnodeitem) & "','" & reporttype & "','" & repeatitem & "'," & projid & ")"
                    conn.Execute(sql)
                    ' Re-reads the row just inserted to get its generated pro_id; name plus projid
                    ' identify it because the check above ruled out duplicates.
                    sql = "select * from reportproject where pro_name='" & sqltext(vproname) & "' and fprojid=" & projid
                    rst = conn.Execute(sql)
                    vprojectid = rst.Fields("pro_id").Value
                End If
                If itemlevel = 2 Then
                    If cnt <> CInt(Microsoft.VisualBasic.Left(strline, Microsoft.VisualBasic.InStr(strline, ";") - 1)) Then
                        Dim str2() As String
                        str1 = Microsoft.VisualBasic.Right(strline, Len(strline) - Microsoft.VisualBasic.InStr(strline, ";"))
                        str2 = Split(vcolumn, ";")
                        sql1 = Split(str1, ";")
                        hdcolumn = ""
                        hdsqlcol = ""
                        strcol = str1
                        colnum = 0
                        ' Counts fields as separators plus one, so "a;b;c" gives colnum 3.
                        While Microsoft.VisualBasic.InStr(strcol, ";") <> 0
                            strcol = Microsoft.VisualBasic.Right(strcol, Len(strcol) - Microsoft.VisualBasic.InStr(strcol, ";"))
                            colnum = colnum + 1
                        End While
                        colnum = colnum + 1
                        ' Each live column found among the file's header fields goes into
                        ' hdcolumn; each one not found goes into hdsqlcol and is reported as
                        ' missing.
                        For i = 0 To cnt - 1
                            haveitem = 0

                            For j = 0 To colnum - 1
                                If str2(i) = sql1(j) Then
                                    haveitem = 1
                                End If
                            Next
                            If haveitem = 1 Then

                                If hdcolumn = "" Then
                                    hdcolumn = str2(i)
                                Else
                                    hdcolumn = hdcolumn & "," & str2(i)
                                End If

                            End If
                            If haveitem = 0 Then
                                If hdsqlcol = "" Then
                                    hdsqlcol = str2(i)
                                Else
                                    hdsqlcol = hdsqlcol & "," & str2(i)
                                End If
                            End If
                        Next
                        ' Drops the first entry, the text up to the first comma:
                        ' "item_id,item_name,node_key" becomes "item_name,node_key". With no
                        ' comma, InStr is 0 and the whole string is kept.
                        hdcolumn = Microsoft.VisualBasic.Right(hdcolumn, Len(hdcolumn) - Microsoft.VisualBasic.InStr(hdcolumn, ","))
                        cnt = colnum
                        ' Only a warning; the import goes on with the columns that do match.
                        TipMsg("提示：数据表表列有改变，缺少以下列：" & hdsqlcol, Tips.提示)
                    End If
                End If
            Else
                ' Data rows are split on ';'. The fixed-position insert reads fields 0 to 17, so
                ' such a row needs at least 18 fields. Field 7 is not read because pro_id comes
                ' from vprojectid.
                Dim str2 As String()
                str2 = Split(strline, ";")
                Dim vitemoutput As Integer
                Dim vitemoutputschema As Integer
                ' Field 11 is item_output and must be empty or an integer; empty stores 0.
                If str2(11) = "" Then
                    vitemoutputschema = 0
                Else
                    vitemoutput = CInt(str2(11))
                    vitemoutputschema = vitemoutput
                End If

                If hdcolumn = "" Then
                    ' Field 17 names a t_olap entry; its fid is looked up over conndw and stored
                    ' as folapid.
                    sql = "select fid from t_olap where fname='" & sqltext(str2(17)) & "' and fprojid=" & projid
                    olapid = getsqlvalue(sql, conndw, "integer")
                    sql = "insert into reportitem(item_name,node_key,rpt_cube,rpt_dimensions,rpt_measures,rpt_where,addtype,pro_id,itemlink,tabletype,rpt_dimensions2,item_output,meacfilter,topline,toplineoutputtype,issql,ismdx,folapid)"
                    sql = sql & "values('" & sqltext(str2(0)) & "','" & sqltext(str2(1)) & "','" & sqltext(str2(2)) & "','" & sqltext(str2(3)) & "','" & sqltext(str2(4)) & "','" & sqltext(str2(5)) & "','" & sqltext(str2(6)) & "'," & vprojectid & ",'" & sqltext(str2(8)) & "','" & sqltext(str2(9)) & "','" & sqltext(str2(10)) & "','" & vitemoutputschema & "','" & sqltext(str2(12)) & "','" & sqltext(str2(13)) & "','" & sqltext(str2(14)) & "','" & sqltext(str2(15)) & "','" & sqltext(str2(16)) & "'," & olapid & ")"
                Else
                    ' pro_id and item_output are supplied explicitly, so they are removed from the
                    ' mapped list. Only an entry followed by a comma is matched:
                    ' "item_name,pro_id,node_key" becomes "item_name,node_key".
                    hdcolumn = Replace(hdcolumn, "pro_id,", "")
                    hdcolumn = Replace(hdcolumn, "item_output,", "")
                    sql = "insert into reportitem( pro_id,item_output," & hdcolumn & " ) values(" & vprojectid & ",'" & vitemoutputschema & "',"
                    ' Header name sql1(i+1) belongs to data field str2(i) because sql1(0) holds
                    ' the count. For header "3;item_name;node_key;rpt_cube", item_name takes
                    ' str2(0).
                    For Each hdcol As String In Split(hdcolumn, ",")
                        For i = 0 To colnum - 2

                            If sql1(i + 1) = hdcol Then
                                sql = sql & "'" & sqltext(str2(i)) & "',"
                                Exit For
                            End If
                        Next
                    Next
                    ' Removes the trailing comma left by the value loop before closing the VALUES
                    ' list.
                    sql = Microsoft.VisualBasic.Left(sql, Len(sql) - 1)
                    sql = sql & ")"

                End If
                ' One insert per line with no transaction opened, so rows written before a failing
                ' line remain in the table.
                conn.Execute(sql)
            End If
            str = sr.ReadLine()
        End While
        sr.Close()
        '--------------------------------------------------
        Dim filenamelg As String

        ' Companion files share the text before the last "." in the full path: "D:\rpt\sales.txt"
        ' gives "D:\rpt\sales lg.txt", and "D:\v1.2\a.txt" gives "D:\v1.2\a lg.txt".
        filenamelg = Microsoft.VisualBasic.Left(folderaddress, Microsoft.VisualBasic.InStrRev(folderaddress, ".") - 1) & " lg.txt"

        '导入lg.txt
        If System.IO.File.Exists(filenamelg) = True Then
            str = ""
            sr = OpenImportFile(filenamelg)
            str = sr.ReadLine
            '循环语句，循环读取 txt 文档的每一行
            While Not str Is Nothing
                ' Each lg line needs at least seven ';'-separated fields.
                sqlstr = Split(str, ";")
                sql = "insert into reportlg(lgtitle,rowcontent,objectcontent,ischart,pro_id,lgkey,rownumber)"
                ' Fields 3 and 6 are inserted as quoted literals into numeric columns, so they must be
                ' numeric; field 4 is replaced by the new pro_id.
                sql = sql & "values('" & sqltext(sqlstr(0)) & "','" & sqltext(sqlstr(1)) & "','" & sqltext(sqlstr(2)) & "','" & sqltext(sqlstr(3)) & "'," & vprojectid & ",'" & sqltext(sqlstr(5)) & "','" & sqltext(sqlstr(6)) & "')"
                conn.Execute(sql)
                str = sr.ReadLine()
            End While
            sr.Close()
        Else
            '创建 not(filenamelg) 文件
            System.IO.File.CreateText(filenamelg).Close()
        End If
        '-----------------------------------------
        Dim filenamesql As String
        ' Built by the same rule as the lg file name: the text before the last '.' plus "
        ' rptsql.txt".
        filenamesql = Microsoft.VisualBasic.Left(folderaddress, Microsoft.VisualBasic.InStrRev(folderaddress, ".") - 1) & " rptsql.txt"

        '导入rptsql.txt
        If System.IO.File.Exists(filenamesql) = True Then
            str = ""
            sr = OpenImportFile(filenamesql)
            str = sr.ReadLine
            '循环语句，循环读取 txt 文档的每一行
            While Not str Is Nothing
                sqlstr = Split(str, ";")
                sql = "insert into reportsql(sqltitle,sqlstr,connstr,addtype,sqlkey,pro_id)"
                ' ';' separates fields, so the stored connection string is written with '|' in its
                ' place and converted back, e.g. "a=1|b=2" is stored as "a=1;b=2". Field 1, the
                ' SQL text, has its quotes doubled inline.
                sql = sql & "values('" & sqltext(sqlstr(0)) & "','" & Replace(sqlstr(1), "'", "''") & "','" & sqltext(Replace(sqlstr(2), "|", ";")) & "','" & sqltext(sqlstr(3)) & "','" & sqltext(sqlstr(4)) & "'," & vprojectid & ")"
                conn.Execute(sql)
                str = sr.ReadLine()
            End While
            sr.Close()
        Else
            '创建 not(filenamesql) 文件
            System.IO.File.CreateText(filenamesql).Close()
        End If

        '导入rptmdx.txt
        Dim filenamemdx As String

        filenamemdx = Microsoft.VisualBasic.Left(folderaddress, Microsoft.VisualBasic.InStrRev(folderaddress, ".") - 1) & " rptmdx.txt"

        If System.IO.File.Exists(filenamemdx) = True Then
            str = ""
            sr = OpenImportFile(filenamemdx)
            str = sr.ReadLine
            '循环语句，循环读取 txt 文档的每一行
            While Not str Is Nothing
                sqlstr = Split(str, ";")
                sql = "insert into reportmdx(mdxtitle,mdxserver,mdxprovider,mdxkey,pro_id,mdxtxt,mdxolap)"
                ' mdxserver is taken from the current strServer, not from the file; field 1 is not
                ' read and field 4 is replaced by the new pro_id. Each line needs seven fields.
                sql = sql & "values('" & sqltext(sqlstr(0)) & "','" & strServer & "','" & sqltext(sqlstr(2)) & "','" & sqltext(sqlstr(3)) & "'," & vprojectid & ",'" & Replace(sqlstr(5), "'", "''") & "','" & sqltext(sqlstr(6)) & "')"
                conn.Execute(sql)
                str = sr.ReadLine()
            End While
        Else
            '创建 not(filenamemdx) 文件
            System.IO.File.CreateText(filenamemdx).Close()
        End If
        sr.Close()

        conn.Close()
        ' The form closes only after all four files are processed; each early exit leaves it open.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Loads the item whose node_key is KEY1 as the tree root, so that row must exist. Its children
    ''' are then added recursively, and cboProject is refilled with every scheme of projid, showing
    ''' the one matching projectID.
    ''' </summary>
    Private Sub getRefreshtvwItem(ByVal vconnstr As String, ByVal projectID As Integer)
        Dim connproject As ADODB.Connection
        connproject = New ADODB.Connection
        connproject.Open(vconnstr)

        Dim node As System.Windows.Forms.TreeNode
        Dim rst As ADODB.Recordset
        Dim sql As String = "select item_name from reportitem where pro_id=" & projectID & " and node_key='KEY1'"
        rst = connproject.Execute(sql)
        txt = Trim(rst.Fields("item_name").Value.ToString)

        frmProject.tvwItem.Nodes.Clear()
        node = frmProject.tvwItem.Nodes.Add("KEY1", txt)
        refreshtvwItem(projectID, vconnstr, node)
        frmProject.tvwItem.ExpandAll()
        '绑定下拉框
        frmProject.cboProject.Items.Clear()
        frmProject.cboProject.Text = ""
        connproject = New ADODB.Connection
        connproject.Open(reportconnstr)
        sql = "select pro_id,pro_name from reportproject where fprojid=" & projid
        rst = connproject.Execute(sql)
        If rst.EOF = False Then
            rst.MoveFirst()
            While rst.EOF = False

                If CInt(rst.Fields("pro_id").Value) = projectID Then
                    frmProject.cboProject.Text = Trim(rst.Fields("pro_name").Value.ToString)
                End If
                frmProject.cboProject.Items.Add(Trim(rst.Fields("pro_name").Value.ToString))
                rst.MoveNext()
            End While
        Else
            ' With no scheme for projid, a single "无方案" placeholder is listed and the text stays
            ' empty.
            frmProject.cboProject.Items.Add("无方案")
        End If
    End Sub

    ''' <summary>
    ''' Child keys are the parent key plus "_" and a number. Each child is added and then expanded
    ''' recursively, so the tree is built depth first.
    ''' </summary>
    Private Sub refreshtvwItem(ByVal projectID As Integer, ByVal vconnstr As String, ByVal node As System.Windows.Forms.TreeNode)
        Dim connproject As ADODB.Connection

        Dim nodeKey As String
        nodeKey = node.Name
        Dim splitLen As Integer
        splitLen = Len(nodeKey) + 1

        connproject = New ADODB.Connection
        Dim rstproject As New ADODB.Recordset


        connproject.Open(vconnstr)

        Dim sql As String
        ' Spaces are stripped, and the part before the last '_' must equal the parent key. The
        ' suffix is cast to int, so under "KEY1" the key "KEY1_10" sorts after "KEY1_2" rather
        ' than before it.
        sql = "select item_name,node_key,cast(right(replace(node_key,' ',''),len(node_key)-len('" & sqltext(nodeKey) & "')-1) as int) as nodeorder from reportitem where left(replace(node_key,' ',''),len(node_key)-charindex('_',reverse(replace(node_key,' ','')))) ='" & sqltext(nodeKey) & "'and len(node_key)>len('" & sqltext(nodeKey) & "') and pro_id=" & projectID & " order by nodeorder asc"
        rstproject = connproject.Execute(sql)

        If rstproject.EOF = False Then
            rstproject.MoveFirst()
            While rstproject.EOF = False
                Dim node1 As System.Windows.Forms.TreeNode = node.Nodes.Add(Trim(rstproject.Fields("node_key").Value.ToString), Trim(rstproject.Fields("item_name").Value.ToString))

                refreshtvwItem(projectID, vconnstr, node1)
                rstproject.MoveNext()
            End While
        Else
            Exit Sub
        End If

        connproject.Close()
    End Sub


    Private Sub frmrpt_itemimport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Pre-fills the path from the shared elfolder value.
        txtFolderAddress.Text = elfolder

    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        If txtFolderAddress.Text = "" Then
            OpenFileDialog1.InitialDirectory = "c:\"
        Else
            OpenFileDialog1.InitialDirectory = txtFolderAddress.Text
        End If
        OpenFileDialog1.Filter = "txt文件|*.txt|所有文件|*.*"
        OpenFileDialog1.FilterIndex = 1 '返回或设置文件对话框中显示的当前筛选器的索引
        OpenFileDialog1.RestoreDirectory = False '返回或设置一个值，该值指示对话框关闭之前是否还原当前目录
        ' FileName is reset first, so cancelling the dialog leaves it empty and clears the path
        ' box.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()
        txtFolderAddress.Text = OpenFileDialog1.FileName
    End Sub

    ''' <summary>Opens a file of the import in the encoding chosen in ComboBox1.</summary>
    Private Function OpenImportFile(ByVal path As String) As System.IO.StreamReader
        ' "不指定" lets StreamReader detect the encoding itself; any other choice reads with
        ' Encoding.Default, the system code page.
        If ComboBox1.Text = "不指定" Then
            Return New System.IO.StreamReader(path)
        End If
        Return New System.IO.StreamReader(path, System.Text.Encoding.Default)
    End Function

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal: "it's" becomes
    ''' "it''s".
    ''' </summary>
    Private Function sqltext(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function
End Class
