' Updates the IIS web folders of each warehouse database listed in the multidatabase table by
' copying site files from the program's working directory. iisupdate reads one slash-delimited
' line of connection details from a text file and opens the default warehouse database. For each
' multidatabase row it then queries that row's own database for its SQL version and install path.
' The default database gets the full site tree plus its powerbi_default folder, while other
' databases get only the powerbi_default contents. Module-level variables hold the details of the
' row being processed, and each outcome is reported through TipMsg.
Imports System.IO
Module M_iisupdate
    Public sourceservername, destservername
    Public progname As String = "IIS更新程序"
    Public sourcedataname As String, destdataname As String
    Public erpbrand As String
    Public b_olapname As String
    Public b_destdataname As String
    Public goPackage As DTS.Package2
    Public connstr As String, connsource As String, conndest As String, connstr1 As String
    Public sourceusername As String, sourceuserpass As String, destusername As String, destuserpass As String
    Public progress As Int16
    Public sourcedir, a, fs, dir_Renamed, destdir
    Public installcode As String, installcode_crypt As String, installkeycode As String, registkeycode As String
    Public strRootPath, strVRName
    Public errcode, currentdir, asdir
    Public instdw As Boolean, instiis As Boolean, iisserver As String, asserver As String
    Public olapname As String, acctname As String, virdir As String
    Public brno, brname, cubename, macadd, isgroup, sqlversion, stime, mdiff, diff, iisstime, dwstime, dwetime, iisetime, hdiff, sdiff, etime
    Public dl3, pkgconn, vresult, vpkgpath, pkgvar, vpkgname, vprodcode
    Public errcode1 As String
    Public vcustname, vemail
    Public pageload As Boolean
    Public goPackageOld As DTS.Package = New DTS.Package
    Public dl = CreateObject("pbcode.code")
    Public dl2 = CreateObject("pbcode.websales")
    Public dl1 = CreateObject("pbcode.reg")

    ''' <summary>
    ''' A zero updatemanager copies every powerbi_default subfolder except manager; any other value
    ''' copies the whole powerbi_default folder, manager included.
    ''' </summary>
    Public Sub iisupdate(ByRef updatemanager)
        Dim keyarr
        Dim keys
        Dim objconn As New ADODB.Connection
        Dim keyline
        Dim connstrbr
        Dim destdir2
        Dim objfolder
        Dim row
        Dim rows
        Dim rst As ADODB.Recordset
        Try
            Dim sql2
            Dim sql3
            fs = CreateObject("scripting.FileSystemObject")
            If Not fs.fileexists("c:\powerbi\datasource.txt") Then
                TipMsg("未找到数据源配置文件c:\powerbi\datasource，请重新进行数据仓库服务器安装！", Tips.提示)
                Exit Sub
            End If
            ' Only the first line of the file is read.
            keys = fs.OpenTextFile("c:\powerbi\datasource.txt")
            keyline = keys.readline
            keys.Close()
            currentdir = CurDir()
            ' The line must hold at least seven "/"-separated fields, indexes 0 to 6. Fewer fields
            ' raise an index error, which the Catch block reports. The loop below overwrites all
            ' of these values, so they only serve to open conndest.
            keyarr = Split(keyline, "/")
            sourceservername = keyarr(0)
            sourceusername = keyarr(1)
            sourceuserpass = keyarr(2)
            sourcedataname = keyarr(3)
            destservername = keyarr(4)
            destusername = keyarr(5)
            destuserpass = keyarr(6)
            ' Opens the database named by b_destdataname using the destination server and
            ' credentials from the file, since that database holds the multidatabase table.
            conndest = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & b_destdataname & ";Data Source=" & destservername
            objconn.Open(conndest)
            sql2 = "select acctname,databasename,sourceservername,sourceuserpass,dwname,destservername,destuserpass,olapname,isgroup,asserver,sourceusername,destusername,iisserver from multidatabase "
            rst = objconn.Execute(sql2)
            If Not rst.EOF Then
                rst.MoveFirst()
                While Not rst.EOF
                    ' Numeric indexes follow the column order of the select above: acctname at
                    ' index 0 is never read. These three values are stored untrimmed, unlike the
                    ' fields below.
                    sourceusername = rst.Fields.Item(10).Value
                    destusername = rst.Fields.Item(11).Value
                    iisserver = rst.Fields.Item(12).Value

                    sourcedataname = Trim(rst.Fields.Item(1).Value)
                    sourceservername = Trim(rst.Fields.Item(2).Value)
                    sourceuserpass = Trim(rst.Fields.Item(3).Value)
                    destdataname = Trim(rst.Fields.Item(4).Value)
                    destservername = Trim(rst.Fields.Item(5).Value)
                    asserver = Trim(rst.Fields.Item("asserver").Value)
                    destuserpass = Trim(rst.Fields.Item(6).Value)
                    olapname = Trim(rst.Fields.Item(7).Value)
                    isgroup = Trim(rst.Fields.Item(8).Value)

                    ' Each row gets its own connection string, so the version and path queries run
                    ' against that row's warehouse rather than the default one.
                    connstrbr = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & destdataname & ";Data Source=" & destservername
                    sql2 = "select fvalue from t_system where fkey='sqlversion'"
                    sqlversion = getsqlvalue(sql2, connstrbr, "string")
                    ' An empty result is treated as SQL 2000, which selects the Powerbi source
                    ' folder below.
                    If sqlversion = "" Then
                        sqlversion = "sql2000"
                    End If
                    sql3 = "select [path] from installinfo"
                    destdir = getsqlvalue(sql3, connstrbr, "string")
                    If destdir <> "" Then
                        If destdataname = b_destdataname Then  '如果是默认版本，则只升级默认库
                            ' Cuts the path just before its powerbi_default segment and drops the
                            ' separating backslash. For example, "D:\web\powerbi_default" gives
                            ' InStr 8, and Left(…, 6) yields "D:\web". If the segment is absent,
                            ' InStr returns 0, Left gets a negative length and raises an
                            ' exception, which ends the whole update in the Catch block.
                            destdir = Left(destdir, InStr(destdir, "powerbi_default") - 2)
                            If Not fs.folderexists(destdir) Then
                                fs.createfolder(destdir)
                            End If
                            ' Any version other than sql2000 uses the Powerbi2005 source tree.
                            If sqlversion = "sql2000" Then
                                sourcedir = currentdir & "\Powerbi"
                            Else
                                sourcedir = currentdir & "\Powerbi2005"
                            End If
                            fs.copyfile(sourcedir & "\*.*", destdir)
                            objfolder = fs.getfolder(sourcedir) '内置的icons的图标文件夹(一次性升级都有)
                            rows = objfolder.SubFolders
                            For Each row In rows '基础数据先全更新了，以后有些文件夹也是需要定期更新的，例如gif文件夹 
                                objfolder = fs.getfolder(row.Path)
                                ' powerbi_default is skipped here because it is copied below under
                                ' the updatemanager rule.
                                If objfolder.Name <> "powerbi_default" Then
                                    If Not fs.folderexists(destdir & "\" & objfolder.Name) Then fs.createfolder(destdir & "\" & objfolder.Name)
                                    fs.copyfolder(row.Path, destdir & "\" & objfolder.Name)
                                End If
                            Next

                            '2014.4.29新增 copy目录结构文件,2005默认版本目录结构与2008相同
                            If sqlversion = "sql2005" Or sqlversion = "sql2008" Then
                                If Not fs.folderexists(destdir & "\train") Then
                                    fs.createfolder(destdir & "\train")
                                End If
                                ' Removing the last four characters turns currentdir\Powerbi2005
                                ' into currentdir\Powerbi, so train is always taken from the
                                ' Powerbi tree.
                                fs.copyfolder(Left(sourcedir, Len(sourcedir) - 4) + "\train", destdir & "\train")
                            End If

                            ' From here sourcedir and destdir2 point at the powerbi_default
                            ' folders, and destdir still holds the parent site folder.
                            sourcedir = sourcedir & "\powerbi_default"
                            destdir2 = destdir & "\powerbi_default"
                            If (Not System.IO.Directory.Exists(destdir2)) Then
                                System.IO.Directory.CreateDirectory(destdir2)
                            End If

                            If updatemanager = 0 Then
                                objfolder = fs.getfolder(sourcedir)
                                rows = objfolder.SubFolders
                                ' Root files are copied and passed to modiasp1 first. Each copied
                                ' subfolder then goes through modiasp separately.
                                fs.copyfile(sourcedir & "\*.*", destdir2) '先拷贝根目录下的文件
                                modiasp1(destdir2)
                                For Each row In rows
                                    objfolder = fs.getfolder(row.Path)
                                    If objfolder.Name <> "manager" Then  '升级时不要manager目录
                                        fs.copyfolder(row.Path, destdir2 & "\" & objfolder.Name)
                                        modiasp(destdir2 & "\" & objfolder.Name)
                                    End If
                                Next
                            Else
                                fs.copyfolder(sourcedir, destdir2)
                                modiasp(destdir2)
                            End If
                            ' The parent site folder also goes through modiasp1 after its
                            ' powerbi_default contents are updated.
                            modiasp1(destdir)


                        Else
                            ' For a non-default database, the install path is used unchanged as
                            ' the target, and only the powerbi_default contents are copied into
                            ' it.
                            If sqlversion = "sql2000" Then
                                sourcedir = currentdir & "\Powerbi\powerbi_default"
                            Else
                                sourcedir = currentdir & "\Powerbi2005\powerbi_default"
                            End If
                            If Not fs.folderexists(destdir) Then
                                fs.createfolder(destdir)
                            End If

                            If updatemanager = 0 Then

                                objfolder = fs.getfolder(sourcedir)
                                rows = objfolder.SubFolders
                                fs.copyfile(sourcedir & "\*.*", destdir)  '先拷贝根目录下的文件
                                modiasp1(destdir)
                                For Each row In rows
                                    objfolder = fs.getfolder(row.Path)
                                    If objfolder.Name <> "manager" Then  '升级时不要manager目录
                                        fs.copyfolder(row.Path, destdir & "\" & objfolder.Name)
                                        modiasp(destdir & "\" & objfolder.Name)
                                    End If
                                Next
                            Else
                                fs.copyfolder(sourcedir, destdir)
                                modiasp(destdir)
                            End If
                        End If
                    Else
                        ' A row without an install path is only reported, and the loop goes on to
                        ' the next row.
                        TipMsg("安装路径错误！", Tips.提示)
                    End If
                    rst.MoveNext()
                End While
            End If
            ' Shown after the loop even if some rows reported a path error.
            TipMsg("IIS目录升级完成！", Tips.提示)
        Catch e As Exception
            ' Any exception stops the remaining rows, so later databases are left without updates.
            TipMsg(e.Message.ToString, Tips.提示)
            Exit Sub
        Finally
            ' rst is still Nothing if the failure happened before the query ran, so it is checked
            ' before its state is read.
            If Not rst Is Nothing Then
                If rst.State = ADODB.ObjectStateEnum.adStateOpen Then rst.Close()
            End If
            rst = Nothing
            If objconn.State = ADODB.ObjectStateEnum.adStateOpen Then objconn.Close()
            objconn = Nothing
        End Try
    End Sub
End Module
