' frmmain members of the OLAP jobs: the role tab's connection to the OLAP database (ConnectToOlap) and
' its cube tree (refreshtvwcube, read by tvwcube_AfterSelect_1 by node level), and the hooks of the
' 查询构建器 button and of the view table menu.
Imports Microsoft.AnalysisServices.AdomdClient

Partial Public Class frmmain

    ''' <summary>
    ''' Role tab: opens molap_cnActiveConnection on the OLAP database of olapid (t_olap.fserver, or
    ''' the login server), lists its cubes and dimension cubes ("$name") in cboCube and the cubes in
    ''' CheckedListBox5.
    ''' </summary>
    Private Sub ConnectToOlap()
        Try
            Dim row As DataRow = paramtable("select fname,fserver from t_olap where fid=@p1", olapid).Rows(0)
            Dim fserver As String = row("fserver").ToString()
            If fserver = "" Then fserver = servername
            If Not molap_cnActiveConnection Is Nothing Then molap_cnActiveConnection.Close()
            molap_cnActiveConnection = New AdomdConnection("Data Source=" & fserver & ";Initial Catalog=" & row("fname").ToString())
            molap_cnActiveConnection.Open()
            ClearMetadata()
            CheckedListBox5.Items.Clear()
            For Each cb As CubeDef In molap_cnActiveConnection.Cubes
                cboCube.Items.Add(cb.Name)
                If Not cb.Name.StartsWith("$") Then CheckedListBox5.Items.Add(cb.Name)
            Next
            ischangeolap = False
        Catch ex As Exception
            molap_cnActiveConnection = Nothing
            TipMsg(ex.Message, Tips.错误)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds tvwcube for the role: each cube (level 0) with its dimensions (1) and hierarchies (2),
    ''' then "维度" (0) with each dimension cube "$name" (1), its dimension (2) and hierarchies (3).
    ''' A hierarchy with a member set saved for roleid, and its dimension, show "(授权)".
    ''' </summary>
    Private Sub refreshtvwcube()
        tvwcube.Nodes.Clear()
        If molap_cnActiveConnection Is Nothing OrElse molap_cnActiveConnection.State <> ConnectionState.Open Then
            ClearMetadata()
            Exit Sub
        End If
        ' cube|dimension|attribute of every member set of the role (cube "" for a database dimension)
        Dim granted As New HashSet(Of String)
        For Each r As DataRow In paramtable("select isnull(b.fname,'') as fcube,case when a.fdimid=99999999 then 'Measures' else c.fname end as fdim," &
                                            "case when a.fdimid=99999999 then 'Measures' else d.fname end as fattr from t_dimperm a " &
                                            "left join t_cube b on a.fcubeid=b.fid left join t_dim c on a.fdimid=c.fid left join t_dimattr d on a.fdimattrid=d.fid " &
                                            "where a.froleid=@p1 and a.fdimid<>0 and (isnull(a.fallowedset,'')<>'' or isnull(a.fdeniedset,'')<>'')", roleid).Rows
            granted.Add(r("fcube").ToString() & "|" & r("fdim").ToString() & "|" & r("fattr").ToString())
        Next
        Dim dimroot As TreeNode = Nothing
        For Each cb As CubeDef In molap_cnActiveConnection.Cubes
            Dim isdim As Boolean = cb.Name.StartsWith("$")
            Dim cubenode As TreeNode
            If isdim Then
                If dimroot Is Nothing Then dimroot = New TreeNode("维度", imgIcons.icoDimension, imgIcons.icoDimension)
                cubenode = dimroot.Nodes.Add(cb.Name)
            Else
                cubenode = tvwcube.Nodes.Add(cb.Name)
            End If
            cubenode.Tag = cb.Name
            cubenode.ImageIndex = imgIcons.icoCube
            cubenode.SelectedImageIndex = imgIcons.icoCube
            For Each d As Dimension In cb.Dimensions
                If isdim And d.Name = "Measures" Then Continue For
                Dim dimnode As TreeNode = cubenode.Nodes.Add(d.Name)
                dimnode.Tag = d.UniqueName
                dimnode.ImageIndex = imgIcons.icoDimension
                dimnode.SelectedImageIndex = imgIcons.icoDimension
                For Each h As Hierarchy In d.Hierarchies
                    Dim key As String = If(isdim, "", cb.Name) & "|" & d.Name & "|" & h.Name
                    Dim hiernode As TreeNode = dimnode.Nodes.Add(h.Name & If(granted.Contains(key), "(授权)", ""))
                    hiernode.Tag = h.UniqueName
                    hiernode.ImageIndex = imgIcons.icoHierarchyCube
                    hiernode.SelectedImageIndex = imgIcons.icoHierarchyCube
                    If granted.Contains(key) And Not dimnode.Text.EndsWith("(授权)") Then dimnode.Text &= "(授权)"
                Next
            Next
        Next
        If dimroot IsNot Nothing Then tvwcube.Nodes.Add(dimroot)
        tvwcube.Enabled = True
    End Sub

    ' The table menu of the view's table list ListView4 (its Opening handler has no Handles clause).
    Private Sub CMenu数据源视图表_Hook(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu数据源视图表.Opening
        CMenu数据源视图表_Opening(sender, e)
    End Sub

    ' The 查询构建器 button of the data source view toolbar (its handler has no Handles clause).
    Private Sub ToolStripButton37_Hook(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton37.Click
        ToolStripButton37_Click(sender, e)
    End Sub

End Class
