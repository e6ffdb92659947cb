' SQL query builder (查询构建器) of a data source view, opened by frmmain.menu查询构建器_click for the
' view dsvid of data source connid. Its property sheet is a SQLQuery object whose choice lists are the
' GlobalClass._SQL查询构建器_* arrays. The
' fields of the view's tables are ticked in the tree (列字段), a double click on a field makes it the sort
' field (排序字段); 生成SQL joins the tables through the view's relations, 执行 runs the SQL on the data source.
Public Class Form7
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the chosen data source, view, column list, sort field and sort type. The property grid
    ''' edits it, and the handlers below write back into it.
    ''' </summary>
    Private ReadOnly query As New SQLQuery
    Private ReadOnly PropertyGrid1 As New PropertyGrid With {.Name = "PropertyGrid1", .Dock = DockStyle.Top, .Height = 190, .ToolbarVisible = False}
    Private ReadOnly tvwFields As New TreeView With {.Name = "tvwFields", .Dock = DockStyle.Fill, .CheckBoxes = True}
    Private ReadOnly txtSQL As New RichTextBox With {.Name = "txtSQL", .Dock = DockStyle.Top, .Height = 130}
    Private ReadOnly dgvResult As New DataGridView With {.Name = "dgvResult", .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
    Private ReadOnly btnSQL As New Button With {.Name = "btnSQL", .Text = "生成SQL"}
    Private ReadOnly btnRun As New Button With {.Name = "btnRun", .Text = "执行"}
    Private ReadOnly btnClose As New Button With {.Name = "btnClose", .Text = "关闭", .DialogResult = DialogResult.Cancel}
    Private ReadOnly ticked As New List(Of String)   ' "table.field" in the order ticked
    ''' <summary>
    ''' Filled by Form7_Load and LoadViews. SourceId and ViewId use these tables to map the names
    ''' chosen in the grid back to fid.
    ''' </summary>
    Private sources, views As DataTable

    Public Sub New()
        Text = "查询构建器"
        Size = New Size(900, 640)
        StartPosition = FormStartPosition.CenterParent
        Dim left As New Panel With {.Dock = DockStyle.Left, .Width = 300}
        left.Controls.Add(tvwFields)
        left.Controls.Add(PropertyGrid1)
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
        buttons.Controls.AddRange(New Control() {btnClose, btnRun, btnSQL})
        Dim right As New Panel With {.Dock = DockStyle.Fill}
        right.Controls.Add(dgvResult)
        right.Controls.Add(txtSQL)
        ' Each Fill control is added to its container before its docked siblings. WinForms
        ' therefore docks the others first, and the Fill control takes only the space that
        ' remains.
        Controls.Add(right)
        Controls.Add(left)
        Controls.Add(buttons)
        CancelButton = btnClose
        ' Generating replaces whatever has been typed in the SQL box.
        AddHandler btnSQL.Click, Sub() txtSQL.Text = BuildSQL()
        AddHandler btnRun.Click, Sub() RunSQL()
        AddHandler tvwFields.AfterCheck, AddressOf Field_AfterCheck
        AddHandler tvwFields.NodeMouseDoubleClick, AddressOf Field_DoubleClick
        AddHandler PropertyGrid1.PropertyValueChanged, AddressOf Query_Changed
    End Sub

    Private Shared Function Rows(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim dt As New DataTable
        Using cn As New SqlClient.SqlConnection(connectionString)
            Dim cmd As New SqlClient.SqlCommand(sql, cn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & (i + 1), values(i))
            Next
            Using da As New SqlClient.SqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    Private Shared Function Names(ByVal dt As DataTable) As String()
        Dim list As String() = dt.Rows.Cast(Of DataRow)().Select(Function(r) r("fname").ToString()).ToArray()
        ' An empty table yields a single empty-string choice instead of an empty array.
        Return If(list.Length = 0, New String() {""}, list)
    End Function

    ''' <summary>
    ''' Order matters here. sources must be filled before LoadViews, because SourceId reads it, and
    ''' views before LoadFields, because ViewId reads it. The starting source and view are the rows
    ''' whose fid equals connid and dsvid. If none matches, the name is Nothing and the id lookups
    ''' give 0.
    ''' </summary>
    Private Sub Form7_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The list holds the project's connections plus connid, even when connid belongs to
        ' another project.
        sources = Rows("select fid,fname from t_connstr where fprojid=@p1 or fid=@p2 order by fname", projid, connid)
        _SQL查询构建器_数据源 = Names(sources)
        _SQL查询构建器_排序类型 = New String() {"升序", "降序"}
        query.数据源 = sources.Rows.Cast(Of DataRow)().Where(Function(r) CInt(r("fid")) = connid).Select(Function(r) r("fname").ToString()).FirstOrDefault()
        query.排序类型 = "升序"
        LoadViews()
        query.数据源视图 = views.Rows.Cast(Of DataRow)().Where(Function(r) CInt(r("fid")) = dsvid).Select(Function(r) r("fname").ToString()).FirstOrDefault()
        LoadFields()
        PropertyGrid1.SelectedObject = query
    End Sub

    Private Function SourceId() As Integer
        ' The lookup is by name, so the first row with that name wins. No match gives 0.
        Dim r As DataRow = sources.Rows.Cast(Of DataRow)().FirstOrDefault(Function(x) x("fname").ToString() = query.数据源)
        Return If(r Is Nothing, 0, CInt(r("fid")))
    End Function

    Private Function ViewId() As Integer
        Dim r As DataRow = views.Rows.Cast(Of DataRow)().FirstOrDefault(Function(x) x("fname").ToString() = query.数据源视图)
        Return If(r Is Nothing, 0, CInt(r("fid")))
    End Function

    Private Sub LoadViews()
        views = Rows("select fid,fname from t_datasourceview where fconnid=@p1 order by fname", SourceId())
        _SQL查询构建器_数据源视图 = Names(views)
    End Sub

    ''' <summary>The tables of the chosen view, each with its fields and named calculations.</summary>
    Private Sub LoadFields()
        ' Reloading the tree also clears the ticked list and the column and sort text, so a new
        ' view never keeps fields from the old one.
        tvwFields.Nodes.Clear()
        ticked.Clear()
        query.列字段 = ""
        query.排序字段 = ""
        For Each t As DataRow In Rows("select b.fid,b.fname from t_dsvtable a join t_tables b on a.ftableid=b.fid where a.fdsvid=@p1 order by b.fname", ViewId()).Rows
            Dim tn As TreeNode = tvwFields.Nodes.Add(t("fid").ToString(), t("fname").ToString())
            For Each f As DataRow In Rows("select fname,fdesc from t_fields where ftableid=@p1 order by fid", t("fid")).Rows
                ' Field nodes are keyed and tagged as table.field, which keeps the select list
                ' table-qualified.
                tn.Nodes.Add(t("fname").ToString() & "." & f("fname").ToString(), f("fname").ToString()).Tag = t("fname").ToString() & "." & f("fname").ToString()
            Next
            For Each c As DataRow In Rows("select a.fname,a.fformula from t_dsvtablecalc a join t_dsvtable b on a.fdsvtableid=b.fid where b.fdsvid=@p1 and b.ftableid=@p2 order by a.fname", ViewId(), t("fid")).Rows
                ' Named calculations are tagged with their formula aliased to their name. Ticking
                ' one puts the expression itself into the select list.
                tn.Nodes.Add(c("fname").ToString(), c("fname").ToString()).Tag = "(" & c("fformula").ToString() & ") as " & c("fname").ToString()
            Next
        Next
        tvwFields.ExpandAll()
    End Sub

    Private Sub Query_Changed(ByVal s As Object, ByVal e As PropertyValueChangedEventArgs)
        If e.ChangedItem Is Nothing Then Exit Sub
        ' A new source reloads its views and clears the chosen view. The tree is then rebuilt for
        ' no view until one is picked.
        If e.ChangedItem.Label = "数据源" Then
            LoadViews()
            query.数据源视图 = ""
            LoadFields()
        ElseIf e.ChangedItem.Label = "数据源视图" Then
            LoadFields()
        End If
        PropertyGrid1.Refresh()
    End Sub

    Private Sub Field_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        ' Table nodes have no parent and no select item, and ticking one does not tick its fields.
        If e.Node.Parent Is Nothing Then Exit Sub
        Dim item As String = e.Node.Tag.ToString()
        If e.Node.Checked Then
            ' ticked keeps the tick order and never holds an item twice, so 列字段 lists the fields
            ' in the order they were ticked.
            If Not ticked.Contains(item) Then ticked.Add(item)
        Else
            ticked.Remove(item)
        End If
        query.列字段 = String.Join(",", ticked)
        PropertyGrid1.Refresh()
    End Sub

    Private Sub Field_DoubleClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)
        ' Calculations, whose tags begin with a bracket, cannot be chosen as the sort field.
        If e.Node.Parent Is Nothing OrElse e.Node.Tag.ToString().StartsWith("(") Then Exit Sub
        query.排序字段 = e.Node.Tag.ToString()
        PropertyGrid1.Refresh()
    End Sub

    ''' <summary>
    ''' select 列字段 from the first ticked table, joined to each further table through a relation of
    ''' the view with a table already in the query (a table without one is cross joined),
    ''' order by 排序字段 (降序: desc).
    ''' </summary>
    Public Function BuildSQL() As String
        If ticked.Count = 0 Then Return ""
        Dim tables As New List(Of String)
        For Each n As TreeNode In tvwFields.Nodes
            ' Tables are taken in tree order, which is by name, not by tick order. The
            ' alphabetically first table with a ticked field becomes the from table.
            If n.Nodes.Cast(Of TreeNode)().Any(Function(c) c.Checked) Then tables.Add(n.Text)
        Next
        Dim rel As DataTable = Rows("select st.fname as fst,sf.fname as fsf,dt.fname as fdt,df.fname as fdf from t_dsvtablerelation a " &
                                    "join t_tables st on a.fsourcetableid=st.fid join t_tables dt on a.fdesttableid=dt.fid " &
                                    "join v_fieldcalc sf on a.fsourcetableid=sf.ftableid and a.fsourcetype=sf.ftype and a.fsourcefieldid=sf.fid and (sf.fdsvid=0 or sf.fdsvid=@p1) " &
                                    "join v_fieldcalc df on a.fdesttableid=df.ftableid and a.fdesttype=df.ftype and a.fdestfieldid=df.fid and (df.fdsvid=0 or df.fdsvid=@p1) " &
                                    "where a.fdsvid=@p1", ViewId())
        Dim sql As String = "select " & String.Join(",", ticked) & vbCrLf & " from " & tables(0)
        Dim joined As New List(Of String) From {tables(0)}
        For Each t As String In tables.Skip(1)
            Dim conds As New List(Of String)
            For Each r As DataRow In rel.Rows
                ' And binds tighter than Or, so a relation counts when t is one end and the other
                ' end is already joined. With ticked A.x and B.y and a relation from A.id to
                ' B.aid, the result is select A.x,B.y from A join B on A.id=B.aid.
                If r("fst").ToString() = t And joined.Contains(r("fdt").ToString()) Or r("fdt").ToString() = t And joined.Contains(r("fst").ToString()) Then
                    conds.Add(r("fst").ToString() & "." & r("fsf").ToString() & "=" & r("fdt").ToString() & "." & r("fdf").ToString())
                End If
            Next
            ' When several relations match, they are combined with and in one on clause.
            sql &= vbCrLf & If(conds.Count = 0, " cross join " & t, " join " & t & " on " & String.Join(" and ", conds))
            joined.Add(t)
        Next
        ' Only 降序 adds desc. Any other sort type leaves the default ascending order.
        If query.排序字段 <> "" Then sql &= vbCrLf & " order by " & query.排序字段 & If(query.排序类型 = "降序", " desc", "")
        Return sql
    End Function

    ''' <summary>Runs the SQL of the box on the chosen data source and shows its rows.</summary>
    Private Sub RunSQL()
        ' An empty box is filled from the current selection before running.
        If txtSQL.Text.Trim = "" Then txtSQL.Text = BuildSQL()
        Try
            Dim cn As New ADODB.Connection
            ' The connection string is read from t_connstr for the chosen source. A missing row
            ' throws and lands in the Catch.
            cn.Open(Rows("select fconnstr from t_connstr where fid=@p1", SourceId()).Rows(0)(0).ToString())
            Dim rs As ADODB.Recordset = cn.Execute(txtSQL.Text)
            Dim dt As New DataTable
            For i As Integer = 0 To rs.Fields.Count - 1
                ' Columns are added without a type, so each result column is a String column and
                ' its values are stored as text.
                dt.Columns.Add(rs.Fields(i).Name)
            Next
            Do While Not rs.EOF
                dt.Rows.Add(Enumerable.Range(0, rs.Fields.Count).Select(Function(i) rs.Fields(i).Value).ToArray())
                rs.MoveNext()
            Loop
            cn.Close()
            dgvResult.DataSource = dt
        Catch ex As Exception
            ' The message is shown, and the grid keeps its previous rows.
            TipMsg(ex.Message, Tips.错误)
        End Try
    End Sub
End Class
