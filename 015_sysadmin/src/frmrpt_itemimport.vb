' Imports a report project from a semicolon-delimited text file into the report database. The
' first line gives the project name and title, the second a column count and header, and each
' further line becomes a reportitem row. Companion files whose names end in " lg.txt", "
' rptsql.txt" and " rptmdx.txt" then fill reportlg, reportsql and reportmdx under the new pro_id.
' The drive, directory and file list controls pick the file, starting from elfolder when the form
' loads. Separate helpers rebuild frmProject's item tree and project list from node_key prefixes.
Imports System.IO
Imports System.Text
Imports ADODB
Public Class frmrpt_itemimport
    ''' <summary>
    ''' Form-level loop counters, connection, recordset and SQL text shared by the import handler.
    ''' </summary>
    Dim i, j As Integer
    Dim sql As String
    Dim conn As ADODB.Connection
    Dim rst As ADODB.Recordset

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Brien
    ''' becomes O''Brien.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Gives the text unchanged when IsNumeric accepts it, otherwise the bare word NULL, so
    ''' unquoted numeric columns get NULL for blank fields: "3" gives 3 and "" gives NULL.
    ''' </summary>
    Private Function SqlNumber(ByVal value As String) As String
        If IsNumeric(value) Then
            Return value
        Else
            Return "NULL"
        End If
    End Function

    Private Sub Drive1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Drive1.SelectedIndexChanged
        'Dir1上的目录跟随Drive1变化
        Dir1.Path = Drive1.Drive
    End Sub

    Private Sub Dir1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dir1.Click
    End Sub

    Private Sub Dir1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dir1.DoubleClick
    End Sub
    ''' <summary>
    ''' Points the file list at the double-clicked directory and shows only .txt files.
    ''' </summary>
    Private Sub Dir1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dir1.MouseDoubleClick
        File1.Path = Dir1.Path
        File1.FileName = "*.txt"
    End Sub
    ''' <summary>
    ''' Adds a backslash only when the path lacks one, because a drive root such as "C:\" already
    ''' ends with it.
    ''' </summary>
    Private Sub File1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles File1.SelectedIndexChanged, File1.DoubleClick
        If Microsoft.VisualBasic.Right(File1.Path, 1) = "\" Then

            txtFolderAddress.Text = File1.Path & File1.FileName
        Else
            txtFolderAddress.Text = File1.Path & "\" & File1.FileName
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Clears the shared fileiteminport value and closes without importing anything.
        fileiteminport = ""
        Close()
    End Sub

    ''' <summary>
    ''' Project name taken from the text before the first semicolon of the import file's first line.
    ''' </summary>
    Public vproname As String
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim filepath As String
        Dim linestr As String
        Dim lgfile As String, rptsqlfile As String, rptmdxfile As String

        If Microsoft.VisualBasic.Right(File1.Path, 1) = "\" Then
            filepath = File1.Path & File1.FileName
        Else
            filepath = File1.Path & "\" & File1.FileName
        End If
        If filepath = "" Then
            Exit Sub
        End If
        ' A missing file ends the handler before any connection is opened.
        If File.Exists(filepath) = False Then
            Exit Sub
        End If
        conn = New ADODB.Connection
        conn.Open(reportconnstr)

        ' sp_columns returns one row per reportitem column, so the loop counts them into
        ' projectname and joins their names into title; columns a, b, c give projectname 3 and
        ' title "a;b;c".
        sql = "EXEC sp_columns  @table_name = 'reportitem' "
        rst = conn.Execute(sql)

        Dim projectname As Integer, projecttitle As String, projectbytime As String, projectbr As String, title As String = ""
        Dim insertstr As String = ""
        Dim topproteyrec() As String
        Dim count1 As Integer
        Dim projectID As Integer
        projectname = 0
        If rst.EOF = False Then
            rst.MoveFirst()

            While rst.EOF = False
                projectname = projectname + 1
                If title = "" Then
                    title = Trim(rst.Fields("column_name").Value.ToString())
                Else
                    title = title & ";" & Trim(rst.Fields("column_name").Value.ToString())
                End If

                rst.MoveNext()
            End While
        Else
            Exit Sub
        End If

        ' Companion files can't be chosen as the main file, since their names would produce
        ' further companion names below.
        If Microsoft.VisualBasic.Right(LCase(filepath), 7) = " lg.txt" Or Microsoft.VisualBasic.Right(LCase(filepath), 11) = " rptsql.txt" Or Microsoft.VisualBasic.Right(LCase(filepath), 11) = " rptmdx.txt" Then
            TipMsg("请选择末尾不是<" & " lg.txt>且不是<" & " rptsql.txt>,<" & " rptmdx.txt>的同名文件", Tips.提示)
            Exit Sub
        End If
        Dim l As Integer = 0
        Dim sr As StreamReader
        ' With the default choice the reader detects the encoding from a byte order mark and falls
        ' back to UTF-8; otherwise it uses the system ANSI code page.
        If ComboBox1.Text = "不指定" Then
            sr = New StreamReader(filepath)
        Else
            sr = New StreamReader(filepath, Encoding.Default)
        End If

        linestr = sr.ReadLine()
        While Not (linestr Is Nothing)
            l = l + 1
            Dim line As String
            line = linestr
            If l = 2 Or l = 1 Then
                If l = 1 Then
                    ' Splits the first line at its first semicolon: "Sales;Monthly sales" gives
                    ' vproname "Sales" and projecttitle "Monthly sales".
                    vproname = Microsoft.VisualBasic.Left(line, InStr(line, ";") - 1)
                    projecttitle = Microsoft.VisualBasic.Right(line, Len(line) - InStr(line, ";"))
                    projectbytime = "bymonth"
                    projectbr = ""
                    sql = "select * from reportproject where pro_name=" & "'" & SqlText(vproname) & "'"
                    rst = conn.Execute(sql)
                    If rst.EOF = False Then
                        TipMsg("已有同名方案,请先修改此记事本文件的首行对应部分", Tips.提示)
                        sr.Close()
                        Exit Sub
                    End If
                    ' Inserts the project and then selects it again by name to read the pro_id the
                    ' database assigned, which relies on the name check above finding no match.
                    sql = "insert into reportproject(pro_name,rpt_title,rpt_bytime,rpt_br)"
                    sql = sql & "values ('" & SqlText(vproname) & "','" & SqlText(projecttitle) & "','" & projectbytime & "','" & projectbr & "')"
                    conn.Execute(sql)
                    sql = "select * from reportproject where pro_name=" & "'" & SqlText(vproname) & "'"
                    rst = conn.Execute(sql)
                    projectID = CInt(rst.Fields("pro_id").Value)
                End If

                If l = 2 Then
                    If projectname = CInt(Microsoft.VisualBasic.Left(line, InStr(line, ";") - 1)) Then
                    Else
                        Dim rightstr As String
                        rightstr = Microsoft.VisualBasic.Right(line, Len(line) - InStr(line, ";"))
                        Dim lefttitlerec() As String
                        lefttitlerec = Microsoft.VisualBasic.Split(title, ";")
                        topproteyrec = Microsoft.VisualBasic.Split(rightstr, ";")

                        insertstr = ""
                        Dim noexiststr As String = ""
                        Dim rightstrtemp As String = rightstr
                        count1 = 0

                        ' Counts the semicolons and adds one, giving the number of header names:
                        ' "a;b;c" gives 3.
                        While InStr(rightstrtemp, ";") <> 0
                            rightstrtemp = Microsoft.VisualBasic.Right(rightstrtemp, Len(rightstrtemp) - InStr(rightstrtemp, ";"))
                            count1 = count1 + 1
                        End While
                        count1 = count1 + 1
                        ' Table columns found in the header collect into insertstr and those not
                        ' found into noexiststr, both comma-joined.
                        For i = 0 To projectname - 1
                            Dim tmp As Integer = 0
                            For j = 0 To count1 - 1
                                If lefttitlerec(i) = topproteyrec(j) Then
                                    tmp = 1
                                End If
                            Next
                            If tmp = 1 Then

                                If insertstr = "" Then
                                    insertstr = lefttitlerec(i)
                                Else
                                    insertstr = insertstr & "," & lefttitlerec(i)
                                End If
                            End If
                            If tmp = 0 Then
                                If noexiststr = "" Then
                                    noexiststr = lefttitlerec(i)
                                Else
                                    noexiststr = noexiststr & "," & lefttitlerec(i)

                                End If
                            End If
                        Next

                        ' Drops everything up to and including the first comma;
                        ' "x,item_name,node_key" becomes "item_name,node_key", and a list with no
                        ' comma stays whole because InStr returns 0.
                        insertstr = Microsoft.VisualBasic.Right(insertstr, Len(insertstr) - InStr(insertstr, ","))
                        ' From here the header count, not the table count, bounds the value loop
                        ' for data lines.
                        projectname = count1
                        TipMsg("提示：数据表表列有改变，缺少以下列：" & noexiststr, Tips.提示)
                    End If
                End If

            Else
                ' Field 11 becomes the integer addTypestr, with an empty field giving 0, and CInt
                ' raises an error on non-numeric text.
                Dim recstr() As String = Microsoft.VisualBasic.Split(line, ";")
                Dim addTypestr As Integer
                If recstr(11) = "" Then
                    addTypestr = 0
                Else
                    Dim addtypes As Integer = CInt(recstr(11))
                    addTypestr = addtypes
                End If
                If insertstr = "" Then
                    ' The fixed insert reads fields 0 to 6 and 8 to 16 in place, puts projectID
                    ' where field 7 would go and addTypestr in item_output, so each line needs at
                    ' least 17 fields.
                    sql = "insert into reportitem(item_name,node_key,rpt_cube,rpt_dimensions,rpt_measures,rpt_where,addtype,pro_id,itemlink,tabletype,rpt_dimensions2,item_output,meacfilter,topline,toplineoutputtype,issql,ismdx)"

                    sql = sql & "values('" & SqlText(recstr(0)) & "','" & SqlText(recstr(1)) & "','" & SqlText(recstr(2)) & "','" & SqlText(recstr(3)) & "','" & SqlText(recstr(4)) & "','" & SqlText(recstr(5)) & "','" & SqlText(recstr(6)) & "'," & projectID & ",'" & SqlText(recstr(8)) & "','" & SqlText(recstr(9)) & "','" & SqlText(recstr(10)) & "','" & addTypestr & "','" & SqlText(recstr(12)) & "','" & SqlText(recstr(13)) & "','" & SqlText(recstr(14)) & "','" & SqlText(recstr(15)) & "','" & SqlText(recstr(16)) & "')"

                Else
                    ' pro_id and item_output are written first with projectID and addTypestr, so
                    ' they are taken out of the listed column names.
                    insertstr = Replace(insertstr, "pro_id,", "")
                    insertstr = Replace(insertstr, "item_output,", "")

                    sql = "insert into reportitem( pro_id,item_output," & insertstr & " ) values(" & projectID & ",'" & addTypestr & "',"
                    ' The value at position i is paired with header name i+1 when deciding whether
                    ' to skip pro_id and item_output.
                    For i = 0 To count1 - 2

                        If topproteyrec(i + 1) = "pro_id" Or topproteyrec(i + 1) = "item_output" Then
                            Continue For
                        End If
                        sql = sql & "'" & SqlText(recstr(i)) & "',"

                    Next i
                    ' Removes the trailing comma left by the loop before closing the values list.
                    sql = Microsoft.VisualBasic.Left(sql, Len(sql) - 1)
                    sql = sql & ")"
                End If
                conn.Execute(sql)
            End If
            linestr = sr.ReadLine

        End While
        ' Companion names come from the path up to its first dot plus a suffix: "D:\rpt\sales.txt"
        ' gives "D:\rpt\sales lg.txt".
        lgfile = Microsoft.VisualBasic.Left(filepath, InStr(filepath, ".") - 1) & " lg.txt"
        If File.Exists(lgfile) = True Then
            linestr = ""
            sr.Close()
            sr = New StreamReader(lgfile)
            linestr = sr.ReadLine()
            While Not (linestr Is Nothing)


                Dim lgrecstr() As String = Microsoft.VisualBasic.Split(linestr, ";")
                sql = "insert into reportlg(lgtitle,rowcontent,objectcontent,ischart,pro_id,lgkey,rownumber)"
                ' Fields 3 and 6 go in unquoted through SqlNumber, field 4 is not read and pro_id
                ' comes from the new project.
                sql = sql & "values('" & SqlText(lgrecstr(0)) & "','" & SqlText(lgrecstr(1)) & "','" & SqlText(lgrecstr(2)) & "'," & SqlNumber(lgrecstr(3)) & "," & projectID & ",'" & SqlText(lgrecstr(5)) & "'," & SqlNumber(lgrecstr(6)) & ")"
                conn.Execute(sql)

                linestr = sr.ReadLine

            End While

        Else
            ' A missing companion file is created empty, so the same name exists on the next
            ' import.
            File.CreateText(lgfile).Close()
        End If
        rptsqlfile = Microsoft.VisualBasic.Left(filepath, InStr(filepath, ".") - 1) & " rptsql.txt"
        If File.Exists(rptsqlfile) = True Then
            linestr = ""
            sr.Close()
            sr = New StreamReader(rptsqlfile)
            linestr = sr.ReadLine()
            While Not (linestr Is Nothing)


                Dim lgrecstr() As String = Microsoft.VisualBasic.Split(linestr, ";")
                sql = "insert into reportsql(sqltitle,sqlstr,connstr,addtype,sqlkey,pro_id)"
                ' The connection string keeps '|' in the file because ';' separates the fields,
                ' and it is turned back here: "Server=x|Database=y" becomes "Server=x;Database=y".
                sql = sql & "values('" & SqlText(lgrecstr(0)) & "','" & Replace(lgrecstr(1), "'", "''") & "','" & SqlText(Replace(lgrecstr(2), "|", ";")) & "','" & SqlText(lgrecstr(3)) & "','" & SqlText(lgrecstr(4)) & "'," & projectID & ")"
                conn.Execute(sql)

                linestr = sr.ReadLine

            End While
        Else
            File.CreateText(rptsqlfile).Close()

        End If
        rptmdxfile = Microsoft.VisualBasic.Left(filepath, InStr(filepath, ".") - 1) & " rptmdx.txt"
        If File.Exists(rptmdxfile) = True Then
            linestr = ""
            sr.Close()
            sr = New StreamReader(rptmdxfile)
            linestr = sr.ReadLine()
            While Not (linestr Is Nothing)


                Dim lgrecstr() As String = Microsoft.VisualBasic.Split(linestr, ";")
                sql = "insert into reportmdx(mdxtitle,mdxserver,mdxprovider,mdxkey,pro_id,mdxtxt,mdxolap)"
                ' The server column is filled from strServer instead of the file, and fields 1 and
                ' 4 are not read.
                sql = sql & "values('" & SqlText(lgrecstr(0)) & "','" & SqlText(strServer) & "','" & SqlText(lgrecstr(2)) & "','" & SqlText(lgrecstr(3)) & "'," & projectID & ",'" & Replace(lgrecstr(5), "'", "''") & "','" & SqlText(lgrecstr(6)) & "')"
                conn.Execute(sql)

                linestr = sr.ReadLine

            End While
        Else
            File.CreateText(rptmdxfile).Close()

        End If

        ' Each earlier reader is closed before the next opens, so only the last one is still open
        ' here.
        sr.Close()
        conn.Close()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Puts the project's KEY1 item at the root of frmProject's tree and fills it recursively, then
    ''' lists every project in the combo box and selects the one matching projectID, or adds "无方案"
    ''' when no project exists.
    ''' </summary>
    Private Sub getRefreshtvwItem(ByVal vconnstr As String, ByVal projectID As Integer)
        Dim conn As New ADODB.Connection
        conn.Open(vconnstr)
        Dim rst As ADODB.Recordset
        Dim sql As String = "select item_name from reportitem where pro_id=" & projectID & " and node_key='KEY1'"
        rst = conn.Execute(sql)
        ' A project with no KEY1 row leaves the recordset at EOF, and reading the field there
        ' raises an error.
        txt = Trim(rst.Fields("item_name").Value.ToString())
        frmProject.tvwItem.Nodes.Clear()
        Dim uroot As System.Windows.Forms.TreeNode
        uroot = frmProject.tvwItem.Nodes.Add("KEY1", txt)

        refreshtvwItem(projectID, vconnstr, uroot)
        frmProject.tvwItem.ExpandAll()

        frmProject.cboProject.Items.Clear()
        frmProject.cboProject.Text = ""
        conn = New ADODB.Connection
        conn.Open(reportconnstr)
        sql = "select pro_id,pro_name from reportproject"
        rst = conn.Execute(sql)
        If rst.EOF = False Then
            rst.MoveFirst()
            While rst.EOF = False
                If CInt(rst.Fields("pro_id").Value) = projectID Then
                    frmProject.cboProject.Text = Trim(rst.Fields("pro_name").Value.ToString())
                End If
                frmProject.cboProject.Items.Add(Trim(rst.Fields("pro_name").Value.ToString()))
                rst.MoveNext()
            End While

        Else
            frmProject.cboProject.Items.Add("无方案")
        End If


    End Sub

    ''' <summary>
    ''' Child rows are those whose node_key, with spaces removed and the last '_' segment cut off,
    ''' equals the parent key. That trailing segment, read as an integer nodeorder, orders the
    ''' siblings, so under KEY1 the key KEY1_10 sorts after KEY1_2.
    ''' </summary>
    Private Sub refreshtvwItem(ByVal projectID As Integer, ByVal vconnstr As String, ByVal node As System.Windows.Forms.TreeNode)
        Dim thiskey As String = node.Name, Strlen As Integer = Len(thiskey) + 1

        Dim conn As New ADODB.Connection
        Dim rst As New ADODB.Recordset
        conn.Open(vconnstr)

        Dim sql As String

        sql = "select item_name,node_key,cast(right(replace(node_key,' ',''),len(node_key)-len('" & SqlText(thiskey) & "')-1) as int) as nodeorder from reportitem where left(replace(node_key,' ',''),len(node_key)-charindex('_',reverse(replace(node_key,' ','')))) ='" & SqlText(thiskey) & "'and len(node_key)>len('" & SqlText(thiskey) & "') and pro_id=" & projectID & " order by nodeorder asc"

        rst = conn.Execute(sql)

        If rst.EOF = False Then
            rst.MoveFirst()
            Dim newnode As System.Windows.Forms.TreeNode
            While rst.EOF = False

                newnode = node.Nodes.Add(Trim(rst.Fields("node_key").Value.ToString()), Trim(rst.Fields("item_name").Value.ToString()))

                ' Depth-first recursion, so each child's subtree is complete before its next
                ' sibling is added, and each level opens its own connection.
                refreshtvwItem(projectID, vconnstr, newnode)
                rst.MoveNext()
            End While
        Else
            Exit Sub
        End If
        conn.Close()
    End Sub


    Private Sub frmrpt_itemimport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The drive is the text before ":\" in elfolder, so "D:\reports" gives "D". The directory
        ' and file lists then start in that folder.
        Drive1.Drive = Microsoft.VisualBasic.Left(elfolder, InStr(elfolder, ":\") - 1)
        txtFolderAddress.Text = elfolder
        Dir1.Path = elfolder
        File1.Path = Dir1.Path
        File1.FileName = "*.txt"
    End Sub
End Class
