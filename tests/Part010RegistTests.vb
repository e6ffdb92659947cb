' 010_readregistcode (registration program): its forms r_productno (first form), dwdataconn and
' schedule driven through their handlers, against the SQL Server stand-in and the refusing licence
' stand-in. The classes are Friend, so they are reached by reflection.
Imports System.Reflection
Imports System.Windows.Forms

Public Class Part010RegistTests
    ''' <summary>
    ''' Every type lookup below resolves against this assembly, loaded once per test class.
    ''' </summary>
    Private Shared ReadOnly Part As Assembly = Assembly.Load("readregistcode")

    Shared Sub New()
        ' the licence objects the part creates by name (see Warehouse.vb)
        Assembly.Load("pbcode")
    End Sub

    Private Shared Function NewForm(name As String) As Form
        ' The forms are Friend, so CreateInstance needs nonPublic True to reach their
        ' constructors; the name gets the readregistcode namespace prefixed.
        Return CType(Activator.CreateInstance(Part.GetType("readregistcode." & name), True), Form)
    End Function

    Private Shared Sub Click(form As Form, handler As String)
        ' Handlers are private instance methods with a (sender, e) signature, invoked with a
        ' Nothing sender; an exception inside comes back wrapped in TargetInvocationException.
        form.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {Nothing, EventArgs.Empty})
    End Sub

    Private Shared Function Global1(name As String) As Object
        ' Module1 fields are Shared, so GetValue takes Nothing; GetField without flags finds
        ' public fields only.
        Return Part.GetType("readregistcode.Module1").GetField(name).GetValue(Nothing)
    End Function

    Private Shared Function Ctl(Of T As Control)(form As Form, name As String) As T
        ' Find searches nested containers too; a missing name throws on the (0) index rather than
        ' returning Nothing.
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub RegistrationStopsWhereTheLicenceServerRefuses()
        Using f = NewForm("r_productno"), d As New Dialogs()
            Ctl(Of TextBox)(f, "tproduct_no").Text = "P-0001"
            Ctl(Of TextBox)(f, "cust_name").Text = "Customer"
            ' The refusal surfaces as exactly one message box, the entered product number is kept,
            ' no encrypted code is stored and dwdataconn never opens.
            Click(f, "nextbutton_Click")
            Assert.Equal("提示: 发生错误：licence server unavailable", d.All)
            Assert.Equal("P-0001", Global1("productno"))
            Assert.Null(Global1("registcode_crypt"))
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(x) x.Name = "dwdataconn")
        End Using
    End Sub

    <Fact>
    Public Sub ConnectionTestReachesTheServerAndLooksForTheEtlJobInMsdb()
        ' the program's start (My.MyApplication) in a working folder with a kingdee appsetting.xml
        Dim dw As New Warehouse("bramelin_kd_k3_dw", fixed:=True)
        Dim work = IO.Path.Combine(IO.Path.GetTempPath(), "part010_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(work)
        IO.File.WriteAllText(IO.Path.Combine(work, "appsetting.xml"), "<basesetting><erpbrand><value>kingdee</value></erpbrand></basesetting>")
        ' The current directory is saved so the Finally block can put it back.
        Dim app = Activator.CreateInstance(Part.GetType("readregistcode.My.MyApplication"), True), before = CurDir()
        Try
            ChDir(work)
            ' Runs with the work folder as current directory, where appsetting.xml was just
            ' written.
            app.GetType().GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
        Finally
            ' Restored even if the start throws, so later tests do not run inside a deleted
            ' folder.
            ChDir(before)
            IO.Directory.Delete(work, True)
        End Try
        Using f = NewForm("dwdataconn"), d As New Dialogs()
            Click(f, "dwdataconn_Load")
            Ctl(Of TextBox)(f, "destserver").Text = "127.0.0.1"
            Click(f, "OKButton_Click")
            Assert.Contains("Initial Catalog=bramelin_kd_k3_dw;", Global1("connstr1"))
            ' The connection test succeeds first; the msdb job lookup then fails, which leaves
            ' both buttons disabled.
            Assert.StartsWith("提示: 数据连接测试成功！" & vbLf & "提示: 发生错误：", d.All)
            Assert.Contains("msdb", d.All)
            Assert.False(Ctl(Of Button)(f, "nextbutton").Enabled)
            Assert.False(Ctl(Of Button)(f, "Command1").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ScheduleFormKeepsTheChosenSchedule()
        Using f = NewForm("dwdataconn")
            Click(f, "Command1_Click")
            ' Single also proves the click opened exactly one schedule form.
            Dim s = Application.OpenForms.Cast(Of Form)().Single(Function(x) x.GetType().Name = "schedule")
            Ctl(Of CheckBox)(s, "interval2").Checked = True
            Click(s, "OKButton_Click")
            ' OK copies the schedule into Module1: interval2 checked gives freq_interval 1.
            Assert.True(CBool(Global1("scheduled")))
            Assert.Equal(True, Global1("interval2"))
            Assert.Equal(False, Global1("interval1"))
            Assert.Equal(1, Global1("freq_interval"))
        End Using
    End Sub
End Class
