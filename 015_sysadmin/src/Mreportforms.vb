' The report engine and menu forms that 008 (PowerBIDev) holds and 015 opens by default instance from
' its menus and account pickers (frmlogin, frmChooseAcctName): frmProject, frmReport, fmodimenu,
' frmrpt_right, frmrpt_format and frmProject's item dialog frmrpt_MDX. Each name gives 008's default
' instance, with the 008 globals those forms read set first from 015's warehouse login (the account
' database defaultdw, which holds multidatabase, menu and the report tables).
Module Mreportforms

    Private Sub setreportglobals()
        PowerBIDev.Module1.conndw = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & defaultdw & ";Data Source=" & destservername
        PowerBIDev.Module1.reportconnstr = PowerBIDev.Module1.conndw
        PowerBIDev.Module1.servername = destservername
        ' projid (the forms' fprojid filter) is the solution of 015's account: the multidatabase row of
        ' its warehouse, named after its solution (t_project) as 008's addacct and renames keep it.
        Dim r = PowerBIDev.rptrows(PowerBIDev.Module1.conndw, "select p.fid from multidatabase m join t_project p on p.fname=m.acctname where m.dwname=? order by m.fid", defaultdw)
        PowerBIDev.Module1.projid = If(r.Count = 0, 0, CInt(r(0)(0)))
    End Sub

    Public ReadOnly Property frmProject As PowerBIDev.frmProject
        Get
            setreportglobals()
            Return PowerBIDev.My.MyProject.Forms.frmProject
        End Get
    End Property

    Public ReadOnly Property frmReport As PowerBIDev.frmReport
        Get
            setreportglobals()
            Return PowerBIDev.My.MyProject.Forms.frmReport
        End Get
    End Property

    Public ReadOnly Property fmodimenu As PowerBIDev.fmodimenu
        Get
            setreportglobals()
            Return PowerBIDev.My.MyProject.Forms.fmodimenu
        End Get
    End Property

    Public ReadOnly Property frmrpt_right As PowerBIDev.frmrpt_right
        Get
            setreportglobals()
            Return PowerBIDev.My.MyProject.Forms.frmrpt_right
        End Get
    End Property

    Public ReadOnly Property frmrpt_format As PowerBIDev.frmrpt_format
        Get
            setreportglobals()
            Return PowerBIDev.My.MyProject.Forms.frmrpt_format
        End Get
    End Property

    Public ReadOnly Property frmrpt_MDX As PowerBIDev.frmrpt_MDX
        Get
            setreportglobals()
            Return PowerBIDev.My.MyProject.Forms.frmrpt_MDX
        End Get
    End Property
End Module
