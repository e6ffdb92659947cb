' Handles the cube-design part of the main form. It adds dimensions to a cube against its measure
' groups, turns fact-table fields dragged onto the cube tree into measures, and opens measure or
' calculated-member setup from that tree. All data is read and written as SQL against conndw:
' getsqlvalue fetches single values and executeSQLbyTran1 runs the writes. The drag handlers share
' form-level state. ListView10_MouseDown sets Sourcelistview and mgid before the drag starts,
' tvwcube1_DragDrop reads them, and Sourcelistview is cleared once the drag ends. After each
' insert, the new row's id is read back as max(fid) over matching keys, and the next inserts
' depend on that read.
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Office.Interop
Imports Microsoft.AnalysisServices
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' fid of the t_cubedim row most recently added by the add-dimension handler, read back with
    ''' max(fid).
    ''' </summary>
    Dim cubedimid As Integer
    ''' <summary>
    ''' Taken from the double-clicked tree node's Name just before setupmember is called.
    ''' </summary>
    Dim memberid As Integer
    ''' <summary>
    ''' Taken from the double-clicked tree node's Name just before setupmeasure is called.
    ''' </summary>
    Dim measureid As Integer
    ''' <summary>
    ''' Pairs each selected dimension with every measure group in ListView11. It first tries a
    ''' direct data-source-view relation from the fact table to the dimension table, which gives a
    ''' type 1 reference plus its fact key columns. Failing that, it looks for a dimension already
    ''' in the cube whose table relates to this dimension's table, which gives a type 2 reference
    ''' through that dimension. Only pairs that got a reference add a t_cubedim row.
    ''' </summary>
    Private Sub menu添加cube维度_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Sourcelistview.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' Without a measure group in the cube there is no fact table to link a dimension to.
        If ListView11.Items.Count = 0 Then
            Call TipMsg("请先添加一个事实表！", Tips.禁止)
            Exit Sub
        End If
        ' Relation lookups below are limited to the data source view chosen in ComboBox20.
        dsvid = ComboBox20.SelectedValue
        Dim tablenm = Sourcelistview.SelectedItems.Item(0).Text
        Dim flag As Boolean = False
        Dim conn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        ' The Finally block closes this connection on every exit inside the Try, including each
        ' early Exit Sub.
        conn.Open(conndw)
        Try
        For Each item As ListViewItem In ListView11.Items
            facttableid = item.SubItems.Item(1).Text
            ' The measure group is found by cube id and the list item's name, with single quotes
            ' doubled for the SQL literal.
            strsql = "select fid from t_cubemeasuregroup where fcubeid=" & cubeid & " and fname='" & item.Text.Replace("'", "''") & "'"
            mgid = getsqlvalue(strsql, conndw, "integer")
            For Each item1 As ListViewItem In Sourcelistview.SelectedItems
                dimid = item1.SubItems.Item(1).Text
                strsql = "select ftableid from t_dim where fid=" & dimid
                dimtableid = getsqlvalue(strsql, conndw, "integer")
                ' Relation rows run from the fact table (source) to the dimension table
                ' (destination); a key made of several columns yields several rows.
                strsql = "select fsourcefieldid,fsourcetype,fdestfieldid,fdesttype from t_dsvtablerelation where fsourcetableid=" & facttableid & " and fdesttableid=" & dimtableid & " and fdsvid=" & dsvid
                rs = conn.Execute(strsql)
                If Not rs.EOF Then
                    ' The key attribute is the one whose key field and source type match the
                    ' relation's destination side; 0 means no attribute matched.
                    strsql = "select a.fid from t_dimattr a join t_dimattrkey b on a.fid=b.fdimattrid where b.ffieldid=" & rs.Fields("fdestfieldid").Value & " and b.fsourcetype=" & rs.Fields("fdesttype").Value & " and a.fdimid=" & dimid
                    dimattrid = getsqlvalue(strsql, conndw, "integer")
                    If dimattrid = 0 Then
                        Call TipMsg("维度的主键属性存在错误，请修改维度！", Tips.错误)
                        Exit Sub
                    End If
                    strsql = "insert into t_cubemgreference(fmgid,fdimid,fdimattrid,finterdimid,finterdimattrid,ftype)"
                    strsql = strsql & " values(" & mgid & "," & dimid & "," & dimattrid & ",0,0,1)"
                    errcode = executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then
                        Call TipMsg(errcode, Tips.错误)
                        Exit Sub
                    End If
                    ' Reads back the new reference's id as the largest fid for this dimension and
                    ' measure group.
                    strsql = "select max(fid) from t_cubemgreference where fdimid='" & dimid & "' and fmgid=" & mgid
                    mgdimid = getsqlvalue(strsql, conndw, "integer")
                    strsql = ""
                    ' Builds one insert per relation row, each followed by Chr(2), and sends them
                    ' all in a single executeSQLbyTran1 call; a two-column key gives two inserts.
                    Do While Not rs.EOF
                        strsql = strsql & " insert into t_cubemgfactkey(fmgdimid,ftableid,ffieldid,fsourcetype)"
                        strsql = strsql & " values(" & mgdimid & "," & facttableid & "," & rs.Fields("fsourcefieldid").Value & "," & rs.Fields("fsourcetype").Value & ")"
                        strsql = strsql & Chr(2)
                        rs.MoveNext()
                    Loop
                    ' If the key inserts fail, the reference inserted above is deleted so it is
                    ' not left without fact keys.
                    errcode = executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then
                        Call TipMsg(errcode, Tips.错误)
                        strsql = "delete from t_cubemgreference where fid=" & mgdimid
                        Call executeSQLbyTran1(strsql, conndw)
                        Exit Sub
                    End If
                    flag = True
                Else
                    ' No direct relation exists, so the candidates are the cube's other dimensions
                    ' in t_cubedim, including any added earlier in this same loop.
                    strsql = "select a.fdimid,b.ftableid from t_cubedim a join t_dim b on a.fdimid=b.fid where a.fcubeid=" & cubeid & " and fdimid<>" & dimid
                    rs = conn.Execute(strsql)
                    Dim linked As Boolean = False
                    If Not rs.EOF Then
                        Do While Not rs.EOF
                            ' Here the candidate dimension's table is the relation source and the
                            ' new dimension's table is the destination.
                            strsql = "select fsourcefieldid,fsourcetype,fdestfieldid,fdesttype from t_dsvtablerelation where fsourcetableid=" & rs.Fields("ftableid").Value & " and fdesttableid=" & dimtableid & " and fdsvid=" & dsvid
                            rs1 = conn.Execute(strsql)
                            If Not rs1.EOF Then
                                strsql = "select a.fid from t_dimattr a join t_dimattrkey b on a.fid=b.fdimattrid where b.ffieldid=" & rs1.Fields("fdestfieldid").Value & " and b.fsourcetype=" & rs1.Fields("fdesttype").Value & " and a.fdimid=" & dimid
                                dimattrid = getsqlvalue(strsql, conndw, "integer")
                                If dimattrid = 0 Then
                                    Call TipMsg("维度的主键属性存在错误，请修改维度！", Tips.错误)
                                    Exit Sub
                                End If
                                ' The intermediate side needs an attribute of the candidate
                                ' dimension keyed on the relation's source field.
                                strsql = "select a.fid from t_dimattr a join t_dimattrkey b on a.fid=b.fdimattrid where b.ffieldid=" & rs1.Fields("fsourcefieldid").Value & " and b.fsourcetype=" & rs1.Fields("fsourcetype").Value & " and a.fdimid=" & rs.Fields("fdimid").Value
                                dimattrid1 = getsqlvalue(strsql, conndw, "integer")
                                ' If the candidate dimension has no such attribute, one is created
                                ' from the field's name in v_fieldcalc, used for fname, fname_e
                                ' and fdesc, ordered by Key, and given a matching t_dimattrkey
                                ' row.
                                If dimattrid1 = 0 Then
                                    keytableid = rs.Fields("ftableid").Value
                                    nametableid = rs.Fields("ftableid").Value
                                    Dim factfieldid As Integer = rs1.Fields("fsourcefieldid").Value
                                    Dim factsrctype As Short = rs1.Fields("fsourcetype").Value
                                    strsql = "select fname from v_fieldcalc where fid=" & factfieldid & " and ftableid=" & nametableid & " and ftype=" & factsrctype
                                    Dim attrname = getsqlvalue(strsql, conndw, "string")
                                    strsql = "insert into t_dimattr(fdimid,fname,fname_e,fdesc,fsourcetype,fnamefieldid,fhiervisible,fnonleafvisible,forderby,forderbyattr,fusage,ftableid,ftype,ftypeid)"
                                    strsql = strsql & " values(" & rs.Fields("fdimid").Value & ",'" & attrname.Replace("'", "''") & "','" & attrname.Replace("'", "''") & "','" & attrname.Replace("'", "''") & "'," & factsrctype & "," & factfieldid & ",0,0,'Key','','Regular'," & keytableid & ",'Regular',180)"
                                    errcode = executeSQLbyTran1(strsql, conndw)
                                    If errcode <> "" Then
                                        Call TipMsg(errcode, Tips.错误)
                                        Exit Sub
                                    End If
                                    ' The new attribute's id is read back by name and dimension
                                    ' via max(fid).
                                    strsql = "select max(fid) from t_dimattr where fname='" & attrname.Replace("'", "''") & "' and fdimid=" & rs.Fields("fdimid").Value
                                    dimattrid1 = getsqlvalue(strsql, conndw, "integer")
                                    strsql = " insert into t_dimattrkey(fdimattrid,ffieldid,fsourcetype)"
                                    strsql = strsql & " values(" & dimattrid1 & "," & factfieldid & "," & factsrctype & ")"
                                    errcode = executeSQLbyTran1(strsql, conndw)
                                    If errcode <> "" Then
                                        Call TipMsg(errcode, Tips.错误)
                                        Exit Sub
                                    End If
                                End If
                                ' A type 2 reference stores the new dimension's key attribute
                                ' together with the intermediate dimension and its attribute.
                                strsql = "insert into t_cubemgreference(fmgid,fdimid,fdimattrid,finterdimid,finterdimattrid,ftype)"
                                strsql = strsql & " values(" & mgid & "," & dimid & "," & dimattrid & "," & rs.Fields("fdimid").Value & "," & dimattrid1 & ",2)"
                                errcode = executeSQLbyTran1(strsql, conndw)
                                If errcode <> "" Then
                                    Call TipMsg(errcode, Tips.错误)
                                    Exit Sub
                                End If
                                flag = True
                                linked = True
                                ' Only the first candidate dimension with a relation is used.
                                Exit Do
                            End If
                            rs.MoveNext()
                        Loop
                        ' linked records whether this pair found an intermediate. Without one the
                        ' dimension is not added.
                        If Not linked Then Continue For
                    Else
                        Continue For
                    End If
                End If
                dimid = item1.SubItems.Item(1).Text
                ' Reached only when a reference was inserted for this pair, so a t_cubedim row is
                ' written once per measure group that links the dimension.
                strsql = "insert into t_cubedim(fcubeid,fdimid)"
                strsql = strsql & " values(" & cubeid & "," & dimid & ")"
                errcode = executeSQLbyTran1(strsql, conndw)
                If errcode <> "" Then
                    Call TipMsg(errcode, Tips.错误)
                    Exit Sub
                End If
                strsql = "select max(fid) from t_cubedim where fdimid='" & dimid & "' and fcubeid=" & cubeid
                cubedimid = getsqlvalue(strsql, conndw, "integer")
            Next
        Next
        ' flag is set by any successful reference, so this warning appears only when no pair could
        ' be linked.
        If Not flag Then
            Call TipMsg("维度[" & tablenm & "]与事实表之间没有任何关联关系，请于数据源视图中进行设置！", Tips.禁止)
            Exit Sub
        End If
        ' Reloads ListView13 with the cube's dimensions, sorted by name.
        strsql = "select b.fid,b.fname,b.fdesc from t_cubedim a join t_dim b on a.fdimid=b.fid where a.fcubeid=" & cubeid & " order by b.fname"
        Call initlistview(strsql, "CUBE维度", ListView13)
        Finally
            conn.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Accepts whatever effect the drag source offers; the drags started in this form use Move.
    ''' </summary>
    Private Sub ListView13_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView13.DragEnter
        e.Effect = e.AllowedEffect
    End Sub
    ''' <summary>
    ''' Starts a drag from any of the three field lists. Right-button presses, and presses with
    ''' nothing selected, return without starting one.
    ''' </summary>
    Private Sub ListView10_MouseDown(ByVal sender As Object, ByVal e As Windows.Forms.MouseEventArgs) Handles ListView10.MouseDown, ListView14.MouseDown, ListView12.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Exit Sub
        End If
        Dim lsv As ListView = DirectCast(sender, ListView)
        If lsv.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Sourcelistview = lsv
        Dim data As String = ""
        For Each item As ListViewItem In lsv.SelectedItems
            ' The payload is "tablename.item" for each selected item, joined by commas; items
            ' Amount and Qty with tablename Sales give "Sales.Amount,Sales.Qty" once the trailing
            ' comma is trimmed.
            data = data & tablename & "." & item.Text & ","
        Next
        data = data.Trim(",")
        ' The measure group is the one named like the fact table in ListView14's header:
        ' "事实表[Sales]字段" is reduced to "Sales".
        strsql = "select max(fid) from t_cubemeasuregroup where fname='" & ListView14.Columns(0).Text.Replace("事实表[", "").Replace("]字段", "").Replace("'", "''") & "' and fcubeid=" & cubeid
        mgid = getsqlvalue(strsql, conndw, "integer")
        ' DoDragDrop blocks until the drop or cancel, so Sourcelistview and mgid stay set while
        ' tvwcube1_DragDrop runs, and Sourcelistview is cleared only afterwards.
        lsv.DoDragDrop(data, DragDropEffects.Move)
        Sourcelistview = Nothing
    End Sub
    Private Sub ListView13_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView13.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Only non-root nodes open an editor: "度量值：" in the text marks a measure and "计算成员：" marks a
    ''' calculated member.
    ''' </summary>
    Private Sub tvwcube1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvwcube1.DoubleClick
        If tvwcube1.SelectedNode Is Nothing Then
            Exit Sub
        End If
        Dim Node As TreeNode = tvwcube1.SelectedNode
        Call getid_cube(Node)
        ' getid_cube runs first, and nothing opens if isdrag is set.
        If isdrag Then Exit Sub
        If Node.Level <> 0 Then
            If Node.Text.IndexOf("度量值：") >= 0 Then
                ' Node.Name is converted implicitly to Integer here, so these nodes need numeric
                ' names.
                measureid = Node.Name
                Call setupmeasure()
            End If
            If Node.Text.IndexOf("计算成员：") >= 0 Then
                memberid = Node.Name
                Call setupmember()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns the dragged fact-table fields into Sum measures of the measure group under the drop
    ''' point.
    ''' </summary>
    Private Sub tvwcube1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwcube1.DragDrop
        If Sourcelistview Is Nothing Then Exit Sub
        ' Only drags from a fact-table field list are accepted, recognised by its first column
        ' header.
        If Sourcelistview.Columns(0).Text.IndexOf("事实表") < 0 Then Exit Sub
        Try
            ' e.X and e.Y are screen coordinates and must be mapped to the tree's client area
            ' before hit-testing.
            Dim pt As Point = tvwcube1.PointToClient(New Point(e.X, e.Y))
            Dim targetNode As TreeNode = tvwcube1.GetNodeAt(pt)
            If targetNode Is Nothing Then Exit Sub
            If targetNode.Text.IndexOf("度量值") < 0 Then Exit Sub
            Call getid_cube(targetNode)
            ' tableid is compared right after getid_cube runs on the target node and must equal
            ' the dragged fact table.
            If tableid <> facttableid Then
                Call TipMsg("请确保拖入的度量值组名称与来源事实表名称相同！", Tips.禁止)
                Exit Sub
            End If
            ' Each selected field becomes a measure whose name fills fname, fname_e and fdesc. The
            ' first failed insert stops the loop, and rows already inserted remain.
            For Each item As ListViewItem In Sourcelistview.SelectedItems
                Dim fieldid As Integer = item.SubItems.Item(1).Text
                Dim measurename As String = item.Text
                strsql = "insert into t_cubemeasure(fcubeid,fmgid,ftableid,ffieldid,fname,fname_e,fdesc,faggfunction)"
                strsql = strsql & " values(" & cubeid & "," & mgid & "," & facttableid & "," & fieldid & ",'" & measurename.Replace("'", "''") & "','" & measurename.Replace("'", "''") & "','" & measurename.Replace("'", "''") & "','Sum')"
                errcode = executeSQLbyTran1(strsql, conndw)
                If errcode <> "" Then
                    Call TipMsg(errcode, Tips.错误)
                    Exit Sub
                End If
            Next
            ' Rebuilds the tree so the new measures appear.
            Call refreshtvwcube1(Nothing)
        Catch ex As Exception
            ' Errors are shown as a prompt and not raised to the caller.
            Call TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub
    Private Sub tvwcube1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwcube1.DragEnter
        e.Effect = e.AllowedEffect
    End Sub
    ''' <summary>
    ''' Accepts whatever drop effect the source offers.
    ''' </summary>
    Private Sub TextBox61_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = e.AllowedEffect
    End Sub
    Private Sub TextBox61_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
