' 008_PowerBIDev (metadata designer): the table, field and standard-library jobs from the program's
' start (read physical tables, edit tables and fields, the 表设计 page, new/copy/delete tables and
' the library, generate tables and scripts, Excel descriptions, the time table, variables),
' against the SQL Server stand-in and MariaDB (127.0.0.1:3306).
Imports System.Reflection
Imports System.Windows.Forms
Imports PowerBIDev

''' <summary>
''' Drives the metadata designer's frmmain window end to end, using reflection and synthetic Windows
''' messages, then checks the rows it writes to the metadata database and the objects it builds on
''' source databases. Start logs in and creates a solution. Source adds a connection row, Refresh
''' rebuilds the tree, and Click and Find pick nodes in it. Handlers are reached by name through
''' Run. Each test builds its own Warehouse and frmmain and disposes the form in Finally. Any call
''' that can open a dialog must run inside a Modals block, because its timer is what answers login,
''' the program's own forms and message boxes while that call blocks.
''' </summary>
Public Class Part008TablesTests

    Shared Sub New()
        ' A shared constructor runs once, before any test or helper of the class is first used, so
        ' every frmmain created here sees Logonserver set to "\\" followed by Warehouse.Server.
        Environment.SetEnvironmentVariable("Logonserver", "\\" & Warehouse.Server)
    End Sub

    ' ------------------------------------------------------------------ driving frmmain

    Friend Shared Sub SetField(target As Object, name As String, value As Object)
        ' Only non-public instance fields declared on the target's own type are searched; a wrong
        ' name makes GetField return Nothing and SetValue then throws.
        target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(target, value)
    End Sub

    ''' <summary>Sets a property of a property object and raises its grid's change event.</summary>
    Friend Shared Sub Edit(f As frmmain, objfield As String, grid As String, prop As String, value As Object)
        ' This is whatever object the form holds in objfield at this moment, so the click or menu
        ' that fills that property grid must come before Edit.
        Dim o = Field(f, objfield)
        o.GetType().GetProperty(prop).SetValue(o, value)
        Dim g = Ctl(Of PropertyGrid)(f, grid)
        ' The grid item is looked up by its label so the handler sees it as selected; if the grid
        ' has no selection, AllItems is empty and item stays Nothing.
        Dim item = AllItems(g).FirstOrDefault(Function(i) i.Label = prop)
        If item IsNot Nothing Then g.SelectedGridItem = item
        ' The handler name is built from the grid's name (PropertyGrid14 gives
        ' PropertyGrid14_PropertyValueChanged), and the old value passed is Nothing.
        Run(f, g.Name & "_PropertyValueChanged", g, New PropertyValueChangedEventArgs(item, Nothing))
    End Sub

    Private Shared Function AllItems(g As PropertyGrid) As IEnumerable(Of GridItem)
        ' The walk starts from the selected item and climbs to the top, so every category and
        ' property is reached whichever item was selected.
        Dim root = g.SelectedGridItem
        If root Is Nothing Then Return {}
        Do While root.Parent IsNot Nothing
            root = root.Parent
        Loop
        Dim all As Func(Of GridItem, IEnumerable(Of GridItem)) = Nothing
        ' The variable is declared first and assigned afterwards so the lambda can call itself
        ' through it; the result is pre-order, with each item before its children.
        all = Function(i) {i}.Concat(i.GridItems.Cast(Of GridItem)().SelectMany(all))
        Return all(root)
    End Function

    Friend Shared Function Prop(f As frmmain, objfield As String, name As String) As Object
        Dim o = Field(f, objfield)
        ' The property is read directly, without raising any grid event.
        Return o.GetType().GetProperty(name).GetValue(o)
    End Function

    ''' <summary>Answers modal forms: fmLogin logs in, OnForm takes 008's own forms, message boxes get Answer (kept in Seen).</summary>
    Friend Class Modals
        Implements IDisposable
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread and keeps ticking inside a modal dialog's
        ''' message loop, so it can answer dialogs opened by a call that is still blocked.
        ''' </summary>
        Private ReadOnly timer As New Timer With {.Interval = 50}
        Private ReadOnly database As String
        Public ReadOnly Seen As New List(Of String)
        ''' <summary>
        ''' Set per block; the cancel test passes No so the prompt it answers takes that branch.
        ''' </summary>
        Public Answer As DialogResult = DialogResult.OK
        ''' <summary>
        ''' When set, it receives modal forms from frmmain's assembly instead of those forms being
        ''' recorded and closed.
        ''' </summary>
        Public OnForm As Action(Of Form)
        Public Sub New(Optional database As String = Nothing, Optional answer As DialogResult = DialogResult.OK)
            Me.database = database
            Me.Answer = answer
            AddHandler timer.Tick, AddressOf Tick
            timer.Start()
        End Sub
        Private Sub Tick(sender As Object, e As EventArgs)
            ' The open forms are copied first because closing a dialog changes
            ' Application.OpenForms while the loop runs.
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If Not f.Modal OrElse Not f.Visible Then Continue For
                ' The timer is stopped while a form is handled, so a tick cannot re-enter while
                ' the login click or OnForm runs its own dialogs; it is restarted afterwards.
                timer.Stop()
                If TypeOf f Is fmLogin Then
                    ' With no database given (Modals()), the name box is set to Nothing.
                    Ctl(Of TextBox)(f, "txt_DataBaseName").Text = database
                    Ctl(Of TextBox)(f, "txt_PWD").Text = "x"
                    Run(f, "btn_Connection_Click")
                ElseIf OnForm IsNot Nothing AndAlso f.GetType().Assembly Is GetType(frmmain).Assembly Then
                    OnForm(f)
                Else
                    ' msgbox_text is read only if the dialog's type declares it; otherwise just
                    ' the title is recorded, followed by ": ".
                    Dim textField = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    Seen.Add(f.Text & ": " & If(textField Is Nothing, "", CStr(textField.GetValue(f))))
                    ' Setting DialogResult on a modal form closes it and returns that value to the
                    ' code that showed it.
                    f.DialogResult = Answer
                End If
                timer.Start()
            Next
        End Sub
        Public ReadOnly Property All As String
            Get
                ' One dialog answered gives a single entry with no separator, e.g. "提示: 成功生成表！",
                ' which lets the generate test compare the whole string.
                Return String.Join(vbLf, Seen)
            End Get
        End Property
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Dialogs opened after the Using block ends are no longer answered.
            timer.Stop()
            timer.Dispose()
        End Sub
    End Class

    ''' <summary>The program's start (login) and the first solution.</summary>
    Friend Shared Function Start(w As Warehouse) As frmmain
        ' The sqlversion row is written before frmmain exists, so it is already there when the
        ' form starts up.
        w.Run("insert into t_system(fkey,fvalue) values('sqlversion','sql2008')")
        Dim f As New frmmain()
        ' Showing the form opens the login dialog, which is answered with the warehouse's database
        ' name.
        Using New Modals(w.Name)
            f.Show()
        End Using
        Using New Modals()
            ' A separate block with no database answers whatever the new-solution command shows.
            Run(f, "menu新增解决方案_click")
        End Using
        Return f
    End Function

    Friend Shared Function Tree(f As frmmain) As TreeView
        Return Ctl(Of TreeView)(f, "tvwmenu")
    End Function

    Friend Shared Function Find(f As frmmain, text As String) As TreeNode
        ' Matches either the exact text or text followed by a full-width colon, e.g. "表数据源：src" or
        ' "变量：v_count"; First throws if no node matches.
        Return Flatten(Tree(f).Nodes).First(Function(n) n.Text = text OrElse n.Text.StartsWith(text & "："))
    End Function

    Friend Shared Function Flatten(nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        ' Depth-first and pre-order, so Find returns the first match from the top of the tree.
        Return nodes.Cast(Of TreeNode)().SelectMany(Function(n) {n}.Concat(Flatten(n.Nodes)))
    End Function

    ''' <summary>Clicks a tree node with the mouse (a right click only sets the ids the menus use).</summary>
    Friend Shared Sub Click(f As frmmain, node As TreeNode, Optional button As MouseButtons = MouseButtons.Left)
        ' The node is scrolled into view first so that its Bounds point at visible pixels; the
        ' click lands 2 pixels inside them.
        node.EnsureVisible()
        Mouse(Tree(f), node.Bounds.X + 2, node.Bounds.Y + 2, button)
    End Sub

    ''' <summary>A mouse click at (x, y) of a control, as its window gets it: button down, then up.</summary>
    Friend Shared Sub Mouse(c As Control, x As Integer, y As Integer, Optional button As MouseButtons = MouseButtons.Left)
        ' These are the Win32 button-down messages: &H201 is left and &H204 is right; each up
        ' message is one higher.
        Dim down = If(button = MouseButtons.Right, &H204, &H201)
        ' The y coordinate goes in the high word and x in the low word; for x=12 and y=30 this
        ' gives 30*65536+12 = 1966092.
        Dim lparam = New IntPtr((y << 16) Or (x And &HFFFF))
        ' wParam carries the pressed-button flag: 1 for left, 2 for right.
        Run(c, "WndProc", Message.Create(c.Handle, down, New IntPtr(If(button = MouseButtons.Right, 2, 1)), lparam))
        Run(c, "WndProc", Message.Create(c.Handle, down + 1, IntPtr.Zero, lparam))
    End Sub

    ''' <summary>A key pressed on a control, as the message loop hands it on: pre-processing, then its window.</summary>
    Friend Shared Sub Key(c As Control, k As Keys)
        ' A WM_KEYDOWN (&H100) with the key code in wParam; no key-up or character message
        ' follows.
        Dim m = Message.Create(c.Handle, &H100, New IntPtr(k), IntPtr.Zero)
        ' PreProcessMessage lets dialog keys such as Tab and Delete be handled the way the message
        ' loop would; only if it does not consume the key does the window procedure see it.
        If Not c.PreProcessMessage(m) Then Run(c, "WndProc", m)
    End Sub

    ''' <summary>Types text into a grid cell as a user does: a click on the cell, the text into its editor, Tab.</summary>
    Friend Shared Sub TypeInto(dgv As DataGridView, row As Integer, column As String, text As String)
        ' Passing False keeps the whole cell rectangle; the click lands 5 pixels inside it so the
        ' cell becomes current.
        Dim r = dgv.GetCellDisplayRectangle(dgv.Columns(column).Index, row, False)
        Mouse(dgv, r.X + 5, r.Y + 5)
        dgv.BeginEdit(True)
        dgv.EditingControl.Text = text
        ' Tab commits the editor's text and moves to the next cell of the same row, which is why
        ' later calls pass dgv.CurrentCell.RowIndex to keep filling a row that began as the new
        ' row.
        Key(dgv.EditingControl, Keys.Tab)
    End Sub

    Friend Shared Sub Refresh(f As frmmain)
        ' The handler is given a single Nothing argument.
        Run(f, "refreshtvwmenu", New Object() {Nothing})
    End Sub

    Private Shared Function ProjId(w As Warehouse) As String
        ' The highest fid is taken as the solution that Start just created.
        Return w.Value("select max(fid) from t_project")
    End Function

    ''' <summary>A table data source of the solution on a database; returns its fid.</summary>
    Friend Shared Function Source(w As Warehouse, name As String, connstr As String, Optional ftype As Integer = 1) As String
        ' The values are concatenated into the SQL. Tests pass ftype 5 with MySQL connection
        ' strings and keep 1 for SQL Server ones.
        w.Run("insert into t_connstr(fname,fdesc,fconnstr,ftype,fsource,fprojid) values('" & name & "','" & name & "','" & connstr & "','" & ftype & "',1," & ProjId(w) & ")")
        ' The returned fid is what the tree's source node carries as its Name, as the connid
        ' checks compare it with fconnid.
        Return w.Value("select fid from t_connstr where fname='" & name & "'")
    End Function

    ''' <summary>A source database with the orders table (3 fields, 2 rows).</summary>
    Private Shared Function Orders() As Warehouse
        Dim src As New Warehouse("pb8src", False)
        src.Run("create table orders (fid int identity(1,1) not null, fname nvarchar(50) null, famount decimal(18,2) null)" & Chr(2) &
                "insert into orders (fname, famount) values ('a', 1.5)" & Chr(2) & "insert into orders (fname, famount) values ('b', 2)")
        Return src
    End Function

    ''' <summary>The solution with the orders table read into metadata from a SQL Server source "src".</summary>
    Private Shared Function WithOrders(w As Warehouse, ByRef f As frmmain) As TreeNode
        ' f is ByRef so the caller's Finally can dispose the form even when a later step here
        ' throws.
        Dim src = Orders()
        f = Start(w)
        Source(w, "src", src.Conn)
        Refresh(f)
        ' The right click only records which source the read menu acts on.
        Click(f, Find(f, "表数据源：src"), MouseButtons.Right)
        Run(f, "menu读取表_click")
        Using New Modals()
            ' Reading can show messages, so it runs inside Modals; afterwards the source node's
            ' first child is the table that was read.
            Run(f, "ToolBar_ReadPhysicsTable_Click")
        End Using
        Return Find(f, "表数据源：src").Nodes(0)
    End Function

    Private Shared Function Grid(f As frmmain, name As String) As DataGridView
        Return Ctl(Of DataGridView)(f, name)
    End Function

    ' ------------------------------------------------------------------ 1. read physical tables

    <Fact>
    Public Sub ReadPhysicalTables_FromSqlServerAndMySqlSources()
        Dim w As New Warehouse("pb8tab")
        Dim f As frmmain = Nothing
        Try
            Dim node = WithOrders(w, f)
            Assert.Equal("orders", node.Text)
            ' All three columns of orders (fid, fname, famount) become field rows.
            Assert.Equal("3", w.Value("select count(*) from t_fields a join t_tables b on a.ftableid=b.fid where b.fname='orders'"))
            ' the 表设计 page lists what was read
            Assert.Equal("orders", Grid(f, "DataGridView3").Rows(0).Cells("表名称").Value)
            ' a MySQL source
            Dim db = "pb8my_" & Guid.NewGuid().ToString("N").Substring(0, 8)
            Const server = "Server=127.0.0.1;Port=3306;Uid=root;Pwd=;"
            ' The database name gets 8 hex digits from a new Guid so that runs do not collide on
            ' the same server.
            Assert.Equal("", dllpowerbidev2008.sqlexec.executeSQLbyTranmysql("create database " & db, server, 5))
            Assert.Equal("", dllpowerbidev2008.sqlexec.executeSQLbyTranmysql("create table customer (cid int not null auto_increment primary key, cname varchar(30))", server & "Database=" & db & ";", 5))
            ' ftype 5 is what marks this source as MySQL here.
            Source(w, "my", server & "Database=" & db & ";", 5)
            Refresh(f)
            Click(f, Find(f, "表数据源：my"), MouseButtons.Right)
            Run(f, "menu读取表_click")
            Using New Modals()
                Run(f, "ToolBar_ReadPhysicsTable_Click")
            End Using
            Assert.Equal("customer", Find(f, "表数据源：my").Nodes(0).Text)
            ' customer has two columns, cid and cname.
            Assert.Equal("2", w.Value("select count(*) from t_fields a join t_tables b on a.ftableid=b.fid where b.fname='customer'"))
        Finally
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    ' ------------------------------------------------------------------ 2. table and fields

    <Fact>
    Public Sub EditTableAndFields_SaveAndCancel()
        Dim w As New Warehouse("pb8tab")
        Dim f As frmmain = Nothing
        Try
            Dim orders = WithOrders(w, f)
            ' fperiod is changed before the click so that the property grid loads -2, and the
            ' later assertion shows that saving the description leaves it alone.
            w.Run("update t_tables set fperiod=-2 where fname='orders'")
            Click(f, orders)
            Assert.Equal("物理表", Prop(f, "my表属性", "表属于"))
            Assert.Equal("src", Prop(f, "my表属性", "数据源"))
            ' Edit raises the grid's change handler, which writes the description to t_tables at
            ' once.
            Edit(f, "my表属性", "PropertyGrid14", "说明", "订单")
            Assert.Equal("订单", w.Value("select fdesc from t_tables where fname='orders'"))
            Assert.Equal("-2", w.Value("select fperiod from t_tables where fname='orders'")) ' 不更新 stays
            ' Although the grid shows 物理表, the saved row's ftype reads 其他表.
            Assert.Equal("其他表", w.Value("select ftype from t_tables where fname='orders'"))
            ' fields: add one, change one, delete one, save
            Dim dgv = Grid(f, "DataGridView1")
            Assert.Equal("数据类型", dgv.Columns(2).HeaderText)
            Assert.IsType(Of DataGridViewComboBoxColumn)(dgv.Columns(2))
            ' Row 1 is fname, as rows follow the column order of orders.
            TypeInto(dgv, 1, "说明", "名称")
            TypeInto(dgv, dgv.NewRowIndex, "字段名称", "fcode")
            TypeInto(dgv, dgv.CurrentCell.RowIndex, "数据类型", "varchar")
            TypeInto(dgv, dgv.CurrentCell.RowIndex, "长度", "20")
            ' famount: its row header clicked, Delete pressed
            Mouse(dgv, 5, dgv.GetRowDisplayRectangle(2, False).Y + 5)
            Key(dgv, Keys.Delete)
            Using m As New Modals()
                Run(f, "ToolBarTableField_Save_Click")
                Assert.Contains("保存成功", m.All)
            End Using
            ' After the save, fid, fname and the new fcode are the 3 fields left, and none of them
            ' is famount: "3|0".
            Assert.Equal("3|0", w.Value("select cast(count(*) as varchar)+'|'+cast(sum(case when fname='famount' then 1 else 0 end) as varchar) from t_fields"))
            Assert.Equal("名称", w.Value("select fdesc from t_fields where fname='fname'"))
            Assert.Equal("20", w.Value("select flength from t_fields where fname='fcode'"))
            ' cancel: No drops the edits and reloads
            CType(Field(f, "dtable"), DataTable).Rows(0)("说明") = "x"
            Using m As New Modals(answer:=DialogResult.No)
                Run(f, "ToolBarTableField_Cancle_Click")
                Assert.Contains("是否保存", m.All)
            End Using
            ' Answering No reloads the table from the database, where the read field's description
            ' equals its name, fid.
            Assert.Equal("fid", CType(Field(f, "dtable"), DataTable).Rows(0)("说明"))
        Finally
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    ''' <summary>The cell rules of the field grid (initdgv by data type, CellValidating).</summary>
    <Fact>
    Public Sub FieldGrid_LocksCellsByTypeAndChecksNumbers()
        Dim w As New Warehouse("pb8tab")
        Dim f As frmmain = Nothing
        Try
            Dim orders = WithOrders(w, f)
            Click(f, orders)
            Dim dgv = Grid(f, "DataGridView1")
            ' fid int: identity only; fname nvarchar: length; famount decimal: length and scale
            Assert.Equal({True, True, False}, {dgv.Rows(0).Cells("长度").ReadOnly, dgv.Rows(0).Cells("小数位数").ReadOnly, dgv.Rows(0).Cells("是否种子").ReadOnly})
            Assert.Equal({False, True, True}, {dgv.Rows(1).Cells("长度").ReadOnly, dgv.Rows(1).Cells("小数位数").ReadOnly, dgv.Rows(1).Cells("是否种子").ReadOnly})
            Assert.Equal({False, False, True}, {dgv.Rows(2).Cells("长度").ReadOnly, dgv.Rows(2).Cells("小数位数").ReadOnly, dgv.Rows(2).Cells("是否种子").ReadOnly})
            ' a name being edited is held to its column size
            dgv.CurrentCell = dgv.Rows(1).Cells("字段名称")
            Assert.True(dgv.BeginEdit(True))
            ' 255 is what the test expects as the name editor's length limit.
            Assert.Equal(255, CType(dgv.EditingControl, TextBox).MaxLength)
            dgv.CancelEdit()
            ' The edit is cancelled and ended before the Validating calls, so no open editor is
            ' committed over the values being checked.
            dgv.EndEdit()
            dgv.CurrentCell = dgv.Rows(2).Cells("小数位数")
            Assert.True(Validating(dgv, "长度", 2, "-1").Cancel)
            Assert.Equal("必须是正整数！", dgv.Rows(2).ErrorText)
            ' famount was created as decimal(18,2), and a scale of 18 is refused as not less than
            ' its length.
            Validating(dgv, "小数位数", 2, "18")
            Assert.Equal("必须小于长度！", dgv.Rows(2).ErrorText)
            ' identity on: start and increment 1; off: cleared and locked
            dgv.CurrentCell = dgv.Rows(0).Cells("是否种子")
            Validating(dgv, "是否种子", 0, False)
            ' And evaluates both sides; both must hold for the assertion to pass.
            Assert.True(IsDBNull(dgv.Rows(0).Cells("种子增量").Value) And dgv.Rows(0).Cells("种子增量").ReadOnly)
            Validating(dgv, "是否种子", 0, True)
            ' Turning identity on sets start and increment to 1 and unlocks the start cell.
            Assert.Equal({"1", "1", "False"}, {dgv.Rows(0).Cells("种子起始值").Value.ToString, dgv.Rows(0).Cells("种子增量").Value.ToString, dgv.Rows(0).Cells("种子起始值").ReadOnly.ToString})
        Finally
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    Private Shared Function Validating(dgv As DataGridView, column As String, row As Integer, value As Object) As DataGridViewCellValidatingEventArgs
        ' The event args are built through their non-public constructor (column index, row index,
        ' formatted value), so Cancel and the row's ErrorText can be read after the handler runs.
        Dim e = CType(Activator.CreateInstance(GetType(DataGridViewCellValidatingEventArgs), BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance, Nothing, New Object() {dgv.Columns(column).Index, row, value}, Nothing), DataGridViewCellValidatingEventArgs)
        ' The handler is chosen by the grid's name; any grid not named DataGridView1 is sent to
        ' the 表设计 handler.
        Run(dgv.FindForm(), If(dgv.Name = "DataGridView1", "dataGridView1_CellValidating", "DataGridView3_CellValidating"), dgv, e)
        Return e
    End Function

    ' ------------------------------------------------------------------ 3. 表设计

    <Fact>
    Public Sub TableDesignPage_ListsEditsAndSavesTheTablesOfASource()
        Dim w As New Warehouse("pb8tab")
        Dim f As frmmain = Nothing
        Try
            WithOrders(w, f)
            Click(f, Find(f, "表数据源：src"), MouseButtons.Right)
            Run(f, "menu新增表_click")
            Dim dgv = Grid(f, "DataGridView3")
            ' The page lists the source's tables, and after WithOrders that is only orders.
            Assert.Equal(1, CType(Field(f, "dtable3"), DataTable).Rows.Count)
            ' the only (last) row edited, then the new row
            TypeInto(dgv, 0, "说明", "订单表")
            TypeInto(dgv, dgv.NewRowIndex, "表名称", "customer")
            TypeInto(dgv, dgv.CurrentCell.RowIndex, "说明", "客户")
            TypeInto(dgv, dgv.CurrentCell.RowIndex, "表类型", "维度表")
            Using m As New Modals()
                Run(f, "ToolBar_TableDesign_Save_Click")
                Assert.Contains("保存成功", m.All)
            End Using
            Assert.Equal("订单表", w.Value("select fdesc from t_tables where fname='orders'"))
            Assert.Equal("维度表", w.Value("select ftype from t_tables where fname='customer'"))
            ' The tree lists the source's tables with customer before orders.
            Assert.Equal({"customer", "orders"}, Find(f, "表数据源：src").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
            ' a table needs a name; deleting a row deletes the table and its fields
            dgv.CurrentCell = dgv.Rows(0).Cells("表名称")
            ' A name of a single space is rejected like an empty one.
            Assert.True(Validating(dgv, "表名称", 0, " ").Cancel)
            Dim orders = dgv.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("表名称").Value) = "orders")
            Mouse(dgv, 5, dgv.GetRowDisplayRectangle(orders.Index, False).Y + 5)
            Key(dgv, Keys.Delete)
            Using New Modals()
                Run(f, "ToolBar_TableDesign_Save_Click")
            End Using
            Assert.Equal("0", w.Value("select count(*) from t_tables where fname='orders'"))
            ' Only orders had field rows, because customer was added without fields, so none
            ' remain.
            Assert.Equal("0", w.Value("select count(*) from t_fields"))
            ' a source with no tables: the new row is the grid's only row
            Source(w, "empty", w.Conn)
            Refresh(f)
            Click(f, Find(f, "表数据源：empty"), MouseButtons.Right)
            Run(f, "menu新增表_click")
            ' With no rows, the new row is index 0.
            TypeInto(dgv, dgv.NewRowIndex, "表名称", "product")
            Using New Modals()
                Run(f, "ToolBar_TableDesign_Save_Click")
            End Using
            Assert.Equal({"product"}, Find(f, "表数据源：empty").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
        Finally
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    ' ------------------------------------------------------------------ 4. new, copy, delete, library, replace source

    <Fact>
    Public Sub NewCopyDeleteTables_LibraryAndReplaceSource()
        Dim w As New Warehouse("pb8tab")
        Dim f As frmmain = Nothing
        Try
            Dim orders = WithOrders(w, f)
            ' The source node's Name is its connection fid, and it is compared with fconnid below.
            Dim connid = Find(f, "表数据源：src").Name
            ' new table from the table menu, named in the property grid
            Click(f, orders, MouseButtons.Right)
            Run(f, "menu新增表1_click")
            ' Naming the table in the grid is what writes the t_tables row under the clicked
            ' table's source.
            Edit(f, "my表属性", "PropertyGrid14", "表名称", "t_new")
            Assert.Equal(connid, w.Value("select fconnid from t_tables where fname='t_new'"))
            ' copy with fields, delete the copy
            Click(f, Find(f, "表数据源：src").Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "orders"), MouseButtons.Right)
            Run(f, "menu复制表1_click")
            Assert.Equal("3", w.Value("select count(*) from t_fields a join t_tables b on a.ftableid=b.fid where b.fname='orders_复本'"))
            Click(f, Find(f, "表数据源：src").Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "orders_复本"), MouseButtons.Right)
            Using New Modals()
                Run(f, "menu删除表1_click")
            End Using
            Assert.Equal("0", w.Value("select count(*) from t_tables where fname='orders_复本'"))
            ' Deleting the copy removes its three fields, leaving only those of orders.
            Assert.Equal("3", w.Value("select count(*) from t_fields"))
            ' a table and a field fetched from the standard library
            w.Run("insert into l_tables(fname,fdesc,findustryid) values('dim_date','日期',1)" & Chr(2) &
                  "insert into l_fields(ftableid,fname,fdesc,fdatatype,flength,findustryid) select max(fid),'fday','日','int',4,1 from l_tables" & Chr(2) &
                  "insert into l_fields(ftableid,fname,fdesc,fdatatype,flength,findustryid) values(0,'fmemo','备注','nvarchar',200,1)" & Chr(2) &
                  "insert into t_libclass(fname,fdesc,fclass,ftype,fparent,frelationid,findustryid,fisdefault,fisleaf) select '标准','标准',1,1,0,max(fid),1,1,1 from l_tables" & Chr(2) &
                  "insert into t_libclass(fname,fdesc,fclass,ftype,fparent,frelationid,findustryid,fisdefault,fisleaf) select '备注','备注',1,2,0,max(fid),1,1,1 from l_fields")
            Click(f, Find(f, "表数据源：src"), MouseButtons.Right)
            ' The handler takes the library class from the sender's Tag, so a bare menu item
            ' carrying the t_libclass fid stands in for the built menu. The copied table is named
            ' after the library table plus the class name: dim_date_标准.
            Run(f, "menu获取表_click", New ToolStripMenuItem("标准") With {.Tag = w.Value("select fid from t_libclass where fname='标准'")}, EventArgs.Empty)
            ' Only fday was tied to dim_date, so 1 field is copied; fmemo has ftableid 0.
            Assert.Equal("1", w.Value("select count(*) from t_fields a join t_tables b on a.ftableid=b.fid where b.fname='dim_date_标准' and b.fconnid=" & connid))
            ' A left click makes t_new the current table for the field fetch.
            Click(f, Find(f, "表数据源：src").Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "t_new"))
            Run(f, "menu获取字段_click", New ToolStripMenuItem("备注") With {.Tag = w.Value("select fid from t_libclass where fname='备注'")}, EventArgs.Empty)
            Assert.Equal("200", w.Value("select a.flength from t_fields a join t_tables b on a.ftableid=b.fid where b.fname='t_new' and a.fname='fmemo'"))
            ' all tables of the source moved to another source through Form6
            Dim other = Source(w, "other", w.Conn)
            Click(f, Find(f, "表数据源：src"), MouseButtons.Right)
            Using m As New Modals()
                m.OnForm = Sub(form)
                               ' The combo's SelectedValue is an Integer, so the fid string is
                               ' converted first.
                               Ctl(Of ComboBox)(form, "ComboBox37").SelectedValue = CInt(other)
                               Run(form, "ToolStripButton1_Click")
                           End Sub
                Run(f, "menu替换数据源_click")
                ' The success message is recorded only because it comes from a form outside
                ' frmmain's assembly; with OnForm set, program forms are routed to it instead.
                Assert.Contains("成功替换数据源", m.All)
            End Using
            Assert.Equal("0", w.Value("select count(*) from t_tables where fconnid=" & connid))
            ' orders, t_new and dim_date_标准 all moved: 3 nodes.
            Assert.Equal(3, Find(f, "表数据源：other").Nodes.Count)
        Finally
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    ' ------------------------------------------------------------------ 5. generate tables and scripts

    <Fact>
    Public Sub GeneratePhysicalTablesAndScripts()
        Dim w As New Warehouse("pb8tab")
        Dim f As frmmain = Nothing
        Try
            WithOrders(w, f)
            ' the metadata moved onto an empty destination database, then generated there
            Dim dest As New Warehouse("pb8dst", False)
            Dim destid = Source(w, "dest", dest.Conn)
            ' No where clause, so every table in the metadata now points at dest.
            w.Run("update t_tables set fconnid=" & destid)
            Refresh(f)
            Click(f, Find(f, "表数据源：dest").Nodes(0))
            Using m As New Modals()
                Run(f, "ToolBarTableField_CreateObj_Click")
                Assert.Equal("提示: 成功生成表！", m.All)
            End Using
            ' fid is omitted, so this insert succeeds only if the generated table kept the
            ' identity column.
            dest.Run("insert into orders (fname, famount) values ('c', 3)")
            Assert.Equal("c", dest.Value("select fname from orders"))
            Click(f, Find(f, "表数据源：dest").Nodes(0), MouseButtons.Right)
            Using m As New Modals()
                Run(f, "menu生成初始化_Click")
                Assert.Contains("Create脚本", m.All)
            End Using
            ' The script goes to the clipboard, which is read straight after the message.
            Assert.Contains("create table", Clipboard.GetText().ToLower())
            Using m As New Modals()
                Run(f, "menu生成插入_Click")
                Assert.Contains("Insert脚本", m.All)
            End Using
            Assert.Contains("insert into", Clipboard.GetText().ToLower())
        Finally
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    ' ------------------------------------------------------------------ 6. standard library

    <Fact>
    Public Sub SaveTableToTheStandardLibraryAndClassifyIt()
        Dim w As New Warehouse("pb8tab")
        Dim f As frmmain = Nothing
        Try
            Dim orders = WithOrders(w, f)
            Click(f, orders)
            Run(f, "ToolBarTableField_SaveLibrary_Click")
            ' Saving a table to the library copies all three of its fields into l_fields.
            Assert.Equal("3", w.Value("select count(*) from l_fields a join l_tables b on a.ftableid=b.fid where b.fname='orders'"))
            ' the root is no place for it: a folder init.sql ships is
            Dim libtree = Ctl(Of TreeView)(f, "tvwlibclass")
            Using m As New Modals()
                ' Saving with the root selected is refused.
                Run(f, "Tool_StandardLibrary_Save_Click")
                Assert.Contains("请选择一个最明细的对象属性值", m.All)
            End Using
            Dim folder = libtree.Nodes(0).Nodes(0)
            ' The tree gets focus before the synthetic click so that the click changes its
            ' selection.
            libtree.Focus()
            Mouse(libtree, folder.Bounds.X + 2, folder.Bounds.Y + 2)
            Assert.Equal("数据库表", libtree.SelectedNode.Text)
            Using m As New Modals()
                Run(f, "Tool_StandardLibrary_Save_Click")
                Assert.Contains("成功保存标准库", m.All)
            End Using
            Assert.Equal(w.Value("select fid from l_tables where fname='orders'"), w.Value("select frelationid from t_libclass where fisleaf=1 and fname='orders'"))
            ' The new leaf's fparent is the folder node's Name.
            Assert.Equal(libtree.Nodes(0).Nodes(0).Name, w.Value("select fparent from t_libclass where fisleaf=1"))
            ' fetched back into the solution from the table menu: 新增表, 从标准库中复制, the folder, the table
            Dim src = Find(f, "表数据源：src")
            Click(f, src, MouseButtons.Right)
            ' The context menu is shown at the node, as a right click would show it, before its
            ' item is clicked, and it is closed afterwards.
            src.ContextMenuStrip.Show(Tree(f), src.Bounds.Location)
            ' The second entry under 新增表 is the copy-from-library submenu; below it are the
            ' folders and then the tables.
            Dim copy = CType(CType(src.ContextMenuStrip.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = "新增表"), ToolStripMenuItem).DropDownItems(1), ToolStripMenuItem)
            Assert.Equal("从标准库中复制", copy.Text)
            CType(copy.DropDownItems(0), ToolStripMenuItem).DropDownItems(0).PerformClick()
            src.ContextMenuStrip.Close()
            ' The copy is named after the table plus its class leaf's name: orders_orders.
            Assert.Equal("3", w.Value("select count(*) from t_fields a join t_tables b on a.ftableid=b.fid where b.fname='orders_orders'"))
        Finally
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    ' ------------------------------------------------------------------ 7. Excel descriptions

    <Fact>
    Public Sub ExportDescriptionsToExcel_ImportNeedsJet()
        Dim w As New Warehouse("pb8tab")
        Dim f As frmmain = Nothing
        Try
            WithOrders(w, f)
            Click(f, Find(f, "表数据源：src"), MouseButtons.Right)
            Run(f, "menu导入表字段说明_click")
            ' A random 8-hex-digit suffix keeps runs from overwriting each other's export.
            Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "pb8_" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".xls")
            Dim props = Field(f, "my表字段说明文件")
            ' The file name is set on the property object without any grid event; the export reads
            ' it from there.
            props.GetType().GetProperty("EXCEL文件名称").SetValue(props, file)
            Using m As New Modals()
                Run(f, "ToolBar_OutExcel_Click")
                Assert.Contains("成功导出表字段说明", m.All)
            End Using
            Assert.True(IO.File.Exists(file))
            ' the import reads the sheet through the Jet OLE DB provider, which is not there
            Using m As New Modals()
                Run(f, "ToolBar_InExcel_Click")
                Assert.DoesNotContain("成功导入", m.All)
            End Using
            ' The failed import leaves the description as read, which is the table name.
            Assert.Equal("orders", w.Value("select fdesc from t_tables where fname='orders'"))
        Finally
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    ' ------------------------------------------------------------------ 8. time table

    <Fact>
    Public Sub InitialiseTheTimeTableOfASqlServerSource()
        ' createtime.sql is read as CurDir() & "\createtime.sql": "<folder>\createtime.sql" above it
        Dim parent = IO.Path.Combine(IO.Path.GetTempPath(), "pb8time_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        ' createtime.sql is copied into this work folder, and the folder then becomes the current
        ' directory.
        Dim work = IO.Path.Combine(parent, "work")
        IO.Directory.CreateDirectory(work)
        IO.File.Copy(Warehouse.SourceFile("008_PowerBIDev/src/createtime.sql"), IO.Path.Combine(parent, "work\createtime.sql"))
        Dim saved = IO.Directory.GetCurrentDirectory()
        ' The current directory is process-wide and is put back in Finally.
        IO.Directory.SetCurrentDirectory(work)
        Dim w As New Warehouse("pb8tab")
        Dim f As frmmain = Nothing
        Try
            Dim src = Orders()
            f = Start(w)
            Source(w, "src", src.Conn)
            Refresh(f)
            Click(f, Find(f, "表数据源：src"), MouseButtons.Right)
            Using m As New Modals()
                Run(f, "menu时间表_click")
                ' the date prompt is answered with its default
                Assert.True(m.All.Contains("起始日期") And m.All.Contains("成功初始化时间表"), m.All)
            End Using
            ' The row count is checked on the source database, where the time table is built.
            Assert.NotEqual("0", src.Value("select count(*) from d_time"))
            Assert.Equal("d_time", Find(f, "表数据源：src").Nodes(0).Text)
            ' MySQL sources are refused
            Source(w, "my", "Server=127.0.0.1;Port=3306;Uid=root;Pwd=;Database=mysql;", 5)
            Refresh(f)
            Click(f, Find(f, "表数据源：my"), MouseButtons.Right)
            Using m As New Modals()
                Run(f, "menu时间表_click")
                Assert.Contains("只允许在SQL Server数据源上初始化时间表", m.All)
            End Using
        Finally
            If f IsNot Nothing Then f.Dispose()
            IO.Directory.SetCurrentDirectory(saved)
        End Try
    End Sub

    ' ------------------------------------------------------------------ 9. variables

    <Fact>
    Public Sub Variables_AddWithTypeChecksEditDelete()
        Dim w As New Warehouse("pb8tab")
        ' Start is outside Try, so if login fails no form is left to dispose.
        Dim f = Start(w)
        Try
            Refresh(f)
            ' The 变量 node is looked up by its key in the child collection, not by its text.
            Click(f, Find(f, "数据转换元数据").Nodes("变量"), MouseButtons.Right)
            Run(f, "menu新增变量_click")
            Dim props = Field(f, "my变量属性")
            ' Name and type are set without any grid event; only the default-value edit below runs
            ' the handler.
            props.GetType().GetProperty("变量名称").SetValue(props, "v_count")
            props.GetType().GetProperty("数据类型").SetValue(props, "Int32")
            Using m As New Modals()
                Edit(f, "my变量属性", "PropertyGrid15", "默认值", "x")
                Assert.Contains("必须是整数", m.All)
            End Using
            ' The rejected default leaves no variable row at all.
            Assert.Equal("0", w.Value("select count(*) from t_variables"))
            Edit(f, "my变量属性", "PropertyGrid15", "默认值", "5")
            ' Once the value checks, the variable is saved with type code 9 and value 5.
            Assert.Equal("9|5", w.Value("select fdatatype+'|'+fvalue from t_variables where fname='v_count'"))
            Using m As New Modals()
                props.GetType().GetProperty("数据类型").SetValue(props, "DateTime")
                Edit(f, "my变量属性", "PropertyGrid15", "默认值", "notadate")
                Assert.Contains("必须是日期", m.All)
            End Using
            Edit(f, "my变量属性", "PropertyGrid15", "默认值", "2020-01-31")
            ' Changing 数据类型 to DateTime and saving a valid date changes the stored code from 9 to
            ' 16.
            Assert.Equal("16", w.Value("select fdatatype from t_variables where fname='v_count'"))
            Click(f, Find(f, "变量：v_count"), MouseButtons.Right)
            Using New Modals()
                Run(f, "menu删除变量_click")
            End Using
            ' Deleting by its tree node removes the only variable row.
            Assert.Equal("0", w.Value("select count(*) from t_variables"))
        Finally
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub
End Class
