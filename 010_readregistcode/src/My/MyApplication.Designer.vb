' The start of the registration program: the warehouse names are set from appsetting.xml in the
' working folder as 005_etldev does, then its first form is r_productno.
Namespace My
    Partial Friend Class MyApplication
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            erpbrand = readxml(CurDir() & "\appsetting.xml", "basesetting", "erpbrand")
            If erpbrand.ToLower = "kingdee" Then
                b_destdataname = "bramelin_kd_k3_dw"
                b_olapname = "bramelin_kd_k3"
            Else
                b_destdataname = "bramelin_u8_dw"
                b_olapname = "bramelin_uf_u8"
            End If
            Me.MainForm = Global.readregistcode.r_productno
        End Sub
    End Class
End Namespace
