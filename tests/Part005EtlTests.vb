' 005_etldev (nightly ETL run, bin/etl_update.exe): started by its run.sh in a working folder under
' /tmp as a separate process (it leaves through End), against the SQL Server stand-in.
Imports System.Diagnostics

Public Class Part005EtlTests
    <Fact>
    Public Sub UnregisteredRunStopsAtTheRegistrationCheckAndWritesTheFailureLog()
        Dim dw As New Warehouse("bramelin_kd_k3_dw", fixed:=True)
        Assert.Equal("", dw.Value("select registcode from userinfo"))
        Dim work = IO.Path.Combine(IO.Path.GetTempPath(), "part005_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Using p = Process.Start(New ProcessStartInfo("bash", """" & Warehouse.SourceFile("005_etldev/run.sh") & """ " & work) With {.UseShellExecute = False})
            Assert.True(p.WaitForExit(120000))
        End Using
        Dim logs = IO.Directory.GetFiles(work, "log" & Replace(Today, "/", "-") & ".txt", IO.SearchOption.AllDirectories)
        Dim log = IO.File.ReadAllText(Assert.Single(logs))
        Assert.StartsWith("数据转换发生错误！", log)
        Assert.Contains("最后错误信息:请检查是否正确注册，非正常退出！", log)
        Assert.DoesNotContain("执行dtsx包", log)
        IO.Directory.Delete(work, True)
    End Sub
End Class
