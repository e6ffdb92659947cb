' Panorama view of a data source view (全景视图), opened from the data source view and drill-through
' tabs. It shows the view dsvid (Module1) whole:
' every table of t_dsvtable with its fields and named calculations (v_fieldcalc), and the relations
' of t_dsvtablerelation, as lines between the tables and as "table.field=table.field" lines below.
Public Class Form8
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The arrows are painted on this panel's own surface, so the ListViews, being child controls,
    ''' cover the ends of each line and only the stretch between two tables shows. AutoScroll lets
    ''' the grid of tables run past the window.
    ''' </summary>
    Private ReadOnly panelTables As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = Color.White}
    ''' <summary>
    ''' The text form of each relation, "table.field=table.field", listed in the same order as the
    ''' entries of links.
    ''' </summary>
    Private ReadOnly lstRelation As New ListBox With {.Dock = DockStyle.Bottom, .Height = 90, .Name = "lstRelation"}
    ' source table id, destination table id of each relation (for the lines)
    Private ReadOnly links As New List(Of Integer())

    ''' <summary>
    ''' panelTables is added before lstRelation. WinForms docks the later control first, so the list
    ''' takes the bottom 90 pixels and the Fill panel takes the rest.
    ''' </summary>
    Public Sub New()
        Text = "全景视图"
        Size = New Size(900, 640)
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(panelTables)
        Controls.Add(lstRelation)
        AddHandler panelTables.Paint, AddressOf DrawLinks
        ' Scrolling shifts the ListViews' Left and Top, which DrawLinks reads, so the whole panel
        ' is repainted to move the arrows with them.
        AddHandler panelTables.Scroll, Sub() panelTables.Invalidate()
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

    Private Sub Form8_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' col is the column both shown and sorted on for tables, fields and both ends of a
        ' relation: the name column when showname is set, otherwise the description column.
        Dim col As String = If(showname, "fname", "fdesc")
        Dim tables As DataTable = Rows("select b.fid,b.fname,b.fdesc from t_dsvtable a join t_tables b on a.ftableid=b.fid where a.fdsvid=@p1 order by b." & col, dsvid)
        ' When the view has no row, FirstOrDefault gives Nothing and the caption is just the
        ' prefix.
        Text = "全景视图：" & Rows("select fname from t_datasourceview where fid=@p1", dsvid).Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString()).FirstOrDefault()
        Dim i As Integer = 0
        For Each t As DataRow In tables.Rows
            ' Four tables per row, 220 pixels apart across and 240 down. For example, i=5 gives
            ' column 1, row 1, so the ListView sits at (240, 260).
            Dim lv As New ListView With {.Name = "ListView_" & t("fid").ToString(), .View = View.Details, .FullRowSelect = True,
                                         .Size = New Size(180, 200), .Location = New Point(20 + (i Mod 4) * 220, 20 + (i \ 4) * 240),
                                         .HeaderStyle = ColumnHeaderStyle.Nonclickable, .Tag = t("fid")}
            lv.Columns.Add(t(col).ToString(), 170)
            ' Lists the table's fields and calculations whose fdsvid is 0 or this view's id,
            ' sorted by ftype and then by col.
            For Each fld As DataRow In Rows("select fname,fdesc from v_fieldcalc where ftableid=@p1 and (fdsvid=0 or fdsvid=@p2) order by ftype," & col, t("fid"), dsvid).Rows
                lv.Items.Add(fld(col).ToString())
            Next
            ' Dragging or scrolling a table moves it, so the arrows are redrawn.
            AddHandler lv.LocationChanged, Sub() panelTables.Invalidate()
            panelTables.Controls.Add(lv)
            i += 1
        Next
        ' Each end's field is matched on its table, type and id in v_fieldcalc. Because these are
        ' inner joins, a relation whose field is not found appears neither in the list nor as a
        ' line.
        Dim rel As DataTable = Rows("select a.fsourcetableid,a.fdesttableid,st." & col & " as fst,sf." & col & " as fsf,dt." & col & " as fdt,df." & col & " as fdf from t_dsvtablerelation a " &
                                    "join t_tables st on a.fsourcetableid=st.fid join t_tables dt on a.fdesttableid=dt.fid " &
                                    "join v_fieldcalc sf on a.fsourcetableid=sf.ftableid and a.fsourcetype=sf.ftype and a.fsourcefieldid=sf.fid and (sf.fdsvid=0 or sf.fdsvid=@p1) " &
                                    "join v_fieldcalc df on a.fdesttableid=df.ftableid and a.fdesttype=df.ftype and a.fdestfieldid=df.fid and (df.fdsvid=0 or df.fdsvid=@p1) " &
                                    "where a.fdsvid=@p1 order by a.fid", dsvid)
        For Each r As DataRow In rel.Rows
            lstRelation.Items.Add(r("fst").ToString() & "." & r("fsf").ToString() & "=" & r("fdt").ToString() & "." & r("fdf").ToString())
            links.Add({CInt(r("fsourcetableid")), CInt(r("fdesttableid"))})
        Next
    End Sub

    ''' <summary>A line from the middle of each relation's source table to the middle of its destination table.</summary>
    Private Sub DrawLinks(ByVal sender As Object, ByVal e As PaintEventArgs)
        ' A line is drawn from centre to centre, with the arrowhead at the destination. For
        ' example, a ListView at (20, 20) of size 180×200 has its centre at (110, 120).
        For Each link As Integer() In links
            Dim source As Control() = panelTables.Controls.Find("ListView_" & link(0), False)
            Dim dest As Control() = panelTables.Controls.Find("ListView_" & link(1), False)
            ' A relation to a table that has no ListView on the panel is skipped instead of drawn.
            If source.Length = 0 OrElse dest.Length = 0 Then Continue For
            Dim p1 As New Point(source(0).Left + source(0).Width \ 2, source(0).Top + source(0).Height \ 2)
            Dim p2 As New Point(dest(0).Left + dest(0).Width \ 2, dest(0).Top + dest(0).Height \ 2)
            Using pen As New Pen(Color.Blue, 2)
                pen.EndCap = Drawing2D.LineCap.ArrowAnchor
                e.Graphics.DrawLine(pen, p1, p2)
            End Using
        Next
    End Sub
End Class
