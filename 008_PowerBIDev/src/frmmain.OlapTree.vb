' Builds and lazily expands an Analysis Services hierarchy tree in TreeView1 (referred to as
' tvwcube in the code), and sets each member's check box from the form's allow or deny lists. When
' a node is first expanded, fChildrenPopulated detects its placeholder child and PopulateNode
' replaces it with real children. oGetAssociatedObject turns a tree node back into an ADOMD Level
' or Member by walking its path from curhier. PopulateNode shares the fields righttype, allowset,
' deniset, isinittvw and iscontinue with itself as it recurses. Each allow or deny entry is
' removed once a member matches it, and the subtree keeps expanding eagerly while entries remain
' unmatched. ListView15 starts drag operations that carry comma-joined values.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports Microsoft.AnalysisServices.AdomdClient
Imports System.Drawing.Image
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System
Imports ADODB
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Level name that marks a measures hierarchy; levels with this name get the measure icon
    ''' instead of the member icon.
    ''' </summary>
    Public Const MEASURES_LEVEL_NAME As String = "MeasuresLevel"
    ''' <summary>
    ''' Sizes the path buffer in oGetAssociatedObject. Slots are filled from index 1, so a node
    ''' deeper than 9999 levels overflows the array, and the resulting exception makes that function
    ''' return Nothing.
    ''' </summary>
    Public Const m_iMaxMetadataTreeDepth As Integer = 10000
    Dim dimname As String
    Dim dimattr As String
    ''' <summary>
    ''' Selects the check-box rule in PopulateNode: "none" checks everything, "allow" checks only
    ''' allowset matches, and any other value applies deniset as exclusions.
    ''' </summary>
    Dim righttype As String

    ''' <summary>
    ''' Returns the character index of entry as a whole comma-separated item in lst, or -1 if
    ''' absent. Whitespace around the commas is allowed, and the escaped entry is matched literally.
    ''' Example: lst "Sales, Cost" with entry "Cost" gives 7, while entry "Cos" gives -1.
    ''' </summary>
    Private Function iEntryPos(ByVal lst As String, ByVal entry As String) As Integer
        Dim m As Match = Regex.Match(lst, "(?<=^|,\s*)" & Regex.Escape(entry) & "(?=\s*,|\s*$)")
        If m.Success Then Return m.Index
        Return -1
    End Function

    ''' <summary>
    ''' Replaces a node's placeholder with real children and sets their check boxes. It recurses
    ''' into a child only while iscontinue is still True, which means no allow or deny entry has
    ''' decided that child yet. This lets unmatched entries be found deeper in the tree without
    ''' expanding branches that are already settled.
    ''' </summary>
    Private Sub PopulateNode(ByVal node As TreeNode)
        iscontinue = True
        ' The first child is assumed to be the placeholder added by AddDummyChild, so this must
        ' run before real children are added.
        node.Nodes(0).Remove()

        ' Resolution walks the node's full path from curhier, so the result depends on the Text or
        ' Tag values set on the ancestor nodes.
        Dim oTreeNode As Object =
         oGetAssociatedObject(node)
        If (oTreeNode Is Nothing) Then
            ' Do nothing - we don't recognize this type.

        ElseIf (TypeOf oTreeNode Is CubeDef) Then

            ' Do nothing - node already populated

        ElseIf (TypeOf oTreeNode Is Dimension) Then

            Dim dim1 As Dimension = CType(oTreeNode, Dimension)
            ' Remembered for use after expansion, together with dimattr for hierarchies.
            dimname = dim1.Name

            For Each hier As Hierarchy _
                In CType(oTreeNode, Dimension).Hierarchies
                Dim ChildNode As TreeNode =
                 node.Nodes.Add(hier.Name)
                ChildNode.ImageIndex = imgIcons.icoHierarchyCube
                ChildNode.SelectedImageIndex = imgIcons.icoHierarchyCube
                ChildNode.Tag = hier.UniqueName
                ' The placeholder makes the hierarchy expandable without fetching its members
                ' until BeforeExpand fires.
                AddDummyChild(ChildNode)
            Next
        ElseIf (TypeOf oTreeNode Is HierarchyInformation) Then

            Dim mImgIndex As frmmain.imgIcons
            Dim hier As Hierarchy = CType(oTreeNode, Hierarchy)
            dimattr = hier.Name
            ' Only the first level is enumerated. Deeper members are reached through ChildCount
            ' and later expansions.
            Dim levelCube As Level = CType(hier.Levels(0), Level)
            If levelCube.Name = MEASURES_LEVEL_NAME Then
                mImgIndex = frmmain.imgIcons.icoMeasure
            Else
                mImgIndex = frmmain.imgIcons.icoMember
            End If
            Dim MembersCount As Long = 0
            Dim bErrorOccurred As Boolean = False
            Dim uName As String = ""
            Try

            Catch e As Exception
                bErrorOccurred = True
            End Try
            For Each mmbr As Member In levelCube.GetMembers
                ' Reset for each member because a recursive PopulateNode call below overwrites the
                ' shared flag.
                iscontinue = True
                MembersCount += 1
                ' At the 3001st member, a text-only notice node with no Tag is added and
                ' enumeration stops, so at most 3000 real members appear under one node.
                If MembersCount > 3000 Then
                    Dim memberchild As TreeNode = node.Nodes.Add("(More members exist than can be displayed)")
                    Exit For
                End If
                Dim ChildNode As TreeNode =
                        node.Nodes.Add(mmbr.Name)
                ChildNode.ImageIndex = mImgIndex
                ChildNode.SelectedImageIndex = mImgIndex
                ChildNode.Tag = mmbr.UniqueName
                If Not bErrorOccurred Then

                End If
                ' In "none" mode every member is checked and its children are left unexpanded
                ' behind a placeholder.
                If righttype = "none" Then
                    ChildNode.Checked = True
                    iscontinue = False
                    If mmbr.ChildCount > 0 Then AddDummyChild(ChildNode)
                Else
                    If righttype = "allow" Then
                        If allowset <> "" Then
                            ' A plain substring test on the unique name, so a unique name
                            ' contained inside a longer entry also matches.
                            If allowset.IndexOf(mmbr.UniqueName) >= 0 Then
                                ChildNode.Checked = True
                                ' Removes every occurrence of the name but trims commas only at
                                ' the ends. For example, "[A],[B],[C]" with [B] matched becomes
                                ' "[A],,[C]"; the later iEntryPos checks still find whole items in
                                ' that form.
                                Me.allowset = allowset.Replace(mmbr.UniqueName, "").TrimStart(",").TrimEnd(",")
                                iscontinue = False
                            Else
                                ' An unmatched member stays unchecked, and iscontinue stays True
                                ' so its descendants are searched for remaining allow entries.
                                ChildNode.Checked = False
                            End If
                        Else
                            ChildNode.Checked = False
                            iscontinue = False
                        End If
                    ElseIf deniset <> "" Then
                        If deniset.IndexOf(mmbr.UniqueName) >= 0 Then
                            Me.deniset = deniset.Replace(mmbr.UniqueName, "").TrimStart(",").TrimEnd(",")
                            iscontinue = False
                        Else
                            ChildNode.Checked = True
                        End If
                    Else
                        ChildNode.Checked = True
                        iscontinue = False
                    End If
                    ' The placeholder is added before recursing because the recursive call removes
                    ' Nodes(0) as its first step.
                    If mmbr.ChildCount > 0 Then
                        AddDummyChild(ChildNode)
                        If iscontinue = True Then Call PopulateNode(ChildNode)
                    End If
                End If
            Next
        ElseIf (TypeOf oTreeNode Is Level) Then

            ' level expanded to leaf members
            Dim curLevel As Microsoft.AnalysisServices.AdomdClient.Level _
                 = CType(oTreeNode, Level)
            Dim mImgIndex As frmmain.imgIcons
            Dim levelCube As Level = curLevel
            If levelCube.Name = MEASURES_LEVEL_NAME Then
                mImgIndex = frmmain.imgIcons.icoMeasure
            Else
                mImgIndex = frmmain.imgIcons.icoMember
            End If
            Dim MembersCount As Long = 0
            Dim bErrorOccurred As Boolean = False
            Dim uName As String = ""
            Try

            Catch e As Exception
                bErrorOccurred = True
            End Try
            ' Same rules as the hierarchy branch, but measure members are matched by their display
            ' Name as a whole list item, not by unique name.
            For Each mmbr As Member In curLevel.GetMembers
                MembersCount += 1
                If MembersCount > 3000 Then
                    Dim memberchild As TreeNode = node.Nodes.Add("(More members exist than can be displayed)")
                    Exit For
                End If
                Dim ChildNode As TreeNode =
                        node.Nodes.Add(mmbr.Name)
                ChildNode.ImageIndex = mImgIndex
                ChildNode.SelectedImageIndex = mImgIndex
                ChildNode.Tag = mmbr.UniqueName
                If Not bErrorOccurred Then

                End If
                ' Set after the node is created so each member starts undecided, whatever a
                ' previous sibling's recursion left behind.
                iscontinue = True
                If righttype = "none" Then
                    ChildNode.Checked = True
                    iscontinue = False
                ElseIf righttype = "allow" Then
                    If allowset <> "" Then
                        ' Measure members are identified by "[Measures]" appearing anywhere in
                        ' their unique name.
                        If mmbr.UniqueName.IndexOf("[Measures]") >= 0 Then
                            If iEntryPos(allowset, mmbr.Name) >= 0 Then
                                ChildNode.Checked = True
                                ' iPos is Int16, so a match position above 32767 raises an
                                ' overflow on conversion.
                                Dim iPos As Int16 = iEntryPos(allowset, mmbr.Name)
                                ' Cuts exactly the matched item out of the list. For example,
                                ' allowset "Sales,Cost" with Name "Cost" gives iPos 6, leaving
                                ' "Sales," + "" = "Sales,", which the next line trims to "Sales".
                                allowset = allowset.Substring(0, iPos) & allowset.Substring(iPos + mmbr.Name.Length, allowset.Length - (iPos + mmbr.Name.Length))
                                Me.allowset = allowset.TrimStart(",").TrimEnd(",")
                                iscontinue = False
                            Else
                                ChildNode.Checked = False
                            End If
                        Else
                            If allowset.IndexOf(mmbr.UniqueName) >= 0 Then
                                ChildNode.Checked = True
                                Me.allowset = allowset.Replace(mmbr.UniqueName, "").TrimStart(",").TrimEnd(",")
                                iscontinue = False
                            Else
                                ChildNode.Checked = False
                            End If
                        End If

                    Else
                        ' With an empty allow list, members start unchecked during initial tree
                        ' setup. On later expansions they copy the parent's current check state.
                        If Me.isinittvw Then
                            ChildNode.Checked = False
                        Else
                            ChildNode.Checked = ChildNode.Parent.Checked
                        End If
                        iscontinue = False
                    End If
                ElseIf deniset <> "" Then
                    If mmbr.UniqueName.IndexOf("[Measures]") >= 0 Then
                        If iEntryPos(deniset, mmbr.Name) >= 0 Then
                            ChildNode.Checked = False
                            Dim iPos As Int16 = iEntryPos(deniset, mmbr.Name)
                            deniset = deniset.Substring(0, iPos) & deniset.Substring(iPos + mmbr.Name.Length, deniset.Length - (iPos + mmbr.Name.Length))
                            Me.deniset = deniset.TrimStart(",").TrimEnd(",")
                            iscontinue = False
                        Else
                            ChildNode.Checked = True
                        End If
                    Else
                        If deniset.IndexOf(mmbr.UniqueName) >= 0 Then
                            ChildNode.Checked = False
                            Me.deniset = deniset.Replace(mmbr.UniqueName, "").TrimStart(",").TrimEnd(",")
                            iscontinue = False
                        Else
                            ChildNode.Checked = True
                        End If
                    End If
                Else
                    ' With an empty deny list the default is reversed: checked during setup,
                    ' otherwise inherited from the parent.
                    If isinittvw Then
                        ChildNode.Checked = True
                    Else
                        ChildNode.Checked = ChildNode.Parent.Checked
                    End If
                    iscontinue = False
                End If
                ' Every member with children gets a placeholder; only undecided members are
                ' expanded immediately.
                If mmbr.ChildCount > 0 Then
                    AddDummyChild(ChildNode)
                    If iscontinue = True Then Call PopulateNode(ChildNode)
                End If
            Next
        ElseIf (TypeOf oTreeNode Is Member) Then
            ' Member of a level

            Dim curMember As Microsoft.AnalysisServices.AdomdClient.Member _
                 = CType(oTreeNode, Member)
            Dim bErrorOccurred As Boolean = False
            Dim uName As String = ""

            ' Children of a member are shown with icoMember1. oGetAssociatedObject relies on that
            ' icon to resolve these nodes by their Tag (the unique name) instead of their display
            ' text.
            For Each child As Member In curMember.GetChildren
                iscontinue = True
                Dim ChildNode As TreeNode =
                    node.Nodes.Add(child.Name)
                ChildNode.ImageIndex = imgIcons.icoMember1
                ChildNode.SelectedImageIndex = imgIcons.icoMember1
                ChildNode.Tag = child.UniqueName

                ' Uses the same allow, deny and inheritance rules as the level branch, applied to
                ' each child member.
                If righttype = "none" Then
                    ChildNode.Checked = True
                    iscontinue = False
                ElseIf righttype = "allow" Then
                    If allowset <> "" Then
                        If child.UniqueName.IndexOf("[Measures]") >= 0 Then
                            If iEntryPos(allowset, child.Name) >= 0 Then
                                ChildNode.Checked = True
                                Dim iPos As Int16 = iEntryPos(allowset, child.Name)
                                allowset = allowset.Substring(0, iPos) & allowset.Substring(iPos + child.Name.Length, allowset.Length - (iPos + child.Name.Length))
                                Me.allowset = allowset.TrimStart(",").TrimEnd(",")
                                iscontinue = False
                            Else
                                ChildNode.Checked = False
                            End If
                        Else
                            If allowset.IndexOf(child.UniqueName) >= 0 Then
                                ChildNode.Checked = True
                                Me.allowset = allowset.Replace(child.UniqueName, "").TrimStart(",").TrimEnd(",")
                                iscontinue = False
                            Else
                                ChildNode.Checked = False
                            End If
                        End If

                    Else
                        If Me.isinittvw Then
                            ChildNode.Checked = False
                        Else
                            ChildNode.Checked = ChildNode.Parent.Checked
                        End If
                        iscontinue = False
                    End If
                ElseIf deniset <> "" Then
                    If child.UniqueName.IndexOf("[Measures]") >= 0 Then
                        If iEntryPos(deniset, child.Name) >= 0 Then
                            ChildNode.Checked = False
                            Dim iPos As Int16 = iEntryPos(deniset, child.Name)
                            deniset = deniset.Substring(0, iPos) & deniset.Substring(iPos + child.Name.Length, deniset.Length - (iPos + child.Name.Length))
                            Me.deniset = deniset.TrimStart(",").TrimEnd(",")
                            iscontinue = False
                        Else
                            ChildNode.Checked = True
                        End If
                    Else
                        If deniset.IndexOf(child.UniqueName) >= 0 Then
                            ChildNode.Checked = False
                            Me.deniset = deniset.Replace(child.UniqueName, "").TrimStart(",").TrimEnd(",")
                            iscontinue = False
                        Else
                            ChildNode.Checked = True
                        End If
                    End If
                Else
                    If Me.isinittvw Then
                        ChildNode.Checked = True
                    Else
                        ChildNode.Checked = ChildNode.Parent.Checked
                    End If

                    iscontinue = False
                End If

                ' Recursion here descends one member level per call, resolving the child through
                ' oGetAssociatedObject each time.
                If child.ChildCount > 0 Then
                    AddDummyChild(ChildNode)
                    If iscontinue = True Then Call PopulateNode(ChildNode)
                End If
            Next

        Else
            System.Diagnostics.Debug.Assert(False)
        End If
    End Sub


    ''' <summary>
    ''' A simpler expansion variant with no recursion or allow/deny consumption. It also handles
    ''' cubes and dimensions, and sets check boxes only for members directly under a hierarchy node.
    ''' </summary>
    Private Sub PopulateNode1(ByVal node As TreeNode)

        ' Removes the placeholder child before the real children are added.
        tvwcube.Nodes.Remove(node.Nodes(0))

        Dim oTreeNode As Object =
         oGetAssociatedObject(node)
        If (TypeOf oTreeNode Is CubeDef) Then

            ' cube expanded to show its dimensions 

            Dim Cube As CubeDef = CType(oTreeNode, CubeDef)
            For Each dim1 As Dimension In Cube.Dimensions
                ' When cbotype is "dim", the Measures dimension is left out of the cube's
                ' children.
                If cbotype = "dim" And dim1.Name = "Measures" Then
                Else
                    Dim ChildNode As TreeNode =
                        node.Nodes.Add(dim1.Name)
                    ChildNode.ImageIndex = imgIcons.icoDimension
                    ChildNode.SelectedImageIndex = imgIcons.icoDimension
                    ChildNode.Tag = dim1.UniqueName
                    AddDummyChild(ChildNode)
                End If
            Next
        ElseIf (TypeOf oTreeNode Is Dimension) Then

            ' dimension node - Let's expand to show its hierarchies 
            Dim dim1 As Dimension = CType(oTreeNode, Dimension)
            dimname = dim1.Name

            For Each hier As Hierarchy _
                In CType(oTreeNode, Dimension).Hierarchies
                Dim ChildNode As TreeNode =
                        node.Nodes.Add(hier.Name)
                ChildNode.ImageIndex = imgIcons.icoHierarchyCube
                ChildNode.SelectedImageIndex = imgIcons.icoHierarchyCube
                ChildNode.Tag = hier.UniqueName
                AddDummyChild(ChildNode)
            Next


        ElseIf (TypeOf oTreeNode Is HierarchyInformation) Then

            Dim mImgIndex As frmmain.imgIcons
            Dim hier As Microsoft.AnalysisServices.AdomdClient.Hierarchy = CType(oTreeNode, Hierarchy)

            dimattr = hier.Name
            Dim levelCube As Level = CType(hier.Levels(0), Level)

            If levelCube.Name = MEASURES_LEVEL_NAME Then
                mImgIndex = frmmain.imgIcons.icoMeasure
            Else
                mImgIndex = frmmain.imgIcons.icoMember
            End If
            Dim MembersCount As Long = 0
            Dim bErrorOccurred As Boolean = False
            Dim uName As String = ""
            Try

            Catch e As Exception
                bErrorOccurred = True
            End Try
            ' Members are capped at 3000 here as well, and each one with children gets a
            ' placeholder for later expansion.
            For Each mmbr As Member In levelCube.GetMembers
                MembersCount += 1
                If MembersCount > 3000 Then
                    Dim memberchild As TreeNode = node.Nodes.Add("(More members exist than can be displayed)")
                    Exit For
                End If
                Dim ChildNode As TreeNode =
                        node.Nodes.Add(mmbr.Name)
                ChildNode.ImageIndex = mImgIndex
                ChildNode.SelectedImageIndex = mImgIndex
                ChildNode.Tag = mmbr.UniqueName
                If Not bErrorOccurred Then

                End If

                If mmbr.ChildCount > 0 Then
                    AddDummyChild(ChildNode)

                End If
                ' Check states are set only when the node's parent is checked; otherwise every
                ' member stays unchecked.
                If node.Parent.Checked Then
                    ' With both lists empty, the CheckBox10 setting decides every member.
                    If allowset = "" And deniset = "" Then
                        ChildNode.Checked = CheckBox10.Checked
                    ElseIf allowset <> "" Then
                        If allowset.IndexOf(mmbr.UniqueName) >= 0 Then
                            ChildNode.Checked = True
                        Else
                            ' A member not in allowset is still checked when its unique name
                            ' contains no "&".
                            If mmbr.UniqueName.IndexOf("&") < 0 Then
                                ChildNode.Checked = True
                            Else
                                ChildNode.Checked = False
                            End If

                        End If
                    ElseIf deniset.IndexOf(mmbr.Name) >= 0 Then
                        ChildNode.Checked = False
                    End If
                End If


            Next

        ElseIf (TypeOf oTreeNode Is Level) Then

            ' level expanded to leaf members
            Dim curLevel As Microsoft.AnalysisServices.AdomdClient.Level _
                 = CType(oTreeNode, Level)
            Dim mImgIndex As frmmain.imgIcons
            Dim levelCube As Level = curLevel
            If levelCube.Name = MEASURES_LEVEL_NAME Then
                mImgIndex = frmmain.imgIcons.icoMeasure
            Else
                mImgIndex = frmmain.imgIcons.icoMember
            End If
            Dim MembersCount As Long = 0
            Dim bErrorOccurred As Boolean = False
            Dim uName As String = ""
            Try

            Catch e As Exception
                bErrorOccurred = True
            End Try
            For Each mmbr As Member In curLevel.GetMembers
                MembersCount += 1
                If MembersCount > 3000 Then
                    Dim memberchild As TreeNode = node.Nodes.Add("(More members exist than can be displayed)")
                    Exit For
                End If
                Dim ChildNode As TreeNode =
                        node.Nodes.Add(mmbr.Name)
                ChildNode.ImageIndex = mImgIndex
                ChildNode.SelectedImageIndex = mImgIndex
                ChildNode.Tag = mmbr.UniqueName
                If Not bErrorOccurred Then

                End If

                If mmbr.ChildCount > 0 Then
                    AddDummyChild(ChildNode)

                End If

            Next
        ElseIf (TypeOf oTreeNode Is Member) Then
            ' Member of a level

            Dim curMember As Microsoft.AnalysisServices.AdomdClient.Member _
                 = CType(oTreeNode, Member)
            Dim bErrorOccurred As Boolean = False
            Dim uName As String = ""
            Try

            Catch e As Exception
                bErrorOccurred = True
            End Try

            ' Children get the icoMember1 icon so that path resolution uses their Tag.
            For Each child As Member In curMember.GetChildren
                Dim ChildNode As TreeNode =
                    node.Nodes.Add(child.Name)
                ChildNode.ImageIndex = imgIcons.icoMember1
                ChildNode.SelectedImageIndex = imgIcons.icoMember1
                ChildNode.Tag = child.UniqueName
                If Not bErrorOccurred Then

                End If

                If child.ChildCount > 0 Then
                    AddDummyChild(ChildNode)

                End If
            Next

        Else
            System.Diagnostics.Debug.Assert(False)
        End If
    End Sub

    ''' <summary>
    ''' Returns False only when the sole child's Text equals Nothing. In Visual Basic string
    ''' comparison this also covers an empty string, which is how the placeholder is recognised.
    ''' </summary>
    Public Function fChildrenPopulated(ByVal Nd As TreeNode) As Boolean


        If Nd.Nodes.Count = 1 Then
            Return (Nd.Nodes(0).Text <> Nothing)
        Else
            Return True
        End If
    End Function


    ''' <summary>
    ''' Rebuilds the ADOMD object behind a tree node by recording the node path up to the root and
    ''' then matching it downward from curhier. It returns the first Level for the root, otherwise a
    ''' Member, and Nothing on any exception.
    ''' </summary>
    Public Function oGetAssociatedObject(ByVal Nd As TreeNode) As Object


        Try
            Dim iCount As Long


            Dim tvnLoop As TreeNode
            Dim strSavedUniqueName(m_iMaxMetadataTreeDepth - 1) _
                     As String
            Dim curLevel As Level
            Dim curMember As Member


            System.Diagnostics.Debug.Assert(Not (Nd Is Nothing))
            tvnLoop = Nd
            ' After this loop, slot 1 holds the starting node and slot iCount holds the root, so
            ' descending means reading the slots in decreasing order.
            Do While Not (tvnLoop Is Nothing)
                iCount = iCount + 1
                ' Nodes added under a member store their unique name in Tag. All other nodes are
                ' recorded by their display Text.
                If tvnLoop.ImageIndex = imgIcons.icoMember1 Then
                    strSavedUniqueName(iCount) = tvnLoop.Tag.ToString
                Else
                    strSavedUniqueName(iCount) = tvnLoop.Text
                End If
                tvnLoop = tvnLoop.Parent
            Loop


            curLevel = curhier.Levels(0)
            ' The root stands for the hierarchy itself and is skipped. If nothing remains, the
            ' clicked node is the root and its first level is returned.
            iCount = iCount - 1


            If iCount = 0 Then
                Return curLevel
            End If

            ' First-level members are matched by display Name, because those nodes were recorded
            ' by Text.
            For Each mmbr As Member In curLevel.GetMembers
                If mmbr.Name = strSavedUniqueName(iCount) Then
                    iCount = iCount - 1
                    If iCount = 0 Then
                        Return mmbr
                    End If

                    curMember = mmbr
                    Exit For
                End If
            Next


            ' Deeper levels are matched by unique name. If no child matches, curMember stays where
            ' it is and the walk still moves down one slot.
            Do While iCount <> 0

                For Each child As Member In curMember.GetChildren
                    If child.UniqueName = strSavedUniqueName(iCount) _
                        Then
                        ' match found - drop through
                        curMember = child
                        Exit For
                    End If
                Next


                iCount = iCount - 1
            Loop

            Return curMember
        Catch ex As Exception
            Return Nothing

        End Try
    End Function
    Dim allowaddmember As Boolean
    Private Sub tvwcube_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
    End Sub
    ''' <summary>
    ''' Populates a node only on its first expansion. allowaddmember is False for the duration, so
    ''' other handlers can tell generated nodes apart from user actions.
    ''' </summary>
    Private Sub tvwcube_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand

        If fChildrenPopulated(e.Node) = False Then
            allowaddmember = False
            PopulateNode(e.Node)
            allowaddmember = True
        End If
    End Sub

    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' A left-button press with items selected starts a move drag. The data is the second-column
    ''' texts of the selected items joined by commas, for example "a,b" for two items.
    ''' </summary>
    Private Sub ListView15_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView15.MouseDown
        If e.Button = MouseButtons.Right Then
            Return
        End If

        If ListView15.SelectedItems.Count = 0 Then
            Return
        End If
        ' DoDragDrop blocks until the drop finishes, so Sourcelistview identifies the source list
        ' for the whole drag and is cleared afterward.
        Sourcelistview = ListView15
        Dim strText As String = ""
        Dim lv As ListViewItem
        For Each lv In Sourcelistview.SelectedItems
            strText = strText & lv.SubItems(1).Text & ","
        Next
        ' Removes the trailing comma added after the last item.
        strText = strText.Trim(",")
        ListView15.DoDragDrop(strText, DragDropEffects.Move)
        Sourcelistview = Nothing
    End Sub
    ''' <summary>
    ''' Root of every path resolved by oGetAssociatedObject; it must be set before any node is
    ''' expanded.
    ''' </summary>
    Dim curhier As Hierarchy
    ''' <summary>
    ''' True while the tree is first being built; it picks the default check state when the allow or
    ''' deny list is empty.
    ''' </summary>
    Dim isinittvw As Boolean
    Private Sub ListView15_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView15.SelectedIndexChanged

    End Sub
End Class
