' The start of the web folder upgrade: sets the warehouse names from appsetting.xml as 005_etldev
' does, then upgrades the web folders of every warehouse (0: the manager folder is left out, as on
' an upgrade).
Public Module Startup
    <STAThread>
    Public Sub Main()
        erpbrand = readxml(CurDir() & "\appsetting.xml", "basesetting", "erpbrand")
        If erpbrand.ToLower = "kingdee" Then
            b_destdataname = "bramelin_kd_k3_dw"
            b_olapname = "bramelin_kd_k3"
        Else
            b_destdataname = "bramelin_u8_dw"
            b_olapname = "bramelin_uf_u8"
        End If
        iisupdate(0)
    End Sub
End Module
