' 006_iisupdate (web folder upgrade): its start reads appsetting.xml, then copies the web-site
' folders beside the program (a small set of sample pages made here) to the warehouse's install
' path and patches the copied pages' connection settings.
Imports System.IO

Public Class Part006IisUpdateTests
    <Fact>
    Public Sub UpgradeCopiesTheSiteFoldersAndPatchesTheConnectionSettings()
        Dim dw As New Warehouse("bramelin_u8_dw", fixed:=True)
        Dim root = Path.Combine(Path.GetTempPath(), "part006_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Dim work = Path.Combine(root, "run"), site = Path.Combine(root, "site")
        Dim page = Sub(relative As String, text As String)
                       Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(work, relative)))
                       File.WriteAllText(Path.Combine(work, relative), text)
                   End Sub
        page("appsetting.xml", "<basesetting><erpbrand><value>u8</value></erpbrand></basesetting>")
        page("c:\powerbi\datasource.txt", "127.0.0.1/sa/sa/master/127.0.0.1/sa/sa")
        page("Powerbi2005/index.htm", "home")
        page("Powerbi2005/images/a.gif", "gif")
        page("Powerbi/train/t.htm", "train")
        page("Powerbi2005/powerbi_default/default.inc", "<a href=""http://devserver.example/bi"">")
        page("Powerbi2005/powerbi_default/connvb.asp", "old")
        page("Powerbi2005/powerbi_default/outlookbar.htm", "Password=;X;Password=YOUR_PASSWORD;")
        page("Powerbi2005/powerbi_default/rpt/r.aspx", "Data Source=devpc.example;Provider=MSOLAP.3;Initial Catalog=bramelin_uf_u8")
        page("Powerbi2005/powerbi_default/rpt/budget/connvb.aspx", "old")
        page("Powerbi2005/powerbi_default/rpt/budget/budgetsel.aspx", "url=http://devsrv1.example;")
        page("Powerbi2005/powerbi_default/manager/m.asp", "admin")
        dw.Run("delete from multidatabase delete from installinfo delete from t_system where fkey='sqlversion'")
        dw.Run("insert into multidatabase(acctname,databasename,sourceservername,sourceuserpass,dwname,destservername,destuserpass,olapname,isgroup,asserver,sourceusername,destusername,iisserver) " &
               "values('a','src','127.0.0.1','sp','bramelin_u8_dw','127.0.0.1','dp','olap1',0,'as1','su','sa','iis1')")
        dw.Run("insert into installinfo([path]) values('" & site & "/powerbi_default')")
        dw.Run("insert into t_system(fkey,fvalue) values('sqlversion','sql2008')")

        Dim before = CurDir()
        Using d As New Dialogs()
            Try
                ChDir(work)
                iisupdate.Startup.Main()
            Finally
                ChDir(before)
            End Try
            Assert.Equal("提示: IIS目录升级完成！", d.All)
        End Using
        ' The site root and its folders; powerbi_default is made by System.IO under its literal
        ' name "site\powerbi_default" (on Linux a "\" is part of a file name, not a separator),
        ' its subfolders inside it.
        Dim pages = site & "\powerbi_default"
        Assert.Equal("home", File.ReadAllText(Path.Combine(site, "index.htm")))
        Assert.True(File.Exists(Path.Combine(site, "images", "a.gif")))
        Assert.True(File.Exists(Path.Combine(site, "train", "t.htm")))
        Assert.Equal("<a href=""http://iis1/bi"">", File.ReadAllText(Path.Combine(pages, "default.inc")))
        Assert.Contains("User ID=sa;Password=dp;Initial Catalog=bramelin_u8_dw;Data Source=127.0.0.1", File.ReadAllText(Path.Combine(pages, "connvb.asp")))
        Assert.Equal("Data Source=as1;Provider=MSOLAP.4;Initial Catalog=olap1", File.ReadAllText(Path.Combine(pages, "rpt", "r.aspx")))
        Assert.Equal("Password=dp;X;Password=dp;", File.ReadAllText(Path.Combine(pages, "outlookbar.htm")))
        ' a folder two levels down lands inside rpt and is patched with it
        Assert.Contains("connstr As String = ""server=127.0.0.1;database=bramelin_u8_dw;uid=sa;pwd=dp""", File.ReadAllText(Path.Combine(pages, "rpt", "budget", "connvb.aspx")))
        Assert.Equal("url=http://as1;", File.ReadAllText(Path.Combine(pages, "rpt", "budget", "budgetsel.aspx")))
        Assert.False(Directory.Exists(Path.Combine(pages, "manager")))
        Directory.Delete(root, True)
    End Sub
End Class
