' 015_sysadmin: every menu item opens one form, and the menu forms folap_refresh, Findexrefresh,
' F_cxoframe, fdrillsql, fdrillright, fbranch and fbudget_account1 do their jobs, each opened through
' sysadminmain's menu item as the user's click does and driven through its handlers, against the SQL
' Server stand-in (the account list and the account's warehouse are one fresh database) and the
' OLAP stand-in.
Imports System.Reflection
Imports System.Windows.Forms
Imports sysadmin

Public Class Part015MenuFormsTests

    ''' <summary>
    ''' This registers account "A" for the fresh warehouse and sets the sysadmin globals that the
    ''' menu forms read. Each test calls it first, because these globals are shared across tests.
    ''' </summary>
    Private Shared Function Account(prefix As String) As Warehouse
        Dim w As New Warehouse(prefix)
        w.Run("insert into multidatabase(acctname,dwname,olapname,asserver) values('A','" & w.Name & "','olap1','127.0.0.1')")
        destservername = Warehouse.Server
        destusername = "sa"
        destuserpass = "x"
        defaultdw = w.Name
        erpbrand = "kingdee"
        sqlversion = "sql2000"
        Return w
    End Function

    ''' <summary>Clicks the menu item (its Click handlers run even when the item is hidden).</summary>
    Private Shared Sub Click(item As ToolStripItem)
        ' The protected OnClick is invoked through reflection, so the Click handlers are raised
        ' directly.
        GetType(ToolStripItem).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(item, {EventArgs.Empty})
    End Sub

    ''' <summary>The form the menu item opened.</summary>
    Private Shared Function Open(Of T As Form)(item As ToolStripItem) As T
        Click(item)
        ' Single fails if the click opened no form of type T or more than one.
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function

    Private Shared Function Menus(items As ToolStripItemCollection) As IEnumerable(Of ToolStripMenuItem)
        Dim all As New List(Of ToolStripMenuItem)
        For Each i In items.OfType(Of ToolStripMenuItem)()
            ' Only leaf items are collected. An item with a drop-down is recursed into, not
            ' clicked.
            If i.DropDownItems.Count = 0 Then all.Add(i) Else all.AddRange(Menus(i.DropDownItems))
        Next
        Return all
    End Function

    <Fact>
    Public Sub EveryMenuItemOpensItsForm()
        Account("p015menus")
        Dim main As New sysadminmain()
        Using d As New Dialogs()
            For Each item In Menus(main.MainMenu1.Items)
                ' The exit item is left out because clicking it would end the test run.
                If item Is main.mcancel Then Continue For ' 退出 ends the process
                Dim before = Application.OpenForms.Cast(Of Form)().ToList()
                Click(item)
                ' Comparing OpenForms before and after the click isolates the forms it opened. The
                ' item's text serves as the failure message.
                Dim opened = Application.OpenForms.Cast(Of Form)().Except(before).ToList()
                Assert.True(opened.Count = 1, item.Text)
                ' Each form is closed before the next click, so the next comparison starts clean.
                opened(0).Close()
            Next
            Assert.Equal("", d.All)
        End Using
    End Sub

    <Fact>
    Public Sub OlapRefreshProcessesTheSetsOlapDatabase()
        Dim w = Account("p015olap")
        Dim name = "olap_" & w.Name
        Dim s As New Microsoft.AnalysisServices.Server()
        s.Connect("data source=127.0.0.1")
        ' An empty OLAP database is created, and the account row is pointed at it, so the form
        ' processes this database.
        s.Databases.Add(name).Update()
        w.Run("update multidatabase set olapname='" & name & "'")
        Using d As New Dialogs()
            Dim f = Open(Of folap_refresh)(New sysadminmain().molaprefresh)
            Try
                ' The form prefills the OLAP name from the account's multidatabase row.
                Assert.Equal(name, f.Tolapname.Text)
                Run(f, "Command1_Click")
                Assert.Equal("提示: 成功处理！", d.All)
            Finally
                f.Close()
            End Try
        End Using
        s.Connect("data source=127.0.0.1")
        ' The database must be in the Processed state after Command1_Click.
        Assert.Equal(Microsoft.AnalysisServices.AnalysisState.Processed, s.Databases.FindByName(name).State)
    End Sub

    <Fact>
    Public Sub KpiRecalculationComputesThePeriodsValues()
        Dim w = Account("p015recalc")
        w.Run("create table d_time (the_date datetime not null, acct_date datetime not null)")
        w.Run("insert into t_branch(fbr,fname,databasename) values('01','B1','src1')")
        ' One monthly KPI, K1, is defined by a formula over a bracketed variable, with all five
        ' standard values set to 0.
        w.Run("insert into t_kpistd(fnumber,fname,fformular,fcalperiod,findstdvalue1,findstdvalue2,findstdvalue3,findstdvalue4,findstdvalue5) values('K1','Days','[计算期天数]*2','M',0,0,0,0,0)")
        Using d As New Dialogs()
            Dim f = Open(Of Findexrefresh)(New sysadminmain().mkpirefresh)
            Try
                f.startyear.Value = 2024
                f.startperiod.Value = 1
                f.endyear.Value = 2024
                f.endperiod.Value = 2
                Run(f, "Command1_Click")
                Assert.Equal("提示: 重算完成！", d.All)
            Finally
                f.Close()
            End Try
        End Using
        ' Periods 1 to 2 of 2024 must yield two t_kpivalue rows, the larger of which is 60.
        Assert.Equal("2/60", w.Value("select cast(count(*) as varchar)+'/'+cast(cast(max(fvalue) as int) as varchar) from t_kpivalue"))
    End Sub

    <Fact>
    Public Sub CockpitLightsArePickedFromTheStandardKpis()
        Dim w = Account("p015cxo")
        w.Run("insert into t_kpistd(fnumber,fname,fformular) values('K07','Margin','1+1')")
        Dim f = Open(Of F_cxoframe)(New sysadminmain().mframe)
        Try
            ' Calling pick_Click with Command3 as the sender sets the global dest to "light3",
            ' which tells the picker which light to fill.
            Run(f, "pick_Click", f.Command3, EventArgs.Empty)
            Assert.Equal("light3", dest)
            Dim pick = sysadmin.My.MyProject.Forms.fkpi_select
            Assert.True(pick.Visible)
            ' The first child of the first root is the single K07 row inserted above.
            Dim node = pick.TreeView2.Nodes(0).Nodes(0)
            Run(pick, "TreeView2_NodeMouseClick", pick.TreeView2, New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0))
            Run(pick, "OKButton_Click")
            Assert.Equal({"K07", "Margin"}, {f.Tlight3.Text, f.desclight3.Text})
            pick.Close()
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DrillSqlIsAddedKeptUniqueEditedAndDeleted()
        Dim w = Account("p015drill")
        Using d As New Dialogs()
            Dim f = Open(Of fdrillsql)(New sysadminmain().drillsql)
            Try
                Run(f, "add_Renamed_Click")
                f.Tname.Text = "Sales detail"
                ' The @@@@@@ placeholder is stored as typed, together with the field name.
                f.Tsql.Text = "select * from sales where fdate=@@@@@@"
                f.Tfield.Text = "fdate"
                Run(f, "c_ok_Click")
                Assert.Equal("select * from sales where fdate=@@@@@@/fdate", w.Value("select fsql+'/'+ffield from t_drill where fname='Sales detail'"))
                Run(f, "add_Renamed_Click")
                f.Tname.Text = "Sales detail"
                ' A second add under the same name is refused with a message, and no row is
                ' written.
                Run(f, "c_ok_Click")
                Assert.Contains("已经存在同名钻取！", d.All)

                ' Selecting list entry 0 makes c_ok update that row, so the count stays at 1.
                f.List1.SelectedIndex = 0
                f.Torderby.Text = "fdate desc"
                Run(f, "c_ok_Click")
                Assert.Equal("1/fdate desc", w.Value("select cast(count(*) as varchar)+'/'+max(forderby) from t_drill"))
                Run(f, "del_Click")
                Assert.Equal("0", w.Value("select count(*) from t_drill"))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub DrillRightsListTheDimensionItemsAndKeepTheUsersChecks()
        Dim w = Account("p015right")
        ' Dimension class 2 is mapped to t_department. Tree nodes are keyed as id & " ID", which
        ' gives "2 ID" for the class and "101 ID" for Sales.
        w.Run("insert into t_dimtable(fid,fparentid,fitemclassid,ftablename,FDescription,fitemid_desc,fname_desc) values(5,2,2,'t_department','Department','fitemid','fname')")
        w.Run("insert into t_department(fitemid,fnumber,fname) values(101,'01','Sales') insert into t_department(fitemid,fnumber,fname) values(102,'02','Finance') insert into t_department(fitemid,fnumber,fname) values(103,'03','HR')")
        w.Run("insert into t_user(username) values('u1') insert into t_user(username) values('u2')")
        ' u2 already holds the right to Finance, stored as ";u2;".
        w.Run("insert into t_drillright(fitemclassid,fitemid,fright) values(2,102,';u2;')")
        Using d As New Dialogs()
            Dim f = Open(Of fdrillright)(New sysadminmain().mdrillright)
            Try
                Run(f, "Command1_Click")
                Dim dept = f.TreeView1.Nodes(0).Nodes("2 ID")
                Assert.Equal({"Sales", "Finance", "HR"}, dept.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
                ' For the first user, only Sales is ticked before saving.
                dept.Nodes("101 ID").Checked = True
                Run(f, "Command2_Click")
                ' HR, not ticked, keeps its empty fright
                Assert.Equal("提示: 成功保存！", d.All)
                ' After switching to the second user, the tree is read again, and Finance shows as
                ' ticked from the stored right.
                f.s_username.SelectedIndex = 1
                dept = f.TreeView1.Nodes(0).Nodes("2 ID")
                Assert.True(dept.Nodes("102 ID").Checked)
                ' Ticking the class node and saving leaves each department right stored in
                ' ";user;" form.
                dept.Checked = True
                Run(f, "Command2_Click")
                Assert.Equal("提示: 成功保存！" & vbLf & "提示: 成功保存！", d.All)
            Finally
                f.Close()
            End Try
        End Using
        ' Sales ends as ";u1;u2;" after both saves, while Finance keeps ";u2;".
        Assert.Equal(";u1;u2;|;u2;", w.Value("select (select fright from t_drillright where fitemid=101)+'|'+(select fright from t_drillright where fitemid=102)"))
    End Sub

    <Fact>
    Public Sub BranchesAreAddedAsATreeRenamedAndDeletedLeafFirst()
        Dim w = Account("p015branch")
        Using d As New Dialogs()
            Dim f = Open(Of fbranch)(New sysadminmain().mbranch)
            Try
                ' Command2 adds a branch under the selected node. With nothing selected, it adds
                ' at the top.
                Run(f, "Command2_Click")
                f.Tnumber.Text = "01"
                f.Tname.Text = "North"
                Run(f, "c_ok_Click")
                f.TreeView1.SelectedNode = f.TreeView1.Nodes(0).Nodes(0)
                Run(f, "Command2_Click")
                f.Tnumber.Text = "0101"
                f.Tname.Text = "Beijing"
                f.Tdatabase.Text = "erp_bj"
                Run(f, "c_ok_Click")
                ' The full name and full number join the parent's values with "_", and acctname
                ' comes from the account that Account registered.
                Assert.Equal("North_Beijing/01_0101/erp_bj/A", w.Value("select ffullname+'/'+ffullnumber+'/'+databasename+'/'+acctname from t_branch where fbr='0101'"))

                f.TreeView1.SelectedNode = f.TreeView1.Nodes(0).Nodes(0)
                Run(f, "modi_Click")
                f.Tname.Text = "Nord"
                ' Renaming the parent also updates the child's full name.
                Run(f, "c_ok_Click")
                Assert.Equal("Nord_Beijing", w.Value("select ffullname from t_branch where fbr='0101'"))

                f.TreeView1.SelectedNode = f.TreeView1.Nodes(0).Nodes(0)
                ' A branch that still has children cannot be deleted. Deleting the leaf first
                ' leaves one row.
                Run(f, "del_Click")
                Assert.Contains("该机构下有下级机构，不允许直接删除！", d.All)
                f.TreeView1.SelectedNode = f.TreeView1.Nodes(0).Nodes(0).Nodes(0)
                Run(f, "del_Click")
                Assert.Equal("1", w.Value("select count(*) from t_branch"))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub BudgetSubjectsAreEditedAsATreeAndKeptWhileBudgetRowsUseThem()
        Dim w = Account("p015acct")
        Using d As New Dialogs()
            Dim f = Open(Of fbudget_account1)(New sysadminmain().budget_account1)
            Try
                Run(f, "Command2_Click")
                f.number.Text = "6601"
                f.menuname.Text = "Expenses"
                Run(f, "c_ok_Click")
                f.TreeView1.SelectedNode = f.TreeView1.Nodes(0).Nodes("6601 ID")
                Run(f, "Command2_Click")
                f.number.Text = "660101"
                f.menuname.Text = "Travel"
                f.kmjj.Text = "-"
                ' kmjj is stored as frollup. The child gets level 2 and parent 6601, and the
                ' parent is turned into a class node with fisclass 1.
                Run(f, "c_ok_Click")
                Assert.Equal("6601/2/Expenses_Travel/-/0|1", w.Value("select (select fparentid+'/'+cast(flevel as varchar)+'/'+ffullname+'/'+frollup+'/'+cast(fisclass as varchar) from t_Accountbudget1 where faccountid='660101')+'|'+(select cast(fisclass as varchar) from t_Accountbudget1 where faccountid='6601')"))
                ' Editing the tree writes only to t_Accountbudget1 and leaves t_Accountbudget
                ' empty.
                Assert.Equal("0", w.Value("select count(*) from t_Accountbudget"))

                ' A budget row that uses 660101 blocks its deletion. Once that row is removed, the
                ' same delete succeeds.
                w.Run("insert into budget(category_id,facctcls,faccountid,fdeptid,fbudgetamount) values('budget','2','660101','9000001',100)")
                f.TreeView1.SelectedNode = f.TreeView1.Nodes(0).Nodes("6601 ID").Nodes("660101 ID")
                Run(f, "del_Click")
                Assert.Contains("<Travel>已经有手工录入的预算值或实际发生值", d.All)
                w.Run("delete from budget")
                Run(f, "del_Click")
                Assert.Equal("1", w.Value("select count(*) from t_Accountbudget1"))
            Finally
                f.Close()
            End Try
        End Using
    End Sub
End Class
