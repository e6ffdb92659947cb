' Start of the program (VB application framework): the globals of M_admin that every form reads are
' set as the ETL program (005) sets them, from appsetting.xml (ERP brand) and the first line of
' c:\powerbi\datasource.txt (warehouse server login), then sysadminmain is the main window.
Namespace My

    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            SetGlobals()
            Me.MainForm = Global.sysadmin.sysadminmain
        End Sub

        ''' <summary>erpbrand and defaultdw from appsetting.xml in the working folder; the dest login
        ''' from datasource.txt (srcServer/srcUser/srcPass/srcDb/destServer/destUser/destPass).</summary>
        Friend Shared Sub SetGlobals()
            currentdir = CurDir()
            fs = CreateObject("scripting.FileSystemObject")
            erpbrand = readxml(IO.Path.Combine(currentdir, "appsetting.xml"), "basesetting", "erpbrand")
            If erpbrand.ToLower = "kingdee" Then
                defaultdw = "bramelin_kd_k3_dw"
            Else
                defaultdw = "bramelin_u8_dw"
            End If
            Dim ff = fs.openTextFile("c:\powerbi\datasource.txt")
            Dim arr() As String = Split(ff.readline, "/")
            ff.Close()
            destservername = arr(4)
            destusername = arr(5)
            destuserpass = arr(6)
        End Sub
    End Class
End Namespace
