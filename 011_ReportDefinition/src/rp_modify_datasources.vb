''' <summary>
''' Edits an existing report data source or adds a new one. The data source is either shared (a
''' server path) or embedded (a connection type plus a connection string), and it is edited through
''' a PropertyGrid bound to my数据源. The constructor only stores the incoming values. The Load handler
''' fills the connection-type list, the server tree and the grid from those values, and the two
''' radio buttons switch which grid properties and the path picker are active. ToolStripButton3
''' validates the input, writes the data source into the report held by the host five parents up,
''' publishes it, updates the tree and the dataset lists, and always reloads the report definition
''' in Finally.
''' </summary>
Public Class rp_modify_datasources
    Public proviter As String
    Public Dsname As String
    Public qureytext As String
    Public node As New TreeNode
    Public reportnode As New TreeNode
    Public pf As New public_rpt.PowerbiRptPublish
    Public birptweb As New public_rpt.PowerbiRptWeb
    Private my数据源 As New Datasource
    '共享数据源 嵌入数据源
    Dim myReadOnlyPropertyGridProperties As New ReadOnlyPropertyGridProperties
    ''' <summary>
    ''' Only stores the arguments. proviter is later read as "Share", "SQL", "OLEDB-MD" or "RS". A
    ''' Nothing node1 makes the save handler add a data source instead of modifying the one named by
    ''' node.Text.
    ''' </summary>
    Public Sub New(ByVal node1 As TreeNode, ByVal dsname1 As String, ByVal proviter1 As String, ByVal qureytext1 As String, ByVal reportnode1 As TreeNode)
        ' 调用“设计器”所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        proviter = proviter1
        Dsname = dsname1
        qureytext = qureytext1
        node = node1
        reportnode = reportnode1
    End Sub
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Removes the hosting Parent, not just this control, from the container above it, which
        ' closes the page without saving.
        Parent.Parent.Controls.Remove(Parent)
    End Sub
    Public Sub rp_modify_datasources_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '禁止使用主面板
        Me.Panel2.Visible = False
        ' The item order matters: indices 0, 1 and 2 map to SQL, OLEDB-MD and RS in both Load and
        ' the save handler.
        conntype.Items.Clear()
        conntype.Items.Add("Microsoft SQL Server")
        conntype.Items.Add("Microsoft Analysis Services")
        conntype.Items.Add("Report Server Model")
        '数据源-->连接类型 
        _数据源_连接类型 = Split("Microsoft SQL Server,Microsoft Analysis Services,Report Server Model", ",")

        '数据源-->数据源类型
        _数据源_数据源类型 = Split("共享数据源,嵌入数据源", ",")

        Dim nodetest As New TreeNode
        '重写数据子集
        TreeView2.validimageindex = 3
        ' Fills TreeView2 with DataSource items from the 2005 report service. The tree is then
        ' hosted in the Extreportitem drop-down so a shared path can be picked.
        birptweb.loadtree(public_rpt.PowerbiRptModify.public_rs2005, TreeView2, nodetest, public_rpt.ReportService2005.ItemTypeEnum.DataSource)

        '调用控件
        Extreportitem.AddControl(TreeView2, False)

        ' For a shared source qureytext is the server path; otherwise it is the connection string.
        If proviter = "Share" Then
            Extreportitem.txtTextBox.Text = qureytext
            my数据源.共享数据源地址 = qureytext
        Else
            my数据源.连接字符串 = qureytext
        End If
        Extreportitem.LoadChildControl()
        ' Calling the close handler directly syncs the drop-down with the text just set, before
        ' the grid is bound.
        Extreportitem.cmbDropDown_Closed(Nothing, Nothing)

        If proviter <> "Share" Then
            my数据源.数据源类型 = "嵌入数据源"
            inserttype.Checked = True

            ' An unrecognised proviter leaves the selection as it was, and 连接类型 then takes
            ' whatever conntype.Text holds.
            If proviter = "SQL" Then '数据源
                conntype.SelectedIndex = 0
            ElseIf proviter = "OLEDB-MD" Then
                conntype.SelectedIndex = 1
            ElseIf proviter = "RS" Then
                conntype.SelectedIndex = 2

            End If
            my数据源.连接类型 = conntype.Text
            my数据源.连接字符串 = qureytext
        Else
            sharetype.Checked = True
            my数据源.数据源类型 = "共享数据源"
        End If
        my数据源.数据源名称 = Dsname
        ' Called by hand so grid property visibility matches the radio button just checked, even
        ' if CheckedChanged did not fire.
        sharetype_CheckedChanged(Nothing, Nothing)
        PropertyGrid1.SelectedObject = my数据源
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        '更新数据源
        Dim mytype As String
        Dim myreport As Microsoft.ReportingServices.RdlObjectModel.Report
        Dim connstr As String
        Dim dstype As Integer
        Dim mydataset As List(Of List(Of String))
        Dim myitem As List(Of String)
        Dim rpfolder As String
        ' Copies the picker text into 共享数据源地址 first, so the grid value is current before
        ' validation.
        ComboState()
        ' The host is late-bound and must expose report, rs, reportpath, TreeView1 and
        ' datasetsList.
        Dim myformred As Object = Parent.Parent.Parent.Parent.Parent
        Try
            If inserttype.Checked = True Then
                ' Re-derives the index from the grid's 连接类型 text. FindString gives -1 when no item
                ' starts with it, which the check below rejects.
                conntype.SelectedIndex = conntype.FindString(my数据源.连接类型)
                '执行空值判断
                If (my数据源.数据源名称 = "" Or my数据源.连接字符串 = "" Or conntype.SelectedIndex < 0) = True Then
                    MsgBox("请确保数据源名称,连接类型和链接字符串不为空！", , "温馨提示！")
                    Exit Sub
                End If
                '判断类型
                If conntype.SelectedIndex = 0 Then
                    mytype = "SQL"
                ElseIf conntype.SelectedIndex = 1 Then
                    mytype = "OLEDB-MD"
                ElseIf conntype.SelectedIndex = 2 Then
                    mytype = "RS"
                Else
                    mytype = Nothing

                End If
                connstr = my数据源.连接字符串
            Else
                If (my数据源.数据源名称 = "" Or Extreportitem.txtTextBox.Text = "") = True Then
                    MsgBox("请确保数据源名称和共享数据源路径不为空！", , "温馨提示！")
                    Exit Sub
                End If
                mytype = "Share"
                connstr = Extreportitem.txtTextBox.Text
            End If
            If node IsNot Nothing Then
                myreport = public_rpt.PowerbiRptModify.modifyDataSources(myformred.report, node.Text, my数据源.数据源名称, mytype, connstr) '修改数据源
            Else
                myreport = public_rpt.PowerbiRptModify.addDataSources(myformred.report, my数据源.数据源名称, mytype, connstr) '增加数据源
            End If
            ' When the add or modify call returns Nothing, publishing and tree updates are
            ' skipped, but the message and close below still run.
            If myreport IsNot Nothing Then
                public_rpt.PowerbiRptModify.PublishReportDefinition(myformred.rs, myreport, myformred.reportpath) '上传xml内容

                ' An embedded source passes no folder; a shared one passes the path from the
                ' picker.
                If sharetype.Checked = False Then '嵌入
                    rpfolder = Nothing
                Else
                    rpfolder = Extreportitem.txtTextBox.Text
                End If
                Dim rpuser As String = Nothing
                Dim rppass As String = Nothing
                ' getuser_pass is read as a list holding the user at index 0 and the password at
                ' index 1.
                rpuser = birptweb.getuser_pass(connstr)(0)
                rppass = birptweb.getuser_pass(connstr)(1)
                pf.modify_datasource_path(myformred.reportpath, my数据源.数据源名称, rpuser, rppass, mytype, connstr, rpfolder)
                myformred.report = myreport

                '重写数据子集
                mydataset = public_rpt.PowerbiRptModify.readDataSources(myreport)
                myitem = New List(Of String)

                ' The last row whose first element equals the new name wins. With no match, myitem
                ' stays an empty list.
                For i = 0 To mydataset.Count - 1
                    If mydataset(i)(0) = my数据源.数据源名称 Then myitem = mydataset(i)
                Next

                If sharetype.Checked Then
                    dstype = 7
                Else
                    dstype = 3
                End If


                ' Modify updates the existing tree node and keeps the row in Parent.Tag. Add
                ' inserts under the second child of reportnode.
                If node IsNot Nothing Then
                    Parent.Tag = myitem

                    birptweb.treenode_modify(myformred.TreeView1, node.Name, my数据源.数据源名称, myitem, False)

                Else
                    Dim nodeparent As TreeNode
                    If reportnode IsNot Nothing Then
                        nodeparent = reportnode.Nodes(1)
                    Else
                        nodeparent = node
                    End If
                    If nodeparent IsNot Nothing Then
                        birptweb.treenode_add(myformred.TreeView1, nodeparent.Name, my数据源.数据源名称, myitem, dstype, False)
                    End If
                End If

                '修改数据集的所有过滤器
                For i As Integer = 0 To myformred.datasetsList.count - 1
                    ' Datasets that pointed at the old name Dsname are repointed to the new name,
                    ' so a rename keeps them attached.
                    If myformred.datasetslist.item(i).item(0).item(0) = Dsname Then
                        '开始
                        myformred.datasetslist.item(i).item(0).item(0) = my数据源.数据源名称
                        '结束
                    End If
                Next


                ' The first control on the 数据集 tab is late-bound and must have initializefilters,
                ' which rebuilds its filters from the updated list.
                Dim mytab As TabControl = Parent.Parent
                For Each item As TabPage In mytab.TabPages
                    If item.Text = "数据集" Then
                        Dim mycon As Object = item.Controls(0)
                        mycon.initializefilters()
                    End If
                Next
            End If
            MsgBox("操作成功！", , "温馨提示！")
            Parent.Parent.Controls.Remove(Parent)
        Catch ex As Exception
            MsgBox(ex.Message, , "温馨提示！")
        Finally
            ' Runs after success, a validation Exit Sub or an error alike. It replaces the host's
            ' report with the second element returned by LoadReportDefinition from the 2010
            ' service.
            myformred.report = public_rpt.PowerbiRptModify.LoadReportDefinition(public_rpt.PowerbiRptModify.public_rs2010, myformred.report, myformred.reportpath)(1)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both radio buttons, so one toggle fires it twice. Both calls take the same branch
    ''' because only sharetype is read. Reassigning SelectedObject makes the grid pick up the
    ''' changed visibility.
    ''' </summary>
    Private Sub sharetype_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sharetype.CheckedChanged, inserttype.CheckedChanged
        If sharetype.Checked = True Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my数据源, "共享数据源地址", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my数据源, "连接类型", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my数据源, "连接字符串", False)

            Me.Panel2.Visible = True
            Extreportitem.Enabled = True
            Me.conntype.Enabled = False
        Else
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my数据源, "共享数据源地址", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my数据源, "连接类型", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my数据源, "连接字符串", True)
            Me.Panel2.Visible = False
            Extreportitem.Enabled = False
            Me.conntype.Enabled = True
        End If
        PropertyGrid1.SelectedObject = my数据源
    End Sub

    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        ' Keeps the radio buttons in step when 数据源类型 is edited in the grid, which in turn fires
        ' the CheckedChanged handler. Any other value leaves them untouched.
        If my数据源.数据源类型 = "共享数据源" Then
            sharetype.Checked = True
            inserttype.Checked = False
        ElseIf my数据源.数据源类型 = "嵌入数据源" Then
            inserttype.Checked = True
            sharetype.Checked = False
        End If
    End Sub

    Private Sub PropertyGrid1_SelectedGridItemChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.SelectedGridItemChangedEventArgs) Handles PropertyGrid1.SelectedGridItemChanged
        ' The path picker panel is shown only while the 共享数据源地址 row is selected.
        If Me.PropertyGrid1.SelectedGridItem.Label = "共享数据源地址" Then
            Me.Panel2.Visible = True
        Else
            Me.Panel2.Visible = False
        End If
        ComboState()
    End Sub

    Private Sub ComboState()

        ' Skips the update while the picker's text box does not exist. Otherwise the picker text
        ' overwrites 共享数据源地址, and Refresh shows the new value.
        If Extreportitem.txtTextBox Is Nothing Then
            Exit Sub
        Else
            my数据源.共享数据源地址 = Extreportitem.txtTextBox.Text
            PropertyGrid1.Refresh()
        End If
    End Sub
End Class
