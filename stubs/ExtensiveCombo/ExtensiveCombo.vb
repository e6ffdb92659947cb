' Stand-in for the "ExtensiveCombo" combo-box library (not the real thing), as 011 uses it.
' EXTCombo is a ComboBox whose drop-down shows a child control instead of a list: a tree
' (TreeView4Combo), an aggregate list (MultiSelect4Combo) or a picture list (imagelistCombo).
' Closing the drop-down puts the pick into txtTextBox (tree path, "Agg(field)") or, for pictures,
' into listview.Items(0).ImageIndex.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.ExtensiveCombo

    Public Delegate Sub CloseComboHandler()

    ' What a child control of EXTCombo offers: a way to close the combo after a pick.
    Public Interface IEXTCombo
        Property CloseComboDelegate As CloseComboHandler
    End Interface

    ' Tree child: only nodes whose ImageIndex is validimageindex can be picked (-1: any node).
    Public Class TreeView4Combo
        Inherits TreeView
        Implements IEXTCombo
        Public Property CloseComboDelegate As CloseComboHandler Implements IEXTCombo.CloseComboDelegate
        Public Property validimageindex As Integer = -1

        Friend Function PickedNode() As TreeNode
            Dim n As TreeNode = SelectedNode
            If n Is Nothing Then Return Nothing
            If validimageindex >= 0 AndAlso n.ImageIndex <> validimageindex Then Return Nothing
            Return n
        End Function

        Protected Overrides Sub OnNodeMouseDoubleClick(ByVal e As TreeNodeMouseClickEventArgs)
            MyBase.OnNodeMouseDoubleClick(e)
            SelectedNode = e.Node
            If PickedNode() IsNot Nothing AndAlso CloseComboDelegate IsNot Nothing Then CloseComboDelegate.Invoke()
        End Sub
    End Class

    ' Aggregate child: picking an entry wraps the field name kept in txtTextBox.Tag, e.g. Sum(x).
    Public Class MultiSelect4Combo
        Inherits ListBox
        Implements IEXTCombo
        Public Property CloseComboDelegate As CloseComboHandler Implements IEXTCombo.CloseComboDelegate

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If SelectedIndex >= 0 AndAlso CloseComboDelegate IsNot Nothing Then CloseComboDelegate.Invoke()
        End Sub
    End Class

    ' Picture child: a list of the chart types (one picture each) in listView2.
    Public Class imagelistCombo
        Inherits UserControl
        Implements IEXTCombo
        Public Property CloseComboDelegate As CloseComboHandler Implements IEXTCombo.CloseComboDelegate
        Public imageList1 As New ImageList()
        Public listView2 As New ListView()

        ' The chart-type codes the callers use: 0-10 bar, 11-16 line, 17-26 pie, 27-35 area.
        Private Shared ReadOnly Families As String() = {"Bar", "Line", "Pie", "Area"}
        Private Shared ReadOnly Starts As Integer() = {0, 11, 17, 27, 36}

        Public Sub New()
            imageList1.ImageSize = New Size(32, 32)
            imageList1.ColorDepth = ColorDepth.Depth24Bit
            listView2.Dock = DockStyle.Fill
            listView2.View = View.LargeIcon
            listView2.MultiSelect = False
            listView2.HideSelection = False
            listView2.LargeImageList = imageList1
            For f As Integer = 0 To Families.Length - 1
                For code As Integer = Starts(f) To Starts(f + 1) - 1
                    imageList1.Images.Add(Glyph(f, code - Starts(f) + 1))
                    listView2.Items.Add(Families(f) & " " & (code - Starts(f) + 1).ToString(), code)
                Next
            Next
            AddHandler listView2.ItemActivate, Sub(s, e) If CloseComboDelegate IsNot Nothing Then CloseComboDelegate.Invoke()
            Controls.Add(listView2)
        End Sub

        Private Shared Function Glyph(ByVal family As Integer, ByVal n As Integer) As Bitmap
            Dim b As New Bitmap(32, 32)
            Using g As Graphics = Graphics.FromImage(b)
                g.Clear(Color.White)
                g.DrawRectangle(Pens.Gray, 0, 0, 31, 31)
                Select Case family
                    Case 0
                        g.FillRectangle(Brushes.SteelBlue, 5, 16, 6, 13)
                        g.FillRectangle(Brushes.SteelBlue, 13, 8, 6, 21)
                        g.FillRectangle(Brushes.SteelBlue, 21, 12, 6, 17)
                    Case 1
                        g.DrawLines(Pens.SteelBlue, New Point() {New Point(3, 26), New Point(11, 12), New Point(19, 18), New Point(28, 5)})
                    Case 2
                        g.FillPie(Brushes.SteelBlue, 4, 4, 24, 24, 0, 270)
                    Case Else
                        g.FillPolygon(Brushes.SteelBlue, New Point() {New Point(2, 29), New Point(9, 12), New Point(17, 18), New Point(29, 6), New Point(29, 29)})
                End Select
                g.DrawString(n.ToString(), SystemFonts.DefaultFont, Brushes.Black, 1, 1)
            End Using
            Return b
        End Function
    End Class

    Public Class EXTCombo
        Inherits ComboBox

        Public txtTextBox As TextBox
        Public listview As ListView
        Private _child As IEXTCombo
        Private _images As ImageList
        Private _dropDown As ToolStripDropDown

        ' Registers the child shown in the drop-down; the text box appears.
        Public Sub AddControl(ByVal ctrl As IEXTCombo, ByVal flag As Boolean)
            _child = ctrl
            If txtTextBox Is Nothing Then
                txtTextBox = New TextBox()
                txtTextBox.BorderStyle = BorderStyle.None
                Controls.Add(txtTextBox)
            End If
            PlaceOverlay()
        End Sub

        ' Registers a picture child: the combo shows the picked picture in listview.
        Public Sub AddControl_image(ByVal ctrl As IEXTCombo, ByVal images As ImageList)
            _child = ctrl
            _images = images
            If txtTextBox Is Nothing Then txtTextBox = New TextBox()
            If listview Is Nothing Then
                listview = New ListView()
                listview.View = View.LargeIcon
                listview.Scrollable = False
                listview.BorderStyle = BorderStyle.None
                listview.Items.Add("", -1)
                AddHandler listview.MouseDown, Sub(s, e) ShowDropDown()
                Controls.Add(listview)
            End If
            listview.LargeImageList = images
            PlaceOverlay()
        End Sub

        ' Moves the child into the drop-down host.
        Public Sub LoadChildControl()
            Dim c As Control = TryCast(_child, Control)
            If c Is Nothing Then Return
            If c.Parent IsNot Nothing Then c.Parent.Controls.Remove(c)
            If c.Width < Width Then c.Width = Math.Max(Width, 150)
            If c.Height < 120 Then c.Height = 160
            Dim host As New ToolStripControlHost(c)
            host.AutoSize = False
            host.Size = c.Size
            _dropDown = New ToolStripDropDown()
            _dropDown.Items.Add(host)
            If listview IsNot Nothing Then
                AddHandler _dropDown.Closed, AddressOf cmbDropDown1_Closed
            Else
                AddHandler _dropDown.Closed, AddressOf cmbDropDown_Closed
            End If
            _child.CloseComboDelegate = AddressOf CloseDropDown
        End Sub

        ' Takes the pick of a tree or aggregate child into txtTextBox.
        Public Sub cmbDropDown_Closed(ByVal sender As Object, ByVal e As EventArgs)
            If txtTextBox Is Nothing Then Return
            If TypeOf _child Is TreeView4Combo Then
                Dim n As TreeNode = CType(_child, TreeView4Combo).PickedNode()
                If n IsNot Nothing Then txtTextBox.Text = If(n.Tag IsNot Nothing, n.Tag.ToString(), n.FullPath)
            ElseIf TypeOf _child Is MultiSelect4Combo Then
                Dim l As MultiSelect4Combo = CType(_child, MultiSelect4Combo)
                Dim field As String = If(txtTextBox.Tag Is Nothing, txtTextBox.Text, txtTextBox.Tag.ToString())
                If l.SelectedItem IsNot Nothing Then
                    txtTextBox.Text = l.SelectedItem.ToString() & "(" & field & ")"
                Else
                    txtTextBox.Text = field
                End If
            End If
        End Sub

        ' Takes the picture picked in an imagelistCombo into listview.Items(0).ImageIndex.
        Public Sub cmbDropDown1_Closed(ByVal sender As Object, ByVal e As EventArgs)
            If listview Is Nothing Then Return
            Dim pics As imagelistCombo = TryCast(_child, imagelistCombo)
            Dim index As Integer = -1
            If pics IsNot Nothing Then
                For Each it As ListViewItem In pics.listView2.Items
                    If it.Selected Then
                        index = it.Index
                        Exit For
                    End If
                Next
            End If
            listview.Items(0).ImageIndex = index
            listview.Items(0).Text = If(index >= 0, pics.listView2.Items(index).Text, "")
        End Sub

        Private Sub CloseDropDown()
            If _dropDown IsNot Nothing Then _dropDown.Close()
        End Sub

        Private Sub ShowDropDown()
            If _dropDown Is Nothing OrElse Not Enabled Then Return
            _dropDown.Show(Me, New Point(0, Height))
        End Sub

        Protected Overrides Sub OnDropDown(ByVal e As EventArgs)
            MyBase.OnDropDown(e)
            If _dropDown IsNot Nothing Then
                BeginInvoke(New MethodInvoker(Sub()
                                                  DroppedDown = False
                                                  ShowDropDown()
                                              End Sub))
            End If
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            PlaceOverlay()
        End Sub

        Private Sub PlaceOverlay()
            Dim w As Integer = Math.Max(1, Width - SystemInformation.VerticalScrollBarWidth - 4)
            Dim h As Integer = Math.Max(1, Height - 4)
            If listview IsNot Nothing Then
                listview.SetBounds(2, 2, w, h)
            ElseIf txtTextBox IsNot Nothing Then
                txtTextBox.SetBounds(3, 3, w - 1, Math.Max(1, h - 2))
            End If
        End Sub
    End Class

End Namespace
