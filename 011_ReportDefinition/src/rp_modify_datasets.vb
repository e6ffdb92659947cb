' Lets the user edit or create one dataset of a report definition: pick a data source, write a
' query, preview its rows, map query columns to report fields, then save. Loading reads the report
' tree and the dataset list into parallel source lists, a field table bound to DataGridView1, and
' the my数据集 object shown in PropertyGrid1. test runs the query against SQL Server, a
' provider-factory connection or ADOMD, refreshes m_fields and merges it into the field table.
' ToolStripButton3_Click writes the report back through public_rpt.PowerbiRptModify, publishes it,
' patches the tree and body list, reloads the report tabs and closes the pane. initializefilters
' must run before test or any save, because the cached connection values come from it.
Imports System.Windows.Forms.ComboBox
Imports Microsoft.AnalysisServices.AdomdClient
Imports Microsoft.Reporting.WinForms
Imports WizardControl
Imports System.Data.OleDb
Imports System.ComponentModel

Public Class rp_modify_datasets
    ''' <summary>
    ''' Dataset layout as the code reads it: item(0) is the header [data source name, dataset name,
    ''' query text], item(1) holds the field entries, and item(2) is passed on unchanged as the
    ''' filter list when saving.
    ''' </summary>
    Public ob As Object
    Public birptweb As New public_rpt.PowerbiRptWeb
    Public biform As New PowerbiPublicForm
    Public pf As New public_rpt.PowerbiRptPublish
    Public node As New System.Windows.Forms.TreeNode
    Public reportnode As New System.Windows.Forms.TreeNode
    Dim object1 As Object
    ''' <summary>
    ''' connstr, sharesourcepath and issql are filled in step, one entry per datasourcename item, so
    ''' a combo index selects the matching entry in all three.
    ''' </summary>
    Dim connstr As New List(Of String) '连接字符串
    ''' <summary>
    ''' connstrone, sharesourcepathone and issqlone cache the entries for the selected data source
    ''' and are what test and ToolStripButton1_Click read.
    ''' </summary>
    Dim connstrone As String
    Dim sharesourcepath As New List(Of String) '共享数据源
    Dim sharesourcepathone As String
    Dim issql As New List(Of Boolean) '是否为sql数据源
    Dim issqlone As Boolean
    ''' <summary>
    ''' m_connection1 serves the ADOMD path and m_connection the SqlClient path; OpenConnection
    ''' replaces them on each call.
    ''' </summary>
    Dim m_connection1 As Microsoft.AnalysisServices.AdomdClient.AdomdConnection
    Dim m_connection As System.Data.SqlClient.SqlConnection
    ''' <summary>
    ''' Column names from the latest query, with duplicates renamed; autoadd_fields compares the
    ''' grid's 字段源 column against this list.
    ''' </summary>
    Dim m_fields As ArrayList
    ''' <summary>
    ''' Field sources that getfilterlist turns into filter expressions.
    ''' </summary>
    Dim m_fields1 As ArrayList
    Dim m_fieldstype As ArrayList ' 字段集的字段类型
    Dim my数据集 As New Datasets
    ''' <summary>
    ''' Backing table of DataGridView1, with columns 字段名称 and 字段源.
    ''' </summary>
    Dim DT As System.Data.DataTable
    ''' <summary>
    ''' Set by a grid click so that the selection change it causes in PropertyGrid1 does not switch
    ''' tabs.
    ''' </summary>
    Dim DGVselected As Boolean = False
    ''' <summary>
    ''' node is the tree node of the dataset being edited, or Nothing when a new dataset is added;
    ''' reportnode is the report's root node in the tree.
    ''' </summary>
    Public Sub New(ByVal modifyobject As Object, datasetsob As Object, node1 As TreeNode, reportnode1 As TreeNode)
        MyBase.New()
        InitializeComponent()
        ob = datasetsob
        node = node1
        reportnode = reportnode1
        object1 = modifyobject
        ' A new dataset starts with three empty lists, so the item(0), item(1) and item(2) lookups
        ' elsewhere find a list to read.
        If ob Is Nothing Then
            Dim datas As New List(Of Object)
            Dim filters As New List(Of Object)
            Dim groups As New List(Of Object)
            Dim datasets As New List(Of Object)
            datasets.Add(datas)
            datasets.Add(filters)
            datasets.Add(groups)
            ob = datasets
        End If
        my数据集.DatasetsModify_object = modifyobject
        my数据集.DatasetsOb = ob
        my数据集.DatasetsMe = Me
    End Sub
    '初始化数据集的数据源列表
    Public Sub initializefilters()
        ' Rebuilt from scratch so the combo and the three parallel lists stay the same length.
        datasourcename.Items.Clear()
        connstr.Clear()
        sharesourcepath.Clear()
        issql.Clear()
        Dim strcount As String = ""
        ' Data sources are the children of the report node's second child.
        For Each rptnode As TreeNode In reportnode.FirstNode.NextNode.Nodes
            datasourcename.Items.Add(rptnode.Text)
            strcount = strcount & rptnode.Text & ","

            ' Tag.item(1) is the source type and Tag.item(2) is either a connection string or, for
            ' a shared source, its path.
            Select Case rptnode.Tag.item(1)
                Case "SQL"
                    issql.Add(True)
                    connstr.Add(rptnode.Tag.item(2))
                    sharesourcepath.Add(Nothing)
                Case "OLEDB-MD"
                    issql.Add(False)
                    connstr.Add(rptnode.Tag.item(2))
                    sharesourcepath.Add(Nothing)
                ' Shared source: the type and connection string come from pf.GetDatasource. Its
                ' path is kept so the query designer can be offered, and any type other than
                ' OLEDB-MD counts as SQL.
                Case Else
                    Dim lists As List(Of Object)
                    lists = pf.GetDatasource(rptnode.Tag.item(2))
                    If lists(1) = "SQL" Then
                        issql.Add(True)
                    ElseIf lists(1) = "OLEDB-MD" Then
                        issql.Add(False)
                    Else
                        issql.Add(True)
                    End If
                    connstr.Add(lists(2))
                    sharesourcepath.Add(rptnode.Tag.item(2))
            End Select
        Next
        ' Drops the trailing comma, so "A,B," becomes the option list {"A","B"}.
        If strcount.Length > 0 Then
            strcount = strcount.Substring(0, strcount.Length - 1)
            _数据集查询_数据源 = Split(strcount, ",")
        End If
        ' ob is never Nothing here, because the constructor replaces Nothing with empty lists; for
        ' a new dataset item(0) is empty and the header step is skipped.
        If Not ob Is Nothing Then
            If ob.item(0).count > 0 Then
                For k As Integer = 0 To datasourcename.Items.Count - 1
                    ' Selecting an index raises ComboBox1_SelectedIndexChanged, which loads the
                    ' cached connection values for that source.
                    If datasourcename.Items(k).ToString = ob.item(0).item(0) Then
                        datasourcename.SelectedIndex = k
                        my数据集.数据源 = datasourcename.Text
                    End If
                Next
                my数据集.名称 = ob.item(0).item(1)
                qureytxt.Text = ob.item(0).item(2)
            End If
            '初始化DGV
            DT = New DataTable
            DT.Columns.Add("字段名称") '第一列
            DT.Columns.Add("字段源")
            m_fields = New ArrayList
            m_fields1 = New ArrayList
            ' Each saved field entry gives one grid row, with item(1) going to 字段名称 and m_fields
            ' and item(0) going to 字段源 and m_fields1.
            For i As Integer = 0 To ob.item(1).count - 1
                DT.Rows.Add()
                DT.Rows(i)("字段名称") = ob.item(1).item(i).item(1)
                DT.Rows(i)("字段源") = ob.item(1).item(i).item(0)
                addfields(ob.item(1).item(i).item(0), ob.item(1).item(i).item(1))
                m_fields.Add(ob.item(1).item(i).item(1))
                m_fields1.Add(ob.item(1).item(i).item(0))
            Next
            ' Builds the filter expression list from the m_fields1 just loaded.
            getfilterlist()
            DT.DefaultView.AllowNew = False
            DataGridView1.DataSource = DT
            DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            ' Only when rows exist, so PropertyValue(0) has a row to read.
            If DataGridView1.Rows.Count > 0 Then
                DataGridView1.Rows(0).Selected = True
                DataGridView1.ReadOnly = True
                DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                PropertyValue(0)
            End If
            For i As Integer = 0 To ob.item(2).count - 1
                Dim cd As Object = ob.item(2).item(i).item(5)
            Next
        End If
        BtnState()
        ' Called directly so the cached connection values reflect the selection even when no event
        ' fired, for example when the saved source name matched no item.
        ComboBox1_SelectedIndexChanged(Nothing, Nothing)
        Me.PropertyGrid1.SelectedObject = my数据集
    End Sub

    ''' <summary>
    ''' Copies row i into my数据集 so PropertyGrid1 shows that row's field.
    ''' </summary>
    Private Sub PropertyValue(ByVal i As Integer)
        my数据集.字段名称 = DataGridView1.Item("字段名称", i).Value.ToString
        my数据集.字段源 = DataGridView1.Item("字段源", i).Value.ToString
        PropertyGrid1.Refresh()
    End Sub
    Private Sub DataGridView1_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        '选中某行
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            ' With several rows selected, each one is copied in turn, so the highest-index
            ' selected row ends up shown.
            If DataGridView1.Rows(i).Selected Then
                DGVselected = True
                PropertyValue(i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Everything is loaded on Load rather than in the constructor.
    ''' </summary>
    Private Sub rp_modify_datasets_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        initializefilters()
    End Sub
    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        ' Parent is the pane's TabPage and Parent.Parent its TabControl, so this closes the pane
        ' without saving.
        Parent.Parent.Controls.Remove(Parent)
    End Sub
    Private Sub TabPage1_Click(sender As Object, e As EventArgs) Handles TabPage1.Click
    End Sub
    ''' <summary>
    ''' For m_fields1 = {"A","B"} the joined text "=Fields!A.Value,=Fields!B.Value" splits into two
    ''' expressions.
    ''' </summary>
    Public Sub getfilterlist()
        isdatasetfilter = True
        Dim filters As String = ""
        For i As Integer = 0 To m_fields1.Count - 1
            filters = filters & ("=Fields!" + m_fields1(i) + ".Value" & ",")
        Next
        If filters.Length > 0 Then
            filters = filters.Substring(0, filters.Length - 1)
        End If
        _筛选器_表达式 = Split(filters, ",")
    End Sub
    Public Sub addfields(ByVal fieldname As String, fieldsourcename As String)
        Dim textbox1 As New TextBox
        Dim textbox2 As New TextBox
        textbox1.Text = fieldname
        textbox2.Text = fieldsourcename
    End Sub
    Private Sub Button5_Click(sender As Object, e As EventArgs)
        addfields(Nothing, Nothing)
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs)
    End Sub
    Private Sub GlacialList2_Click(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' A SelectedIndex of -1 leaves the previous cached values in place.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles datasourcename.SelectedIndexChanged
        If datasourcename.SelectedIndex >= 0 Then
            issqlone = issql.Item(datasourcename.SelectedIndex)
            connstrone = connstr.Item(datasourcename.SelectedIndex)
            sharesourcepathone = sharesourcepath.Item(datasourcename.SelectedIndex)
        End If
    End Sub
    Private Sub ToolStrip3_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolStrip3.ItemClicked
    End Sub
    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click

    End Sub
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        Try
            '执行修改数据集    
            datasourcename.SelectedIndex = datasourcename.FindString(my数据集.数据源)
            ' Runs the query first so the grid matches the query's current columns; test shows its
            ' own errors and does not stop the save.
            Me.test(Me.qureytxt.Text)
            Dim datas As New List(Of Object)
            Dim filters As New List(Of Object)
            ' Each grid row becomes a two-item list [字段名称, 字段源].
            For i As Integer = 0 To Me.DataGridView1.Rows.Count - 1
                Dim fields As List(Of Object)
                Dim fieldname As Object = DataGridView1.Item("字段名称", i).Value.ToString    '字段名称
                Dim fieldsourcename As Object = DataGridView1.Item("字段源", i).Value.ToString    '字段源
                fields = New List(Of Object)
                fields.Add(fieldname)
                fields.Add(fieldsourcename)
                datas.Add(fields)
            Next
            filters = ob.item(2)
            Dim report As New Microsoft.ReportingServices.RdlObjectModel.Report
            ' An existing dataset is rewritten under its old name, node.Text; otherwise a new
            ' dataset is appended to the report at reportpath.
            If Not node Is Nothing Then
                report = public_rpt.PowerbiRptModify.modifydatasets(object1.report, node.Text, datasourcename.Text, my数据集.名称, Me.qureytxt.Text, datas, filters)
            Else
                report = public_rpt.PowerbiRptModify.adddatasets(object1.report, object1.reportpath, datasourcename.Text, my数据集.名称, Me.qureytxt.Text, datas, filters)
            End If
            If Not report Is Nothing Then
                ' Publishes the definition to the server before the in-memory report and dataset
                ' list are replaced.
                public_rpt.PowerbiRptModify.PublishReportDefinition(object1.rs, report, object1.reportpath)
                '重新加载dataset
                object1.report = report
                object1.datasetsList = public_rpt.PowerbiRptModify.readDataSets(report)
                Dim datasets11 As List(Of Object)
                ' The new dataset is found by comparing the saved name with item(0).item(1) of
                ' each dataset read back; if none matches, datasetsnode stays an empty list.
                datasets11 = public_rpt.PowerbiRptModify.readDataSets(report)
                Dim datasetsnode As New List(Of Object)
                For i As Integer = 0 To datasets11.Count - 1
                    If (datasets11.Item(i).Item(0).item(1) = my数据集.名称) = True Then datasetsnode = datasets11.Item(i)
                Next
                ' Edit mode: the existing tree node is renamed and re-tagged, then its field
                ' children are rebuilt from the saved field list.
                If Not node Is Nothing Then
                    Parent.Tag = datasetsnode
                    birptweb.treenode_modify(object1.TreeView1, node.Name, my数据集.名称, datasetsnode, False)
                    For Each name1 As List(Of String) In datasetsnode.Item(1)
                        Dim node1 As New TreeNode
                        If Not m_fields1 Is Nothing Then
                            '删除结点: all the old field nodes (from a copy of the list, which each delete
                            ' shortens) go before the first saved field is added
                            If name1 Is datasetsnode.Item(1).Item(0) Then
                                For Each node2 As TreeNode In node.Nodes.Cast(Of TreeNode).ToArray
                                    birptweb.treenode_del(object1.TreeView1, node2.Name)
                                Next
                            End If
                            birptweb.treenode_add(object1.TreeView1, node.Name, name1.Item(0), name1, GlacialTree.ImageIndexes.文本, False)
                        End If
                    Next
                Else
                    ' Add mode: the new dataset node goes under the report's third child. Its
                    ' field children are added under whichever child node has datasetsnode as its
                    ' Tag, found by reference.
                    Dim NODED As TreeNode = reportnode.Nodes(2)
                    birptweb.treenode_add(object1.TreeView1, NODED.Name, my数据集.名称, datasetsnode, GlacialTree.ImageIndexes.数据集, False)
                    If Not m_fields1 Is Nothing Then
                        For Each node1 As TreeNode In NODED.Nodes
                            If (node1.Tag Is datasetsnode) = True Then
                                For i As Integer = 0 To datasetsnode.item(1).Count - 1
                                    birptweb.treenode_add(object1.TreeView1, node1.Name, datasetsnode.item(1).item(i).item(0), datasetsnode.item(1), GlacialTree.ImageIndexes.文本, False)
                                Next
                            End If
                        Next
                    End If
                End If
                If Not node Is Nothing Then
                    For i As Integer = 0 To object1.bodylist.count - 1
                        ' Body entries that named the old dataset, item(0).item(2), are switched
                        ' to the new name.
                        If (object1.bodylist.item(i).item(0).item(2) = ob.item(0).item(1)) = True Then object1.bodylist.item(i).item(0).item(2) = my数据集.名称
                    Next
                End If
                Dim ts As TabControl = Parent.Parent
                For Each tabpageselected As TabPage In ts.TabPages
                    ' Any tab whose title contains 表 is reloaded through its first control's
                    ' late-bound rp_Load; 仪表盘 and 图表 both contain 表.
                    If tabpageselected.Text.IndexOf("表") >= 0 Or tabpageselected.Text.IndexOf("仪表盘") >= 0 Or tabpageselected.Text.IndexOf("图表") >= 0 Then
                        Dim ob2 As Object = tabpageselected.Controls.Item(0)
                        ob2.rp_Load(Nothing, Nothing)
                    End If
                Next
                MsgBox("操作成功！", 0 + 0, "温馨提示！")
                Parent.Parent.Controls.Remove(Parent)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, 0 + 0, "温馨提示！")
        Finally
            ' Runs on success and on failure alike, reloading the report from the server and
            ' rebuilding the body list and body tree so they match what was published.
            object1.report = public_rpt.PowerbiRptModify.LoadReportDefinition(public_rpt.PowerbiRptModify.public_rs2010, object1.report, object1.reportpath).item(1)
            object1.bodylist = public_rpt.PowerbiRptModify.readbody(object1.report)
            object1.loadreportbody(object1.bodysNode)
            object1.bodysNode.Expand()
        End Try
    End Sub
    Private Sub TabPage2_Click(sender As Object, e As EventArgs) Handles TabPage2.Click
        test(Me.qureytxt.Text)
    End Sub
    Private Sub TabPage3_Click(sender As Object, e As EventArgs)
    End Sub
    Private Sub test(ByVal sql As String)
        Try
            ' OLEDB-MD sources are queried as MDX through ADOMD. Other sources with "provider" in the
            ' string go through the provider-factory path; all others go through SqlClient.
            If issqlone = False Then
                OpenConnection(False, connstrone)
                Me.dataGridView2.DataSource = Nothing
                Dim cs As CellSet = ExecuteCellSet(connstrone, Me.qureytxt.Text, m_connection1)
                Dim dt2 As DataTable = ToDataTable(cs)
                Me.dataGridView2.DataSource = dt2
                For i As Integer = 0 To dt2.Columns.Count - 1
                    Dim zd As String = dt2.Columns(i).ToString
                Next
            Else
                If connstrone.ToLower.IndexOf("provider") >= 0 Then
                    Dim dtData As New DataTable
                    ' Unless the connection string contains "Oracle" or "MySQL" (case-sensitive),
                    ' a TOP 10 is injected. The whole query is lowercased first and every match is
                    ' replaced, so "SELECT Name FROM T" becomes "select top 10 name from t".
                    If connstrone.IndexOf("Oracle") < 0 And connstrone.IndexOf("MySQL") < 0 Then
                        If sql.ToLower.IndexOf(" distinct ") >= 0 Then
                            sql = sql.ToLower.Replace(" distinct ", " distinct top 10 ")
                        Else
                            sql = sql.ToLower.Replace("select ", "select top 10 ")
                        End If
                    End If
                    ' The preview rows come from pub.GetTable. GenerateFieldsList then runs the
                    ' query again to read the column names into m_fields.
                    dtData = pub.GetTable(connstrone, sql, 1)
                    Me.dataGridView2.DataSource = Nothing
                    Me.dataGridView2.DataSource = dtData
                    Me.dataGridView2.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
                    Me.dataGridView2.AllowUserToAddRows = False
                    Me.dataGridView2.AllowUserToDeleteRows = False
                    GenerateFieldsList(connstrone, sql)
                Else
                    ' SqlClient path: the adapter finds m_connection already open and leaves it
                    ' open, so GenerateFieldsList can read the schema on the same connection and
                    ' then close it.
                    OpenConnection(True, connstrone)
                    Dim ds As New DataSet
                    If connstrone.IndexOf("Oracle") < 0 And connstrone.IndexOf("MySQL") < 0 Then
                        If sql.ToLower.IndexOf(" distinct ") >= 0 Then
                            sql = sql.ToLower.Replace(" distinct ", " distinct top 10 ")
                        Else
                            sql = sql.ToLower.Replace("select ", "select top 10 ")
                        End If
                    End If
                    Dim cmd As New System.Data.SqlClient.SqlDataAdapter(sql, m_connection)
                    cmd.Fill(ds, "Table1")
                    Me.dataGridView2.DataSource = Nothing
                    Me.dataGridView2.DataSource = ds
                    Me.dataGridView2.DataMember = "Table1"
                    GenerateFieldsList(sql)
                End If
            End If
            ' m_fields now holds the query's columns, so the grid is merged with them and the
            ' filter expressions are rebuilt.
            autoadd_fields()
            getfilterlist()
        Catch ex As Exception
            MsgBox(ex.Message, 0 + 0, "温馨提示！")
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the field grid matching m_fields. Columns missing from the grid are added with the
    ''' same name and source, and rows whose 字段源 is not among the columns are deleted. If m_fields
    ''' is Nothing, nothing changes.
    ''' </summary>
    Public Sub autoadd_fields()
        '如果查询出的字段不在DGV中，则自己添加进来
        If Not m_fields Is Nothing Then
            For i As Integer = 0 To m_fields.Count - 1
                Dim isnotexists As Boolean = False
                For k As Integer = 0 To DataGridView1.Rows.Count - 1
                    ' Matches on the second column, 字段源, the query column a field reads.
                    If (DataGridView1.Item(1, k).Value.ToString) = (m_fields.Item(i)) = True Then isnotexists = True
                Next
                ' A grid built while DT was Nothing gets its table created and bound here.
                If isnotexists = False Then  '不存在，加入
                    If DT Is Nothing Then
                        DT = New DataTable
                        DT.Columns.Add("字段名称") '第一列
                        DT.Columns.Add("字段源")
                        DT.DefaultView.AllowNew = False
                        DataGridView1.DataSource = DT
                        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                    End If
                    DT.Rows.Add()
                    DT.Rows(DT.Rows.Count - 1)("字段名称") = m_fields.Item(i)
                    DT.Rows(DT.Rows.Count - 1)("字段源") = m_fields.Item(i)
                    addfields(m_fields.Item(i), m_fields.Item(i))
                    If m_fields1 Is Nothing Then m_fields1 = New ArrayList
                    m_fields1.Add(m_fields.Item(i))
                End If
            Next
            '如果dgv中的字段不在查询出的字段中，删除行
            For i As Integer = DataGridView1.Rows.Count - 1 To 0 Step -1
                ' Walks backwards so a deletion does not shift rows not yet checked; a blank row
                ' added by ToolStripButton5_Click is removed here unless its 字段源 names a returned
                ' column.
                Dim [isnot] As Boolean = False
                For k As Integer = 0 To m_fields.Count - 1
                    If (DataGridView1.Item(1, i).Value.ToString) = m_fields.Item(k) = True Then [isnot] = True
                Next
                If [isnot] = False Then DT.Rows.RemoveAt(i) ' through the table: on Mono a bound grid's RemoveAt leaves the table row
            Next
        End If
        BtnState()
    End Sub
    ''' <summary>
    ''' True opens a new SqlConnection and False a new AdomdConnection, each from the given
    ''' connection string.
    ''' </summary>
    Public Sub OpenConnection(ByVal e As Boolean, ByVal m_connectString As String)
        If e = True Then
            m_connection = New System.Data.SqlClient.SqlConnection
            m_connection.ConnectionString = m_connectString
            If Not m_connection Is Nothing Then
                If m_connection.State = ConnectionState.Closed Then
                    m_connection.Open()
                End If
            End If
        Else
            m_connection1 = New Microsoft.AnalysisServices.AdomdClient.AdomdConnection
            m_connection1.ConnectionString = m_connectString
            If Not m_connection1 Is Nothing Then
                If m_connection1.State = ConnectionState.Closed Then
                    m_connection1.Open()
                End If
            End If
        End If
    End Sub

    '获取字段集(used)
    Public Function GenerateFieldsList(ByVal strConn As String, ByVal Str As String, Optional ByVal ftype As Integer = 1) As DataTable
        Dim dt2 As DataTable
        Dim CMD As IDbCommand
        Dim Connection As IDbConnection
        Dim factory As System.Data.Common.DbProviderFactory
        Dim providerName As String
        Try
            ' Defaults to OleDb. "ODBC" in the string or ftype 6 selects Odbc, and "MySqlClient"
            ' or ftype 5 selects MySQL; the MySQL test runs last, so it wins when both hold.
            providerName = "System.Data.OleDb"
            If strConn.IndexOf("ODBC") >= 0 Or ftype = 6 Then providerName = "System.Data.Odbc"
            If strConn.IndexOf("MySqlClient") >= 0 Or ftype = 5 Then providerName = "MySql.Data.MySqlClient"

            Dim dtData As New DataTable
            dtData.Locale = System.Globalization.CultureInfo.CurrentCulture
            ' GetFactory needs the invariant name to be registered and throws otherwise; the catch
            ' below then shows the message and returns Nothing.
            factory = System.Data.Common.DbProviderFactories.GetFactory(providerName)
            Connection = factory.CreateConnection()
            Connection.ConnectionString = strConn
            CMD = Connection.CreateCommand
            CMD.CommandType = CommandType.Text
            CMD.CommandText = Str
            Connection.Open()
            Dim reader As IDataReader = CMD.ExecuteReader()
            ' m_fields and m_fieldstype are rebuilt, so they hold only this query's columns, in
            ' reader order.
            m_fields = New ArrayList
            m_fieldstype = New ArrayList
            For i As Integer = 0 To reader.FieldCount - 1
                Dim sname As String = reader.GetName(i)
                Dim j As Short = 1
' A name already taken gets the next number appended to the current name and the scan restarts.
' For three columns named ID the result is ID, ID1, then ID12, because the third ID becomes ID1,
' collides again and becomes ID12.
Again:
                For k As Integer = 0 To m_fields.Count - 1
                    If m_fields(k) = sname Then
                        sname = sname & CInt(j)
                        j = j + 1
                        GoTo Again
                    End If
                Next
                m_fields.Add(sname)
                m_fieldstype.Add(reader.GetDataTypeName(i))
            Next
            ' Reads the rows into the table the function returns.
            dtData.Load(reader)
            dt2 = dtData
            Return dt2
        Catch ex As Exception
            pub.TipMsg(ex.Message, pub.Tips.错误)
            Return Nothing
        End Try
    End Function
    ' 获取字段集( m_fields) 和字段类型 (m_fieldstype)
    Public Sub GenerateFieldsList(ByVal m_commandtext As String)
        ' Needs m_connection already opened by OpenConnection(True).
        Dim objCmd As SqlClient.SqlCommand
        Dim objReader As SqlClient.SqlDataReader
        objCmd = m_connection.CreateCommand
        objCmd.CommandText = m_commandtext
        ' SchemaOnly returns column metadata without running the query for rows.
        objReader = objCmd.ExecuteReader(CommandBehavior.SchemaOnly)
        m_fields = New ArrayList
        m_fieldstype = New ArrayList
        For i As Integer = 0 To objReader.FieldCount - 1
            Dim sname As String = objReader.GetName(i)
            Dim j As Short = 1
Again:
            For k As Integer = 0 To m_fields.Count - 1
                If m_fields(k) = sname Then
                    sname = sname & CInt(j)
                    j = j + 1
                    GoTo Again
                End If
            Next
            m_fields.Add(sname)
            m_fieldstype.Add(objReader.GetDataTypeName(i))
        Next
        ' Closes the connection that OpenConnection(True) opened for this preview.
        m_connection.Close()
    End Sub
    '执行查询(adomd)
    Public Function ExecuteCellSet(ByVal connstr As String, ByVal queryString As String, ByVal m_connection As Microsoft.AnalysisServices.AdomdClient.AdomdConnection) As Microsoft.AnalysisServices.AdomdClient.CellSet
        ' Runs on the connection passed in, which must already be open; the connstr argument is
        ' not read.
        Dim cmd As AdomdCommand
        Dim cs As CellSet
        cmd = m_connection.CreateCommand
        cmd.CommandText = queryString
        cs = cmd.ExecuteCellSet
        m_connection.Close()
        Return cs
    End Function
    ''' <summary>
    ''' Turns a two-axis CellSet into a flat table: one column per row-axis member, then one column
    ''' per column-axis position, with one row per row-axis position. A result without axis 1, or
    ''' with no positions on it, fails at Positions(0).
    ''' </summary>
    Public Function ToDataTable(ByVal cs As Microsoft.AnalysisServices.AdomdClient.CellSet) As DataTable
        '先创建table  
        Dim dt As DataTable = New DataTable()
        Dim dc As DataColumn = New DataColumn()
        Dim dr As DataRow = Nothing
        '格式化           
        Dim colCount As Integer = cs.Axes(1).Positions(0).Members.Count
        For i As Integer = 0 To colCount - 1
            ' The header name is the text between the first character and the first "]", so
            ' "[Date].[Year]" gives "Date".
            dt.Columns.Add(New DataColumn(cs.Axes(1).Positions(0).Members(i).Name.Substring(1, cs.Axes(1).Positions(0).Members(i).Name.IndexOf("]") - 1)))
        Next
        ' Column-axis headers join all member captions of a position; two positions with the same
        ' joined caption make Columns.Add throw a duplicate-name error.
        For Each pos As Microsoft.AnalysisServices.AdomdClient.Position In cs.Axes(0).Positions
            dc = New DataColumn()
            Dim s As String = ""
            For Each member As Microsoft.AnalysisServices.AdomdClient.Member In pos.Members
                s += member.Caption & ""
            Next
            dc.ColumnName = s
            dt.Columns.Add(dc)

            ' Rebuilt inside the loop, so after the last position m_fields lists every column of
            ' the table.
            m_fields = New ArrayList
            m_fieldstype = New ArrayList
            For i As Integer = 0 To dt.Columns.Count - 1
                m_fields.Add(dt.Columns(i).ColumnName)
                m_fieldstype.Add(dt.Columns(i).DataType)
            Next
        Next
        Dim col As Integer = 0
        ' Cells are read with one running ordinal across rows, so row r, column c reads cell r ×
        ' (axis 0 count) + c, which matches row-major cell order. Values are stored as formatted
        ' text.
        For Each pos2 As Microsoft.AnalysisServices.AdomdClient.Position In cs.Axes(1).Positions
            dr = dt.NewRow
            Dim allary As ArrayList = New ArrayList()
            For Each member As Microsoft.AnalysisServices.AdomdClient.Member In pos2.Members
                allary.Add(member.Caption)
            Next
            For i As Integer = 0 To pos2.Members.Count - 1
                dr(i) = allary(i)
            Next
            For j As Integer = 1 To cs.Axes(0).Positions.Count
                dr(j + pos2.Members.Count - 1) = cs(col).FormattedValue
                col = col + 1
            Next
            dt.Rows.Add(dr)
        Next
        Return dt
    End Function

    '判断是否有效 
    Public Function isvalid(ByVal path As String) As Boolean
        ' True only when the path equals an entry of public_metadatapath.
        Dim valid1 As Boolean = False
        For i As Integer = 0 To public_rpt.PowerbiRptModify.public_metadatapath.Count - 1
            If public_rpt.PowerbiRptModify.public_metadatapath.Item(i) = path Then valid1 = True
        Next
        Return valid1
    End Function

    ''' <summary>
    ''' Appends an empty row, clears the field values in PropertyGrid1 and selects the new row;
    ''' rebinding forces the grid to show it.
    ''' </summary>
    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        DT = DataGridView1.DataSource
        DT.Rows.Add()
        my数据集.字段名称 = ""
        my数据集.字段源 = ""
        DataGridView1.DataSource = Nothing
        DataGridView1.DataSource = DT
        PropertyGrid1.Refresh()
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Selected = True
        BtnState()
    End Sub

    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Selected Then
                ' Removes only the first selected row, then selects row 0 and shows its values.
                DataGridView1.Rows.RemoveAt(i)
                If DataGridView1.Rows.Count > 0 Then
                    DataGridView1.Rows(0).Selected = True
                    PropertyValue(0)
                End If
                Exit For
            End If
        Next
        BtnState()
    End Sub
    ''' <summary>
    ''' Sorting moves rows, so PropertyGrid1 is resynced with whichever row is now selected.
    ''' </summary>
    Private Sub DataGridView1_Sorted(sender As Object, e As EventArgs) Handles DataGridView1.Sorted
        DataGridView1_MouseClick(Nothing, Nothing)
    End Sub

    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        ' FindString matches the first item that starts with the text, or gives -1 when none does.
        datasourcename.SelectedIndex = datasourcename.FindString(my数据集.数据源)
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Selected Then
                DataGridView1.Item("字段名称", i).Value = my数据集.字段名称
                DataGridView1.Item("字段源", i).Value = my数据集.字段源
            End If
        Next
    End Sub
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ' Only SQL shared sources whose path is listed in public_metadatapath can open the
        ' designer; inline sources have a Nothing path and fail the first test.
        If sharesourcepathone <> Nothing And issqlone = True And isvalid(sharesourcepathone) Then
            ' The designer receives the last path segment, so "/Data Sources/Sales" passes
            ' "Sales".
            Dim m_shareddatasource = sharesourcepathone.Substring(sharesourcepathone.LastIndexOf("/") + 1)
            Dim query1 As New querydesign(m_shareddatasource, qureytxt.Text)
            query1.ShowDialog()
            ' 1 is DialogResult.OK; the designer's query replaces the text and is previewed right
            ' away.
            If query1.DialogResult = 1 Then
                qureytxt.Text = query1.RichTextBox9.Text
                test(qureytxt.Text)
                getfilterlist()
            End If
        Else
            pub.TipMsg("请确保数据源为共享数据源,为sql数据源且存在视图！", pub.Tips.提示)
        End If
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Try
            test(qureytxt.Text)
        Catch ex As Exception
            MsgBox(ex.Message, 0 + 0, "温馨提示！")
        End Try
    End Sub

    Private Sub PropertyGrid1_SelectedGridItemChanged(sender As Object, e As SelectedGridItemChangedEventArgs) Handles PropertyGrid1.SelectedGridItemChanged
        ' Clears the flag and skips the tab switch once, right after a grid click.
        If DGVselected = True Then
            DGVselected = False
            Exit Sub
        End If
        ' Setting Parent puts the tab back into TabControl1 if it had been removed, then shows it:
        ' field labels open TabPage2 and name or source labels open TabPage1.
        If PropertyGrid1.SelectedGridItem.Label = "字段名称" Or PropertyGrid1.SelectedGridItem.Label = "字段源" Then '选择某个单元
            Me.TabPage2.Parent = Me.TabControl1
            Me.TabControl1.SelectedTab = Me.TabPage2
        End If
        If PropertyGrid1.SelectedGridItem.Label = "名称" Or PropertyGrid1.SelectedGridItem.Label = "数据源" Then  '选择某个单元
            TabPage1.Parent = Me.TabControl1
            Me.TabControl1.SelectedTab = TabPage1
        End If
    End Sub
    ''' <summary>
    ''' The delete button is enabled only while the grid has rows.
    ''' </summary>
    Private Sub BtnState()
        If DataGridView1.Rows.Count > 0 Then
            ToolStripButton6.Enabled = True
        Else
            ToolStripButton6.Enabled = False
        End If
    End Sub

End Class
