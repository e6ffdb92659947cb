' Manages the measure groups (fact tables) of the cube being edited on this form and stores them
' in the metadata tables reached through conndw. Adding a fact table inserts a measure group row
' and then links it to each cube dimension listed in ListView13. The link is direct when a data
' source view relation joins the fact table to the dimension table. Otherwise it goes through
' another cube dimension whose table relates to that dimension. Selecting a fact table in
' ListView11 reloads mgid, tableid and facttableid and fills ListView14 with that table's fields.
Imports ADOMD = Microsoft.AnalysisServices.AdomdClient

Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Id of the current measure group; both the add handler and the ListView11 selection handler
    ''' set it, so it holds whichever ran last.
    ''' </summary>
    Private mgid As Integer


    ''' <summary>
    ''' Needs at least one selected row in Sourcelistview; its first column becomes the group's
    ''' name, English name and description, and its second column is the source table id. Any failed
    ''' insert shows a message and exits through Finally, which skips the list refresh at the end
    ''' and keeps rows already inserted.
    ''' </summary>
    Private Sub menu添加事实表_click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Sourcelistview.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Dim mgname As String
        ' dsvid limits every relation lookup below to the data source view chosen in ComboBox20.
        dsvid = CInt(ComboBox20.SelectedValue)
        Dim conn As New ADODB.Connection
        Dim rs As New ADODB.Recordset, rs1 As New ADODB.Recordset
        conn.Open(conndw)
        Try

        For Each item As ListViewItem In Sourcelistview.SelectedItems
            mgname = item.Text
            tableid = CInt(item.SubItems(1).Text)
            facttableid = tableid
            '---保存到数据库
            strsql = "insert into t_cubemeasuregroup(fname,fname_e,fdesc,fcubeid,ftableid)"
            ' Single quotes in the name are doubled so the literal stays valid, e.g. Sales'22
            ' becomes Sales''22.
            strsql &= " values('" & Replace(mgname, "'", "''") & "','" & Replace(mgname, "'", "''") & "','" & Replace(mgname, "'", "''") & "'," & cubeid & "," & tableid & ")"
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
                Exit Sub
            End If
            ' The new id is read back as the largest fid with this name in this cube, so if the
            ' same table was added before, the newest row is taken.
            strsql = "select max(fid) from t_cubemeasuregroup where fname='" & Replace(mgname, "'", "''") & "' and fcubeid=" & cubeid
            mgid = CInt(getsqlvalue(strsql, conndw, "integer"))

            ' Every dimension already in the cube (ListView13, id in the second column) is linked
            ' to the new measure group.
            For Each item1 As ListViewItem In ListView13.Items
                dimid = CInt(item1.SubItems(1).Text)
                '维度关联事实
                strsql = "select ftableid from t_dim where fid=" & dimid
                dimtableid = CInt(getsqlvalue(strsql, conndw, "integer"))

                ' A direct relation has the fact table as source and the dimension table as
                ' destination in the current view, with one row per joined column pair.
                strsql = "select fsourcefieldid,fsourcetype,fdestfieldid,fdesttype from t_dsvtablerelation where fsourcetableid=" & facttableid & " and fdesttableid=" & dimtableid & " and fdsvid=" & dsvid
                rs = conn.Execute(strsql)
                If rs.EOF = False Then
                    '----获得事实表关联的维度表字段所对应的属性id
                    strsql = "select a.fid from t_dimattr a join t_dimattrkey b on a.fid=b.fdimattrid where b.ffieldid=" & rs.Fields("fdestfieldid").Value & " and b.fsourcetype=" & rs.Fields("fdesttype").Value & " and a.fdimid=" & dimid
                    dimattrid = CInt(getsqlvalue(strsql, conndw, "integer"))
                    '----增加事实-立方体维度关系
                    strsql = "insert into t_cubemgreference(fmgid,fdimid,fdimattrid,finterdimid,finterdimattrid,ftype)"
                    strsql &= " values(" & mgid & "," & dimid & "," & dimattrid & ",0,0,1)"
                    errcode = executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then
                        TipMsg(errcode, Tips.错误)
                        Exit Sub
                    End If
                    ' The reference id is read back so the fact key rows below can point to it.
                    strsql = "select max(fid) from t_cubemgreference where fdimid='" & dimid & "' and fmgid=" & mgid
                    mgdimid = CInt(getsqlvalue(strsql, conndw, "integer"))

                    '关系对应字段保存
                    strsql = ""
                    ' Builds one insert per relation row, so a two-column relation yields two
                    ' t_cubemgfactkey rows; the statements are joined with ChrW(2) and sent in one
                    ' executeSQLbyTran1 call.
                    Do Until rs.EOF
                        strsql &= " insert into t_cubemgfactkey(fmgdimid,ftableid,ffieldid,fsourcetype)"
                        strsql &= " values(" & mgdimid & "," & facttableid & ","
                        strsql &= rs.Fields("fsourcefieldid").Value & "," & rs.Fields("fsourcetype").Value & ")"
                        strsql &= ChrW(2)
                        rs.MoveNext()
                    Loop
                    errcode = executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then
                        TipMsg(errcode, Tips.错误)
                        ' If the key rows fail, the reference just inserted is deleted so it does
                        ' not remain without keys; the measure group row stays.
                        strsql = "delete from t_cubemgreference where fid=" & mgdimid
                        executeSQLbyTran1(strsql, conndw)
                        Exit Sub
                    End If
                Else
                    '没有直接关联，通过其他关联到维度的表关联获得
                    strsql = "select a.fdimid,b.ftableid from t_cubedim a join t_dim b on a.fdimid=b.fid where a.fcubeid=" & cubeid & " and fdimid<>" & dimid
                    rs = conn.Execute(strsql)
                    If rs.EOF = False Then
                        Do Until rs.EOF
                            strsql = "select fsourcefieldid,fsourcetype,fdestfieldid,fdesttype from t_dsvtablerelation where fsourcetableid="
                            strsql &= rs.Fields("ftableid").Value & " and fdesttableid=" & dimtableid
                            strsql &= " and fdsvid=" & dsvid
                            rs1 = conn.Execute(strsql)
                            If rs1.EOF = False Then
                                '----获得事实表关联的维度表字段所对应的属性id
                                strsql = "select a.fid from t_dimattr a join t_dimattrkey b on a.fid=b.fdimattrid where b.ffieldid=" & rs1.Fields("fdestfieldid").Value & " and b.fsourcetype=" & rs1.Fields("fdesttype").Value & " and a.fdimid=" & dimid
                                dimattrid = CInt(getsqlvalue(strsql, conndw, "integer"))
                                '----获得通过其他维度表关联到立方体的关联对应属性
                                strsql = "select a.fid from t_dimattr a join t_dimattrkey b on a.fid=b.fdimattrid where b.ffieldid=" & rs1.Fields("fsourcefieldid").Value & " and b.fsourcetype=" & rs1.Fields("fsourcetype").Value & " and a.fdimid=" & rs.Fields("fdimid").Value
                                dimattrid1 = CInt(getsqlvalue(strsql, conndw, "integer"))
                                If dimattrid1 = 0 Then
                                    '不存在则维度增加外键属性

                                    '----新增属性
                                    keytableid = rs.Fields("ftableid").Value
                                    nametableid = rs.Fields("ftableid").Value
                                    Dim keyfieldid As Integer
                                    Dim nametype As Short
                                    keyfieldid = rs1.Fields("fsourcefieldid").Value
                                    nametype = rs1.Fields("fsourcetype").Value
                                    strsql = "select fname from v_fieldcalc where fid=" & keyfieldid & " and ftableid=" & nametableid & " and ftype=" & nametype
                                    Dim keyname As String = getsqlvalue(strsql, conndw, "string")
                                    ' Creates the missing attribute in the intermediate dimension,
                                    ' named after the source field read from v_fieldcalc and given
                                    ' the Key order and Regular usage. Its key row follows, so the
                                    ' reference below has an attribute to point at.
                                    strsql = "insert into t_dimattr(fdimid,fname,fname_e,fdesc,fsourcetype,fnamefieldid,fhiervisible,fnonleafvisible,forderby,forderbyattr,fusage,ftableid,ftype,ftypeid)"
                                    strsql &= " values(" & rs.Fields("fdimid").Value & ",'" & Replace(keyname, "'", "''") & "','" & Replace(keyname, "'", "''") & "','" & Replace(keyname, "'", "''") & "'," & nametype & "," & keyfieldid & ",0,0,'Key','','Regular'," & keytableid & ",'Regular',180)"
                                    errcode = executeSQLbyTran1(strsql, conndw)
                                    If errcode <> "" Then
                                        TipMsg(errcode, Tips.错误)
                                        Exit Sub
                                    End If
                                    strsql = "select max(fid) from t_dimattr where fname='" & Replace(keyname, "'", "''") & "' and fdimid=" & rs.Fields("fdimid").Value
                                    dimattrid1 = CInt(getsqlvalue(strsql, conndw, "integer"))
                                    strsql = " insert into t_dimattrkey(fdimattrid,ffieldid,fsourcetype)"
                                    strsql &= " values(" & dimattrid1 & "," & keyfieldid & "," & nametype & ")"
                                    errcode = executeSQLbyTran1(strsql, conndw)
                                    If errcode <> "" Then
                                        TipMsg(errcode, Tips.错误)
                                        Exit Sub
                                    End If
                                End If

                                '增加事实-立方体维度关系--通过表关联
                                strsql = "insert into t_cubemgreference(fmgid,fdimid,fdimattrid,finterdimid,finterdimattrid,ftype)"
                                ' ftype 2 marks a reference that goes through another dimension
                                ' and stores that dimension and its attribute.
                                strsql &= " values(" & mgid & "," & dimid & "," & dimattrid & "," & rs.Fields("fdimid").Value & "," & dimattrid1 & ",2)"
                                errcode = executeSQLbyTran1(strsql, conndw)
                                If errcode <> "" Then
                                    TipMsg(errcode, Tips.错误)
                                    Exit Sub
                                End If

                                ' Only the first intermediate dimension with a relation is used;
                                ' if none has one, no reference is stored for this dimension.
                                Exit Do
                            End If
                            rs.MoveNext()
                        Loop
                    Else
                        ' The cube has no other dimensions, so this dimension is skipped.
                        Continue For
                    End If
                End If
            Next
        Next
        Finally
            ' This also runs on each Exit Sub above, so the connection is closed on error paths
            ' too.
            If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
            If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then rs1.Close()
            conn.Close()
        End Try

        ' When showname is False the name and description columns are swapped, so the list shows
        ' and sorts by description.
        If showname Then
            strsql = "select distinct b.fid,b.fname,b.fdesc,b.fclass from t_cubemeasuregroup a join t_tables b on a.ftableid=b.fid where a.fcubeid=" & cubeid & " order by b.fname"
        Else
            strsql = "select distinct b.fid,b.fdesc as fname,b.fname as fdesc,b.fclass from t_cubemeasuregroup a join t_tables b on a.ftableid=b.fid where a.fcubeid=" & cubeid & " order by b.fdesc"
        End If
        initlistview(strsql, "CUBE事实表", ListView11)

        If showname Then
            ' Fields are listed for tableid, which holds the last selected source table; the list
            ' includes fields with fdsvid 0 as well as those of the current view.
            strsql = "select fid,fname,fdesc,ftype from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fname"
        Else
            strsql = "select fid,fdesc as fname,fname as fdesc,ftype from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fdesc"
        End If
        initlistview(strsql, "事实表[" & mgname & "]字段", ListView14)
        '----删除所有显示
        refreshtvwcube1(Nothing)

    End Sub

    Private Sub ListView11_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView11.DragEnter
        ' Accepts whatever effect the drag source allows, so items can be dropped on the fact
        ' table list.
        e.Effect = e.AllowedEffect
    End Sub

    Private Sub ListView11_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView11.SelectedIndexChanged
        If ListView11.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' Finds the measure group by matching the displayed first column to the group name in this
        ' cube, taking the largest fid if several match.
        strsql = "select max(fid) from t_cubemeasuregroup where fname='" & Replace(ListView11.SelectedItems(0).SubItems(0).Text, "'", "''") & "' and fcubeid=" & cubeid
        mgid = CInt(getsqlvalue(strsql, conndw, "integer"))
        ' tableid and facttableid are shared with the other handlers and follow the current
        ' selection.
        tableid = CInt(ListView11.SelectedItems(0).SubItems(1).Text)
        facttableid = tableid   '----CUBE事实id
        If showname Then
            strsql = "select fid,fname,fdesc,ftype from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & ComboBox20.SelectedValue & ") order by ftype,fname"
        Else
            strsql = "select fid,fdesc as fname,fname as fdesc,ftype from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & ComboBox20.SelectedValue & ") order by ftype,fdesc"
        End If
        initlistview(strsql, "事实表[" & ListView11.SelectedItems(0).SubItems(0).Text & "]字段", ListView14)
        ' ListView14 becomes usable once a fact table has been chosen.
        If ListView14.Enabled = False Then
            ListView14.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' State shared with the add handler: the fact table id, the latest reference id and the
    ''' intermediate dimension attribute id.
    ''' </summary>
    Private facttableid As Integer
    Private mgdimid As Integer
    Private dimattrid1 As Integer
    Private Sub ListView13_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView13.DragDrop
        ' Handles a drop only when the source list's first column header contains the data source
        ' view dimension caption, passing it to the add-dimension handler with no sender or
        ' arguments.
        If Sourcelistview.Columns(0).Text.IndexOf("数据源视图维度") >= 0 Then
            menu添加cube维度_click(Nothing, Nothing)
        End If
    End Sub

End Class
