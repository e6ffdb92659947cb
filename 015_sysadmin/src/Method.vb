''' <summary>
''' Shared helpers run a query and return its rows as a DataTable, or Nothing after showing the
''' error through TipMsg. GetDatatable uses SQL Server and builds a connection from M_admin's
''' destination fields when none is given; GetTable uses OleDb with the caller's connection string.
''' </summary>
Public Class Method
    '执行数据库语句返回表
    Public Shared Function GetDatatable(ByVal StrSQL As String, Optional ByVal TableName As String = "表格", Optional ByVal StrConn As String = "") As DataTable
        Try
            ' Only an empty StrConn falls back to M_admin's fields; any other value is used as
            ' given.
            If StrConn = "" Then StrConn = "Password=" & M_admin.destuserpass & ";Persist Security Info=False;User ID=" & M_admin.destusername & _
                ";Initial Catalog=" & M_admin.destdataname & ";Data Source=" & M_admin.destservername
            Dim Table As New DataTable
            Dim DataSet As SqlClient.SqlDataAdapter
            Try
                DataSet = New SqlClient.SqlDataAdapter(StrSQL, StrConn)
                ' Fill opens and closes the connection itself.
                DataSet.Fill(Table)
            Catch ex As Exception
                TipMsg(ex.Message, Tips.错误)
                Return Nothing
            End Try
            Return Table
        Catch ex As Exception
            ' Errors outside the fill, such as reading M_admin, are shown at the 提示 level.
            TipMsg(ex.Message.ToString(), Tips.提示)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' 根据AccessConn 给出的数据库连接文件,打开连接打指定Access数据库文件,并把表名为Str的表获取到.table中
    ''' </summary>
    ''' <param name="strConn">Access连接文件</param>
    ''' <param name="Str">要查询的表名</param>
    ''' <returns>table表</returns>
    Public Shared Function GetTable(ByVal strConn As String, ByVal Str As String) As DataTable
        Dim table As DataTable
        '声明DataSet
        Dim DataSet As New DataSet
        Dim DbConn As OleDb.OleDbConnection
        Dim DatasAdapter As OleDb.OleDbDataAdapter
        Try
            '连接Access数据库文件
            DbConn = New System.Data.OleDb.OleDbConnection(strConn)
            DatasAdapter = New OleDb.OleDbDataAdapter(Str, strConn)
            ' The adapter opens its own connection from strConn and loads the rows into a table
            ' named table1.
            DatasAdapter.Fill(DataSet, "table1")

        Catch ex As Exception
            TipMsg(ex.Message, Tips.错误)
            Return Nothing
        End Try
        ' Tables(0) is that table1.
        table = DataSet.Tables(0)
        GetTable = table
    End Function
End Class
