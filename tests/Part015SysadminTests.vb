' 015_sysadmin (administration program): its start and the jobs of its forms, driven through the
' forms' own handlers as the clicks would, against the SQL Server stand-in (127.0.0.1). The account
' list (multidatabase) and the account's warehouse are the same fresh database here.
Imports System.Reflection
Imports System.Windows.Forms
Imports sysadmin

Public Class Part015SysadminTests

    ''' <summary>A fresh warehouse listed as account "A" in its own multidatabase, and the login
    ''' globals the start sets (kingdee).</summary>
    Private Shared Function Account(prefix As String) As Warehouse
        Dim w As New Warehouse(prefix)
        w.Run("insert into multidatabase(acctname,dwname,olapname,asserver) values('A','" & w.Name & "','olap1','127.0.0.1')")
        destservername = Warehouse.Server
        destusername = "sa"
        destuserpass = "x"
        defaultdw = w.Name
        erpbrand = "kingdee"
        Return w
    End Function

    ' ------------------------------------------------------------------ 1. start

    <Fact>
    Public Sub StartReadsTheSettingsAndUnregisteredMainWindowKeepsEveryMenu()
        ' The folder name takes the first 8 hex characters of a new GUID, so parallel or repeated
        ' runs each get their own settings folder.
        Dim work = IO.Path.Combine(IO.Path.GetTempPath(), "part015_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(work)
        IO.File.Copy(Warehouse.SourceFile("015_sysadmin/src/appsetting.xml"), IO.Path.Combine(work, "appsetting.xml"))
        ' Because the second argument is a rooted path, Path.Combine returns it unchanged, so this
        ' text goes to that absolute path on drive C and not under the work folder.
        IO.File.WriteAllText(IO.Path.Combine(work, "c:\powerbi\datasource.txt"), "src/su/sp/srcdb/127.0.0.1/sa/x" & vbCrLf)
        ' The current directory is switched only around SetGlobals so it resolves relative setting
        ' files from the work folder, and the Finally puts it back even when SetGlobals throws, so
        ' later tests don't run inside the temp folder.
        Dim old = Environment.CurrentDirectory
        Try
            Environment.CurrentDirectory = work
            sysadmin.My.MyApplication.SetGlobals()
        Finally
            Environment.CurrentDirectory = old
        End Try
        ' These checks must come before the Account call below, which overwrites erpbrand,
        ' defaultdw and the destination login globals.
        Assert.Equal("kingdee", erpbrand)
        Assert.Equal("bramelin_kd_k3_dw", defaultdw)
        Assert.Equal({"127.0.0.1", "sa", "x"}, {destservername, destusername, destuserpass})

        Dim w = Account("p015start")
        Dim main As New sysadminmain()
        ' The Load handler is called directly through its name, as the form would call it when
        ' shown; it sets sqlversion as it runs.
        Run(main, "sysadminmain_Load")
        Assert.Equal("sql2000", sqlversion)
        ' With no registration row in userinfo, every one of these menus stays enabled; the
        ' message argument names the menu that failed.
        For Each m In {main.m_budget, main.mgroup, main.mcxo, main.report}
            Assert.True(m.Enabled, m.Text)
        Next
        Assert.True(main.mitemcls.Available)
    End Sub

    <Fact>
    Public Sub ARegistrationTheLicenceComponentCannotDecodeStopsTheMainWindowLoad()
        Dim w = Account("p015reg")
        ' A registration code the licence component can't decode makes the main window's Load
        ' throw IndexOutOfRangeException, and that exception is not caught inside the handler.
        w.Run("insert into userinfo(registcode) values('ABCDEF')")
        Assert.Throws(Of IndexOutOfRangeException)(Sub() Run(New sysadminmain(), "sysadminmain_Load"))
    End Sub

    ' ------------------------------------------------------------------ 2. refresh period per branch

    <Fact>
    Public Sub RefreshPeriodIsShownAndSetPerBranch()
        Dim w = Account("p015period")
        ' Branch 01 stores period 3 and branch 02 stores -2, so the test reads both a positive and
        ' a negative stored value back into the option buttons.
        w.Run("insert into t_branch(fbr,fname,databasename,period) values('01','B1','src1',3) insert into t_branch(fbr,fname,databasename,period) values('02','B2','src2',-2)")
        Dim f As New fperiod()
        f.Show()
        Try
            ' loaddatabase fills the account list; choosing account 0 then selects the first
            ' branch and checks the option button for its stored period.
            f.loaddatabase()
            f.C_acctname.SelectedIndex = 0
            Assert.True(f.Option1(3).Checked)
            f.C_brname.SelectedIndex = 1
            Assert.True(f.Option1(7).Checked)
            ' Option1(4) is chosen for branch 02, and the save must write 6 for that branch only
            ' while branch 01 keeps its 3.
            f.Option1(4).Checked = True
            Using d As New Dialogs()
                Run(f, "b_del_Click")
                Assert.Equal("提示: 设置成功！", d.All)
            End Using
            ' The values are checked after the dialog scope ends, so they reflect what b_del_Click
            ' committed.
            Assert.Equal("6", w.Value("select period from t_branch where fbr='02'"))
            Assert.Equal("3", w.Value("select period from t_branch where fbr='01'"))
        Finally
            f.Close()
        End Try
    End Sub

    ' ------------------------------------------------------------------ 3. system parameters

    <Fact>
    Public Sub SystemParametersLoadAndSetBandsAccountPeriodsAndKeys()
        Dim w = Account("p015sys")
        w.Run("insert into t_branch(fbr,fname,databasename,sourceservername,sourceusername,sourceuserpass) values('01','B1','src1','127.0.0.1','sa','x')")
        w.Run("insert into acct_period values(1,'01','" & w.Name & "','2020-01-01','2049-12-31')")
        w.Run("insert into acct_period values(9,'02','other','2020-01-01','2049-12-31')")
        ' sqlversion is set here by hand because sysadminmain_Load, which sets it in the start
        ' test, is not run in this test; the refresh step below takes its K3 and SQL 2000 path
        ' from it.
        sqlversion = "sql2000"
        Dim f As New Fsyssetup()
        Using d As New Dialogs()
            f.Show()
            Try
                Assert.True(f.SSTab1.Enabled)
                Assert.Equal(w.Name, f.Tdestdataname.Text)
                ' The defaults the form loads are 0, 30, 30, 30, 60 and 30, with 180 as the last
                ' limit.
                Assert.Equal({"0", "30", "30", "30", "60", "30", "180"}, {f.Text1.Text, f.Text2.Text, f.Text3.Text, f.Text4.Text, f.Text5.Text, f.Text6.Text, f.Text13.Text})
                Assert.True(f.Option7(0).Checked)
                Assert.False(f.ctracechange.Enabled)

                ' Inventory-age bands: a new step recomputes the limits, 设置 stores them with labels and options.
                f.Text6.Text = "60"
                Run(f, "Text6_Leave")
                ' The band limits are recomputed when focus leaves the step field; the assertion
                ' pins what a step of 60 yields.
                Assert.Equal({"90", "90", "120", "120", "210", "210"}, {f.Text5.Text, f.Text7.Text, f.Text8.Text, f.Text10.Text, f.Text11.Text, f.Text13.Text})
                f.csubstock.Checked = True
                Assert.True(f.ctracechange.Enabled)
                ' The stored labels name each band by its limits, such as 30-90 for fid 12 and 210
                ' and over for fid 15, and substock is saved as 1 because that box was ticked.
                Run(f, "Command8_Click")
                Assert.Equal("30-90天", w.Value("select fname from t_inv_age where fid=12"))
                Assert.Equal("210天以上", w.Value("select fname from t_inv_age where fid=15"))
                Assert.Equal("1", w.Value("select fvalue from t_system where fkey='substock'"))
                ' 刷新 (K3, SQL 2000) creates the ERP refresh component dllk3invagerefresh by name; it is
                ' not registered here, so CreateObject fails with an ActiveX error.
                Run(f, "Command9_Click")
                ' The failure shows up as a dialog message, not an exception, so the test goes on.
                Assert.Contains("ActiveX", d.All)

                ' Cross-year account periods of a branch.
                f.C_brname.SelectedIndex = 0
                ' Choosing branch 0 fills the database name from the branch's own acct_period row,
                ' which names this warehouse.
                Assert.Equal(w.Name, f.Cdataname.Text)
                f.Tstartdate.Text = "2021-01-01"
                ' A new start of 2021-01-01 splits the branch's open period: the old row fid 1 now
                ' ends on 2020-12-31, the day before, and a second row is added, giving count 2.
                Run(f, "Command11_Click")
                Assert.Contains("数据连接测试成功！", d.All)
                Assert.Equal("2", w.Value("select count(*) from acct_period where acctname='01'"))
                Assert.Equal("2020-12-31", CDate(w.Value("select fenddate from acct_period where fid=1")).ToString("yyyy-MM-dd"))
                ' Only rows of the chosen branch are touched; the row for branch 02 and database
                ' 'other' is left as it was.
                Assert.Equal("1", w.Value("select count(*) from acct_period where acctname='02'")) ' another branch's sets stay

                ' Average balance, payable dates and accounting rule keys.
                f.Option8(1).Checked = True
                Run(f, "Command15_Click")
                f.Option7(1).Checked = True
                Run(f, "Command14_Click")
                f.Option9(1).Checked = True
                Run(f, "Command16_Click")
                ' Option index 1 of each group stores day for the average balance, 0 for the
                ' payable due days and 0 for the accounting rule.
                Assert.Equal({"day", "0", "0"}, {w.Value("select fvalue from t_system where fkey='avgbal'"), w.Value("select fvalue from t_system where fkey='apduedays'"), w.Value("select fvalue from t_system where fkey='acctrule'")})
            Finally
                f.Close()
            End Try
        End Using
    End Sub
    ' ------------------------------------------------------------------ 4. budget dimensions and data

    <Fact>
    Public Sub BudgetDimensionIsAddedAndGetsDepartmentsAssigned()
        Dim w = Account("p015dim")
        ' The ERP department list, made for the try.
        w.Run("insert into t_department(fitemid,fnumber,fname,ffullname,fparentid,fdetail,flevel) values(101,'01','Sales','Sales',0,1,1) insert into t_department(fitemid,fnumber,fname,ffullname,fparentid,fdetail,flevel) values(102,'02','Finance','Finance',0,1,1)")
        Dim f As New fbudget_dimension()
        Using d As New Dialogs()
            f.Show()
            Try
                f.C_acctname.SelectedIndex = 0
                ' Both departments show under the tree root because none is yet assigned to a
                ' dimension.
                Assert.Equal(2, f.TreeView2.Nodes(0).Nodes.Count)
                Run(f, "Command2_Click")
                f.menuname.Text = "Profit centre"
                Run(f, "c_ok_Click")
                ' A new top-level centre gets 9000001, stored as text under parent '0', and a
                ' detail row with fdetailid 8000001 is linked to it in t_itemdetailv.
                Assert.Equal("Profit centre", w.Value("select fname from t_budgetdimension where faccountid='9000001' and fparentid='0'"))
                Assert.Equal("9000001", w.Value("select fdeptid from t_itemdetailv where fdetailid=8000001"))
                ' a second centre takes the next number (faccountid<10000000 compares as numbers)
                f.TreeView1.SelectedNode = f.TreeView1.Nodes(0)
                Run(f, "Command2_Click")
                f.menuname.Text = "Cost centre"
                Run(f, "c_ok_Click")
                ' The next number is found by comparing faccountid as numbers below 10000000, so
                ' 9000001 is followed by 9000002.
                Assert.Equal("Cost centre", w.Value("select fname from t_budgetdimension where faccountid='9000002'"))

                ' Tree nodes are keyed by their id followed by " ID", which is how the centre and
                ' the department are found here.
                f.TreeView1.SelectedNode = f.TreeView1.Nodes(0).Nodes("9000002 ID")
                f.TreeView2.Nodes(0).Nodes("101 ID").Checked = True
                Run(f, "Command5_Click")
                ' Department 101 is moved under centre 9000002 as a level 2 detail row with
                ' fisclass 0, and it drops out of the department tree, leaving one node there.
                Assert.Equal("9000002/2/0", w.Value("select fparentid+'/'+cast(flevel as varchar)+'/'+cast(fisclass as varchar) from t_budgetdimension where faccountid='101'"))
                Assert.Equal(1, f.TreeView2.Nodes(0).Nodes.Count)
                Dim centre = f.TreeView1.Nodes(0).Nodes("9000002 ID")
                f.TreeView1.SelectedNode = centre
                ' The mouse-click handler is run with the centre node so the form takes it as the
                ' current item before modi_Click.
                Run(f, "TreeView1_NodeMouseClick", f.TreeView1, New TreeNodeMouseClickEventArgs(centre, MouseButtons.Left, 1, 0, 0))
                Run(f, "modi_Click")
                f.kmjj.Text = "-"
                Run(f, "c_ok_Click")
                ' The rollup sign typed in kmjj is saved into frollup for the centre.
                Assert.Equal("-", w.Value("select frollup from t_budgetdimension where faccountid='9000002'"))

                f.TreeView1.SelectedNode = f.TreeView1.Nodes(0).Nodes("9000002 ID")
                Run(f, "del_Click")
                ' The centre now has department 101 below it, so deleting it is refused with a
                ' message and nothing is removed.
                Assert.Contains("该项目下有子项目，不允许直接删除！", d.All)
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub BudgetDataRowsAreEnteredAndSavedToBudgetAndBalance()
        Dim w = Account("p015bud")
        ' A class centre 9000001 and a detail revenue subject 6001 are the only two items, so
        ' ticking both yields one budget row.
        w.Run("insert into t_budgetdimension(faccountid,fnumber,fparentid,fname,fisclass) values('9000001','9000001','0','Profit centre',1)")
        w.Run("insert into t_Accountbudget(faccountid,fnumber,fparentid,fname,fisclass) values('6001','6001','0','Revenue',0)")
        Dim f As New fbudget_data()
        Using d As New Dialogs()
            f.Show()
            Try
                f.loaddatabase()
                f.C_acctname.SelectedIndex = 0
                f.TreeView2.Nodes(0).Nodes("9000001 ID").Checked = True
                f.TreeView1.Nodes(0).Nodes("6001 ID").Checked = True
                ' clicking the centre again keeps the subject ticked (class 1 does not depend on it)
                Dim centre = f.TreeView2.Nodes(0).Nodes("9000001 ID")
                ' Clicking the centre again must leave subject 6001 ticked; with fisclass 1 on the
                ' centre, the subject's tick is kept.
                Run(f, "TreeView2_NodeMouseClick", f.TreeView2, New TreeNodeMouseClickEventArgs(centre, MouseButtons.Left, 1, 0, 0))
                f.fdate.Text = "2024-01-31"
                Run(f, "Command2_Click")
                ' Two grid rows are expected: the header row plus one row for the single centre
                ' and subject pair.
                Assert.Equal(2, f.MSHFlexGrid1.Rows)
                ' Column 6 of the data row holds the budget amount that c_ok_Click saves.
                f.MSHFlexGrid1.TextMatrix(1, 6) = "1500"
                Run(f, "c_ok_Click")
                Assert.Contains("成功保存！", d.All)
                ' The save writes the budget row with category budget, subject class 1, subject
                ' 6001, centre 9000001 and amount 1500.
                Assert.Equal("budget/1/6001/9000001/1500", w.Value("select category_id+'/'+facctcls+'/'+faccountid+'/'+fdeptid+'/'+cast(cast(fbudgetamount as int) as varchar) from budget"))
                ' It also writes a plbalance row with currency id '123', whose detail id is
                ' 8000001 and value is 1500.
                Assert.Equal("8000001/1500", w.Value("select cast(fdetailid as varchar)+'/'+cast(cast(frealvalue as int) as varchar) from plbalance where fcurrencyid='123'"))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' ------------------------------------------------------------------ 5. KPIs

    <Fact>
    Public Sub BasicKpiIsDefinedWithItsFormulaCheckedAndKeptWithItsSqlStatement()
        Dim w = Account("p015kpi")
        ' The dimension tree is built from parent links: Balance (fid 1) is a top node and Closing
        ' (fid 2) sits under it, so Closing is the third level below the root.
        w.Run("insert into t_dimtable(fid,fparentid,FDescription) values(1,0,'Balance') insert into t_dimtable(fid,fparentid,FDescription) values(2,1,'Closing')")
        Dim f As New fkpistd()
        Using d As New Dialogs()
            f.Show()
            Try
                f.loaddatabase()
                f.C_acctname.SelectedIndex = 0
                Assert.Equal("Closing", f.TreeView3.Nodes(0).Nodes(0).Nodes(0).Text)
                Run(f, "add_Renamed_Click")
                f.tnumber.Text = "K01"
                f.tname.Text = "Days"
                f.Tpower.Text = "0.5"
                f.tformular.Text = "2+4"
                ' The click handler takes the caret position, so setting SelectionStart to 0 makes
                ' the open bracket go in front of 2+4.
                f.tformular.SelectionStart = 0
                Run(f, "tformular_Click")
                Run(f, "operator_Click", f.kh1, EventArgs.Empty)
                ' Moving the caret to the end makes the close bracket and the times sign go after
                ' the sum, giving (2+4)* before 3 is added.
                f.tformular.SelectionStart = Len(f.tformular.Text)
                Run(f, "tformular_Click")
                Run(f, "operator_Click", f.kh2, EventArgs.Empty)
                Run(f, "operator_Click", f.time, EventArgs.Empty)
                f.tformular.Text &= "3"
                Assert.Equal("(2+4)*3", f.tformular.Text)
                Run(f, "fcheck_Click")
                ' The check works out (2+4)*3 = 18 and reports it in the dialog.
                Assert.Contains("公式正确：18", d.All)
                Run(f, "c_ok_Click")
                ' The KPI is stored with period M and weight 0.5, read back as formula, period and
                ' weight joined by slashes.
                Assert.Equal("(2+4)*3/M/0.5", w.Value("select fformular+'/'+fcalperiod+'/'+cast(fpower as varchar) from t_kpistd where fnumber='K01'"))

                ' Picked again from the list, edited, then its statement kept as a SQL KPI.
                Dim node = f.TreeView2.Nodes(0).Nodes(0)
                Run(f, "TreeView2_NodeMouseClick", f.TreeView2, New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0))
                Assert.Equal("Days", f.tname.Text)
                Run(f, "modi_Click")
                ' In edit mode, clicking the Closing node puts its bracketed dimension path into
                ' the formula.
                Run(f, "TreeView3_NodeMouseClick", f.TreeView3, New TreeNodeMouseClickEventArgs(f.TreeView3.Nodes(0).Nodes(0).Nodes(0), MouseButtons.Left, 1, 0, 0))
                Assert.Contains("[Balance].[Closing]", f.tformular.Text)
                Run(f, "Command2_Click")
                f.Txtsqlconn.Text = w.Conn
                f.rptsqlsqlstrtxt.Text = "select fnumber from t_kpistd"
                Run(f, "rptsqltestcmd_Click")
                ' The test query runs on the typed connection, and its first row holds the KPI
                ' number saved above.
                Assert.Equal("K01", CType(f.BindingSource1.DataSource, DataTable).Rows(0)(0))
                Run(f, "rptsqlsavecmd_Click")
                Run(f, "c_ok_Click")
                ' Once the statement is kept, the KPI's formula becomes sql and its statement goes
                ' to t_uniquekpi under the KPI name with isSQL set to SQL.
                Assert.Equal("sql", w.Value("select fformular from t_kpistd where fnumber='K01'"))
                Assert.Equal("SQL/select fnumber from t_kpistd", w.Value("select isSQL+'/'+SQLContent from t_uniquekpi where KPIName='Days'"))

                Run(f, "del_Click")
                ' del_Click removes the KPI chosen above, leaving t_kpistd empty.
                Assert.Equal("0", w.Value("select count(*) from t_kpistd"))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SpecialKpiIsTestedAndSavedAndMdxNeedsTheOlapEngine()
        Dim w = Account("p015uniq")
        Dim f As New fUniqueKPI()
        Using d As New Dialogs()
            f.Show()
            Try
                f.loaddatabase()
                f.C_acctname.SelectedIndex = 0
                Run(f, "btnAddKPI_Click")
                f.txtKPIName.Text = "Bands"
                f.txtConn.Text = w.Conn
                ' The statement spans two lines and holds a @@@@@@ marker; the saved text below
                ' has the line break turned into a space and keeps the marker.
                f.txtSQL.Text = "select fname from t_inv_age" & vbCrLf & "where fid>=@@@@@@ and fname<>''"
                f.txtTestTimeStart.Text = "14"
                ' btnTest_Click is run with a Nothing sender; the query must return two band rows
                ' for the save button to be enabled.
                Run(f, "btnTest_Click", Nothing, EventArgs.Empty)
                Assert.Equal(2, CType(f.BindingSource1.DataSource, DataTable).Rows.Count)
                Assert.True(f.btnSave.Enabled)
                Run(f, "btnSave_Click")
                Assert.Equal("SQL/select fname from t_inv_age where fid>=@@@@@@ and fname<>''", w.Value("select isSQL+'/'+SQLContent from t_uniquekpi where KPIName='Bands'"))
                f.txtSQL.Text = ""
                ' Setting the name in the combo reloads the kept statement, which refills the SQL
                ' box cleared on the line above.
                f.cboKPIName.Text = "Bands"
                Assert.Equal("select fname from t_inv_age where fid>=@@@@@@ and fname<>''", f.txtSQL.Text)

                f.rdoMDX.Checked = True
                f.txtMDXRows.Text = "{[Time].Members}"
                f.txtMDXColumns.Text = "{[Measures].Members}"
                f.txtMDXFrom.Text = "[Sales]"
                ' The MDX test needs the OLAP engine; without it the dialog shows an error and the
                ' save button stays disabled.
                Run(f, "btnTest_Click", Nothing, EventArgs.Empty)
                Assert.Contains("错误", d.All)
                Assert.False(f.btnSave.Enabled)
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub KpiPickerFillsTheCockpitLight()
        Dim w = Account("p015pick")
        w.Run("insert into t_kpistd(fnumber,fname,fformular) values('K07','Margin','1+1')")
        ' connsource and dest are globals the picker reads: the connection to list KPIs from and
        ' the cockpit light to fill.
        connsource = w.Conn
        dest = "light2"
        Dim f As New fkpi_select()
        f.Show()
        Try
            Dim node = f.TreeView2.Nodes(0).Nodes(0)
            Run(f, "TreeView2_NodeMouseClick", f.TreeView2, New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0))
            Run(f, "OKButton_Click")
            ' With dest light2, the picked number and name go to Tlight2 and desclight2 on the
            ' default F_cxoframe instance.
            Assert.Equal({"K07", "Margin"}, {sysadmin.My.MyProject.Forms.F_cxoframe.Tlight2.Text, sysadmin.My.MyProject.Forms.F_cxoframe.desclight2.Text})
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub KpiValuesAreComputedFromFormulasAndGradedAndCubeTermsNeedTheOlapEngine()
        Dim w = Account("p015calc")
        w.Run("create table d_time (the_date datetime not null, acct_date datetime not null)")
        w.Run("insert into t_branch(fbr,fname,databasename) values('01','B1','src1')")
        ' K1 has standard values 50 and 70 and five grade limits, so its value can be graded
        ' below; K2 refers to the cube and K3 is plain arithmetic.
        w.Run("insert into t_kpistd(fnumber,fname,fformular,fcalperiod,fpower,fsindexformular,fstdvalue1,fstdvalue2,fmoreorless,findstdvalue1,findstdvalue2,findstdvalue3,findstdvalue4,findstdvalue5) values('K1','Days','[计算期天数]*2','M',0.5,'1',50,70,0,10,20,30,40,50)")
        w.Run("insert into t_kpistd(fnumber,fname,fformular,fcalperiod,findstdvalue1,findstdvalue2,findstdvalue3,findstdvalue4,findstdvalue5) values('K2','Cube','[Balance].[Closing].[Account].[1001]','M',0,0,0,0,0)")
        w.Run("insert into t_kpistd(fnumber,fname,fformular,fcalperiod,findstdvalue1,findstdvalue2,findstdvalue3,findstdvalue4,findstdvalue5) values('K3','Ratio','8/4/2','M',0,0,0,0,0)")
        ' These globals tell the calculation which warehouse and OLAP server to use; errcode is
        ' cleared so only errors of this run are checked.
        destdataname = w.Name
        asserver = "127.0.0.1"
        olapname = "olap1"
        errcode = ""
        Mindexcal.indexrefresh(2024, 1, 2024, 1, "M")
        ' K1 comes out at 60 while K2 stores 0 because its cube term could not be read.
        Assert.Equal("60|0", w.Value("select (select cast(cast(v.fvalue as int) as varchar) from t_kpivalue v join t_kpistd s on v.fkpiid=s.fid where s.fnumber='K1')+'|'+(select cast(cast(v.fvalue as int) as varchar) from t_kpivalue v join t_kpistd s on v.fkpiid=s.fid where s.fnumber='K2')"))
        ' The error for K2 is collected in errcode with the KPI name in angle brackets in front,
        ' and the other KPIs still run.
        Assert.StartsWith("<Cube>计算过程中发生错误", errcode)
        ' Division works left to right: 8/4 = 2, then 2/2 = 1.
        Assert.Equal("1", w.Value("select cast(cast(v.fvalue as int) as varchar) from t_kpivalue v join t_kpistd s on v.fkpiid=s.fid where s.fnumber='K3'"))
        ' The exponent sign in 1.5E+3 is not taken as an addition, so the sum is 1500 + 2 = 1502.
        Assert.Equal(1502.0, CDbl(Mindexcal.cal("1.5E+3+2")))
        ' Grading finds the values by date: the SQL Server stand-in keeps datetime text as written
        ' (SQL Server would compare dates), so the stored date is written as grading reads it.
        w.Run("update t_kpivalue set fdate='01/01/2024 00:00:00'")
        errcode = ""
        Mindexcal.indexlight(2024, 1, 2024, 1, "M")
        Assert.Equal("", errcode)
        ' With 60 lying between the standard values 50 and 70, K1 is graded yellow, with index 200
        ' and KPI score 100.
        Assert.Equal("60/yellow/200/100", w.Value("select cast(cast(v.fvalue as int) as varchar)+'/'+v.flight+'/'+cast(cast(v.fsindex as int) as varchar)+'/'+cast(cast(v.fkpi as int) as varchar) from t_kpivalue v join t_kpistd s on v.fkpiid=s.fid where s.fnumber='K1'"))
    End Sub

    ' ------------------------------------------------------------------ 6. users

    <Fact>
    Public Sub UserIsAddedWithMenuRightsAndDeletedButAdminStays()
        Dim w = Account("p015user")
        ' The admin user exists from the start so the final step can check that it can't be
        ' deleted.
        w.Run("insert into t_user(username,userrealname) values('admin','Administrator')")
        ' Menu 2 is a level 3 child of menu 1, so it sits under menu 1 in the rights tree.
        w.Run("insert into menu(fmenuid,fmenuname,fparentid,flevel) values(1,'System',0,1) insert into menu(fmenuid,fmenuname,fparentid,flevel) values(2,'Users',1,3)")
        Dim f As New fmodiuser()
        Using d As New Dialogs()
            f.Show()
            Try
                f.loaddatabase()
                f.C_acctname.SelectedIndex = 0
                Assert.Equal("admin", f.username.Text)
                f.username.Text = "u1"
                f.realname.Text = "User one"
                f.sale0.Checked = True
                ' pageload is cleared before the menu nodes are ticked.
                pageload = False
                f.TreeView1.Nodes(0).Nodes("1 ID").Checked = True
                f.TreeView1.Nodes(0).Nodes("1 ID").Nodes("2 ID").Checked = True
                Run(f, "b4_Click")
                ' A new user gets password 123456, and the ticked sale0 box adds salecost followed
                ' by a comma to userright.
                Assert.Equal("123456/salecost,", w.Value("select userpassword+'/'+userright from t_user where username='u1'"))
                ' Each ticked menu gets the user name between semicolons in its fright.
                Assert.Equal(";u1;|;u1;", w.Value("select (select fright from menu where fmenuid=1)+'|'+(select fright from menu where fmenuid=2)"))
                ' sync this machine's users (WinNT stand-in)
                Run(f, "Command1_Click")
                ' The sync adds this machine's accounts as users, and root gets the default
                ' password 123456.
                Assert.Equal("123456", w.Value("select userpassword from t_user where username='root'"))

                f.username.Text = "u1"
                Run(f, "b5_Click")
                Assert.Equal("0", w.Value("select count(*) from t_user where username='u1'"))
                f.username.Text = "admin"
                Run(f, "b5_Click")
                ' Deleting admin is refused with a message, so the admin row stays.
                Assert.Contains("不允许删除系统管理员用户！", d.All)
            Finally
                f.Close()
            End Try
        End Using
    End Sub
End Class
