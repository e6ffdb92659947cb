' Helpers for a WinForms client of a Reporting Services server. They build SOAP proxies and
' property arrays, fill and maintain a TreeView of the server catalog, host forms in tab pages,
' edit rows and cells of GlacialList grids, and convert between RDL styles and System.Drawing
' fonts. Catalog calls go through the shared proxies PowerbiRptModify.public_rs2005 and
' public_rs2010, and the class itself holds no fields. Tree nodes are located by their Name key.
' AddChildNodes keys nodes by catalog path, while addtreechild and treenode_add by default key
' them by the tag's hash code, so a key given to the treenode_ methods must match how the node was
' created.
Imports System.Web
Imports System.Web.Services.Protocols

Public Class PowerbiRptWeb

    ''' <summary>
    ''' Wraps one Property named "Description" in a one-element array, the form the
    ''' ReportService2005 property calls take.
    ''' </summary>
    Public Function CreateDescriptionProperty(ByVal description As String) As ReportService2005.[Property]()
        Dim props(0) As ReportService2005.[Property]
        Dim prop As New ReportService2005.[Property]
        prop.Name = "Description"
        prop.Value = description
        props(0) = prop
        Return props
    End Function

    ''' <summary>
    ''' Same shape as CreateDescriptionProperty, but the single Property is named "Name".
    ''' </summary>
    Public Function CreateNameProperty(ByVal name As String) As ReportService2005.[Property]()
        Dim props(0) As ReportService2005.[Property]
        Dim prop As New ReportService2005.[Property]
        prop.Name = "Name"
        prop.Value = name
        props(0) = prop
        Return props
    End Function

#Region "新起代码，存放控件中窗体的调用方法"

    '''<summary>
    ''' 把窗体控件加载到tabcontrol中，并设置tag和tabname
    ''' </summary>
    ''' <param name="Tabcontrol2"></param>
    ''' <param name="my_control"></param>
    ''' <param name="name"></param>
    ''' <param name="tag"></param>
    ''' <remarks></remarks>
    Public Sub loadobject(ByVal Tabcontrol2 As System.Windows.Forms.TabControl, ByVal my_control As System.Windows.Forms.UserControl, ByVal name As String, ByVal tag As Object)
        ' Each call adds a new page, even when a page with the same name or tag already exists.
        ' The control fills the page, and the new page becomes the selected tab.
        Dim page As New TabPage
        page.Tag = tag
        page.Text = name
        my_control.Dock = System.Windows.Forms.DockStyle.Fill
        page.Controls.Add(my_control)
        Tabcontrol2.Controls.Add(page)
        Tabcontrol2.SelectedTab = page
        ' An editor closes by removing its own page. When that page is the selected last one and holds
        ' the focus, Mono moves the focus to the next tab stop before the TabControl updates its
        ' selection, and the TabControl then throws from SelectedTab. Out of the tab order, it is passed.
        Tabcontrol2.TabStop = False
        page = Nothing
    End Sub
    ''' <summary>
    ''' 加载窗体对象到TabControl中
    ''' </summary>
    ''' <param name="Tabcontrol2"></param>
    ''' <param name="my_control"></param>
    ''' <param name="name"></param>
    ''' <param name="tag"></param>
    ''' <remarks></remarks>
    Public Sub loadobject(ByVal Tabcontrol2 As System.Windows.Forms.TabControl, ByVal my_control As System.Windows.Forms.Form, ByVal name As String, ByVal tag As Object)
        Dim page As New TabPage
        page.Tag = tag
        page.Text = name
        my_control.Dock = System.Windows.Forms.DockStyle.Fill
        ' A Form must stop being top-level before it can be added to another control's Controls
        ' collection. WinForms refuses to add a top-level form as a child.
        my_control.TopLevel = False
        my_control.SendToBack()
        my_control.Show()
        my_control.FormBorderStyle = FormBorderStyle.None
        page.Controls.Add(my_control)
        Tabcontrol2.Controls.Add(page)
        Tabcontrol2.SelectedTab = page
        Tabcontrol2.TabStop = False ' as above
        page = Nothing
    End Sub


#End Region

#Region "新起代码，获取自定义报表控件信息，用于设置和删除选中的行或者列"
    ''' <summary>
    ''' 删除选中的行
    ''' </summary>
    ''' <param name="GlacialList1">选中的list控件</param>
    ''' <remarks></remarks>
    Public Sub delglrow(ByVal GlacialList1 As GlacialComponents.Controls.GlacialList, Optional ByVal backnum As Integer = 0)
        ' Removes the selected rows first, then the selected cells, then the headers of columns
        ' that lost cells. When backnum is not 0, the row whose current index equals backnum is
        ' kept even if selected.
        Dim columnsi As Integer
        Dim rowsi As Integer
        Dim j As Integer
        Dim shang As GlacialComponents.Controls.GLItem
        Dim itemindex As Integer
        Dim SI As ArrayList = GlacialList1.SelectedItems
        For i = 0 To SI.Count - 1
            ' The index is looked up again after each removal, so it reflects rows that earlier
            ' passes already removed.
            itemindex = GlacialList1.Items.FindItemIndex(CType(SI(i), GlacialComponents.Controls.GLItem))
            If (backnum = 0) Then
                GlacialList1.Items.RemoveAt(itemindex)
            Else
                If (itemindex <> backnum) Then
                    GlacialList1.Items.RemoveAt(itemindex)
                End If
            End If
            GlacialList1.Refresh()
        Next
        columnsi = -1
        Dim selcols As New List(Of Integer)
        For j = 0 To GlacialList1.Items.Count - 1
            ' The loop stops at 1, so sub-item 0 and column 0 are never removed. It counts down so
            ' that a removal does not shift the cells still to be checked.
            For i = GlacialList1.Columns.Count - 1 To 1 Step -1
                If (GlacialList1.Items(j).SubItems(i).Selected = True) Then
                    columnsi = i
                    If Not selcols.Contains(i) Then selcols.Add(i)
                    GlacialList1.Items(j).SubItems.RemoveAt(i)
                End If
            Next
        Next
        ' Every column header whose cells were removed is removed too, from the highest index
        ' down.
        selcols.Sort()
        selcols.Reverse()
        For Each c As Integer In selcols
            ' Column 0 is never removed, and an index beyond the current column count is skipped.
            If (GlacialList1.Columns.Count > c) And (c > 0) Then
                GlacialList1.Columns.RemoveAt(c)
            End If
        Next
        GlacialList1.Refresh()
    End Sub
    ''' <summary>
    '''选中列或行
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub selectglcolumns(ByVal GlacialList1 As GlacialComponents.Controls.GlacialList, ByVal columnsnum As Integer)
        ' Marks the cell at columnsnum as selected in every row. Only the first row's cells are
        ' recoloured: all are reset, then that row's cell at columnsnum is painted blue. The list
        ' needs at least one row, and every row needs a sub-item at columnsnum.
        For j = 0 To GlacialList1.Items.Count - 1
            GlacialList1.Items(j).SubItems(columnsnum).Selected = True
        Next
        For i = 0 To GlacialList1.Columns.Count - 1
            GlacialList1.Items(0).SubItems(i).BackColor = Nothing
        Next
        GlacialList1.Items(0).SubItems(columnsnum).BackColor = System.Drawing.Color.Blue

    End Sub
    ''' <summary>
    ''' Uses column columnsnum as a marker column. Every row's marker text is cleared and its
    ''' background set to white, then each selected row gets "选中" in that column.
    ''' </summary>
    Public Sub selectglrow(ByVal GlacialList1 As GlacialComponents.Controls.GlacialList, ByVal columnsnum As Integer)
        Dim rowsi As Integer
        Dim SI As ArrayList = GlacialList1.SelectedItems
        For rowsi = 0 To GlacialList1.Items.Count - 1
            GlacialList1.Items(rowsi).SubItems(columnsnum).Text = Nothing
            GlacialList1.Items(rowsi).BackColor = System.Drawing.Color.White
        Next
        For i = 0 To SI.Count - 1
            rowsi = GlacialList1.Items.FindItemIndex(CType(SI(i), GlacialComponents.Controls.GLItem))
            GlacialList1.Items(rowsi).SubItems(columnsnum).Text = "选中"
            GlacialList1.Refresh()
        Next
    End Sub

#End Region

#Region "新起代码，存放主界面，设置权限时，界面操作和后台操作树的方法"
    ''' <summary>
    ''' 系统递归生成树
    ''' </summary>
    ''' <param name="parentnode">瘦形图递归的方法：每次新加节点时，当前节点所在的父节点。实现节点的递归</param>
    ''' <param name="currentnode">瘦形图递归的方法：表示第一个参数所在的父节点下的子节点</param>
    ''' <param name="nodetext">树瘦形图的标题</param>
    ''' <param name="nodetag">树节点的路径</param>
    ''' <param name="imageindex">树节点的显示的图片</param>
    ''' <remarks></remarks>
    Public Sub addtreechild(ByVal parentnode As TreeNode, ByVal currentnode As TreeNode, ByVal nodetext As String, ByVal nodetag As Object, ByVal imageindex As Integer)
        ' The node Name is the tag's hash code turned into a string, so treenode_expand,
        ' treenode_del and treenode_modify find this node by that hash text rather than by its
        ' path. The selected-image index is fixed at 5, as for every node this class creates.
        currentnode.Text = nodetext
        currentnode.Tag = nodetag
        currentnode.Name = currentnode.Tag.GetHashCode
        currentnode.ImageIndex = imageindex
        currentnode.SelectedImageIndex = 5
        parentnode.Nodes.Add(currentnode)
    End Sub

    ''' <summary>
    ''' Same as the TreeNode overload, but the node is added at the top level of the TreeView.
    ''' </summary>
    Public Sub addtreechild(ByVal treeview As System.Windows.Forms.TreeView, ByVal currentnode As TreeNode, ByVal nodetext As String, ByVal nodetag As Object, ByVal imageindex As Integer)
        currentnode.Text = nodetext
        currentnode.Tag = nodetag
        currentnode.Name = currentnode.Tag.GetHashCode
        currentnode.ImageIndex = imageindex
        currentnode.SelectedImageIndex = 5
        treeview.Nodes.Add(currentnode)
    End Sub

    ''' <summary>
    ''' 如何加载树，界面操作继承powerrpimodify中的方法，后台把树加到等参数调用
    ''' </summary>
    ''' <param name="m_rs2005">死写代码，硬编码</param>
    ''' <param name="m_rs2010">死写代码，硬编码</param>
    ''' <param name="catalogTreeView">死写代码，硬编码</param>
    ''' <param name="rootTreenode">对应树，不能为空</param>
    ''' <param name="obtype">默认为空，可以选择加载那种类型的节点</param>
    ''' <remarks></remarks>
    Public Function CreateProxy(ByVal m_rs2005 As ReportService2005.ReportingService2005, ByVal connstr As String) As ReportService2005.ReportingService2005
        ' The incoming proxy is not used: a new one is built and returned. connstr must end with
        ' "/", because the .asmx file name is appended directly. Requests carry the process's
        ' default network credentials.
        m_rs2005 = New ReportService2005.ReportingService2005
        m_rs2005.Url = connstr + "ReportService2005.asmx"
        m_rs2005.Credentials = System.Net.CredentialCache.DefaultCredentials
        Return m_rs2005
    End Function
    ''' <summary>
    ''' 2010 counterpart of the overload above, with the same "/" rule for connstr.
    ''' </summary>
    Public Function CreateProxy(ByVal m_rs2010 As ReportService2010.ReportingService2010, ByVal connstr As String) As ReportService2010.ReportingService2010
        m_rs2010 = New ReportService2010.ReportingService2010
        m_rs2010.Url = connstr + "ReportService2010.asmx"
        m_rs2010.Credentials = System.Net.CredentialCache.DefaultCredentials

        Return m_rs2010
    End Function

    ''' <summary>
    ''' m_rs2005 must already have a Url. The base address is everything up to and including the
    ''' last "/" of that Url, and a fresh proxy is built on it. rootTreenode is passed ByVal, so the
    ''' new root reaches the caller only through catalogTreeView.Nodes.
    ''' </summary>
    Public Sub loadtree(ByVal m_rs2005 As ReportService2005.ReportingService2005, ByVal catalogTreeView As System.Windows.Forms.TreeView, ByVal rootTreenode As TreeNode, Optional ByVal obtype As ReportService2005.ItemTypeEnum = ReportService2005.ItemTypeEnum.Unknown)
        catalogTreeView.Nodes.Clear()
        Cursor.Current = Cursors.WaitCursor
        Dim connstr As String
        connstr = m_rs2005.Url.Substring(0, m_rs2005.Url.LastIndexOf("/") + 1)
        m_rs2005 = CreateProxy(m_rs2005, connstr)
        rootTreenode = New TreeNode
        rootTreenode.Text = "主文件夹"
        rootTreenode.Tag = "/"
        rootTreenode.Name = "/"
        ' ImageIndex 0 is the folder index from GetItemTypeIndex. AddChildNodes only expands nodes
        ' with that index, so the root must carry it.
        rootTreenode.ImageIndex = 0
        rootTreenode.SelectedImageIndex = 5
        catalogTreeView.Nodes.Add(rootTreenode)
        AddChildNodes(m_rs2005, rootTreenode, rootTreenode, obtype)
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Walks the catalog depth-first with one non-recursive ListChildren call per folder. Recursion
    ''' continues only into children whose image index is 0, which GetItemTypeIndex gives only to
    ''' folders. When obtype is not Unknown, only items of that type and folders are added, so
    ''' folders are kept even if they lead to no match.
    ''' </summary>
    Public Sub AddChildNodes(ByVal m_reportService As ReportService2005.ReportingService2005, ByVal rootTreeNode As TreeNode, ByVal currentNode As TreeNode, Optional ByVal obtype As ReportService2005.ItemTypeEnum = ReportService2005.ItemTypeEnum.Unknown)
        If currentNode.ImageIndex <> 0 Then Exit Sub
        Dim items As ReportService2005.CatalogItem()

        Try
            items = m_reportService.ListChildren(currentNode.Tag.ToString, False)
            Dim item As ReportService2005.CatalogItem
            For Each item In items
                Dim [type] As ReportService2005.ItemTypeEnum = item.Type
                Dim childNode As New TreeNode
                childNode.Text = item.Name
                ' Under the root, the child key is built as "/" + name. Deeper down, the server's
                ' item.Path is used. Either way Tag and Name hold the catalog path that the next
                ' ListChildren call needs.
                If currentNode.Tag.ToString = "/" Then
                    childNode.Tag = "/" + item.Name
                    childNode.Name = "/" + item.Name
                Else
                    childNode.Tag = item.Path
                    childNode.Name = item.Path
                End If
                childNode.ImageIndex = GetItemTypeIndex([type])
                childNode.SelectedImageIndex = 5
                If obtype <> ReportService2005.ItemTypeEnum.Unknown Then
                    If [type] = obtype Or [type] = ReportService2005.ItemTypeEnum.Folder Then
                        currentNode.Nodes.Add(childNode)
                        AddChildNodes(m_reportService, rootTreeNode, childNode, obtype)
                    End If
                Else
                    currentNode.Nodes.Add(childNode)
                    AddChildNodes(m_reportService, rootTreeNode, childNode, obtype)
                End If

            Next
        Catch
            ' Any failure at this level relabels the root node and stops listing this folder. A
            ' failure inside a nested call is caught by that call, so the loop in the caller's
            ' folder goes on.
            rootTreeNode.Text = "Connection Error"
            Return
        End Try
    End Sub
    ''' <summary>
    '''  树实现后台更新操作
    ''' </summary>
    ''' <param name="treeview1">树对象</param>
    ''' <param name="nodename">对应树的节点的标签</param>
    ''' <remarks></remarks>
    Public Sub treenode_expand(ByVal treeview1 As System.Windows.Forms.TreeView, ByVal nodename As String)
        ' Nodes.Find with True searches every level for nodes whose Name equals nodename. Each
        ' match is expanded together with all of its ancestors, up to and including its top-level
        ' node.
        Dim m As TreeNode
        Dim chn As TreeNode()
        chn = treeview1.Nodes.Find(nodename, True)
        For Each m In chn
            While (m.Parent IsNot Nothing)
                m.Expand()
                m = m.Parent
            End While
            m.Expand()
        Next
    End Sub
    ''' <summary>
    ''' 删除树
    ''' </summary>
    ''' <param name="treeview1">树对象</param>
    ''' <param name="nodetagnane">对应树的节点的标签</param>
    ''' <remarks></remarks>
    Public Sub treenode_del(ByVal treeview1 As System.Windows.Forms.TreeView, ByVal nodetagnane As String)
        ' Removes every node, at any depth, whose Name equals the key. Its subtree goes with it.
        Dim m As TreeNode
        Dim chn As TreeNode()
        chn = treeview1.Nodes.Find(nodetagnane, True)
        For Each m In chn
            m.Remove()
        Next
    End Sub

    ''' <summary>
    ''' 更新节点
    ''' </summary>
    ''' <param name="treeview1">树对象</param>
    ''' <param name="currentnodetxt">当前节点的标志</param>
    ''' <param name="currentnodetag">子节点的标签</param>
    ''' <param name="refreshchild">选择是否更新树节点</param>
    ''' <remarks></remarks>
    Public Sub treenode_modify(ByVal treeview1 As System.Windows.Forms.TreeView, ByVal currentnode As String, ByVal currentnodetxt As String, ByVal currentnodetag As Object, Optional ByVal refreshchild As Boolean = False)
        ' Updates every node whose Name matches. With refreshchild set, the node is re-keyed by
        ' the new tag, and its children are rebuilt from the server through the shared proxy,
        ' without a type filter. The rebuild happens only if the node has ImageIndex 0, because
        ' AddChildNodes returns at once otherwise.
        Dim m As TreeNode
        Dim chn As TreeNode()
        chn = treeview1.Nodes.Find(currentnode, True)

        For Each m In chn
            m.Tag = currentnodetag
            m.Text = currentnodetxt
            If refreshchild = True Then
                m.Name = currentnodetag
                m.Nodes.Clear()
                PowerbiRptModify.birptweb.AddChildNodes(PowerbiRptModify.public_rs2005, m, m)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 节点添加
    ''' </summary>
    ''' <param name="treeview1">树对象</param>
    ''' <param name="parentnodename">父节点的标志</param>
    ''' <param name="currentnodetxt">当前节点的标志</param>
    ''' <param name="currentnodetag">子节点的标签</param>
    ''' <param name="currentnodeimageindex">子节点显示的图片</param>
    ''' <param name="isequal">默认为假</param>
    ''' <remarks></remarks>
    Public Sub treenode_add(ByVal treeview1 As System.Windows.Forms.TreeView, ByVal parentnodename As String, ByVal currentnodetxt As String, ByVal currentnodetag As Object, ByVal currentnodeimageindex As Integer, Optional ByVal isequal As Boolean = False)
        ' A new child is added under every node matching parentnodename, so a duplicated parent
        ' key yields one copy per parent.
        Dim m As TreeNode
        Dim n As TreeNode
        Dim chn As TreeNode()

        chn = treeview1.Nodes.Find(parentnodename, True)
        For Each n In chn
            m = New TreeNode
            m.Tag = currentnodetag
            ' With isequal False, the key is the tag's hash text, as in addtreechild. With True,
            ' the key is the tag itself, as AddChildNodes does with paths.
            If isequal = False Then
                m.Name = currentnodetag.GetHashCode
            Else
                m.Name = currentnodetag
            End If
            m.Text = currentnodetxt
            m.ImageIndex = currentnodeimageindex
            m.SelectedImageIndex = 5
            n.Nodes.Add(m)
        Next
    End Sub

    ''' <summary>
    '''获取树的图标
    ''' </summary>
    ''' <param name="type">对应的类型</param>
    ''' <returns>返回对应的ID号，为之后设置图标做准备</returns>
    ''' <remarks></remarks>
    Public Function GetItemTypeIndex(ByVal type As ReportService2005.ItemTypeEnum) As Integer
        ' These indices select images in the TreeView's image list. Folder is 0, Report and
        ' LinkedReport are 1, Model is 2, DataSource is 3, Resource is 4, and any other type is 6.
        ' Index 0 also drives recursion in AddChildNodes.
        Dim index As Integer = 2
        Select Case type
            Case ReportService2005.ItemTypeEnum.Folder
                index = 0

            Case ReportService2005.ItemTypeEnum.DataSource
                index = 3

            Case ReportService2005.ItemTypeEnum.LinkedReport
                index = 1

            Case ReportService2005.ItemTypeEnum.Report
                index = 1

            Case ReportService2005.ItemTypeEnum.Model
                index = 2

            Case ReportService2005.ItemTypeEnum.Resource
                index = 4

            Case Else
                index = 6
        End Select
        Return index
    End Function

#End Region
#Region "新起代码，获取连接的用户名和密码，四个参数分别为属性和描述"


    ''' <summary>
    ''' Returns a two-entry list: user name first, then password. Both stay Nothing unless the text
    ''' contains both "User" and "Password", with the case-sensitive search String.IndexOf performs.
    ''' </summary>
    Public Function getuser_pass(ByVal querytxt As String) As List(Of Object)
        Dim getusername As String = Nothing
        Dim getpassword As String = Nothing
        Dim user_pass As New List(Of Object)
        '获取用户名和Password
        If querytxt.IndexOf("User") >= 0 And querytxt.IndexOf("Password") >= 0 Then
            If querytxt.IndexOf("User") < querytxt.IndexOf("Password") Then
                ' The offset 8 skips "User" plus four more characters, as in "User ID=". For "User
                ' ID=u1;Password=p1", "User" is at 0 and the next ";" at 10, so the length is 10 -
                ' 0 - 8 = 2 and the user name is "u1".
                getusername = querytxt.Substring(querytxt.IndexOf("User") + 8, querytxt.IndexOf(";", querytxt.IndexOf("User")) - querytxt.IndexOf("User") - 8)
                If querytxt.IndexOf(";", querytxt.IndexOf("Password")) < 0 Then
                    ' The offset 9 is the length of "Password=". For "User ID=u1;Password=p1" no
                    ' ";" follows the password, so the rest of the text, "p1", is taken.
                    getpassword = querytxt.Substring(querytxt.IndexOf("Password=") + 9)
                Else
                    getpassword = querytxt.Substring(querytxt.IndexOf("Password=") + 9, querytxt.IndexOf(";", querytxt.IndexOf("Password=")) - querytxt.IndexOf("Password=") - 9)
                End If
            Else
                ' This branch is for text where the password comes first. It needs a ";"
                ' somewhere after the password, and the value runs up to the first one.
                getpassword = querytxt.Substring(querytxt.IndexOf("Password") + 9, querytxt.IndexOf(";", querytxt.IndexOf("Password")) - querytxt.IndexOf("Password") - 9)
                If querytxt.IndexOf(";", querytxt.IndexOf("User")) < 0 Then
                    getusername = querytxt.Substring(querytxt.IndexOf("User") + 8)
                Else
                    getusername = querytxt.Substring(querytxt.IndexOf("User") + 8, querytxt.IndexOf(";", querytxt.IndexOf("User")) - querytxt.IndexOf("User") - 8)
                End If
            End If
        End If
        user_pass.Add(getusername)
        user_pass.Add(getpassword)
        Return user_pass
    End Function
#End Region
#Region "新起代码，把过滤条件从显示加载到xml中"
    ''' <summary>
    ''' Row i's sub-item 0 must host a control exposing cbexpress, cbtype, cboperator, and tbvalue
    ''' or tbvalue1/tbvalue2. These members are bound late, at run time. Each row gives a
    ''' seven-entry list: expression text, selected type, selected operator, then four value slots.
    ''' </summary>
    Public Function getfilterlist(ByVal GlacialList1 As GlacialComponents.Controls.GlacialList) As List(Of Object)
        Dim filterlist As New List(Of Object)
        Dim filterlistitem As List(Of Object)
        Dim cbbtnhelp As Object
        For i = 0 To GlacialList1.Items.Count - 1
            cbbtnhelp = GlacialList1.Items(i).SubItems(0).Control
            filterlistitem = New List(Of Object)
            filterlistitem.Add(cbbtnhelp.cbexpress.text)
            filterlistitem.Add(cbbtnhelp.cbtype.SelectedItem)
            filterlistitem.Add(cbbtnhelp.cboperator.SelectedItem)
            ' Between fills slot 3 with the lower bound and slot 5 with the upper bound. Any other
            ' operator puts its single value in slot 3. Unused slots hold Nothing, so every entry
            ' has the same length.
            If cbbtnhelp.cboperator.SelectedItem = Microsoft.ReportingServices.RdlObjectModel.Operators.Between Then
                filterlistitem.Add(cbbtnhelp.tbvalue1.text)
                filterlistitem.Add(Nothing)
                filterlistitem.Add(cbbtnhelp.tbvalue2.text)
                filterlistitem.Add(Nothing)
            Else
                filterlistitem.Add(cbbtnhelp.tbvalue.text)
                filterlistitem.Add(Nothing)
                filterlistitem.Add(Nothing)
                filterlistitem.Add(Nothing)
            End If
            filterlist.Add(filterlistitem)
        Next
        Return filterlist
    End Function
#End Region
#Region "新起代码，得到现有编号对象名称"
    ''' <summary>
    ''' Fetches the report definition through the shared 2010 proxy and reads its first result as
    ''' XML text. It collects the first attribute of every element of the chosen kind. typenum must
    ''' be 1 to 5 (Textbox, Tablix, GaugePanel, Chart, Image); any other value leaves list1 Nothing
    ''' before Count is read.
    ''' </summary>
    Public Function getobjectname(ByVal reportpath As String, ByVal typenum As Integer) As List(Of String)
        Dim objectname As New List(Of String)
        Dim chart As New Microsoft.ReportingServices.RdlObjectModel.Report
        Dim xml As New Xml.XmlDocument
        Dim listoblist As Object = PowerbiRptModify.LoadReportDefinition(PowerbiRptModify.public_rs2010, chart, reportpath)(0)
        xml.LoadXml(listoblist)
        Dim list1 As Xml.XmlNodeList
        Dim tablixname As String
        If typenum = 2 Then
            ' GetElementsByTagName matches elements at any depth, so items nested in other items
            ' are listed too.
            list1 = xml.GetElementsByTagName("Tablix")
        ElseIf typenum = 3 Then
            list1 = xml.GetElementsByTagName("GaugePanel")
        ElseIf typenum = 4 Then
            list1 = xml.GetElementsByTagName("Chart")
        ElseIf typenum = 1 Then
            list1 = xml.GetElementsByTagName("Textbox")
        ElseIf typenum = 5 Then
            list1 = xml.GetElementsByTagName("Image")
        End If
        For i = 0 To list1.Count - 1
            tablixname = list1.Item(i).Attributes(0).InnerText
            objectname.Add(tablixname)
        Next
        Return objectname
    End Function
    ''' <summary>
    ''' Finds the smallest number i from 1 upward for which the type prefix followed by i is not in
    ''' list1. The chosen name is then recorded in the matching PowerbiRptModify name list, so later
    ''' callers can include it. Example: for typenum 4 and ["Chart1", "Chart2", "Chart4"], the
    ''' result is "Chart3".
    ''' </summary>
    Public Function generateobname(ByVal list1 As List(Of String), ByVal typenum As Integer) As String
        Dim i As Integer = 1
        Dim iffind As Boolean = True
        Dim blfind As Boolean
        Dim objecttype As String
        If typenum = 2 Then
            objecttype = "Tablix"
        ElseIf typenum = 3 Then
            objecttype = "GaugePanel"
        ElseIf typenum = 4 Then
            objecttype = "Chart"
        ElseIf typenum = 1 Then
            objecttype = "Textbox"
        ElseIf typenum = 5 Then
            objecttype = "Image"
        End If
        While iffind
            blfind = False
            For j = 0 To list1.Count - 1
                If (list1(j) = objecttype & i) Then
                    blfind = True
                End If
            Next
            If blfind = True Then
                i = i + 1
            Else
                iffind = False
            End If
        End While

        If typenum = 2 Then
            PowerbiRptModify.public_tablixname.Add(objecttype & i)
        ElseIf typenum = 3 Then
            PowerbiRptModify.public_gaugepanelname.Add(objecttype & i)
        ElseIf typenum = 4 Then
            PowerbiRptModify.public_chartname.Add(objecttype & i)
        ElseIf typenum = 1 Then
            PowerbiRptModify.public_textboxname.Add(objecttype & i)
        ElseIf typenum = 5 Then
            PowerbiRptModify.public_imagename.Add(objecttype & i)
        End If
        Return objecttype & i
    End Function
#End Region

#Region "新起代码，删除一个对象,item删除的对象的路径，target删除后去的文件夹路径,注意执行结果只能是more文件夹下"

    ''' <summary>
    ''' Runs MoveItem inside a batch on the shared 2005 proxy. While BatchHeaderValue holds the
    ''' batch ID, the move is only queued, and ExecuteBatch commits it. Success and failure are both
    ''' reported to the user in a message box rather than to the caller.
    ''' </summary>
    Public Sub removeobject(ByVal item As String, ByVal target As String)
        Try
            Dim newbatch As New ReportService2005.BatchHeader
            newbatch.BatchID = PowerbiRptModify.public_rs2005.CreateBatch
            PowerbiRptModify.public_rs2005.BatchHeaderValue = newbatch
            PowerbiRptModify.public_rs2005.MoveItem(item, target)
            PowerbiRptModify.public_rs2005.ExecuteBatch()
            PowerbiRptModify.public_rs2005.BatchHeaderValue = Nothing
            MsgBox("操作成功！", , "温馨提示！")
        Catch ex As Exception
            MsgBox(ex.Message, , "温馨提示！")
        Finally
            ' Clearing the header here as well, in Finally, stops a failed run from leaving the
            ' shared proxy in batch mode for the calls that follow.
            PowerbiRptModify.public_rs2005.BatchHeaderValue = Nothing

        End Try
    End Sub
#End Region

#Region "新起代码，检查文件夹名称是否冲突"
    '是否在当前的对象中有同名的对象,参数依次为新建(或者修改或者移动)子节点的路径，子节点设置的文件名
    Public Function validatefoldername(ByVal parentpath1 As String, ByVal currentname As String) As Boolean
        ' Lists only the direct children of parentpath1. It returns True if any child of any type,
        ' not just a folder, already has currentname.
        Dim items As ReportService2005.CatalogItem()
        Dim isexcit As Boolean = False
        items = PowerbiRptModify.public_rs2005.ListChildren(parentpath1, False)
        Dim item As ReportService2005.CatalogItem = Nothing
        For Each item In items
            Dim [type] As ReportService2005.ItemTypeEnum = item.Type
            If item.Name = currentname Then
                isexcit = True
            End If
        Next
        Return isexcit
    End Function

#End Region

#Region "新起代码，字体设定和转化"
    ''' <summary>
    ''' Opens a colour dialog that starts on black. Its 16 custom-colour slots are filled from the
    ''' table below. The chosen colour is returned only on OK. Otherwise the function ends without a
    ''' Return and yields the default Color value.
    ''' </summary>
    Public Function color1() As System.Drawing.Color
        Dim mycolor As New System.Windows.Forms.ColorDialog
        mycolor.ShowHelp = True
        '设置默认颜色
        mycolor.Color = Drawing.Color.Black
        '设置自定义颜色
        mycolor.CustomColors = { _
            &H6987FC, _
            &HE7DD30, _
            &HF5C889, _
            &H1C077C, _
            &H395A86, _
            &HBFBFBF, _
            &H72D6BF, _
            &H7100E1, _
            &H69FCB6, _
            &H3AF5E, _
            &H230A9C, _
            &H4E4836, _
            &H2F5541, _
            &H6FC1D9, _
            &HE4C863, _
            &HB30000}
        '显示颜色拾取对话框
        Dim mydr As DialogResult = mycolor.ShowDialog()
        ' Any result other than OK, such as Cancel, skips the Return.
        If mydr = DialogResult.OK Then
            '返回拾取的颜色
            Return mycolor.Color
        End If
    End Function

    ''' <summary>
    ''' Only a missing style is checked. FontWeight, TextDecoration, FontStyle, FontFamily and
    ''' FontSize are read directly, so they must be set. The font size is the RDL size converted to
    ''' points. Example: Underline with Bold and Italic gives Bold, Underline and Italic together.
    ''' </summary>
    Public Function styletofont(ByVal style1 As Microsoft.ReportingServices.RdlObjectModel.Style) As System.Drawing.Font
        Dim fontst As System.Drawing.FontStyle
        fontst = Nothing
        If style1 Is Nothing Then
            Return Nothing
        End If

        ' Bold and italic are combined with underline or strikeout. With none of them, the font is
        ' Regular.
        If style1.TextDecoration.Value = Microsoft.ReportingServices.RdlObjectModel.TextDecorations.Underline Then
            If style1.FontWeight.Value = Microsoft.ReportingServices.RdlObjectModel.FontWeights.Bold Then
                fontst = System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline
            Else
                fontst = System.Drawing.FontStyle.Underline
            End If
        ElseIf style1.TextDecoration.Value = Microsoft.ReportingServices.RdlObjectModel.TextDecorations.LineThrough Then
            If style1.FontWeight.Value = Microsoft.ReportingServices.RdlObjectModel.FontWeights.Bold Then
                fontst = System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Strikeout
            Else
                fontst = System.Drawing.FontStyle.Strikeout
            End If
        Else
            fontst = System.Drawing.FontStyle.Regular
        End If
        ' Bold and Italic are added again after the decoration step, which covers the Regular
        ' case. For example, Bold with no decoration becomes plain Bold.
        If style1.FontWeight.Value = Microsoft.ReportingServices.RdlObjectModel.FontWeights.Bold Then fontst = fontst Or System.Drawing.FontStyle.Bold
        If style1.FontStyle.Value = Microsoft.ReportingServices.RdlObjectModel.FontStyles.Italic Then fontst = fontst Or System.Drawing.FontStyle.Italic
        If fontst <> System.Drawing.FontStyle.Regular Then
            Dim fontname2 As New System.Drawing.Font(style1.FontFamily.Value,
                                                     CSng(style1.FontSize.Value.ToPoints), fontst, Drawing.GraphicsUnit.Point, 134)
            Return fontname2
        ElseIf style1.FontStyle.Value <> Microsoft.ReportingServices.RdlObjectModel.FontStyles.Italic Then
            Dim fontname2 As New System.Drawing.Font(style1.FontFamily.Value,
                                                     CSng(style1.FontSize.Value.ToPoints), System.Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, 134)
            Return fontname2
        Else
            Dim fontname2 As New System.Drawing.Font(style1.FontFamily.Value,
                                                     CSng(style1.FontSize.Value.ToPoints), System.Drawing.FontStyle.Italic, Drawing.GraphicsUnit.Point, 134)
            Return fontname2
        End If
    End Function

    ''' <summary>
    ''' fontcolor1 is either a Color, stored as a colour value, or a String, stored as the colour's
    ''' expression text. The type is told apart by its runtime type name.
    ''' </summary>
    Public Function fonttostyle(ByVal font1 As System.Drawing.Font, ByVal fontcolor1 As Object) As Microsoft.ReportingServices.RdlObjectModel.Style
        Dim style1 As New Microsoft.ReportingServices.RdlObjectModel.Style
        Dim fontcolor As New Microsoft.ReportingServices.RdlObjectModel.ReportColor
        Dim fontcolorexp As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.ReportColor)
        If fontcolor1.GetType().Name <> "String" Then
            fontcolor.Color = CType(fontcolor1, System.Drawing.Color)
            fontcolorexp.Value = fontcolor
        Else
            fontcolorexp.Expression = CType(fontcolor1, String)
        End If
        style1.Color = fontcolorexp
        style1.FontFamily = PowerbiRptModify.getreportexpress(font1.FontFamily.Name)
        Dim fontweight1 As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.FontWeights)
        Dim textdecoration1 As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.TextDecorations)
        Dim fontstyle1 As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.FontStyles)
        If font1.Bold Then
            fontweight1.Value = Microsoft.ReportingServices.RdlObjectModel.FontWeights.Bold
        Else
            fontweight1.Value = Microsoft.ReportingServices.RdlObjectModel.FontWeights.Default
        End If
        ' A style holds one text decoration, so when the font is both underlined and struck out,
        ' Underline wins.
        If font1.Underline Then
            textdecoration1.Value = Microsoft.ReportingServices.RdlObjectModel.TextDecorations.Underline
        ElseIf font1.Strikeout Then
            textdecoration1.Value = Microsoft.ReportingServices.RdlObjectModel.TextDecorations.LineThrough
        Else
            textdecoration1.Value = Microsoft.ReportingServices.RdlObjectModel.TextDecorations.None
        End If
        If font1.Italic Then
            fontstyle1.Value = Microsoft.ReportingServices.RdlObjectModel.FontStyles.Italic
        Else
            fontstyle1.Value = Microsoft.ReportingServices.RdlObjectModel.FontStyles.Normal
        End If

        style1.FontWeight = fontweight1
        style1.TextDecoration = textdecoration1
        style1.FontStyle = fontstyle1
        ' Font.Size is taken as points, so the result matches the font only when font1 is measured
        ' in points.
        Dim fontsize As New Microsoft.ReportingServices.RdlObjectModel.ReportSize(CType(font1.Size, Double),
                                                                                  Microsoft.ReportingServices.RdlObjectModel.SizeTypes.Point)
        Dim fontsizeexp As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.ReportSize)
        fontsizeexp.Value = fontsize
        style1.FontSize = fontsizeexp
        Return style1
    End Function

#End Region

#Region "新起代码，查询是否有注册软件的，参数为对应的数据库"
    ''' <summary>
    ''' Creates the COM class by its ProgID at run time and returns whatever its readregistcode
    ''' reports for "RS" and the given connection text.
    ''' </summary>
    Public Function readregist(ByVal conndw As String) As Boolean
        Dim pumpcom As Object = CreateObject("dllpowerbidev.ComClasstoOlap")
        If pumpcom.readregistcode("RS", conndw) Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "新起代码，获取所属文件夹下的，文件夹下所有的报表"
    ''' <summary>
    ''' ListChildren("/", True) lists the whole catalog recursively. Only report names are kept,
    ''' without paths, so reports with the same name in different folders appear more than once.
    ''' </summary>
    Public Function getallreprot() As List(Of Object)
        Dim items As ReportService2005.CatalogItem()
        items = PowerbiRptModify.public_rs2005.ListChildren("/", True)
        Dim allrptname As New List(Of Object)
        For Each item In items
            If item.Type = ReportService2005.ItemTypeEnum.Report Then
                allrptname.Add(item.Name)
            End If
        Next
        Return allrptname
    End Function
#End Region

End Class
