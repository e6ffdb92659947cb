Imports Microsoft.SqlServer.Dts.Runtime
Imports Microsoft.SqlServer.Dts.Pipeline.Wrapper
Imports System.Windows.Forms

''' <summary>
''' Turns theme metadata kept in a warehouse database into password-protected SSIS packages, and
''' reads such packages back into that metadata. createdtsx walks the t_theme rows of a project and
''' builds one Package per theme: connection managers, variables, optional preset tasks, SQL, script
''' and Analysis Services tasks, and data flows. It then chains the tasks with precedence
''' constraints, saves the package with a password from dtsgencode, and can run it through
''' ExecutePackage. dtsx2meta does the reverse: it loads a package, inserts the theme, connection,
''' variable and task rows, and calls setorder to renumber forder from the package's constraints.
''' errcode and taskname are instance fields, and dataflowmap and setorder also append to errcode,
''' so overlapping calls on one instance share them.
''' </summary>
<Microsoft.VisualBasic.ComClass("25957DBD-825F-42b4-8043-58EB2E15BDDB", "3F8F26EB-DDBF-496d-99E5-5515E10939E8", _
                                "57D94F42-2B17-4940-AA53-A535EEC3AF9F")> _
Public Class ComClasstodtsx

#Region "COM GUIDs"
    ''' <summary>
    ''' These three constants carry the same GUID strings that the ComClass attribute above receives
    ''' for the class, interface and events, so editing one set without the other leaves them
    ''' disagreeing.
    ''' </summary>
    Public Const ClassId As String = "25957DBD-825F-42b4-8043-58EB2E15BDDB"
    Public Const InterfaceId As String = "3F8F26EB-DDBF-496d-99E5-5515E10939E8"
    Public Const EventsId As String = "57D94F42-2B17-4940-AA53-A535EEC3AF9F"
#End Region

    ''' <summary>
    ''' 根据元数据生成Dtsx文件，如果autogen=true则会自动生成框架任务。
    ''' </summary>
    ''' <param name="conndw"></param>
    ''' <param name="filepath"></param>
    ''' <param name="themename"></param>
    ''' <param name="projid"></param>
    ''' <param name="autogen"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private errcode As String = ""
    ''' <summary>
    ''' taskname is instance state shared with errcode. createdtsx sets taskname before building
    ''' each task, so its Catch can name the task that failed. errcode collects messages from
    ''' createdtsx, dataflowmap and setorder. Because both live on the instance, two calls running
    ''' at once on one object would overwrite each other's values.
    ''' </summary>
    Private taskname As String
    ''' <summary>
    ''' Returns an empty string when every matching theme was saved, and also run if isexec is set,
    ''' without error; otherwise the returned text holds the accumulated messages. One package file
    ''' is written per t_theme row of projid whose fname matches themename. Each file is saved at
    ''' the end of its own loop pass, so files written before an exception stay on disk. isetl keeps
    ''' run results and the final error text out of message boxes and the clipboard.
    ''' </summary>
    Public Function createdtsx(ByVal conndw As String, ByVal filepath As String, ByVal themename As String, ByVal projid As Integer, Optional ByVal autogen As Boolean = False, Optional ByVal isexec As Boolean = False, Optional ByVal pwd As String = "", Optional ByVal isetl As Boolean = False) As String
        Dim dbtype As Integer
        Dim conn As New ADODB.Connection
        Dim sql As String
        Dim rs1, rs2, rs3 As ADODB.Recordset
        Dim i, j As Integer
        Dim tablename As String = ""
        ' The cap applies only when j is 0. countzhishutask is declared outside the theme loop and
        ' never reset, so the count runs across all themes of one call. With a cap of 3 and two
        ' themes holding two data flows each, the first theme gets both and the second only one.
        Dim maxzhishutask As Integer = 3 '每个包最大的直属任务数
        Dim countzhishutask As Integer = 0 '目前的直属任务数

        ' errcode is a field, so it is cleared here; otherwise messages left by an earlier call,
        ' including dataflowmap or setorder lines, would be returned again.
        errcode = ""
        Try
            ' j acts as a flag. It is 1 when pwd equals the fixed string tested here or when
            ' ComClasstoOlap.readregistcode("DT", conndw) returns True, and 0 otherwise. A value
            ' of 0 turns on the data flow cap, and j is used for nothing else.
            If pwd = "tmodgvlqwr" Then
                '如果密码是tmodgvlqwr那将不检测。
                j = 1
            ElseIf ComClasstoOlap.readregistcode("DT", conndw) Then
                j = 1
            Else
                j = 0
            End If

            ' This ADODB connection serves every metadata query made through conn.Execute in this
            ' method. The Finally block closes it on every exit path, including the early Exit Try
            ' when no theme matches.
            conn.Open(conndw)
            ' sqlquote doubles the quotes in themename before it goes into a LIKE pattern, so %
            ' and _ still act as wildcards. For example, "sales%" yields one package for each
            ' theme whose name starts with sales, written in forder order.
            If themename <> "" Then
                '根据名称从元数据中读取主题，如果找到多个主题那就逐一生成dtsx文件。 
                '这个功能是为了批量生成dtsx文件设计的。
                sql = "select * from t_theme where fprojid=" & projid & " and fname like '" & sqlquote(themename) & "'  order by forder"
            Else
                ''如果没有指明themename那就全部生成。
                sql = "select * from t_theme where fprojid=" & projid & " order by forder"
            End If
            rs1 = conn.Execute(sql)
            ' An empty result returns at once with this message. For an empty themename it means
            ' the project has no themes at all, and the brackets in the message stay empty.
            If rs1.EOF Then
                errcode = "找不到名称[" & themename & "]的数据转换主题！"
                createdtsx = errcode
                Exit Try
            End If
            ' Each pass builds one complete package in memory and saves it before moving on. The
            ' name arrays and their indexes are declared inside the loop, so they start empty for
            ' every theme.
            Do Until rs1.EOF
                ' New String(100) gives slots 0 to 100, and each index is raised before it is
                ' written, so slot 0 stays Nothing and names start at 1, where the constraint
                ' loops begin. A 101st name in one array raises an index error that ends the whole
                ' call in the Catch. In the code, taskcomarray receives preset tasks and tasks
                ' with fisafterdataflow=0, taskarray2 receives tasks with fisafterdataflow=1, and
                ' taskarray3 receives data flows.
                Dim taskcomarray As String() = New String(100) {} '第一个数组是直属任务+数据流任务，第二个数组是容器任务，第三个是数据流任务
                Dim taskcomarrayindex As Integer = 0
                Dim taskarray2 As String() = New String(100) {}
                Dim taskarray2index As Integer = 0
                Dim taskarray3 As String() = New String(100) {}
                Dim taskarray3index As Integer = 0
                Dim dtsxname As String = CType(rs1.Fields("fname").Value, Object).ToString
                ' themeid keys every later query for this theme: connections, variables, preset
                ' tables and tasks.
                Dim themeid As Integer = rs1.Fields("fid").Value
                ' pkg serves only as a helper here: its PipelineComponentInfos are searched for
                ' the DataReader source, and its SaveToXml writes dtsx to disk.
                Dim pkg As New Microsoft.SqlServer.Dts.Runtime.Application
                Dim dtsx As New Package
                dtsx.Name = dtsxname
                '处理连接管理器。
                sql = "select b.*,c.fname as ftypename from t_themeconnstr a join t_connstr b on a.fconnid=b.fid join t_type c on b.ftype=c.fitemid where c.fclassid=8 and a.fthemeid=" & themeid
                ' Each row is one connection linked to the theme through t_themeconnstr. ftypename
                ' is the t_type name (class 8) and is used as the connection manager's creation
                ' name. fname becomes the manager name that tasks and data flows later look up.
                rs2 = conn.Execute(sql)
                Do Until rs2.EOF
                    Dim clsid As String = ""
                    Dim mycsv As DataTable
                    ' Registered ADO.NET providers are scanned for one whose invariant name
                    ' contains MySqlClient. Its assembly-qualified name is turned into an ADO.NET
                    ' creation name by swapping the factory type for the connection type: a name
                    ' containing "MySqlClientFactory, …" becomes "ADO.NET:" followed by the same
                    ' name with "MySqlConnection, …". The last match wins, and clsid stays empty
                    ' when none matches.
                    mycsv = System.Data.Common.DbProviderFactories.GetFactoryClasses
                    For i = 0 To mycsv.Rows.Count - 1
                        If mycsv.Rows(i)("InvariantName").ToString.IndexOf("MySqlClient") >= 0 Then
                            clsid = "ADO.NET:" & mycsv.Rows(i)("AssemblyQualifiedName").ToString.Replace("MySqlClientFactory,", "MySqlConnection,")
                        End If
                    Next
                    Dim cm As ConnectionManager
                    ' Only rows whose type name is exactly MySqlClient use the built clsid.
                    ' dtsx2meta maps any creation name containing MySqlClient back to this type
                    ' name, so both directions agree.
                    If rs2.Fields("ftypename").Value = "MySqlClient" Then
                        'MySqlClient比较特殊，不能用ADO.NET它的名称
                        cm = dtsx.Connections.Add(clsid)
                    Else
                        cm = dtsx.Connections.Add(rs2.Fields("ftypename").Value)
                    End If
                    cm.Name = rs2.Fields("fname").Value
                    ' The stored fconnstr is copied as it is. Data flow components acquire these
                    ' connections during generation, so the string must work from the machine
                    ' running createdtsx.
                    cm.ConnectionString = rs2.Fields("fconnstr").Value
                    dtsx.PackageType = DTSPackageType.[Default]
                    rs2.MoveNext()
                Loop
                '处理主题变量。
                sql = "select b.fname,b.fvalue,c.fname as fdatatypename from t_themevars a join t_variables b on a.fvarid=b.fid join t_type c on b.fdatatype=c.fitemid where c.fclassid=7 and a.fthemeid=" & themeid & " order by b.fid"

                rs2 = conn.Execute(sql)
                Do Until rs2.EOF
                    ' Variables are read in fid order and added to the "用户" namespace as writable.
                    ' A variable whose type name is not one of the four converted below keeps the
                    ' raw recordset value.
                    Dim varname As String = rs2.Fields("fname").Value
                    Dim varvalue As Object = rs2.Fields("fvalue").Value
                    ' These conversions throw on text that does not parse, for example fvalue
                    ' "abc" with type Int32. The exception ends the whole call in the Catch, under
                    ' whatever taskname currently holds.
                    If rs2.Fields("fdatatypename").Value = "Int32" Then varvalue = CType(varvalue, Integer)
                    If rs2.Fields("fdatatypename").Value = "Double" Then varvalue = CType(varvalue, Double)
                    If rs2.Fields("fdatatypename").Value = "Boolean" Then varvalue = CType(varvalue, Boolean)
                    If rs2.Fields("fdatatypename").Value = "DateTime" Then varvalue = CType(varvalue, Date)

                    ' The SSIS data type of the new variable follows the .NET type of varvalue,
                    ' which is why the value is converted first. Without the conversion, an Int32
                    ' row would still arrive as the raw recordset value and take that type
                    ' instead.
                    Dim var As Variable = dtsx.Variables.Add(varname, False, "用户", varvalue)
                    rs2.MoveNext()
                Loop

                ' With autogen the package first gets a preset task that copies all user variables
                ' into t_par. It then gets one preset task per temporary destination table, which
                ' creates the table and removes rows. Every preset name starts with the prefix
                ' that dtsx2meta skips, so reading the package back does not turn these into
                ' metadata tasks.
                If autogen Then
                    '自动生成表初始化任务，需要保存变量，
                    Dim par1 As Object
                    Dim parbinding As Object
                    ' taskhost1 is reused for every preset task in this block. This first one is
                    ' pushed into taskcomarray before any other task, so it takes slot 1 and heads
                    ' the chain built at the end.
                    Dim taskhost1 As TaskHost = dtsx.Executables.Add("STOCK:SQLTask")
                    taskhost1.Name = "系统预设任务：保存变量"
                    taskname = "系统预设任务：保存变量"


                    taskcomarrayindex += 1 '需要生成优先约束
                    taskcomarray(taskcomarrayindex) = "系统预设任务：保存变量"
                    par1 = taskhost1.InnerObject

                    ' connname is the name of the theme connection with fsource=2 and ftype '1',
                    ' and both kinds of preset task run on it. tempconnstr below is read from the
                    ' same row, so the two always describe one connection.
                    sql = "select a.fname from t_connstr a join t_themeconnstr b on a.fid=b.fconnid where b.fthemeid=" & themeid & " and a.fsource=2 and a.ftype='1'"
                    Dim connname As String = sqlexec.getsqlvalue(sql, conndw, "string")
                    taskhost1.Properties("Connection").SetValue(taskhost1, connname)

                    '临时连接
                    sql = "select a.fconnstr from t_connstr a join t_themeconnstr b on a.fid=b.fconnid where b.fthemeid=" & themeid & " and a.fsource=2 and a.ftype='1'"
                    Dim tempconnstr As String = sqlexec.getsqlvalue(sql, conndw, "string")

                    taskhost1.Properties("Connection").SetValue(taskhost1, connname)
                    ' Source type 1 means the statement text itself sits in SqlStatementSource.
                    ' dtsx2meta gives value 1 the same meaning when it reads parameter bindings
                    ' back.
                    taskhost1.Properties("SqlStatementSourceType").SetValue(taskhost1, 1)
                    Dim p As Integer = 0
                    ' The statement clears t_par and inserts one row per user variable with a ?
                    ' placeholder, and the bindings are created in the same order. For example,
                    ' user variables v_brno then v_startdate_tran give "delete from t_par; insert
                    ' into t_par values('v_brno',?); insert into t_par
                    ' values('v_startdate_tran',?);" with bindings named 0 and 1.
                    sql = "delete from t_par;" & vbCrLf
                    For Each var As Variable In dtsx.Variables
                        ' Only the "用户" namespace is copied, so system variables never reach t_par
                        ' and never take a binding ordinal.
                        If var.Namespace = "用户" Then
                            sql &= "insert into t_par values('" & var.Name & "',?);" & vbCrLf
                            parbinding = par1.ParameterBindings.Add()
                            parbinding.DtsVariableName = "用户::" & var.Name
                            ' Char, String and every type not named below bind as 129.
                            dbtype = 129
                            If var.DataType = TypeCode.Int16 Or var.DataType = TypeCode.Int32 Or var.DataType = TypeCode.Int64 Then
                                dbtype = 5
                            End If
                            If var.DataType = TypeCode.DateTime Then
                                dbtype = 7
                            End If

                            parbinding.DataType = dbtype
                            ' p moves only when a binding is added, so the ordinals stay dense and
                            ' line up with the order of the ? placeholders.
                            parbinding.ParameterName = p.ToString
                            p += 1
                        End If
                    Next
                    ' The statement is assigned after the loop because it is built in the same
                    ' pass as the bindings.
                    taskhost1.Properties("SqlStatementSource").SetValue(taskhost1, sql)


                    ' Only destination tables flagged ftemptable=1 are returned, and distinct
                    ' keeps a table shared by several tasks to a single preset task. Because of
                    ' the isnull filter every row has ftemptable set, so the "_temp" suffix below
                    ' is added for every table in this loop.
                    sql = "select distinct b.* from t_task a join t_tables b on a.fdesttableid=b.fid where a.fthemeid=" & themeid & "  and isnull(ftemptable,0)=1 "
                    rs2 = conn.Execute(sql)
                    Do Until rs2.EOF
                        Dim inittablename As String = rs2.Fields("fname").Value
                        If rs2.Fields("ftemptable").Value Then
                            inittablename &= "_temp"
                        End If
                        ' The script from AppHelper.gencript runs once now on tempconnstr and is
                        ' also placed in the preset task, so it runs again each time the package
                        ' executes. For example, a table named orders gives a script for
                        ' orders_temp.
                        Dim cresql As String = AppHelper.gencript(conndw, rs2.Fields("fid").Value, inittablename)
                        sqlexec.executeSQLbyTran(cresql, tempconnstr) '由于generatetable使用的是临时连接中的表，所以必须使用临时连接。
                        '接着生成清空表记录的SQL
                        Dim delsql As String = ""
                        ' fperiod chooses the delete. -1 empties the table named fname, -2 leaves
                        ' delsql empty so the task runs only the creation script, and any other
                        ' value deletes by date and branch. The deletes target fname without the
                        ' _temp suffix, while the script above is built for the _temp name.
                        If rs2.Fields("fperiod").Value = -1 Then  '清空整个表
                            delsql = "delete from " & rs2.Fields("fname").Value
                        ElseIf rs2.Fields("fperiod").Value = -2 Then
                            '全量
                        Else
                            ' The declared variables are filled from t_par, which only holds
                            ' values after the save-variables task has run. That task sits in slot
                            ' 1 of the preset chain, so it precedes every table task when the
                            ' package runs.
                            delsql = "declare @v_brno varchar(2),@v_startdate_tran datetime,@v_startdate_acct datetime " & _
                                        "select @v_brno=fvalue from t_par where fname='v_brno' " & _
                                        "select @v_startdate_tran=fvalue from t_par where fname='v_startdate_tran' " & _
                                        "select @v_startdate_acct=fvalue from t_par where fname='v_startdate_acct'"
                            sql = "select fname from t_fields where fisupdatedate=1 and ftableid=" & rs2.Fields("fid").Value   '获取时间字段名称
                            Dim datefieldname As String = sqlexec.getsqlvalue(sql, conndw, "string")
                            ' If the table has no field flagged fisupdatedate, the lookup gives no
                            ' name. delsql then keeps only the declarations and selects, and no
                            ' rows are deleted.
                            If datefieldname <> "" Then
                                ' fdatetype 1 compares against v_startdate_tran and any other
                                ' value against v_startdate_acct. Both also require fbr to equal
                                ' v_brno, for example "delete from orders where
                                ' trandate>=@v_startdate_tran and fbr=@v_brno".
                                If rs2.Fields("fdatetype").Value = 1 Then  '交易日期
                                    delsql &= " delete from " & rs2.Fields("fname").Value & " where " & datefieldname & ">=@v_startdate_tran and fbr=@v_brno"
                                Else   '账务日期
                                    delsql &= " delete from " & rs2.Fields("fname").Value & " where " & datefieldname & ">=@v_startdate_acct and fbr=@v_brno"
                                End If
                            End If

                        End If

                        taskhost1 = dtsx.Executables.Add("STOCK:SQLTask")
                        ' Each task name embeds its table name, so different tables give different
                        ' names; the constraint loops find executables by these names.
                        taskhost1.Name = "系统预设任务：" & rs2.Fields("fname").Value & "表初始化并删除记录"
                        taskname = "系统预设任务：" & rs2.Fields("fname").Value & "表初始化并删除记录"
                        taskcomarrayindex += 1 '需要生成优先约束
                        taskcomarray(taskcomarrayindex) = "系统预设任务：" & rs2.Fields("fname").Value & "表初始化并删除记录"

                        taskhost1.Properties("Connection").SetValue(taskhost1, connname)
                        taskhost1.Properties("SqlStatementSourceType").SetValue(taskhost1, 1)
                        ' The creation script comes first and the delete second, separated by a
                        ' line break, in one statement run on connname.
                        taskhost1.Properties("SqlStatementSource").SetValue(taskhost1, cresql & vbCrLf & delsql)
                        rs2.MoveNext()
                    Loop

                End If

                '处理直属任务，将会创建任务输入变量和任务输出变量。
                sql = "select a.*,b.fname as fconnstr from t_task a left join t_connstr b on a.fsourceconnid=b.fid where a.fisafterdataflow=0 and a.ftype in (1,2,3) and a.fthemeid=" & themeid & " order by a.forder"
                ' Direct tasks are types 1 to 3 with fisafterdataflow=0, in forder order. The left
                ' join supplies fconnstr, which is the name of the task's source connection
                ' manager, not a connection string. A task without a source connection gets Null
                ' there.
                rs2 = conn.Execute(sql)
                Do Until rs2.EOF
                    ' taskname is set before anything else is built, so an exception inside this
                    ' task is reported under its name.
                    taskname = rs2.Fields("fname").Value
                    Select Case rs2.Fields("ftype").Value
                        Case 1 '执行SQL语句的任务
                            'sqltask是执行SQL语句的任务，需要定义参数变量。
                            Dim par1 As Object
                            Dim parbinding As Object
                            Dim taskhost1 As TaskHost
                            taskhost1 = dtsx.Executables.Add("STOCK:SQLTask")
                            taskhost1.Name = rs2.Fields("fname").Value
                            taskhost1.Description = rs2.Fields("fdesc").Value
                            taskcomarrayindex += 1
                            taskcomarray(taskcomarrayindex) = rs2.Fields("fname").Value
                            ' Connection takes a connection manager name, which must match one of
                            ' the managers added from t_themeconnstr above.
                            taskhost1.Properties("Connection").SetValue(taskhost1, rs2.Fields("fconnstr").Value)
                            taskhost1.Properties("SqlStatementSourceType").SetValue(taskhost1, rs2.Fields("fsqlsource").Value)
                            ' fsql goes through AppHelper.sqldecode1 with Chr(3). dtsx2meta stores
                            ' SQL task statements after AppHelper.sqlcode with the same Chr(3)
                            ' argument.
                            sql = AppHelper.sqldecode1(rs2.Fields("fsql").Value, Chr(3))
                            ' For source type 2 the decoded text is a file path. A FILE connection
                            ' manager with a six-character AppHelper.keygen name receives the
                            ' path, and the task's source becomes that manager's name. dtsx2meta
                            ' reverses this by looking the name up in t_connstr after importing
                            ' the package's connections.
                            If rs2.Fields("fsqlsource").Value = 2 Then
                                Dim cmtemp As ConnectionManager = dtsx.Connections.Add("FILE")
                                cmtemp.Name = AppHelper.keygen(6)
                                cmtemp.ConnectionString = sql
                                sql = cmtemp.Name

                            End If
                            taskhost1.Properties("SqlStatementSource").SetValue(taskhost1, sql)

                            par1 = taskhost1.InnerObject
                            ' Bindings are named 0, 1, 2 in the order the t_taskvar rows come
                            ' back. The query has no order by, so that row order decides which ?
                            ' each variable fills.
                            Dim seq As Int16 = 0
                            sql = "select b.fname,b.fvalue,c.fname as fdatatype from t_taskvar a join t_variables b on a.fvarid=b.fid join t_type c on b.fdatatype=c.fitemid where c.fclassid=7 and a.ftaskid=" & rs2.Fields("fid").Value
                            rs3 = conn.Execute(sql)
                            Do Until rs3.EOF
                                parbinding = par1.ParameterBindings.Add()
                                parbinding.DtsVariableName = "用户::" & rs3.Fields("fname").Value
                                dbtype = 129
                                ' The type is matched by name. Any name containing "int" (for
                                ' example "Int32" or "Int64") takes 5, "datetime" takes 7, and
                                ' everything else, Char and String included, stays at 129.
                                If rs3.Fields("fdatatype").Value.ToString.ToLower = "char" Or rs3.Fields("fdatatype").Value.ToString.ToLower = "string" Then
                                    dbtype = 129
                                End If
                                If rs3.Fields("fdatatype").Value.ToString.ToLower.IndexOf("int") >= 0 Then
                                    dbtype = 5
                                End If
                                If rs3.Fields("fdatatype").Value.ToString.ToLower = "datetime" Then
                                    dbtype = 7
                                End If
                                parbinding.DataType = dbtype
                                parbinding.ParameterName = seq.ToString
                                seq += 1
                                rs3.MoveNext()
                            Loop

                        ' Script tasks get only their language and two variable lists here, each
                        ' list written as comma-joined qualified names.
                        Case 2 '执行脚本任务
                            Dim taskhost1 As TaskHost = dtsx.Executables.Add("STOCK:ScriptTask")
                            taskhost1.Name = rs2.Fields("fname").Value
                            taskhost1.Description = rs2.Fields("fdesc").Value
                            taskcomarrayindex += 1
                            taskcomarray(taskcomarrayindex) = rs2.Fields("fname").Value
                            Dim [readonly] As String = ""
                            Dim readwrite As String = ""
                            '处理只读变量
                            taskhost1.Properties("ScriptLanguage").SetValue(taskhost1, rs2.Fields("fscriptlanguage").Value)

                            ' Read-only and read-write links come from two queries split on
                            ' freadonly, which gives the two separate property lists.
                            sql = "select b.fname from t_taskvar a join t_variables b on a.fvarid=b.fid where a.ftaskid=" & rs2.Fields("fid").Value & " and a.freadonly=1 "
                            rs3 = conn.Execute(sql)
                            Do Until rs3.EOF
                                '直接生成变量串
                                If [readonly].Trim <> "" Then
                                    [readonly] &= ",用户::" & rs3.Fields("fname").Value
                                Else
                                    [readonly] = "用户::" & rs3.Fields("fname").Value
                                End If
                                rs3.MoveNext()
                            Loop
                            taskhost1.Properties("ReadOnlyVariables").SetValue(taskhost1, [readonly])

                            '处理可读写变量
                            sql = "select b.fname from t_taskvar a join t_variables b on a.fvarid=b.fid where a.ftaskid=" & rs2.Fields("fid").Value & " and a.freadonly=0 "
                            rs3 = conn.Execute(sql)
                            Do Until rs3.EOF
                                '直接生成变量串
                                If readwrite.Trim <> "" Then
                                    readwrite &= ",用户::" & rs3.Fields("fname").Value
                                Else
                                    readwrite = "用户::" & rs3.Fields("fname").Value
                                End If
                                rs3.MoveNext()
                            Loop
                            taskhost1.Properties("ReadWriteVariables").SetValue(taskhost1, readwrite)

                            Dim taskscript As Microsoft.SqlServer.Dts.Tasks.ScriptTask.ScriptTask = TryCast(taskhost1.InnerObject, Microsoft.SqlServer.Dts.Tasks.ScriptTask.ScriptTask)

                            Dim scriptfile As String = "dts://Scripts/" & taskscript.ScriptProjectName & "/ScriptMain.vsaitem"
                            sql = AppHelper.sqldecode1(rs2.Fields("fsql").Value, Chr(3))

                            '先复制项目和主要代码文件到包文件中去。
                            scriptfile = "dts://Scripts/" & taskscript.ScriptProjectName & "/" & taskscript.ScriptProjectName & ".vsaproj"
                            sql = AppHelper.sqldecode1(rs2.Fields("fsql1").Value, Chr(3))
                        ' Type 3 builds an Analysis Services task. fsqlsource 2 gives a DDL task
                        ' whose Source is a variable list; any other value gives a processing task
                        ' whose ProcessingCommands is the decoded fsql.
                        Case 3 '孤立的或者处于数据流前面的SSAS类型任务。
                            If rs2.Fields("fsqlsource").Value = 2 Then
                                ' The task is added by its full assembly-qualified type name
                                ' instead of a STOCK moniker. dtsx2meta recognises these tasks by
                                ' DTSProcessingTask and DDLTask inside CreationName.
                                Dim taskhost1 As TaskHost = dtsx.Executables.Add("Microsoft.DataTransformationServices.Tasks.DTSProcessingTask.ASExecuteDDLTask, Microsoft.SqlServer.ASTasks, Version=10.0.0.0, Culture=neutral, PublicKeyToken=89845dcd8080cc91")
                                taskhost1.Name = rs2.Fields("fname").Value
                                taskhost1.Description = rs2.Fields("fdesc").Value
                                taskcomarrayindex += 1
                                taskcomarray(taskcomarrayindex) = rs2.Fields("fname").Value
                                ' SourceType receives fsqlsource, which is 2 on this branch;
                                ' dtsx2meta treats source type 2 as a variable source.
                                taskhost1.Properties("ConnectionName").SetValue(taskhost1, rs2.Fields("fconnstr").Value)
                                taskhost1.Properties("SourceType").SetValue(taskhost1, rs2.Fields("fsqlsource").Value)
                                If rs2.Fields("fsqlsource").Value = 2 Then
                                    Dim tempstr As String = ""
                                    ' All t_taskvar links are joined here, whatever their
                                    ' freadonly value. dtsx2meta reads Source back as one variable
                                    ' name, so only a one-variable list such as "用户::cmd" maps
                                    ' back to a linked variable.
                                    sql = "select b.fname from t_taskvar a join t_variables b on a.fvarid=b.fid where a.ftaskid=" & rs2.Fields("fid").Value
                                    rs3 = conn.Execute(sql)
                                    Do Until rs3.EOF
                                        '直接生成变量串
                                        If tempstr.Trim <> "" Then
                                            tempstr &= ",用户::" & rs3.Fields("fname").Value
                                        Else
                                            tempstr = "用户::" & rs3.Fields("fname").Value
                                        End If
                                        rs3.MoveNext()
                                    Loop
                                    taskhost1.Properties("Source").SetValue(taskhost1, tempstr)
                                End If
                            Else
                                Dim taskhost1 As TaskHost = dtsx.Executables.Add("Microsoft.DataTransformationServices.Tasks.DTSProcessingTask.DTSProcessingTask, Microsoft.SqlServer.ASTasks, Version=10.0.0.0, Culture=neutral, PublicKeyToken=89845dcd8080cc91")
                                taskhost1.Name = rs2.Fields("fname").Value
                                taskhost1.Description = rs2.Fields("fdesc").Value
                                taskcomarrayindex += 1
                                taskcomarray(taskcomarrayindex) = rs2.Fields("fname").Value

                                taskhost1.Properties("ConnectionName").SetValue(taskhost1, rs2.Fields("fconnstr").Value)
                                ' ProcessingCommands gets the decoded fsql, and dtsx2meta stores
                                ' this property into fsql when it reads the package.
                                taskhost1.Properties("ProcessingCommands").SetValue(taskhost1, AppHelper.sqldecode1(rs2.Fields("fsql").Value, Chr(3)))

                            End If

                    End Select

                    rs2.MoveNext()
                Loop

                '处理完毕直属任务，接着开始处理数据流任务。
                sql = "select a.fid,a.fname,a.fdesc,a.fsqlsource,a.fsql,case when b.ftemptable=1 then b.fname+'_temp' else b.fname end as ftablename,c.fname as fconnsource,c.ftype as fconntype,d.fname as fconndest,d.fconnstr as fdestconnstr from t_task a join t_tables b on a.fdesttableid=b.fid join t_connstr c on a.fsourceconnid=c.fid join t_connstr d on a.fdestconnid=d.fid where a.ftype=4 and a.fthemeid=" & themeid & " order by a.forder"
                ' Data flows are type 4 tasks, in forder order. The inner joins to t_tables and to
                ' both t_connstr rows drop any task missing its destination table or either
                ' connection. ftablename carries the _temp suffix exactly when ftemptable=1,
                ' matching the preset tables. fconnsource and fconndest are manager names, and
                ' fdestconnstr is the destination connection string handed to dataflowmap.
                rs2 = conn.Execute(sql)
                Do Until rs2.EOF
                    ' The counter is raised before the test, so with a cap of 3 the fourth data
                    ' flow ends the loop and only three are built.
                    countzhishutask += 1
                    If j = 0 And countzhishutask > maxzhishutask Then
                        Exit Do
                    End If
                    taskname = rs2.Fields("fname").Value
                    '转换数据的任务类型是数据流任务
                    Dim taskhost1 As TaskHost = dtsx.Executables.Add("STOCK:PipelineTask")
                    taskhost1.Name = rs2.Fields("fname").Value
                    taskhost1.Description = rs2.Fields("fdesc").Value
                    taskarray3index += 1
                    taskarray3(taskarray3index) = rs2.Fields("fname").Value

                    ' The pipeline task's InnerObject is cast to MainPipe to reach its component
                    ' and path collections.
                    Dim pline As MainPipe = taskhost1.InnerObject

                    Dim metadata1 As IDTSComponentMetaData100 = pline.ComponentMetaDataCollection.[New]()

                    Dim instancesource As CManagedComponentWrapper = New CManagedComponentWrapper

                    '如果是ODBC的任务，那么使用DataSetSource
                    If rs2.Fields("fconntype").Value = 5 Or rs2.Fields("fconntype").Value = 6 Then
                        Dim pcif As Microsoft.SqlServer.Dts.Runtime.PipelineComponentInfo
                        For Each pcif In pkg.PipelineComponentInfos
                            If pcif.CreationName.ToString.IndexOf("DataReaderSourceAdapter") >= 0 Then
                                metadata1.ComponentClassID = pkg.PipelineComponentInfos(pcif.CreationName).CreationName
                                Exit For
                            End If
                        Next
                        metadata1.Name = "DataReader Source"
                    Else

                        metadata1.Name = "OLEDBSource"
                        ' Every other connection type uses this fixed class id, and dtsx2meta
                        ' treats a component with this id as a data flow source.
                        metadata1.ComponentClassID = "{BCEFE59B-6819-47F7-A125-63753B33ABB7}"


                    End If
                    ' Instantiate returns the design-time wrapper. ProvideComponentProperties has
                    ' to run before any SetComponentProperty, so that the default properties, the
                    ' output and the runtime connection slot exist.
                    instancesource = metadata1.Instantiate

                    instancesource.ProvideComponentProperties()
                    ' The runtime connection slot is tied to the manager named fconnsource, both
                    ' as an object and by ID. A name missing from dtsx.Connections throws and ends
                    ' the call.
                    If metadata1.RuntimeConnectionCollection.Count > 0 Then
                        metadata1.RuntimeConnectionCollection(0).ConnectionManager = DtsConvert.GetExtendedInterface(dtsx.Connections.Item(rs2.Fields("fconnsource").Value))
                        metadata1.RuntimeConnectionCollection(0).ConnectionManagerID = dtsx.Connections(rs2.Fields("fconnsource").Value).ID
                    End If

                    '处理源的属性
                    instancesource.SetComponentProperty("AccessMode", rs2.Fields("fsqlsource").Value)
                    ' fsqlsource has just been copied into AccessMode. In mode 3 the query comes
                    ' from the variable named in fsql. Otherwise fsql is decoded with
                    ' AppHelper.sqldecode, not the sqldecode1 used for SQL tasks, and set as
                    ' SqlCommand.
                    If rs2.Fields("fsqlsource").Value = 3 Then
                        '如果是变量，那最好是varchar
                        instancesource.SetComponentProperty("SqlCommandVariable", "用户::" & rs2.Fields("fsql").Value)
                    Else
                        Dim tempsqlcmd As String = AppHelper.sqldecode(rs2.Fields("fsql").Value, Chr(3))
                        instancesource.SetComponentProperty("SqlCommand", tempsqlcmd)
                        '处理数据流参数变量。
                        sql = "select b.fname as fvarname  from t_taskvar a join t_variables b on a.fvarid=b.fid where a.ftaskid=" & rs2.Fields("fid").Value & " order by a.forder"
                        rs3 = conn.Execute(sql)
                        Dim index As Integer = 0
                        Do Until rs3.EOF
                            ' The variable is looked up by name in dtsx.Variables, so it must be
                            ' one of the theme variables added above or the lookup throws.
                            Dim varid As String = dtsx.Variables(rs3.Fields("fvarname").Value).ID.ToString
                            instancesource.SetComponentProperty("ParameterMapping", """参数" & index.ToString & """," & varid & ";")
                            index += 1
                            rs3.MoveNext()
                        Loop

                    End If

                    ' Acquiring connections and reinitializing metadata contacts the source at
                    ' generation time and builds the output columns from the query. This must come
                    ' after the connection and command are set and before the path is attached,
                    ' because the path's virtual columns come from these outputs.
                    instancesource.AcquireConnections(Nothing)
                    instancesource.ReinitializeMetaData()
                    instancesource.ReleaseConnections()

                    '创建目的
                    Dim metadata3 As IDTSComponentMetaData100 = pline.ComponentMetaDataCollection.[New]()
                    metadata3.Name = "OLEDB目标"
                    metadata3.ValidateExternalMetadata = False
                    ' This fixed class id marks the destination, and dtsx2meta treats a component
                    ' with this id as the data flow destination.
                    metadata3.ComponentClassID = "{5A0B62E8-D91D-49F5-94A5-7BE58DE508F0}"
                    Dim instancedest As CManagedComponentWrapper = metadata3.Instantiate()

                    instancedest.ProvideComponentProperties()

                    '设置输入输出属性,这里是默认为是数据库连接
                    If metadata3.RuntimeConnectionCollection.Count > 0 Then
                        metadata3.RuntimeConnectionCollection(0).ConnectionManager = DtsConvert.GetExtendedInterface(dtsx.Connections.Item(rs2.Fields("fconndest").Value))
                        metadata3.RuntimeConnectionCollection(0).ConnectionManagerID = dtsx.Connections(rs2.Fields("fconndest").Value).ID
                    End If
                    ' tablename is a method-level variable so that the Catch can name the
                    ' destination table when data flow setup fails.
                    tablename = rs2.Fields("ftablename").Value.ToString.Trim
                    '处理目的的属性
                    '处理目的属性，默认直接使用表。
                    instancedest.SetComponentProperty("AccessMode", 0)
                    ' AccessMode 0 with OpenRowset names the table directly under dbo, for example
                    ' "[dbo].[orders_temp]". dtsx2meta takes the last dot-separated part and
                    ' strips the brackets to get orders_temp back.
                    instancedest.SetComponentProperty("OpenRowset", "[dbo].[" & rs2.Fields("ftablename").Value.ToString.Trim & "]")

                    Dim path As IDTSPath100 = pline.PathCollection.[New]()
                    ' The path links the source's first output to the destination's first input.
                    ' This makes the source columns available as the destination's virtual input
                    ' columns, which dataflowmap walks.
                    path.AttachPathAndPropagateNotifications(metadata1.OutputCollection(0), metadata3.InputCollection(0))

                    'Get the destination's default input and virtual input.
                    Dim input As IDTSInput100 = metadata3.InputCollection(0)
                    Dim vInput As IDTSVirtualInput100 = input.GetVirtualInput()

                    'Iterate through the virtual input column collection.
                    Dim vColumns As IDTSVirtualInputColumnCollection100 = vInput.VirtualInputColumnCollection

                    ' Reinitializing the destination reads the table's columns into its external
                    ' metadata. dataflowmap looks columns up there, so this must run after
                    ' OpenRowset is set and before the mapping.
                    instancedest.AcquireConnections(Nothing)
                    instancedest.ReinitializeMetaData()
                    instancedest.ReleaseConnections()

                    ' fdestconnstr is passed in dataflowmap's conndw parameter, so
                    ' AppHelper.getcolname receives the destination connection string rather than
                    ' the metadata connection.
                    dataflowmap(rs2.Fields("fname").Value, vColumns, input, instancedest, vInput, rs2.Fields("ftablename").Value.ToString, rs2.Fields("fdestconnstr").Value)

                    rs2.MoveNext()
                Loop

                '处理数据流后的任务，仅限于执行SQL任务，脚本任务。暂时不返回本身路径。
                sql = "select a.*,b.fname as fconnstr from t_task a left join t_connstr b on a.fsourceconnid=b.fid where a.fisafterdataflow=1 and a.ftype in (1,2,3) and a.fthemeid=" & themeid & " order by a.forder"
                ' After-data-flow tasks mirror the direct ones but land in taskarray2. Here a SQL
                ' task with source type 2 gets the decoded text straight into SqlStatementSource,
                ' with no FILE connection. Script tasks in this branch also get PreCompile set to
                ' False.
                rs2 = conn.Execute(sql)
                Do Until rs2.EOF
                    taskname = rs2.Fields("fname").Value
                    Select Case rs2.Fields("ftype").Value
                        Case 1 '执行SQL语句的任务
                            'sqltask是执行SQL语句的任务，需要定义参数变量。
                            Dim par1 As Object
                            Dim parbinding As Object
                            Dim taskhost1 As TaskHost
                            taskhost1 = dtsx.Executables.Add("STOCK:SQLTask")
                            taskhost1.Name = rs2.Fields("fname").Value
                            taskhost1.Description = rs2.Fields("fdesc").Value
                            ' taskarray2 follows forder. Its first entry becomes the successor of
                            ' every data flow, and the rest are chained after it.
                            taskarray2index += 1
                            taskarray2(taskarray2index) = rs2.Fields("fname").Value
                            taskhost1.Properties("Connection").SetValue(taskhost1, rs2.Fields("fconnstr").Value)
                            taskhost1.Properties("SqlStatementSourceType").SetValue(taskhost1, rs2.Fields("fsqlsource").Value)
                            sql = AppHelper.sqldecode1(rs2.Fields("fsql").Value, Chr(3))
                            taskhost1.Properties("SqlStatementSource").SetValue(taskhost1, sql)
                            par1 = taskhost1.InnerObject
                            Dim seq As Int16 = 0
                            sql = "select b.fname,b.fvalue,c.fname as fdatatype from t_taskvar a join t_variables b on a.fvarid=b.fid join t_type c on b.fdatatype=c.fitemid where c.fclassid=7 and a.ftaskid=" & rs2.Fields("fid").Value
                            rs3 = conn.Execute(sql)
                            Do Until rs3.EOF
                                parbinding = par1.ParameterBindings.Add()
                                parbinding.DtsVariableName = "用户::" & rs3.Fields("fname").Value
                                dbtype = 129
                                If rs3.Fields("fdatatype").Value.ToString.ToLower = "char" Or rs3.Fields("fdatatype").Value.ToString.ToLower = "string" Then
                                    dbtype = 129
                                End If
                                If rs3.Fields("fdatatype").Value.ToString.ToLower.IndexOf("int") >= 0 Then
                                    dbtype = 5
                                End If
                                If rs3.Fields("fdatatype").Value.ToString.ToLower = "datetime" Then
                                    dbtype = 7
                                End If
                                parbinding.DataType = dbtype
                                parbinding.ParameterName = seq.ToString
                                seq += 1
                                rs3.MoveNext()
                            Loop

                        Case 2 '执行脚本任务
                            Dim taskhost1 As TaskHost = dtsx.Executables.Add("STOCK:ScriptTask")
                            taskhost1.Name = rs2.Fields("fname").Value
                            taskhost1.Description = rs2.Fields("fdesc").Value
                            taskarray2index += 1
                            taskarray2(taskarray2index) = rs2.Fields("fname").Value
                            Dim [readonly] As String = ""
                            Dim readwrite As String = ""
                            '处理只读变量
                            taskhost1.Properties("ScriptLanguage").SetValue(taskhost1, rs2.Fields("fscriptlanguage").Value)

                            sql = "select b.fname from t_taskvar a join t_variables b on a.fvarid=b.fid where a.ftaskid=" & rs2.Fields("fid").Value & " and a.freadonly=1 "
                            rs3 = conn.Execute(sql)
                            Do Until rs3.EOF
                                '直接生成变量串
                                If [readonly].Trim <> "" Then
                                    [readonly] &= ",用户::" & rs3.Fields("fname").Value
                                Else
                                    [readonly] = "用户::" & rs3.Fields("fname").Value
                                End If
                                rs3.MoveNext()
                            Loop
                            taskhost1.Properties("ReadOnlyVariables").SetValue(taskhost1, [readonly])

                            '处理可读写变量
                            sql = "select b.fname from t_taskvar a join t_variables b on a.fvarid=b.fid where a.ftaskid=" & rs2.Fields("fid").Value & " and a.freadonly=0 "
                            rs3 = conn.Execute(sql)
                            Do Until rs3.EOF
                                '直接生成变量串
                                If readwrite.Trim <> "" Then
                                    readwrite &= ",用户::" & rs3.Fields("fname").Value
                                Else
                                    readwrite = "用户::" & rs3.Fields("fname").Value
                                End If
                                rs3.MoveNext()
                            Loop
                            taskhost1.Properties("ReadWriteVariables").SetValue(taskhost1, readwrite)

                            taskhost1.Properties("PreCompile").SetValue(taskhost1, False)

                            Dim taskscript As Microsoft.SqlServer.Dts.Tasks.ScriptTask.ScriptTask = TryCast(taskhost1.InnerObject, Microsoft.SqlServer.Dts.Tasks.ScriptTask.ScriptTask)

                            Dim scriptfile As String = "dts://Scripts/" & taskscript.ScriptProjectName & "/ScriptMain.vsaitem"
                            sql = AppHelper.sqldecode1(rs2.Fields("fsql").Value, Chr(3))
                            '先复制项目和主要代码文件到包文件中去。
                            scriptfile = "dts://Scripts/" & taskscript.ScriptProjectName & "/" & taskscript.ScriptProjectName & ".vsaproj"
                            sql = AppHelper.sqldecode1(rs2.Fields("fsql1").Value, Chr(3))
                        Case 3 '后面包括数据流任务的SSAS任务。
                            If rs2.Fields("fsqlsource").Value = 2 Then
                                Dim taskhost1 As TaskHost = dtsx.Executables.Add("Microsoft.DataTransformationServices.Tasks.DTSProcessingTask.ASExecuteDDLTask, Microsoft.SqlServer.ASTasks, Version=10.0.0.0, Culture=neutral, PublicKeyToken=89845dcd8080cc91")
                                taskhost1.Name = rs2.Fields("fname").Value
                                taskhost1.Description = rs2.Fields("fdesc").Value

                                taskarray2index += 1
                                taskarray2(taskarray2index) = rs2.Fields("fname").Value
                                taskhost1.Properties("ConnectionName").SetValue(taskhost1, rs2.Fields("fconnstr").Value)
                                taskhost1.Properties("SourceType").SetValue(taskhost1, rs2.Fields("fsqlsource").Value)
                                If rs2.Fields("fsqlsource").Value = 2 Then
                                    Dim tempstr As String = ""
                                    sql = "select b.fname from t_taskvar a join t_variables b on a.fvarid=b.fid where a.ftaskid=" & rs2.Fields("fid").Value
                                    rs3 = conn.Execute(sql)
                                    Do Until rs3.EOF
                                        '直接生成变量串
                                        If tempstr.Trim <> "" Then
                                            tempstr &= ",用户::" & rs3.Fields("fname").Value
                                        Else
                                            tempstr = "用户::" & rs3.Fields("fname").Value
                                        End If
                                        rs3.MoveNext()
                                    Loop
                                    taskhost1.Properties("Source").SetValue(taskhost1, tempstr)
                                End If
                            Else
                                Dim taskhost1 As TaskHost = dtsx.Executables.Add("Microsoft.DataTransformationServices.Tasks.DTSProcessingTask.DTSProcessingTask, Microsoft.SqlServer.ASTasks, Version=10.0.0.0, Culture=neutral, PublicKeyToken=89845dcd8080cc91")
                                taskhost1.Name = rs2.Fields("fname").Value
                                taskhost1.Description = rs2.Fields("fdesc").Value

                                taskarray2index += 1
                                taskarray2(taskarray2index) = rs2.Fields("fname").Value

                                taskhost1.Properties("ConnectionName").SetValue(taskhost1, rs2.Fields("fconnstr").Value)
                                taskhost1.Properties("ProcessingCommands").SetValue(taskhost1, AppHelper.sqldecode1(rs2.Fields("fsql").Value, Chr(3)))
                            End If

                    End Select

                    rs2.MoveNext()
                Loop

                '根据顺序生成预制约束

                Dim precon1 As String = ""
                Dim precon2 As String = ""
                Dim prior1 As String = ""
                Dim prior2 As String = ""
                '先将taskcomarray中的任务进行优先约束，然后将直属任务的结果指向taskarray3,数据流任务进行优先约束，然后将任务结果指向taskarray2中的任务，最后将taskarray2中的任务之间进行约束。
                For i = 1 To taskcomarrayindex
                    If taskcomarray(i) Is Nothing Then
                        Exit For
                    Else
                        If i > 1 Then
                            precon1 = taskcomarray(i - 1)
                            precon2 = taskcomarray(i)
                        Else
                            precon1 = taskcomarray(i)
                        End If
                        ' Both names must be non-empty, which skips the first slot and leaves a
                        ' one-task list with no constraint.
                        If precon1 <> "" And precon2 <> "" Then
                            Dim pre1 As PrecedenceConstraint
                            pre1 = dtsx.PrecedenceConstraints.Add(dtsx.Executables(precon1), dtsx.Executables(precon2))
                        End If

                    End If
                Next


                '处理前n个任务，如果之后有任务，那么要把任务优先约束到第一个任务上面去
                '任务完成后指向第一个任务
                If precon2 <> "" Then
                    ' precon1 now holds the last name in taskcomarray. With two or more names it
                    ' comes from precon2; with exactly one name, precon1 already holds it. With no
                    ' names precon1 is empty, and the data flows get no predecessor.
                    precon1 = precon2
                End If

                ' prior2 is the first after-data-flow task. If there is none it stays empty, and
                ' the data flows get no successor.
                If Not taskarray2(1) Is Nothing Then
                    prior2 = taskarray2(1)
                End If
                ' Data flows are not chained to each other: each gets the same predecessor and the
                ' same successor. For example, direct tasks A, B, data flows D1, D2 and after
                ' tasks X, Y give A→B, B→D1, B→D2, D1→X and D2→X, and the next loop adds X→Y.
                For i = 1 To taskarray3index
                    If taskarray3(i) Is Nothing Then
                        Exit For
                    Else
                        precon2 = taskarray3(i)   '将数据流任务次序靠后
                        prior1 = taskarray3(i)
                        If precon1 <> "" And precon2 <> "" Then
                            Dim pre1 As PrecedenceConstraint
                            pre1 = dtsx.PrecedenceConstraints.Add(dtsx.Executables(precon1), dtsx.Executables(precon2))
                        End If
                        If prior1 <> "" And prior2 <> "" Then
                            Dim pre11 As PrecedenceConstraint
                            pre11 = dtsx.PrecedenceConstraints.Add(dtsx.Executables(prior1), dtsx.Executables(prior2))
                        End If
                    End If
                Next


                ' Clearing both names stops the last data flow from being linked into the
                ' taskarray2 chain. The loop then links each after task to the next one.
                precon1 = "" : precon2 = ""
                For i = 1 To taskarray2index
                    If taskarray2(i) Is Nothing Then
                        Exit For
                    Else
                        If i > 1 Then
                            precon1 = taskarray2(i - 1)
                            precon2 = taskarray2(i)
                        Else
                            precon1 = taskarray2(i)
                        End If
                        If precon1 <> "" And precon2 <> "" Then
                            Dim pre1 As PrecedenceConstraint
                            pre1 = dtsx.PrecedenceConstraints.Add(dtsx.Executables(precon1), dtsx.Executables(precon2))
                        End If

                    End If
                Next


                dtsxname &= ".dtsx"
                ' The package password comes from dtsgencode applied to the file name including
                ' ".dtsx". dtsx2meta regenerates it from the last path segment, so the file must
                ' keep its generated name for the two to match.
                Dim pkpass As String = dtsgencode(dtsxname)
                dtsx.PackagePassword = pkpass
                ' With EncryptAllWithPassword, ExecutePackage and dtsx2meta can only load the file
                ' after setting the same password on their Application.
                dtsx.ProtectionLevel = DTSProtectionLevel.EncryptAllWithPassword
                ' A trailing backslash is added, so filepath may be given with or without one.
                If Right(filepath, 1) <> "\" Then filepath &= "\"
                pkg.SaveToXml(filepath & dtsxname, dtsx, Nothing)
                If Not isexec Then
                    AppHelper.TipMsg("已经成功保存为：" & filepath & dtsxname, AppHelper.Tips.提示)
                End If
                If isexec Then
                    '如果需要立刻执行
                    Dim dtsxfile As String = filepath & dtsxname
                    ' ExecutePackage loads the file just written, using the same password.
                    Dim errorinfo As String = ExecutePackage(dtsxfile, pkpass)
                    If isetl = False Then  '只有不是ETL过程中生成dts的才提示。
                        ' On success ExecutePackage returns the Integer 0 converted to a String,
                        ' so the result is compared with CStr(0); any other text is an error
                        ' report.
                        If errorinfo <> CStr(0) Then
                            AppHelper.TipMsg("Dtsx包：" & dtsx.Name & "运行发生如下错误(错误信息已经复制到剪贴板)：" & vbLf & errorinfo, AppHelper.Tips.提示)
                            Clipboard.Clear()
                            Clipboard.SetText(errorinfo)
                        Else
                            AppHelper.TipMsg("成功执行Dtsx包：" & dtsx.Name & "！", AppHelper.Tips.提示)
                        End If
                    Else     '如果是ETL过程中则保存出错主题。
                        ' During an ETL run the error text is only accumulated, and the loop goes
                        ' on with the next theme.
                        If errorinfo <> CStr(0) Then
                            errcode &= errorinfo & vbCrLf
                        End If
                    End If
                End If
                rs1.MoveNext()
            Loop

            ' The accumulated text, from failed runs and from dataflowmap's column messages, gets
            ' a header line. Outside ETL mode it is also put on the clipboard.
            If errcode <> "" Then
                errcode = "警告：发生以下错误，可生成调试用Dtsx文件来查看具体原因！Ctrl+V可复制到记事本中！" & vbCrLf & errcode
                If Not isetl Then
                    Clipboard.Clear()
                    Clipboard.SetText(errcode)
                End If
            End If
            createdtsx = errcode
        Catch ex As Exception
            ' taskname is assigned only in the task loops. A failure while adding connections or
            ' variables therefore reports the last task of an earlier theme, or no name at all for
            ' the first theme.
            errcode = "生成任务[" & taskname & "]时发生错误："
            ' The full localized message text is compared, so the table hint is added only when
            ' the message is exactly this string; any other message is appended unchanged.
            If ex.Message.ToString = "异常来自 HRESULT:0xC02020E8" Then
                errcode = errcode & ex.Message.ToString & ",可能是因为该数据流任务的目的数据库中不存在目的表[" & tablename & "]！"
            Else
                errcode &= ex.Message.ToString
            End If

            createdtsx = errcode
            Exit Try
        Finally
            ' The Finally runs after success, after Exit Try and after the Catch, so the metadata
            ' connection is released on each of these paths.
            If conn.State <> ADODB.ObjectStateEnum.adStateClosed Then conn.Close()
            rs1 = Nothing
            conn = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Maps each virtual input column of the destination to an external metadata column.
    ''' AppHelper.getcolname turns the column name into a destination column name using desttable
    ''' and the destination connection string. A matched column is then set to READWRITE and mapped,
    ''' while an unmatched one only adds a line to errcode. dataflow is used only in that line, and
    ''' nothing is returned.
    ''' </summary>
    Sub dataflowmap(ByVal dataflow As String, ByVal destinationVirtualInputColumns As IDTSVirtualInputColumnCollection100, ByVal destinationInput As IDTSInput100, ByVal instancedest As CManagedComponentWrapper, ByVal destinationVirtualInput As IDTSVirtualInput100, ByVal desttable As String, ByVal conndw As String)

        'Iterate through the virtual input column collection to 
        'map recursively to find the columns, to add the input column to the data flow using a name match, 
        'and to set usage type to READWRITE.
        For Each vColumn As IDTSVirtualInputColumn100 In destinationVirtualInputColumns
            'Map the input, and set usage type for the lineage ID.
            Dim input As IDTSInputColumn100
            Dim existingColumn As IDTSExternalMetadataColumn100
            ' Under On Error Resume Next, Item throws when no column has that name, and execution
            ' continues with existingColumn still Nothing, which leads to the message branch.
            ' Resetting it on each pass keeps a previous column's match from being reused.
            On Error Resume Next
            existingColumn = Nothing
            Dim fromcolumnname As Object = AppHelper.getcolname(desttable, vColumn.Name, conndw)
            existingColumn = destinationInput.ExternalMetadataColumnCollection.Item(fromcolumnname)
            If Not existingColumn Is Nothing Then
                ' SetUsageType adds the virtual column to the input and returns the new input
                ' column, whose ID MapInputColumn then links to the external column's ID.
                input = instancedest.SetUsageType(destinationInput.ID, destinationVirtualInput, vColumn.LineageID, DTSUsageType.UT_READWRITE)
                instancedest.MapInputColumn(destinationInput.ID, input.ID, existingColumn.ID)
            Else
                ' The message names the data flow, the table and the column. These lines reach the
                ' caller through the errcode that createdtsx returns.
                errcode &= "在数据流任务[" & dataflow & "]中，" & desttable & "表中找不到" & vColumn.Name & "列，请确保源SQL正确！请特别注意列名的大小写！" & vbCrLf
            End If


        Next


    End Sub
    ''' <summary>
    ''' 用该函数生成的说明文件密码可以保证在任何环境均可用。
    ''' </summary>
    ''' <param name="dts"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function dtsgencode(ByVal dts As Object) As Object
        Dim keytxt As String = "2919683024730842731587886760808703092234162164644452075472410407613472252472339509428877683162577290"
        Return dtsEnCrypt(dts, keytxt)

    End Function
    ''' <summary>
    ''' EncryptR(加密函数，保留数字)：
    ''' </summary>
    '''  <param name="strCryptThis"></param>
    '''  <param name="keytxt"></param>
    '''  <remarks></remarks>
    Function dtsEnCrypt(ByVal strCryptThis, ByVal keytxt) '加密

        Dim tmpstr As Integer, tmpchar As Integer, tmpKey
        Dim crypt_place, crypt_keyplace
        Dim total_crypt As Integer
        Dim max, min
        Dim crypt_Len As Integer
        Dim EnCrypt As String = ""
        min = 48 : max = 57
        crypt_Len = Len(strCryptThis)
        ' The 40 key digits start at the position equal to the input length, so names of different
        ' lengths use different windows of the key; length 10 uses key characters 10 to 49.
        tmpKey = Mid(keytxt, crypt_Len, 40)
        For crypt_keyplace = 1 To 40
            ' Input positions cycle as (k mod length) + 1, starting at the second character. For
            ' length 6, k = 1 to 5 give positions 2 to 6, k = 6 gives position 1, and k = 7 gives
            ' position 2 again.
            crypt_place = ((crypt_keyplace Mod Len(strCryptThis)) + 1)
            tmpchar = Mid(tmpKey, crypt_keyplace, 1)
            tmpstr = Asc(Mid(strCryptThis, crypt_place, 1))
            total_crypt = (tmpstr) + (tmpchar)
            '把数字部分的加密全部截取加密，其他部分按非数字加密取值！
            '并且加密后的数字部分任为数字，其他部分是其他字符合符号。
            If total_crypt >= min And total_crypt <= max Then
                EnCrypt = EnCrypt & Chr(total_crypt)
            Else
                If total_crypt < min Then
                    total_crypt = 48 + CInt(Right(total_crypt, 1))
                    EnCrypt = EnCrypt & Chr(total_crypt)
                Else
                    total_crypt = 57 - CInt(Right(total_crypt, 1))
                    EnCrypt = EnCrypt & Chr(total_crypt)
                End If
            End If
        Next
        ' The result has one digit character per key position, 40 in all.
        Return EnCrypt
    End Function
    ''' <summary>
    ''' Loads the file with the given password, runs it in this process and returns "0" on success.
    ''' On failure it returns "发生错误：" followed by each package error description on its own line. On
    ''' Error GoTo sends any exception raised while loading or running to the label, which returns
    ''' the same prefix with Err.Description.
    ''' </summary>
    Function ExecutePackage(ByVal vpkgaddr As String, ByVal pkgpwd As String) As String
        On Error GoTo errinfo
        Dim app As New Microsoft.SqlServer.Dts.Runtime.Application
        ' The password must be set on the Application before LoadPackage, because createdtsx saves
        ' the file with EncryptAllWithPassword.
        app.PackagePassword = pkgpwd

        Dim pkg As Microsoft.SqlServer.Dts.Runtime.Package = app.LoadPackage(vpkgaddr, Nothing)
        Dim execresult As Microsoft.SqlServer.Dts.Runtime.DTSExecResult = pkg.Execute()

        Dim i As Integer
        If execresult = Microsoft.SqlServer.Dts.Runtime.DTSExecResult.Success Then

            ' Return 0 converts to the string "0", which is what createdtsx compares against.
            Return 0
        Else
            Dim errorinfo As String = ""
            For i = 0 To pkg.Errors.Count - 1
                errorinfo &= pkg.Errors(i).Description & vbLf
            Next
            Return "发生错误：" & errorinfo

        End If
errinfo:
        Return "发生错误：" & Err.Description


    End Function
    ''' <summary>
    ''' 读取dtsx文件，将它解析到元数据表中。
    ''' </summary>
    ''' <param name="dtsxname">dtsx包的路径。</param>
    ''' <param name="fdtsxtype">dtsx包的类型：GZHS/KJGL</param>
    ''' <param name="conndw">数仓数据库连接。</param>
    ''' <remarks></remarks>
    Public Function dtsx2meta(ByVal dtsxname As String, ByVal fdtsxtype As String, ByVal conndw As String, ByVal projid As Integer, Optional pkgpassword As String = Nothing) As String
        Dim app As Microsoft.SqlServer.Dts.Runtime.Application
        Dim sql As String
        Dim sqlstr As String
        Dim sqlvarstr As String = ""
        sqlstr = ""
        Dim au, av As String
        Dim fconnid, destconnid, tableid, accessmode As Integer
        '首先创建主题
        app = New Microsoft.SqlServer.Dts.Runtime.Application

        Try
            ' The path is split on backslashes. The last part, for example "Sales.dtsx" from
            ' "out\Sales.dtsx", is the file name used to regenerate a generated package's
            ' password.
            Dim themename() As String = dtsxname.Split("\")
            '先处理主题
            If pkgpassword Is Nothing Then
                app.PackagePassword = ""
            Else
                If pkgpassword = "tmodgvlqwr" Then
                    app.PackagePassword = dtsgencode(themename(themename.Length - 1))
                Else
                    app.PackagePassword = pkgpassword
                End If
            End If

            Dim dtsx As Package = app.LoadPackage(dtsxname, Nothing)
            Dim themeid As Integer
            Dim currvar As Variable
            Dim connid As Integer
            Dim connstr As String
            Dim connname As String
            Dim conntype As String
            Dim conntypeid As Integer
            Dim thename As String = dtsx.Name

            ' The theme is identified by the package's Name and projid, not by the file name.
            sql = "select fid from t_theme where fname='" & sqlquote(thename) & "' and fprojid=" & projid
            If sqlexec.hasrecord(sql, conndw, 1) = 1 Then
                '有主题，先删除主题。确定是否要删除主题。
                Dim result As Integer = AppHelper.TipMsg("该主题已经存在！重新读取吗?", AppHelper.Tips.询问1)
                ' Cancel leaves the existing theme untouched and returns an empty string; any
                ' other answer deletes it.
                If result = MsgBoxResult.Cancel Then
                    dtsx2meta = ""
                    Exit Try
                Else
                    themeid = sqlexec.getsqlvalue(sql, conndw, "integer")
                    sql = ""

                    ' The batch deletes task variable links, tasks, theme variable links and theme
                    ' connection links, and only then the theme, so no row is left pointing at a
                    ' removed theme. t_variables and t_connstr rows stay, and are reused by name
                    ' below.
                    sql &= " delete from t_taskvar where ftaskid in (select fid from t_task where fthemeid=" & themeid & ")"
                    sql &= " delete from t_task where fthemeid=" & themeid
                    sql &= " delete from t_themevars where fthemeid=" & themeid
                    sql &= " delete from t_themeconnstr where fthemeid=" & themeid
                    sql &= " delete from t_theme where fid=" & themeid

                    errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                    If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                        dtsx2meta = errcode
                        Exit Try
                    End If
                End If

            End If

            ' The new theme is marked fisetl 1 and fautogen 0. The update gives it forder equal to
            ' its fid, as it does for any other theme still without an order.
            sql = "insert into t_theme(fname,fdesc,ftype,fprojid,fisetl,fautogen)"
            sql &= " values('" & sqlquote(thename) & "','" & sqlquote(thename) & "','" & sqlquote(fdtsxtype) & "'," & projid & ",1,0)"
            sql &= " update t_theme set forder=fid where isnull(forder,0)=0"

            '不管怎样先生成主题。
            errcode = sqlexec.executeSQLbyTran1(sql, conndw)
            If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                dtsx2meta = errcode
                Exit Try
            End If

            ' The new theme's id is read back as the highest fid in the project, which relies on
            ' the insert above having produced the largest id.
            sql = "select max(fid) from t_theme where fprojid=" & projid
            themeid = sqlexec.getsqlvalue(sql, conndw, "integer")
            '判断连接管理器是否存在
            For Each currconn As ConnectionManager In dtsx.Connections
                connstr = currconn.ConnectionString
                connname = currconn.Name
                conntype = currconn.CreationName

                ' Any creation name containing MySqlClient, such as the ADO.NET form that
                ' createdtsx builds, is stored under the plain MySqlClient type name.
                If conntype.IndexOf("MySqlClient") >= 0 Then
                    conntype = "MySqlClient"
                End If
                sql = "select fitemid from t_type where fname='" & sqlquote(conntype) & "' and fclassid=8"
                conntypeid = sqlexec.getsqlvalue(sql, conndw, "integer")
                sql = "select fid from t_connstr where fname='" & sqlquote(connname) & "' and fprojid=" & projid

                If sqlexec.hasrecord(sql, conndw, 1) = 0 Then  '不存在，新建立
                    sql = " insert into t_connstr(fname,fdesc,fconnstr,ftype,fsource,fprojid)"
                    sql &= " values('" & sqlquote(connname) & "','" & sqlquote(connname) & "','" & sqlquote(connstr) & "','" & conntypeid & "',0," & projid & ")"
                    errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                    If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                        dtsx2meta = errcode
                        Exit Try
                    End If
                    sql = "select max(fid) from t_connstr where fprojid=" & projid
                    connid = sqlexec.getsqlvalue(sql, conndw, "integer")
                Else
                    connid = sqlexec.getsqlvalue(sql, conndw, "integer")
                End If
                ' Connections with type id 4 get no theme link, and every t_connstr row of type 4
                ' in the project is deleted once the tasks have been read.
                If conntypeid <> 4 Then '如果是该连接不是临时连接。就需要生成主题连接关系。
                    sql = "insert into t_themeconnstr(fthemeid,fconnid)"
                    sql &= " values(" & themeid & "," & connid & ")"
                    errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                    If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                        dtsx2meta = errcode
                        Exit Try

                    End If
                End If
            Next
            '处理主题变量
            Dim fdatatype As Integer
            Dim varid As Integer
            ' Every variable outside the system namespace is imported, whatever its namespace. Its
            ' type is looked up in t_type class 7 by the lower-cased TypeCode name, for example
            ' "int32".
            For Each currvar In dtsx.Variables
                If currvar.Namespace.ToString.ToLower <> "system" Then
                    Dim varname As String = currvar.Name
                    Dim varfvalue As String = currvar.Value
                    sql = "select fitemid from t_type where fclassid=7 and fname='" & currvar.DataType.ToString.ToLower & "'"
                    fdatatype = sqlexec.getsqlvalue(sql, conndw, "integer")

                    sql = "select fid from t_variables where fname='" & sqlquote(varname) & "' and fprojid=" & projid
                    ' An existing variable with the same name is reused without updating its value
                    ' or type; each imported variable still gets a t_themevars link to the new
                    ' theme.
                    If sqlexec.hasrecord(sql, conndw, 1) = 0 Then  '不存在，新建立
                        sql = " insert into t_variables(fname,fdesc,fvalue,fdatatype,fprojid)"
                        sql &= " values('" & sqlquote(varname) & "','" & sqlquote(varname) & "','" & sqlquote(varfvalue) & "','" & fdatatype & "'," & projid & ")"
                        errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                        If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                            dtsx2meta = errcode
                            Exit Try

                        End If
                        sql = "select max(fid) from t_variables where fprojid=" & projid
                        varid = sqlexec.getsqlvalue(sql, conndw, "integer")
                    Else
                        varid = sqlexec.getsqlvalue(sql, conndw, "integer")
                    End If
                    sql = "insert into t_themevars(fthemeid,fvarid)"
                    sql &= " values(" & themeid & "," & varid & ")"
                    errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                    If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                        dtsx2meta = errcode
                        Exit Try

                    End If
                End If
            Next
            ' forder counts only data flows, numbering them 0, 1, 2 in executable order. Every
            ' other task is inserted with forder 0 and gets its order later from setorder.
            Dim forder As Integer = 0
            '接着处理任务
            Dim currtask As TaskHost
            ' Only the package's top-level executables are read, each as a TaskHost.
            For Each currtask In dtsx.Executables
                Dim taskname As String = currtask.Name
                ' Tasks carrying the preset prefix that createdtsx uses are skipped; createdtsx
                ' rebuilds them whenever autogen is set.
                If taskname.IndexOf("系统预设任务：") >= 0 Then
                    '不处理这样的任务
                Else
                    Dim taskdesc As String = currtask.Description
                    Dim tasktype As String = currtask.CreationName
                    ' The task kind is read from CreationName substrings. The DDL task's type name
                    ' lies inside the DTSProcessingTask namespace, which is why its test is nested
                    ' inside the processing-task test.
                    If tasktype.IndexOf("DTSProcessingTask") > 0 Then
                        If tasktype.IndexOf("DDLTask") > 0 Then
                            '处理执行DDL任务
                            Dim par1 As Object = currtask.InnerObject
                            Dim parstmt As String = currtask.Properties("Source").GetValue(currtask).ToString
                            ' SourceType 2 is the variable source that createdtsx writes for DDL
                            ' tasks. It is stored in fsqlsource, and the row is inserted as type 3
                            ' with fisafterdataflow 0.
                            Dim parfisfrom As Integer = CInt(currtask.Properties("SourceType").GetValue(currtask).ToString)
                            '设置数据库连接
                            sql = "select fid from t_connstr where fname='" & sqlquote(currtask.Properties("ConnectionName").GetValue(currtask).ToString) & "' and fprojid=" & projid
                            Dim fsourceconnid As Integer = sqlexec.getsqlvalue(sql, conndw, "integer")

                            Dim taskorder As Integer = 0
                            Dim fisafterdataflow As Integer = 0
                            sql = "insert into t_task(fname,fdesc,fsqlsource,fsourceconnid,forder,fthemeid,fisafterdataflow,ftype)"
                            sql &= " values('" & sqlquote(taskname) & "','" & sqlquote(taskdesc) & "'," & parfisfrom & ",'" & fsourceconnid & "'," & taskorder & "," & themeid & "," & fisafterdataflow & ",3)"
                            errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                            If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                                dtsx2meta = errcode
                                Exit Try

                            End If

                            Dim taskid As Integer
                            '把任务写入数据库，每个任务最多只有一个参数
                            sql = "select max(fid) from t_task where fthemeid=" & themeid
                            taskid = sqlexec.getsqlvalue(sql, conndw, "integer")
                            Dim currparam As String
                            Dim varid1 As Integer
                            '处理参数。
                            If parfisfrom = 2 Then  '如果是变量，就将变量处理一下，将变量生成到元数据中。
                                ' Source holds a qualified name such as "用户::cmd". The prefix is
                                ' removed, and the first variable with exactly that name is linked
                                ' at forder 0.
                                currparam = currtask.Properties("Source").GetValue(currtask).ToString
                                currparam = currparam.Replace("用户::", "")
                                For Each currvar In dtsx.Variables
                                    If currvar.Name = currparam Then
                                        '找到变量后，生成变量元数据。
                                        sql = "select fid from t_variables where fname='" & sqlquote(currvar.Name) & "' and fprojid=" & projid
                                        varid1 = sqlexec.getsqlvalue(sql, conndw, "integer")
                                        sql = "insert into t_taskvar(ftaskid,fvarid,forder)"
                                        sql &= " values(" & taskid & "," & varid1 & ",0)"
                                        errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                                        If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                                            dtsx2meta = errcode
                                            Exit Try

                                        End If
                                        Exit For
                                    End If
                                Next
                            End If
                        Else
                            '处理OLAP处理任务
                            Dim parstmt As String = currtask.Properties("ProcessingCommands").GetValue(currtask).ToString
                            Dim parfisfrom As Integer = 0
                            '设置数据库连接
                            sql = "select fid from t_connstr where fname='" & sqlquote(currtask.Properties("ConnectionName").GetValue(currtask).ToString) & "' and fprojid=" & projid
                            Dim fsourceconnid As Integer = sqlexec.getsqlvalue(sql, conndw, "integer")

                            Dim taskorder As Integer = 0
                            ' Processing tasks start out as after-data-flow tasks, unlike DDL
                            ' tasks, and the constraint pass below can still change that. Their
                            ' commands go into fsql, with fsqlsource 0.
                            Dim fisafterdataflow As Integer = 1
                            sql = "insert into t_task(fname,fdesc,fsql,fsqlsource,fsourceconnid,forder,fthemeid,fisafterdataflow,ftype)"
                            sql &= " values('" & sqlquote(taskname) & "','" & sqlquote(taskdesc) & "','" & sqlquote(parstmt) & "'," & parfisfrom & ",'" & fsourceconnid & "'," & taskorder & "," & themeid & "," & fisafterdataflow & ",3)"
                            errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                            If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                                dtsx2meta = errcode
                                Exit Try

                            End If
                        End If
                    End If
                    ' Script variable lists are split on commas. Each entry loses its "用户::"
                    ' prefix, is matched by exact name, and is linked with its list position as
                    ' forder and freadonly 1 or 0. An empty list splits into one empty entry that
                    ' matches no variable.
                    If tasktype.IndexOf("ScriptTask") > 0 Then  '处理脚本任务。
                        Dim readonlyvars As String = currtask.Properties("ReadOnlyVariables").GetValue(currtask)
                        Dim readwritevars As String = currtask.Properties("ReadWriteVariables").GetValue(currtask)
                        Dim airscripttasklang As String = currtask.Properties("ScriptLanguage").GetValue(currtask)

                        Dim scripttask As Microsoft.SqlServer.Dts.Tasks.ScriptTask.ScriptTask
                        scripttask = currtask.InnerObject
                        Dim scriptstor As Microsoft.SqlServer.VSTAHosting.VSTAScriptProjectStorage
                        scriptstor = scripttask.ScriptStorage

                        au = AppHelper.sqlcode(au, Chr(3))
                        av = AppHelper.sqlcode(av, Chr(3))

                        Dim tempor As Integer = 0
                        Dim tempfisto As Integer = 0

                        ' Script tasks are stored as type 2, with fsqlsource 1 and
                        ' fisafterdataflow 0.
                        sql = "insert into t_task(fname,fdesc,fsqlsource,fsql,fsql1,forder,fthemeid,fisafterdataflow,ftype,fscriptlanguage)"
                        sql &= " values('" & sqlquote(taskname) & "','" & sqlquote(taskdesc) & "',1" & ",'" & sqlquote(au) & "','" & sqlquote(av) & "'," & tempor & "," & themeid & "," & tempfisto & ",2,'" & sqlquote(airscripttasklang) & "' )"
                        errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                        If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                            dtsx2meta = errcode
                            Exit Try

                        End If


                        sql = "select max(fid) from t_task where fthemeid=" & themeid
                        Dim taskid As Integer = sqlexec.getsqlvalue(sql, conndw, "integer")
                        Dim temppar1 As String() = readonlyvars.ToString.Split(",")
                        For i As Integer = 0 To temppar1.Length - 1
                            '将@用户::去掉
                            Dim par111 As String = temppar1(i).Replace("用户::", "")
                            Dim scriptvarid As Integer
                            For Each currvar In dtsx.Variables
                                If currvar.Name = par111 Then
                                    '找到相应的变量，把变量id读取出来。
                                    sql = "select fid from t_variables where fname='" & sqlquote(currvar.Name) & "' and fprojid=" & projid
                                    scriptvarid = sqlexec.getsqlvalue(sql, conndw, "integer")
                                    sql = "insert into t_taskvar(ftaskid,fvarid,forder,freadonly)"
                                    sql &= " values(" & taskid & "," & scriptvarid & "," & i & ",1)"
                                    errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                                    If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                                        dtsx2meta = errcode
                                        Exit Try
                                    End If
                                    Exit For
                                End If
                            Next
                        Next
                        Dim temppar2 As String() = readwritevars.ToString.Split(",")
                        For i As Integer = 0 To temppar2.Length - 1
                            '将@用户::去掉
                            Dim par111 As String = temppar2(i).Replace("用户::", "")
                            Dim scriptvarid As Integer
                            For Each currvar In dtsx.Variables
                                If currvar.Name = par111 Then
                                    '找到相应的变量，把变量id读取出来。
                                    sql = "select fid from t_variables where fname='" & sqlquote(currvar.Name) & "' and fprojid=" & projid
                                    scriptvarid = sqlexec.getsqlvalue(sql, conndw, "integer")
                                    sql = "insert into t_taskvar(ftaskid,fvarid,forder,freadonly)"
                                    sql &= " values(" & taskid & "," & scriptvarid & "," & i & ",0)"
                                    errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                                    If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                                        dtsx2meta = errcode
                                        Exit Try
                                    End If
                                    Exit For
                                End If
                            Next
                        Next
                    End If
                    If tasktype.IndexOf("ExecuteSQLTask") > 0 Then
                        ' Source type 2 means the statement names a FILE connection manager. Its
                        ' path is read from t_connstr, which already holds the package's
                        ' connections imported above. The text is then passed through
                        ' AppHelper.sqlcode with Chr(3) before it is stored.
                        Dim parfsqlsource As Integer = CType(currtask.Properties("SqlStatementSourceType").GetValue(currtask), Integer)
                        Dim parstmt As String = currtask.Properties("SqlStatementSource").GetValue(currtask).ToString
                        If parfsqlsource = 2 Then '如果是文件连接。
                            sql = "select fconnstr from t_connstr where fname='" & sqlquote(parstmt) & "' and fprojid=" & projid
                            parstmt = sqlexec.getsqlvalue(sql, conndw, "string")
                        End If
                        parstmt = AppHelper.sqlcode(parstmt, Chr(3))
                        '设置数据库连接
                        sql = "select fid from t_connstr where fname='" & sqlquote(currtask.Properties("Connection").GetValue(currtask).ToString) & "' and fprojid=" & projid
                        Dim parfconnsourceid As Integer = sqlexec.getsqlvalue(sql, conndw, "integer")
                        Dim parfisfrom As Integer = 0
                        Dim parisafterdataflow As Integer = 0

                        ' SQL tasks are stored as type 1, and parfisfrom fills the forder column
                        ' with 0.
                        sql = "insert into t_task(fname,fdesc,fsqlsource,fsql,fsourceconnid,forder,fthemeid,fisafterdataflow,ftype)"
                        sql &= " values('" & sqlquote(taskname) & "','" & sqlquote(taskdesc) & "'," & parfsqlsource & ",'" & sqlquote(parstmt) & "'," & parfconnsourceid & "," & parfisfrom & "," & themeid & "," & parisafterdataflow & ",1)"

                        errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                        If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                            dtsx2meta = errcode
                            Exit Try
                        End If
                        sql = "select max(fid) from t_task where fthemeid=" & themeid
                        Dim taskid As Integer = sqlexec.getsqlvalue(sql, conndw, "integer")

                        '处理任务参数，目前只处理单个任务的单个参数
                        If parfsqlsource = 1 Then  '如果是直接在属性值中指定参数，那需要把参数放在t_taskvar中。
                            ' ParameterBindings is read late-bound through Object. Each binding's
                            ' variable is linked in binding order, so forder 0, 1, 2 mirrors the
                            ' ordinals that createdtsx assigns from t_taskvar.
                            Dim par1 As Object = currtask.InnerObject
                            Dim currvariable As String
                            Dim paramvarid As Integer
                            Dim i As Integer = 0
                            For Each tempvar As Object In par1.ParameterBindings
                                currvariable = tempvar.DtsVariableName.Replace("用户::", "")

                                sql = "select fid from t_variables where fname='" & sqlquote(currvariable) & "' and fprojid=" & projid
                                paramvarid = sqlexec.getsqlvalue(sql, conndw, "integer")
                                sql = "insert into t_taskvar(ftaskid,fvarid,forder)"
                                sql &= " values(" & taskid & "," & paramvarid & "," & i & ")"
                                errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                                If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                                    dtsx2meta = errcode
                                    Exit Try
                                End If
                                i += 1
                            Next
                        End If
                        If parfsqlsource = 3 Then  '如果是变量。那么就需要将参数写入任务参数中。
                            '将@用户:: 去掉
                            parstmt = parstmt.Replace("用户::", "")
                            ' For a variable source the statement text is the variable's qualified
                            ' name. After the prefix is removed, the matching variable is linked
                            ' at forder 0.
                            For Each currvar In dtsx.Variables
                                If currvar.Name = parstmt Then
                                    Dim paramvarid As Integer
                                    sql = "select fid from t_variables where fname='" & sqlquote(currvar.Name) & "' and fprojid=" & projid
                                    paramvarid = sqlexec.getsqlvalue(sql, conndw, "integer")
                                    sql = "insert into t_taskvar(ftaskid,fvarid,forder)"
                                    sql &= " values(" & taskid & "," & paramvarid & ",0)"
                                    errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                                    If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                                        dtsx2meta = errcode
                                        Exit Try
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    If tasktype.IndexOf("Pipeline") > 0 Then  '总的数据流任务
                        '处理数据流主任务，主要处理数据源，数据目的，和源代码。

                        Dim ssispipeline As Microsoft.SqlServer.Dts.Pipeline.Wrapper.MainPipe
                        ' A bare type 4 row is inserted first so that its id exists for the
                        ' t_taskvar links found while scanning components. Source, destination,
                        ' table and SQL are filled in by one update after the scan.
                        ssispipeline = currtask.InnerObject
                        Dim pipelinesql As String = ""
                        sql = "insert into t_task(fname,fdesc,fthemeid,ftype)"
                        sql &= " values('" & sqlquote(taskname) & "','" & sqlquote(taskdesc) & "'," & themeid & ",4)"
                        errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                        If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                            dtsx2meta = errcode
                            Exit Try

                        End If
                        sql = "select max(fid) from t_task where fthemeid=" & themeid
                        Dim taskid As Integer = sqlexec.getsqlvalue(sql, conndw, "integer")

                        For Each currict As Microsoft.SqlServer.Dts.Pipeline.Wrapper.IDTSComponentMetaData100 In ssispipeline.ComponentMetaDataCollection
                            If currict.ComponentClassID = "{BF01D463-7089-41EE-8F05-0A6DC17CE633}" Then   '处理ODBC源
                            End If
                            '如果是source 取得语句和连接管理器。
                            '对于源和目的在这里可以更新主库连接的来源。
                            If currict.ComponentClassID = "{BCEFE59B-6819-47F7-A125-63753B33ABB7}" Or currict.ComponentClassID = "{2E42D45B-F83C-400F-8D77-61DDE6A7DF29}" Then

                                ' Source components are recognised by two class ids, one of them
                                ' the id that createdtsx uses. Each runtime connection is matched
                                ' to a manager by name or ID. The matching t_connstr row is marked
                                ' fsource 1, and its id is kept in fconnid for the task update.
                                For Each runtimeconn As Object In currict.RuntimeConnectionCollection
                                    Dim runtimeconnid As String = runtimeconn.ConnectionManagerID.ToString
                                    For Each currconn As ConnectionManager In dtsx.Connections
                                        If currconn.Name = runtimeconnid Or currconn.ID = runtimeconnid Then
                                            '如果找到该连接的名称，将该连接在元数据中的来源设置为主库连接。
                                            Dim connstrname As String = currconn.Name
                                            sql = "update t_connstr set fsource=1 where  fname='" & sqlquote(connstrname) & "' and fprojid=" & projid
                                            errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                                            If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                                                dtsx2meta = errcode
                                                Exit Try
                                            End If
                                            sql = "select fid from t_connstr where fname='" & sqlquote(connstrname) & "' and fprojid=" & projid
                                            fconnid = sqlexec.getsqlvalue(sql, conndw, "integer")

                                            Exit For
                                        End If
                                    Next
                                Next
                                ' Properties are read in collection order. ParameterMapping is
                                ' parsed only if accessmode is already 2 when it is reached, so it
                                ' depends on AccessMode being read earlier in the same collection.
                                For Each propertie As IDTSCustomProperty100 In currict.CustomPropertyCollection
                                    Dim prorperitename As String = propertie.Name
                                    Select Case prorperitename
                                        Case "SqlCommandVariable"
                                            If propertie.Value = "" Then

                                            Else
                                                sqlvarstr = propertie.Value
                                            End If
                                        Case "OpenRowset"
                                            If propertie.Value = "" Then

                                            End If
                                        Case "OpenRowsetVariable"
                                            If propertie.Value = "" Then

                                            End If
                                        Case "SqlCommand"
                                            If propertie.Value = "" Then

                                            Else
                                                sqlstr = propertie.Value
                                                sqlstr = AppHelper.sqlcode(sqlstr, Chr(3))
                                            End If
                                        Case "SqlCommandVariable"
                                        Case "AccessMode"
                                            accessmode = propertie.Value
                                        Case "ParameterMapping"
                                            If propertie.Value = "" Then

                                            Else
                                                If accessmode = 2 Then
                                                    '处理SQL命令中的参数映射。
                                                    Dim mappings As String() = propertie.Value.ToString.Split(";")
                                                    For mapindex As Integer = 0 To mappings.Length - 2
                                                        Dim mapping As String() = mappings(mapindex).Split(",")
                                                        For Each currvar In dtsx.Variables
                                                            If currvar.ID = mapping(1) Then
                                                                sql = "select fid from t_variables where fname='" & sqlquote(currvar.Name) & "' and fprojid=" & projid
                                                                Dim mapvarid As Integer = sqlexec.getsqlvalue(sql, conndw, "integer")
                                                                sql = "insert into t_taskvar(ftaskid,fvarid,forder)"
                                                                sql &= " values(" & taskid & "," & mapvarid & "," & mapindex & ")"
                                                                errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                                                                If errcode <> "" Then
                                                                    Exit For
                                                                End If
                                                                Exit For
                                                            End If
                                                        Next
                                                    Next
                                                End If
                                            End If

                                    End Select
                                Next
                                ' Mode 3 stores the command variable's name, without its prefix,
                                ' as fsql and links that variable at forder 0. Any other mode
                                ' stores the SqlCommand text read above.
                                If accessmode = 3 Then  '如果是变量，就将变量写入任务参数中。
                                    pipelinesql = sqlvarstr
                                    pipelinesql = pipelinesql.Replace("用户::", "")
                                    For Each currvar In dtsx.Variables
                                        If currvar.Name = pipelinesql Then
                                            sql = "select fid from t_variables where fname='" & sqlquote(currvar.Name) & "' and fprojid=" & projid
                                            Dim cmdvarid As Integer = sqlexec.getsqlvalue(sql, conndw, "integer")
                                            sql = "insert into t_taskvar(ftaskid,fvarid,forder)"
                                            sql &= " values(" & taskid & "," & cmdvarid & ",0)"
                                            errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                                            If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                                                dtsx2meta = errcode
                                                Exit Try
                                            End If
                                            Exit For
                                        End If
                                    Next
                                Else
                                    pipelinesql = sqlstr
                                End If
                            End If
                            ' The destination's connection id is found the same way as the
                            ' source's, but this loop does not stop at the first match.
                            If currict.ComponentClassID = "{5A0B62E8-D91D-49F5-94A5-7BE58DE508F0}" Then   '处理OLEDB目的

                                '默认处理目的在前面，源在数据流转换之前。
                                For Each runtimeconn As Object In currict.RuntimeConnectionCollection
                                    Dim runtimeconnid As String = runtimeconn.ConnectionManagerID.ToString
                                    For Each currconn As ConnectionManager In dtsx.Connections
                                        If currconn.Name = runtimeconnid Or currconn.ID = runtimeconnid Then
                                            '如果找到该连接的名称，获取数据库连接id，插入到元数据中。
                                            Dim connstrname As String = currconn.Name
                                            sql = "select fid from t_connstr where fname='" & sqlquote(connstrname) & "' and fprojid=" & projid
                                            destconnid = sqlexec.getsqlvalue(sql, conndw, "integer")
                                        End If
                                    Next
                                Next
                                For Each propertie As IDTSCustomProperty100 In currict.CustomPropertyCollection
                                    Dim prorperitename As String = propertie.Name
                                    Select Case prorperitename
                                        Case "SqlCommandVariable"
                                            If propertie.Value = "" Then

                                            End If
                                        Case "OpenRowset"

                                            If propertie.Value = "" Then

                                            Else
                                                ' The table name is the last dot-separated part of
                                                ' OpenRowset with the brackets removed, so
                                                ' "[dbo].[orders_temp]" gives orders_temp.
                                                ' AppHelper.get_gentableid resolves it against
                                                ' destconnid, and a result of 0 starts the fallbacks
                                                ' below.
                                                Dim table1 As String() = propertie.Value.ToString.Split(".")
                                                Dim tabname As String = table1(table1.Length - 1).Replace("[", "").Replace("]", "")
                                                Dim ifhavespecial As Boolean = False
                                                Dim tempo As Object = tabname
                                                ' A "_temp" name is first tried without the suffix.
                                                ' If that fails, its last character is dropped and
                                                ' "_temp" appended, so "sales1_temp" tries sales1
                                                ' and then sales_temp.
                                                If tabname.IndexOf("_temp") > 0 Then   '表名中如果有_temp临时表
                                                    ifhavespecial = True
                                                    tabname = tabname.Replace("_temp", "")
                                                End If
                                                tableid = AppHelper.get_gentableid(tabname, destconnid, conndw, projid)
                                                If tableid = 0 Then
                                                    If ifhavespecial = True Then  'hmm，还是没有的话，将原始表名去后面的"1"，判断里面如果有ifhavespecial这个值也将为true，所以还需要再比一次。
                                                        tabname = tabname.Substring(0, tabname.Length - 1) & "_temp"
                                                        tableid = AppHelper.get_gentableid(tabname, destconnid, conndw, projid)
                                                        If tableid = 0 Then
                                                            errcode &= "数据仓库元数据中没有找到表[" & tabname & "]" & vbCrLf
                                                            dtsx2meta = errcode
                                                            Exit Try
                                                        End If
                                                    Else

                                                        ' A name without "_temp" is restored from tempo.
                                                        ' Trailing 1s are trimmed before the lookup, and one
                                                        ' "1" is put back for the retry, so "orders1" tries
                                                        ' orders and then orders1. TrimEnd removes every
                                                        ' trailing 1, so "t11" tries t and then t1.
                                                        tabname = tempo
                                                        If tabname.EndsWith("1") Then  '如果表名末尾有些1（数据仓库一般都有加1的情况）,只要历史库中有加1的一定需要加1.
                                                            ifhavespecial = True
                                                            tabname = tabname.TrimEnd("1")
                                                        End If
                                                        tableid = AppHelper.get_gentableid(tabname, destconnid, conndw, projid)

                                                        If tableid = 0 Then  'hmm ，还是没有的话，将原始表名去后面的"1"，判断里面如果有ifhavespecial这个值也将为true，所以还需要再比一次。
                                                            If ifhavespecial = True Then  '将特征的判断放在这里：
                                                                tabname = tabname & "1"
                                                                tableid = AppHelper.get_gentableid(tabname, destconnid, conndw, projid)
                                                                If tableid = 0 Then
                                                                    errcode &= "数据仓库元数据中没有找到表[" & tabname & "]" & vbCrLf
                                                                    dtsx2meta = errcode
                                                                    Exit Try
                                                                End If
                                                            Else
                                                                errcode &= "数据仓库元数据中没有找到表[" & tabname & "]" & vbCrLf
                                                                dtsx2meta = errcode
                                                                Exit Try
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                                '如果存在_temp或者1这样的名字就将临时表属性写成是。
                                                If ifhavespecial Then
                                                    sql = "update t_tables set ftemptable=1 where fid=" & tableid
                                                    errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                                                    If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                                                        dtsx2meta = errcode
                                                        Exit Try
                                                    End If
                                                End If
                                            End If


                                        Case "OpenRowsetVariable"

                                            If propertie.Value = "" Then

                                            End If
                                        Case "SqlCommand"
                                            If propertie.Value = "" Then

                                            Else

                                            End If
                                        Case "SqlCommandVariable"
                                        Case "AccessMode"
                                            If propertie.Value = 3 Then

                                            End If

                                    End Select
                                Next
                            End If
                        Next


                        '比较特殊，因为源和目的的表和连接是在一起的，所以是分开处理的，在这里插入。
                        Dim parfconnsource As Integer = 0
                        Dim parsqlsource As Integer = 0
                        ' An AccessMode of 0, or none read, is stored as 2. The update writes the
                        ' collected source connection, forder, access mode, SQL, destination
                        ' connection and table into the row inserted before the scan.
                        If accessmode = 0 Then accessmode = 2
                        sql = "update t_task set fsourceconnid=" & fconnid & ",forder=" & forder & ",fsqlsource=" & accessmode & ",fsql='" & sqlquote(pipelinesql) & "',fdestconnid=" & destconnid & ",fdesttableid=" & tableid & " where fid=" & taskid
                        errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                        If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                            dtsx2meta = errcode
                            Exit Try

                        End If


                        forder += 1
                    End If

                End If
            Next

            '对于连接中的临时连接一概从元数据库中删除。
            sql = "delete from t_themeconnstr where fconnid in (select fid from t_connstr where ftype=4 and fprojid=" & projid & ")"
            ' Chr(2) joins the two deletes into one batch string for sqlexec.executeSQLbyTran1,
            ' the same separator the constraint and setorder updates use.
            sql &= Chr(2)

            sql &= "delete from t_connstr where ftype=4 and fprojid=" & projid
            errcode = sqlexec.executeSQLbyTran1(sql, conndw)
            If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                dtsx2meta = errcode
                Exit Try

            End If
            Dim midvar As Integer = 0
            ' Both ends of each constraint are read as TaskHost. A data flow predecessor marks its
            ' successor fisafterdataflow=1. A constraint touching a data flow goes no further.
            ' Every other constraint marks fisfrom on the predecessor and fisto on the successor,
            ' copies the predecessor's fisafterdataflow to the successor and calls setorder.
            For Each precon As PrecedenceConstraint In dtsx.PrecedenceConstraints

                Dim task1 As TaskHost = precon.PrecedenceExecutable
                Dim taskname1 As String = task1.Name
                Dim creationname1 As String = task1.CreationName
                If creationname1.IndexOf("ExecuteSQLTask") > 0 Then

                End If

                Dim task2 As TaskHost = precon.ConstrainedExecutable
                Dim taskname2 As String = task2.Name
                Dim creationname2 As String = task2.CreationName
                If creationname1.IndexOf("Pipeline") > 0 Then
                    sql = " update t_task set fisafterdataflow=1 where fname='" & sqlquote(taskname2) & "' and fthemeid=" & themeid
                    errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                    If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                        dtsx2meta = errcode
                        Exit Try

                    End If
                End If
                If creationname1.IndexOf("Pipeline") > 0 Or creationname2.IndexOf("Pipeline") > 0 Then
                    '如果约束两端任何一个任务是数据流任务那就不处理，因为已经全部处理过了。
                Else
                    sql = "select fisafterdataflow from t_task where  fname='" & sqlquote(taskname1) & "' and fthemeid=" & themeid
                    Dim tempresult As String = sqlexec.getsqlvalue(sql, conndw, "string")
                    sql = "update t_task set fisfrom=1 where fname='" & sqlquote(taskname1) & "' and fthemeid=" & themeid
                    sql &= Chr(2)
                    sql &= " update t_task set fisto=1,fisafterdataflow='" & tempresult & "' where fname='" & sqlquote(taskname2) & "' and fthemeid=" & themeid
                    errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                    If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                        dtsx2meta = errcode
                        Exit Try

                    End If
                    ' setorder then moves forder values so that the successor sits after the
                    ' predecessor.
                    setorder(taskname1, taskname2, conndw, themeid)

                End If

                ' midvar counts every constraint in the package, not only those touching a data
                ' flow, so the block below runs whenever there is at least one constraint.
                midvar += 1
            Next

            If midvar > 0 Then  '说明有数据流任务，那么要把所有数据流之前的任务列为数据流前的任务
                ' maxorder1 is the lowest forder among non-data-flow tasks marked as after the
                ' data flow. minorder1 is the lowest among before-data-flow tasks that are not the
                ' target of any constraint. For example, 5 and 2 mark every task above 5, while 2
                ' and 6 mark only the tasks at 3, 4 and 5.
                sql = "select min(forder) from t_task where ftype<>4 and fisafterdataflow=1 and fthemeid=" & themeid
                Dim maxorder1 As Integer = sqlexec.getsqlvalue(sql, conndw, "integer").ToString
                sql = "select min(forder) from t_task where  ftype<>4 and fisafterdataflow=0 and isnull(fisto,0)=0 and fthemeid=" & themeid
                Dim minorder1 As Integer = sqlexec.getsqlvalue(sql, conndw, "integer")
                If maxorder1 > minorder1 Then
                    '如果数据流之后任何一个任务的order<minorder（所有数据流任务的最大order）,那么将所有的任务的fisafterdataflow设置为1.
                    sql = "update t_task set fisafterdataflow=1 where ftype<>4 and forder>" & maxorder1 & "and fthemeid=" & themeid
                Else
                    sql = "update t_task set fisafterdataflow=1 where ftype<>4 and forder>" & maxorder1 & " and forder <" & minorder1 & " and fthemeid=" & themeid
                End If

                errcode = sqlexec.executeSQLbyTran1(sql, conndw)

                '再将所有数据流之后任何一个任务的ordre<maxorder（所有数据流任务的最大order）,那么将所有的任务的fisafterdataflow设置为1.
                If errcode <> "" Then     '出错，返回错误信息，填写到Rollback中。
                    dtsx2meta = errcode
                    Exit Try

                End If
            End If

            ' This message appears whenever this point is reached, even if setorder reported an
            ' error, because setorder does not stop the constraint loop.
            AppHelper.TipMsg("已经成功读取DTSX文件", AppHelper.Tips.提示)
            dtsx2meta = errcode
        Catch ex As Exception
            errcode &= ex.Message.ToString
            dtsx2meta = errcode
        End Try

    End Function
    ''' <summary>
    ''' Reorders the theme's tasks so that taskto comes after taskfrom. It uses their current forder
    ''' values, where 0 means not yet ordered, and the theme's highest forder. It builds one batch
    ''' from four cases and runs it. Failures are appended to errcode and shown, not thrown.
    ''' </summary>
    Sub setorder(ByVal taskfrom As String, ByVal taskto As String, ByVal conndw As String, ByVal themeid As Integer)
        Dim maxorder As Integer
        Dim sql As String
        Dim ordererr As String
        sql = "select max(forder) from t_task where fthemeid=" & themeid
        maxorder = sqlexec.getsqlvalue(sql, conndw, "integer")

        sql = "select forder from t_task where fname='" & sqlquote(taskfrom) & "' and fthemeid=" & themeid
        Dim orderfrom As Integer = sqlexec.getsqlvalue(sql, conndw, "integer")

        sql = "select forder from t_task where fname='" & sqlquote(taskto) & "' and fthemeid=" & themeid
        Dim orderto As Integer = sqlexec.getsqlvalue(sql, conndw, "integer")
        sql = ""
        ' When both are unordered they go to the end; with a highest forder of 4, taskfrom becomes
        ' 5 and taskto 6.
        If orderfrom = 0 Then '如果前面的是0，也就是没有被处理过。

            If orderto = 0 Then     '如果后面的也是0那么就把对调。
                sql &= " update t_task set forder=" & maxorder + 1 & " where fname='" & sqlquote(taskfrom) & "' and fthemeid=" & themeid
                sql &= Chr(2)
                sql &= " update t_task set forder=" & maxorder + 2 & " where fname='" & sqlquote(taskto) & "' and fthemeid=" & themeid     '把前面的后移两步，把后面的设置为max+2
            Else   '如果后面的不是0，那么后面比它大或者等于的都要加1.
                ' When taskfrom is unordered and taskto sits at k, every task from k up moves up
                ' one and taskfrom takes k. For example, with taskto at 3, taskto becomes 4 and
                ' taskfrom 3.
                sql &= " update t_task set forder=forder+1 where forder>=" & orderto & " and fthemeid=" & themeid
                sql &= Chr(2)
                sql &= " update t_task set forder=" & orderto & " where fname='" & sqlquote(taskfrom) & "' and fthemeid=" & themeid
            End If

        Else '如果前面的不是0那它的order不能小于前面的，所以它后面的应该要加1
        Dim diff As Integer    '差值
            If orderto = 0 Then  '如果第二个任务的order是0，那么大于第一个任务order的元素都要加1.
                ' When taskto is unordered and taskfrom sits at k, every task above k moves up one
                ' and taskto takes k + 1; taskfrom at 2 gives taskto 3.
                sql &= " update t_task set forder=forder+1 where forder>" & orderfrom & " and fthemeid=" & themeid
                sql &= Chr(2)
                sql &= " update t_task set forder=" & orderfrom + 1 & " where fname='" & sqlquote(taskto) & "' and fthemeid=" & themeid
                '只把反向条件中连续的任务移动一下即可。
                '如果考虑反向的话，那么就要求其中所有的非0任务的顺序重新调整一下
            Else
                If orderfrom < orderto Then  '如果前面的任务的序号小于后面的任务（更正常的情况）
                    ' Forward case: everything after taskfrom is lifted by max - from, then
                    ' everything from taskto's new order up is lowered by that order minus (from +
                    ' 1). Example: max 10, from 2, to 5. Tasks 3 to 10 become 11 to 18, and @diff
                    ' is 13 - 3 = 10. taskto then lands at 3 and old 6 to 10 at 4 to 8, while old
                    ' 3 and 4 stay at 11 and 12.
                    diff = maxorder - orderfrom
                    sql &= " update t_task set forder=forder+" & diff & " where forder>" & orderfrom & " and fthemeid=" & themeid
                    sql &= vbCrLf
                    sql &= " declare @newtasktoid as integer , @diff as integer "
                    sql &= vbCrLf
                    sql &= " select @newtasktoid=forder from t_task where fname='" & sqlquote(taskto) & "' and fthemeid=" & themeid
                    sql &= vbCrLf
                    '设置间隔diff
                    sql &= " set @diff=@newtasktoid-(" & orderfrom & "+1) "
                    sql &= vbCrLf
                    sql &= " update t_task set forder=forder-@diff where forder>=@newtasktoid and fthemeid=" & themeid
                Else    '顺序反向，一般少见
                    ' Reverse case: @firstid is the highest forder among non-data-flow tasks with
                    ' fisto Null. Tasks above taskfrom rise by @firstid - to, then tasks from
                    ' taskto up to just below @firstid rise by from - to + 1. Example: from 6, to
                    ' 2, @firstid 8. Tasks 7 and 8 become 13 and 14, then tasks 2 to 6 become 7 to
                    ' 11.
                    sql &= " declare @firstid as integer,@count as integer,@diff as integer "
                    sql &= vbCrLf
                    sql &= " select @firstid=max(forder) from t_task where ftype<>4 and fisto is null and  fthemeid=" & themeid
                    sql &= vbCrLf

                    sql &= " set @count=@firstid-" & orderto
                    sql &= vbCrLf
                    sql &= " update t_task set forder=forder+@count where forder>" & orderfrom & " and fthemeid=" & themeid
                    sql &= vbCrLf

                    sql &= " set @diff=" & orderfrom & "-" & orderto & "+1"
                    sql &= vbCrLf
                    sql &= " update t_task set forder=forder+@diff where forder>=" & orderto & " and forder<@firstid and fthemeid=" & themeid

                End If

            End If
        End If
        ' A failure is appended to the errcode field and shown with TipMsg, and dtsx2meta carries
        ' on with the next constraint.
        ordererr = sqlexec.executeSQLbyTran1(sql, conndw)
        If ordererr <> "" Then     '出错，返回错误信息，填写到Rollback中。
            errcode &= ordererr & vbCrLf
            AppHelper.TipMsg("setorder发生错误：" & ordererr, AppHelper.Tips.错误)
        End If
    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal, so it's becomes
    ''' it''s. LIKE wildcards are left as they are.
    ''' </summary>
    Private Function sqlquote(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

End Class
