' Retargets a deployed web folder at new servers and databases by rewriting its files in place.
' modiasp first walks the files of destdir, then the files of each direct subfolder, and picks its
' edits by file name. Generic .asp and .aspx pages get their host, OLAP catalog and provider text
' replaced, while the connvb and connasp files are regenerated whole with fresh connection
' strings. Every target value (asserver, olapname, destservername, destuserpass and the rest)
' comes from shared variables rather than parameters, so they must hold the new settings before
' the call. Folders deeper than the first subfolder level are never visited.
Imports System.IO
Module Mmodiasp
    ''' <summary>
    ''' destdir must name an existing folder, because GetFolder raises an error otherwise. fs is
    ''' assigned here without a local declaration, so it is shared state that every open below
    ''' reuses.
    ''' </summary>
    Public Sub modiasp(ByRef destdir)
        fs = CreateObject("Scripting.FileSystemObject")
        Dim root = fs.GetFolder(destdir)
        Dim subf = root.SubFolders
        Dim allf = root.Files
        ' Setting the attributes to normal clears read-only, which would otherwise make the later
        ' write-mode opens fail.
        SetAttr(root.Path, vbNormal)
        Dim f1, allfiles, linedata, textfile
        Dim html, html1, str
        For Each allfiles In allf
            SetAttr(root.Path, vbNormal)
            SetAttr(allfiles.Path, vbNormal)
            ' Right(name,4) catches .asp and Right(name,5) catches .aspx. For page.aspx the first
            ' gives "aspx" and fails, while the second gives ".aspx" and matches. connvb.asp and
            ' index.asp are skipped, but connasp.asp still matches, so it is edited here before
            ' its own branch overwrites it.
            If (Right(allfiles.name, 4) = ".asp" Or Right(allfiles.name, 5) = ".aspx") And allfiles.name <> "connvb.asp" And allfiles.name <> "index.asp" Then
                linedata = root.Path & "\" & allfiles.name
                '把连接字符串替换掉。
                textfile = fs.OpenTextFile(linedata, 1)
                ' ReadAll raises an error on an empty stream, so an empty file is taken as an
                ' empty string and written back empty.
                If textfile.AtEndOfStream Then str = "" Else str = textfile.ReadAll
                ' Each replace matches text right after an equals sign, so any value starting with
                ' local or one of the development host names is repointed. For example, Data
                ' Source=local; becomes Data Source= followed by asserver and the original
                ' semicolon.
                str = Replace(str, "=local", "=" & asserver)
                str = Replace(str, "=devpc.example", "=" & asserver)
                str = Replace(str, "=devsrv.example", "=" & asserver)
                ' The fixed group catalog name takes priority. Only when it is absent is the old
                ' name in b_olapname swapped for olapname, so a page never receives both
                ' replacements.
                If InStr(str, "Initial Catalog=bramelin_kd_k3_group") <> 0 Then
                    str = Replace(str, "Initial Catalog=bramelin_kd_k3_group", "Initial Catalog=" & olapname)
                Else
                    str = Replace(str, "Initial Catalog=" & b_olapname, "Initial Catalog=" & olapname)
                End If
                ' On sql2008 the OLAP provider version 3 is raised to 4; any other version leaves
                ' the provider string unchanged.
                If sqlversion = "sql2008" Then
                    str = Replace(str, "MSOLAP.3", "MSOLAP.4")
                End If
                ' The read handle is closed before the file is reopened in mode 2, which truncates
                ' it so the edited text replaces the old content whole.
                textfile.Close()
                textfile = fs.OpenTextFile(linedata, 2)
                textfile.Write(str)
                textfile.Close()

            End If

            ' outlookbar.htm is not caught by the .asp filter, so this branch is its only edit,
            ' and it is handled only in the top folder.
            If allfiles.name = "outlookbar.htm" Then
                linedata = root.Path & "\" & allfiles.name
                textfile = fs.OpenTextFile(linedata, 1)
                str = textfile.ReadAll
                ' This replaces only the empty "Password=;" entries in the file.
                If InStr(str, "Password=;") <> 0 Then
                    str = Replace(str, "Password=;", "Password=" & destuserpass & ";")
                End If
                ' The placeholder is matched without its semicolon, so the trailing semicolon
                ' stays in place: Password=PASSWORD_PLACEHOLDER; becomes Password= plus
                ' destuserpass plus a semicolon.
                If InStr(str, "Password=PASSWORD_PLACEHOLDER;") <> 0 Then
                    str = Replace(str, "Password=PASSWORD_PLACEHOLDER", "Password=" & destuserpass)
                End If
                ' Host names are replaced only when a semicolon follows them, and both Data Source
                ' and Workstation ID are pointed at destservername.
                str = Replace(str, "Data Source=devpc.example;", "Data Source=" & destservername & ";")
                str = Replace(str, "Workstation ID=devpc.example;", "Workstation ID=" & destservername & ";")
                str = Replace(str, "Data Source=devsrv.example;", "Data Source=" & destservername & ";")
                str = Replace(str, "Workstation ID=devsrv.example;", "Workstation ID=" & destservername & ";")
                ' Any text equal to the old database name b_destdataname after an equals sign
                ' becomes destdataname.
                str = Replace(str, "=" & b_destdataname, "=" & destdataname)
                textfile.Close()
                textfile = fs.OpenTextFile(linedata, 2)
                textfile.Write(str)
                textfile.Close()

            End If
            ' Mode 2 truncates, so the previous content of connvb.asp is discarded. It is replaced
            ' by a client-side script block defining connstr for the destination database and
            ' connstr1 for the source database.
            If allfiles.name = "connvb.asp" Then
                linedata = root.Path & "\" & allfiles.name
                textfile = fs.OpenTextFile(linedata, 2)
                html = "<script language=vbscript>"
                textfile.writeline(html)
                ' The doubled quotes write literal quotes, so the output line holds connstr
                ' followed by the whole connection string in quotes.
                html = "connstr=""Provider=SQLOLEDB.1;Persist Security Info=True;User ID=" & destusername & ";Password=" & destuserpass & ";Initial Catalog=" & destdataname & ";Data Source=" & destservername & ";Use Procedure for Prepare=1;Auto Translate=True;Packet Size=4096;Workstation ID=" & destservername & ";Use Encryption for Data=False;Tag with column collation when possible=False"""
                textfile.writeline(html)
                html1 = "connstr1=""Provider=SQLOLEDB.1;Persist Security Info=True;User ID=" & sourceusername & ";Password=" & sourceuserpass & ";Initial Catalog=" & sourcedataname & ";Data Source=" & sourceservername & ";Use Procedure for Prepare=1;Auto Translate=True;Packet Size=4096;Workstation ID=" & sourceservername & ";Use Encryption for Data=False;Tag with column collation when possible=False"""
                textfile.writeline(html1)
                html1 = "</script>"
                textfile.writeline(html1)
                textfile.Close()
            End If

            ' connasp.asp is rewritten as a server-side block. Unlike connvb.asp, its connstr1
            ' uses the destination server and credentials together with the old database name
            ' b_destdataname.
            If allfiles.name = "connasp.asp" Then
                '修改连接地址
                linedata = root.Path & "\" & allfiles.name
                textfile = fs.OpenTextFile(linedata, 2)
                html = "<%"
                textfile.writeline(html)
                html = "connstr=""Provider=SQLOLEDB.1;Persist Security Info=True;User ID=" & destusername & ";Password=" & destuserpass & ";Initial Catalog=" & destdataname & ";Data Source=" & destservername & ";Use Procedure for Prepare=1;Auto Translate=True;Packet Size=4096;Workstation ID=" & destservername & ";Use Encryption for Data=False;Tag with column collation when possible=False"""
                textfile.writeline(html)
                html1 = "connstr1=""Provider=SQLOLEDB.1;Persist Security Info=True;User ID=" & destusername & ";Password=" & destuserpass & ";Initial Catalog=" & b_destdataname & ";Data Source=" & destservername & ";Use Procedure for Prepare=1;Auto Translate=True;Packet Size=4096;Workstation ID=" & destservername & ";Use Encryption for Data=False;Tag with column collation when possible=False"""
                textfile.writeline(html1)

                html1 = "%>"

                textfile.writeline(html1)
                textfile.Close()
            End If
            '默认文件的
            If allfiles.name = "default.inc" Then
                linedata = root.Path & "\" & allfiles.name
                textfile = fs.OpenTextFile(linedata, 1)
                str = textfile.ReadAll
                ' Only URLs written as //host/ are rewritten to iisserver, so the trailing slash
                ' must be present for a match.
                str = Replace(str, "//devpc.example/", "//" & iisserver & "/")
                str = Replace(str, "//devsrv.example/", "//" & iisserver & "/")
                textfile.Close()
                textfile = fs.OpenTextFile(linedata, 2)
                textfile.Write(str)
                textfile.Close()
            End If

        Next
        '对于文件夹的循环
        For Each f1 In subf
            SetAttr(f1.path, vbNormal)
            ' root is reassigned to the subfolder here, which is why the connvb and connasp
            ' branches below can still build their paths from root.Path.
            root = fs.GetFolder(f1.path)
            allf = root.Files
            For Each allfiles In allf
                SetAttr(allfiles.Path, vbNormal)
                ' Same filter and edits as the top-level loop. budgetsel.aspx passes this filter,
                ' so it is edited here first and then again by its own branch.
                If (Right(allfiles.name, 4) = ".asp" Or Right(allfiles.name, 5) = ".aspx") And allfiles.name <> "connvb.asp" And allfiles.name <> "index.asp" Then
                    '把连接字符串替换掉。
                    linedata = f1.path & "\" & allfiles.name
                    textfile = fs.OpenTextFile(linedata, 1)
                    If textfile.AtEndOfStream Then str = "" Else str = textfile.ReadAll
                    str = Replace(str, "=local", "=" & asserver)
                    str = Replace(str, "=devpc.example", "=" & asserver)
                    str = Replace(str, "=devsrv.example", "=" & asserver)
                    If InStr(str, "Initial Catalog=bramelin_kd_k3_group") <> 0 Then
                        str = Replace(str, "Initial Catalog=bramelin_kd_k3_group", "Initial Catalog=" & olapname)
                    Else
                        str = Replace(str, "Initial Catalog=" & b_olapname, "Initial Catalog=" & olapname)
                    End If
                    If sqlversion = "sql2008" Then
                        str = Replace(str, "MSOLAP.3", "MSOLAP.4")
                    End If
                    textfile.Close()
                    textfile = fs.OpenTextFile(linedata, 2)
                    textfile.Write(str)
                    textfile.Close()
                End If
                If allfiles.name = "connvb.asp" Then
                    linedata = root.Path & "\" & allfiles.name
                    textfile = fs.OpenTextFile(linedata, 2)
                    html = "<script language=vbscript>"
                    textfile.writeline(html)
                    html = "connstr=""Provider=SQLOLEDB.1;Persist Security Info=True;User ID=" & destusername & ";Password=" & destuserpass & ";Initial Catalog=" & destdataname & ";Data Source=" & destservername & ";Use Procedure for Prepare=1;Auto Translate=True;Packet Size=4096;Workstation ID=" & destservername & ";Use Encryption for Data=False;Tag with column collation when possible=False"""
                    textfile.writeline(html)
                    html1 = "connstr1=""Provider=SQLOLEDB.1;Persist Security Info=True;User ID=" & sourceusername & ";Password=" & sourceuserpass & ";Initial Catalog=" & sourcedataname & ";Data Source=" & sourceservername & ";Use Procedure for Prepare=1;Auto Translate=True;Packet Size=4096;Workstation ID=" & sourceservername & ";Use Encryption for Data=False;Tag with column collation when possible=False"""
                    textfile.writeline(html1)
                    html1 = "</script>"
                    textfile.writeline(html1)
                    textfile.Close()
                End If

                If allfiles.name = "connasp.asp" Then
                    '修改连接地址
                    linedata = root.Path & "\" & allfiles.name
                    textfile = fs.OpenTextFile(linedata, 2)
                    html = "<%"
                    textfile.writeline(html)
                    html = "connstr=""Provider=SQLOLEDB.1;Persist Security Info=True;User ID=" & destusername & ";Password=" & destuserpass & ";Initial Catalog=" & destdataname & ";Data Source=" & destservername & ";Use Procedure for Prepare=1;Auto Translate=True;Packet Size=4096;Workstation ID=" & destservername & ";Use Encryption for Data=False;Tag with column collation when possible=False"""
                    textfile.writeline(html)
                    html1 = "connstr1=""Provider=SQLOLEDB.1;Persist Security Info=True;User ID=" & destusername & ";Password=" & destuserpass & ";Initial Catalog=" & b_destdataname & ";Data Source=" & destservername & ";Use Procedure for Prepare=1;Auto Translate=True;Packet Size=4096;Workstation ID=" & destservername & ";Use Encryption for Data=False;Tag with column collation when possible=False"""
                    textfile.writeline(html1)

                    html1 = "%>"

                    textfile.writeline(html1)
                    textfile.Close()
                End If

                ' connvb.aspx is handled only inside subfolders. The filter above does not exclude
                ' it, so it gets the generic edits first, then is truncated and replaced by a
                ' server script holding the connection string and the database name.
                If allfiles.name = "connvb.aspx" Then
                    linedata = root.Path & "\" & allfiles.name
                    textfile = fs.OpenTextFile(linedata, 2)
                    html = "<script runat=""server"">"
                    textfile.writeline(html)
                    ' The written format is server=...;database=...;uid=...;pwd=... For a server S
                    ' and database D this gives server=S;database=D followed by destusername and
                    ' destuserpass.
                    html = "    Public Shared connstr As String = ""server=" & destservername & ";database=" & destdataname & ";uid=" & destusername & ";pwd=" & destuserpass & """"
                    textfile.writeline(html)
                    html1 = "    Public Shared dwname As String = """ & destdataname & """"
                    textfile.writeline(html1)
                    html1 = "</script>"
                    textfile.writeline(html1)
                    textfile.Close()
                End If

                ' budgetsel.aspx gets two extra edits: an http URL ending in a semicolon is
                ' pointed at asserver, and b_olapname is renamed only where a semicolon follows
                ' it. This runs after the generic pass, so if the catalog was already renamed
                ' there, the second replace finds nothing.
                If allfiles.name = "budgetsel.aspx" Then
                    linedata = f1.path & "\" & allfiles.name
                    textfile = fs.OpenTextFile(linedata, 1)
                    If textfile.AtEndOfStream Then str = "" Else str = textfile.ReadAll
                    str = Replace(str, "=http://devsrv1.example;", "=http://" & asserver & ";")
                    str = Replace(str, "Initial Catalog=" & b_olapname & ";", "Initial Catalog=" & olapname & ";")
                    textfile.Close()
                    textfile = fs.OpenTextFile(linedata, 2)
                    textfile.Write(str)
                    textfile.Close()
                End If
            Next
        Next


    End Sub
End Module
