''' <summary>
''' Rewrites deployment configuration files in the top level of a target folder so that the site
''' points at the chosen IIS server, database servers and databases. modiasp1 walks the folder's
''' files once and clears each file's attributes. It acts on four file names: two are regenerated
''' from scratch with connection strings, and two are read whole, text-substituted and written back.
''' The server names, credentials and database names all come from variables held outside this sub
''' and must be set before the call. Files in subfolders are not touched.
''' </summary>
Module Mmodiasp1
    Public Sub modiasp1(ByRef destdir)
        fs = CreateObject("Scripting.FileSystemObject")
        Dim tmps, tmps1, d, f, flogfile
        d = fs.GetFolder(destdir)
        Dim SourceFolder, msgg
        SourceFolder = d.SubFolders
        Dim SourceFiles
        SourceFiles = d.Files

        SetAttr(d.Path, vbNormal)
        For Each f In SourceFiles
            SetAttr(f.Path, vbNormal)
            If f.Name = "default.inc" Then
                flogfile = d.Path & "\" & f.Name

                ' Mode 1 opens for reading. The whole text is read and the reader closed before
                ' the file is reopened in mode 2, because mode 2 truncates the file and would
                ' otherwise lose its content.
                msgg = fs.OpenTextFile(flogfile, 1)
                tmps = msgg.ReadAll
                ' A link such as //norderia/page becomes //<iisserver>/page, and both old host
                ' forms map to the same target.
                tmps = Replace(tmps, "//norderia/", "//" & iisserver & "/")
                tmps = Replace(tmps, "//devserver.example/", "//" & iisserver & "/")

                msgg.Close()
                msgg = fs.OpenTextFile(flogfile, 2)
                msgg.Write(tmps)
                msgg.Close()
            End If

            If f.Name = "connvb.asp" Then
                flogfile = d.Path & "\" & f.Name
                ' Mode 2 overwrites, so the existing connvb.asp content is discarded and replaced
                ' by a client script block holding two assignments.
                msgg = fs.OpenTextFile(flogfile, 2)
                tmps = "<script language=vbscript>"
                msgg.writeline(tmps)
                ' connstr targets the destination database and connstr1 the source database. Each
                ' is built from its own user, password, catalog and server values, and the server
                ' name is also used as the Workstation ID.
                tmps = "connstr=" & Chr(34) & "Provider=SQLOLEDB.1;Persist Security Info=True;User ID=" & destusername & ";" & "Password=" & destuserpass & ";" & "Initial Catalog=" & destdataname & ";" & "Data Source=" & destservername & ";" & "Use Procedure for Prepare=1;Auto Translate=True;Packet Size=4096;Workstation ID=" & destservername & ";" & "Use Encryption for Data=False;Tag with column collation when possible=False" & Chr(34)
                msgg.writeline(tmps)
                tmps1 = "connstr1=" & Chr(34) & "Provider=SQLOLEDB.1;Persist Security Info=True;User ID=" & sourceusername & ";" & "Password=" & sourceuserpass & ";" & "Initial Catalog=" & sourcedataname & ";" & "Data Source=" & sourceservername & ";" & "Use Procedure for Prepare=1;Auto Translate=True;Packet Size=4096;Workstation ID=" & sourceservername & ";" & "Use Encryption for Data=False;Tag with column collation when possible=False" & Chr(34)
                msgg.writeline(tmps1)
                tmps1 = "</script>"
                msgg.writeline(tmps1)
                msgg.Close()
            End If

            If f.Name = "connasp.asp" Then 'asp3.0的连接
                flogfile = d.Path & "\" & f.Name
                ' The layout matches connvb.asp but is wrapped in ASP server delimiters. Here both
                ' strings use the destination login and server, and connstr1 differs only in using
                ' b_destdataname as its catalog.
                msgg = fs.OpenTextFile(flogfile, 2)
                tmps = "<%"
                msgg.writeline(tmps)
                tmps = "connstr=" & Chr(34) & "Provider=SQLOLEDB.1;Persist Security Info=True;User ID=" & destusername & ";" & "Password=" & destuserpass & ";" & "Initial Catalog=" & destdataname & ";" & "Data Source=" & destservername & ";" & "Use Procedure for Prepare=1;Auto Translate=True;Packet Size=4096;Workstation ID=" & destservername & ";" & "Use Encryption for Data=False;Tag with column collation when possible=False" & Chr(34)
                msgg.writeline(tmps)
                tmps1 = "connstr1=" & Chr(34) & "Provider=SQLOLEDB.1;Persist Security Info=True;User ID=" & destusername & ";" & "Password=" & destuserpass & ";" & "Initial Catalog=" & b_destdataname & ";" & "Data Source=" & destservername & ";" & "Use Procedure for Prepare=1;Auto Translate=True;Packet Size=4096;Workstation ID=" & destservername & ";" & "Use Encryption for Data=False;Tag with column collation when possible=False" & Chr(34)
                msgg.writeline(tmps1)
                tmps1 = "%>"
                msgg.writeline(tmps1)
                msgg.Close()
            End If

            If f.Name = "outlookbar.htm" Then
                flogfile = d.Path & "\" & f.Name
                msgg = fs.OpenTextFile(flogfile, 1)
                tmps = msgg.ReadAll
                ' A blank password is filled in: with destuserpass "abc", "Password=;" becomes
                ' "Password=abc;".
                If InStr(tmps, "Password=;") <> 0 Then
                    tmps = Replace(tmps, "Password=;", "Password=" & destuserpass & ";")
                End If

                ' The check requires the trailing semicolon, but once it passes the replacement
                ' applies to every "Password=YOUR_PASSWORD" occurrence.
                If InStr(tmps, "Password=YOUR_PASSWORD;") <> 0 Then
                    tmps = Replace(tmps, "Password=YOUR_PASSWORD", "Password=" & destuserpass)
                End If


                ' Both old server names are replaced in Data Source and Workstation ID. The
                ' trailing semicolon stops longer names that merely start with them, such as
                ' "norderia2;", from matching.
                tmps = Replace(tmps, "Data Source=norderia;", "Data Source=" & destservername & ";")
                tmps = Replace(tmps, "Workstation ID=norderia;", "Workstation ID=" & destservername & ";")
                tmps = Replace(tmps, "Data Source=devserver.example;", "Data Source=" & destservername & ";")
                tmps = Replace(tmps, "Workstation ID=devserver.example;", "Workstation ID=" & destservername & ";")
                ' This swaps the database name after any equals sign, so "Initial
                ' Catalog=<b_destdataname>" becomes "Initial Catalog=<destdataname>". The file is
                ' then closed and rewritten in the same order used for default.inc.
                tmps = Replace(tmps, "=" & b_destdataname, "=" & destdataname)
                msgg.Close()
                msgg = fs.OpenTextFile(flogfile, 2)
                msgg.Write(tmps)
                msgg.Close()
            End If
        Next
    End Sub
End Module
