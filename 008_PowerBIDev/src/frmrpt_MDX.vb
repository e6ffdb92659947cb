' Stores an MDX query with its OLAP server, provider, cube and title against a report tree node of
' the current project. The three-argument constructor keeps server, provider and cube, and Load
' copies them into the text boxes. Save looks up the project id by the name in frmProject's combo
' box. It then replaces the reportmdx row for that project and node key inside a transaction, and
' flags the matching reportitem as MDX.
Imports System.Data.OleDb
Imports ADODB
Public Class frmrpt_MDX
    Dim i As Integer
    Dim sql As String
    Dim conn As ADODB.Connection
    Dim rst As ADODB.Recordset
    Dim OServer As String
    Dim Prov As String
    Dim Cub As String
    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal OlapServer As String, ByVal Provider As String, ByVal Cube As String)
        InitializeComponent()
        OServer = OlapServer
        Prov = Provider
        Cub = Cube
    End Sub

    Private Sub frmrpt_MDX_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtOlapServer.Text = OServer
        txtProvider.Text = Prov
        txtOlap.Text = Cub
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim Mdxkey As String = basPublicVariable.tvwItemNodeMouseClickName
        Dim Mdxolap As String
        Dim MdxProv As String
        Dim MdxServer As String
        Dim MdxTitle As String
        Dim Mdxtxt As String
        Mdxtxt = Trim(txtMDX.Text)
        ' Carriage returns and line feeds become spaces so the query is stored on one line, e.g.
        ' "SELECT" CR LF "FROM" becomes "SELECT  FROM".
        Mdxtxt = Replace(Mdxtxt, Chr(13), " ")
        Mdxtxt = Replace(Mdxtxt, Chr(10), " ")
        Mdxtxt = Trim(Mdxtxt)
        MdxServer = Trim(txtOlapServer.Text)
        MdxProv = Trim(txtProvider.Text)
        MdxTitle = Trim(txtTableTitle.Text)
        Mdxolap = Trim(txtOlap.Text)
        ' The cube field is not checked, so an empty cube is saved as an empty string.
        If MdxTitle = "" Or MdxProv = "" Or MdxServer = "" Or Mdxtxt = "" Then
            Call mpublic1.TipMsg("有一项为空，请填写完整", mpublic1.Tips.禁止)
        Else

            conn = New Connection()
            conn.Open(basPublicVariable.reportconnstr)
            Try
            sql = "select pro_id,rpt_title from reportproject where pro_name='" & modisql(My.Forms.frmProject.cboProject.Text) & "'"
            rst = conn.Execute(sql)
            If rst.EOF Then
                Call mpublic1.TipMsg("项目不存在", mpublic1.Tips.提示)
                ' Exiting here still runs the Finally block, so the connection is closed.
                Exit Sub
            End If
            basPublicVariable.pro_id = CInt(rst.Fields("pro_id").Value)
            conn.BeginTrans()
            Try
            ' Deleting before inserting keeps one row per project and node key, so saving again
            ' overwrites the earlier query.
            sql = "delete from reportmdx where pro_id=" & basPublicVariable.pro_id & " and mdxkey='" & modisql(Mdxkey) & "'"
            rst = conn.Execute(sql)
            sql = "insert into reportmdx(mdxtitle,mdxserver,mdxprovider,mdxkey,pro_id,mdxtxt,mdxolap) "
            sql = sql & "values('" & modisql(MdxTitle) & "','" & modisql(MdxServer) & "','" & modisql(MdxProv) & "','" & modisql(Mdxkey) & "'," & basPublicVariable.pro_id & ",'" & modisql(Mdxtxt) & "','" & modisql(Mdxolap) & "')"
            conn.Execute(sql)
                conn.CommitTrans()
            Catch
                conn.RollbackTrans()
                ' Rethrowing sends the error to the outer Catch, which shows it and skips the
                ' success message.
                Throw
            End Try


            ' This update runs after the commit, outside the transaction, so its failure leaves
            ' the saved query in place.
            sql = "update reportitem set ismdx=1 where pro_id=" & basPublicVariable.pro_id & " and node_key='" & modisql(Mdxkey) & "'"
            conn.Execute(sql)
            Catch ex As Exception
                Call mpublic1.TipMsg(ex.Message, mpublic1.Tips.错误)
                Exit Sub
            Finally
                conn.Close()
            End Try
            Call mpublic1.TipMsg("保存成功", mpublic1.Tips.提示)
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Doubles each single quote so text fits inside a SQL literal, e.g. it's becomes it''s.
    ''' </summary>
    Public Function modisql(ByVal sqltxt As String) As String
        modisql = Replace(sqltxt, "'", "''")
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
