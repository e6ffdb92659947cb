' Fills the gauge editing control from the nested list ob each time it loads: it clears the combo
' boxes, lists and hosted child controls, then rebuilds them from ob. ob(0) gives the gauge name,
' dataset name, type index and prompt, ob(1) feeds an embedded tablix_filter, and ob(2) feeds an
' embedded addaction1 form. ob(3) holds the label actions shown in GlacialList1, and ob(4) holds
' the value range, the colour scales and the pointer. When ob(4) has no scales, three default
' bands are written into it, so later loads see them.
Imports public_rpt.PowerbiRptModify
Imports public_rpt.PublicRptSub
Imports public_rpt.administrator
Imports public_rpt.ReportService2010
Imports public_rpt.ReportService2005
Imports ReportDefinition.ReportDesignerSub
Imports ReportDefinition.TablixPublicClass
Imports System.Windows.Forms

Partial Public Class rp_modify_gaugepanel
	Inherits System.Windows.Forms.UserControl

	''' <summary>
	''' Set after the first load that has label actions, so the front padding of each action list in
	''' ob(3) happens once even though a reload works on the same lists.
	''' </summary>
	Private actionsPadded As Boolean = False
	
	''' <summary>
	''' Clearing every list and disposing the previous filter and action controls first keeps a
	''' repeated Load from duplicating items or stacking stale child controls.
	''' </summary>
	Public Sub rp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		datasetname.Items.Clear()
		gaugename.Text = ob(0).item(1)
		If filter IsNot Nothing Then filter.Dispose()
		GroupBox1.Controls.Clear()
		GlacialList1.Items.Clear()
		type.Items.Clear()
		scalefill.Items.Clear()
		scalefill2.Items.Clear()
		scalefill3.Items.Clear()
		pointfill.Items.Clear()
		If addaction IsNot Nothing Then addaction.Dispose()
		TabPage3.Controls.Clear()
		' The name can be edited only when treenode is Nothing.
		If treenode Is Nothing Then
			gaugename.Enabled = True
		Else
			gaugename.Enabled = False
		End If
		
		Dim node As System.Windows.Forms.TreeNode = modify_object.reportnode
		'数据集
		Dim node_2 As Windows.Forms.TreeNode
		' Dataset names come from the children of the report node's third child, so the report
		' tree needs at least three children here.
		For Each node_2 In node.FirstNode.NextNode.NextNode.Nodes
			datasetname.Items.Add(node_2.Text)
		Next
		type.Items.Add("指针盘")
		type.Items.Add("温度计")
		' Every fill combo gets the same four colours in the same order, so an index such as 3
		' means White in each of them.
		scalefill.Items.Add(Drawing.Color.Red)
		scalefill.Items.Add(Drawing.Color.Yellow)
		scalefill.Items.Add(Drawing.Color.Green)
		scalefill.Items.Add(Drawing.Color.White)
		scalefill2.Items.Add(Drawing.Color.Red)
		scalefill2.Items.Add(Drawing.Color.Yellow)
		scalefill2.Items.Add(Drawing.Color.Green)
		scalefill2.Items.Add(Drawing.Color.White)
		scalefill3.Items.Add(Drawing.Color.Red)
		scalefill3.Items.Add(Drawing.Color.Yellow)
		scalefill3.Items.Add(Drawing.Color.Green)
		scalefill3.Items.Add(Drawing.Color.White)
		pointfill.Items.Add(Drawing.Color.Red)
		pointfill.Items.Add(Drawing.Color.Yellow)
		pointfill.Items.Add(Drawing.Color.Green)
		pointfill.Items.Add(Drawing.Color.White)
		' The stored type is used directly as an index into the two entries just added, so it must
		' be 0 or 1.
		type.SelectedIndex = ob(0).item(3)
		gaugeprompt.Text = ob(0).item(4)
		
		'过滤器
		filter = New tablix_filter(modify_object, Me, ob(1), ob(0).item(1), ob(0).item(2))
		filter.ToolStrip3.Visible = False
		GroupBox1.Controls.Add(filter)

		' addaction1 is a form; with TopLevel False, no border and Fill docking it sits inside
		' TabPage3 as an ordinary child, with Button1 and Button5 hidden.
		addaction = New addaction1(public_rs2005, public_rs2010, ob(2), reportnode, ob(0).item(2))
		addaction.TopLevel = False
		addaction.Visible = True
		addaction.Button1.Visible = False
		addaction.Button5.Visible = False
		addaction.FormBorderStyle = Windows.Forms.FormBorderStyle.None
		addaction.Dock = Windows.Forms.DockStyle.Fill
		TabPage3.Controls.Add(addaction)
		
		datasetname.Text = ob(0).item(2)
		minvalue.Text = ob(4).item(0).item(0)
		maxvalue.Text = ob(4).item(0).item(1)

		' Each scale is a five-item list of name, start, end, colour and prompt; with none stored,
		' the defaults split 0 to 100 into red 0–30, yellow 30–60 and green 60–100.
		If ob(4).item(1).count < 1 Then
			Dim prop1 As New List(Of Object)
			prop1.Add("scale1")
			prop1.Add(0)
			prop1.Add(30)
			prop1.Add(Drawing.Color.Red)
			prop1.Add(Nothing)

			Dim prop2 As New List(Of Object)
			prop2.Add("scale2")
			prop2.Add(30)
			prop2.Add(60)
			prop2.Add(Drawing.Color.Yellow)
			prop2.Add(Nothing)
			Dim prop3 As New List(Of Object)
			prop3.Add("scale3")
			prop3.Add(60)
			prop3.Add(100)
			prop3.Add(Drawing.Color.Green)
			prop3.Add(Nothing)
			ob(4).item(1).add(prop1)
			ob(4).item(1).add(prop2)
			ob(4).item(1).add(prop3)
		End If
		
		' Indexes 0, 1 and 2 fill the three matching sets of controls; any further scales are not
		' shown.
		For i As Integer = 0 To ob(4).item(1).count - 1
			If i = 0 Then
				scalename.Text = ob(4).item(1).item(i).item(0)
				startvalue.Text = ob(4).item(1).item(i).item(1)
				endvalue.Text = ob(4).item(1).item(i).item(2)
				Dim colour = ob(4).item(1).item(i).item(3)
				' A colour stored as a String is shown as text; a Color value is matched against
				' the combo items, and a colour with no match leaves the selection unchanged.
				If colour.gettype.name = "String" Then
					scalefill.Text = ob(4).item(1).item(i).item(3)
				Else
					For j As Integer = 0 To scalefill.Items.Count - 1
						If scalefill.Items(j) = ob(4).item(1).item(i).item(3) Then
							scalefill.SelectedIndex = j
						End If
					Next
				End If
				scaleprompt.Text = ob(4).item(1).item(i).item(4)
			ElseIf i = 1 Then
				scalename2.Text = ob(4).item(1).item(i).item(0)
				startvalue2.Text = ob(4).item(1).item(i).item(1)
				endvalue2.Text = ob(4).item(1).item(i).item(2)
				Dim colour = ob(4).item(1).item(i).item(3)
				If colour.gettype.name = "String" Then
					scalefill2.Text = ob(4).item(1).item(i).item(3)
				Else
					For j As Integer = 0 To scalefill.Items.Count - 1
						If scalefill2.Items(j) = ob(4).item(1).item(i).item(3) Then
							scalefill2.SelectedIndex = j
						End If
					Next
				End If
				scaleprompt2.Text = ob(4).item(1).item(i).item(4)
			ElseIf i = 2 Then
				scalename3.Text = ob(4).item(1).item(i).item(0)
				startvalue3.Text = ob(4).item(1).item(i).item(1)
				endvalue3.Text = ob(4).item(1).item(i).item(2)
				Dim colour = ob(4).item(1).item(i).item(3)
				If colour.gettype.name = "String" Then
					scalefill3.Text = ob(4).item(1).item(i).item(3)
				Else
					For j As Integer = 0 To scalefill.Items.Count - 1
						If scalefill3.Items(j) = ob(4).item(1).item(i).item(3) Then
							scalefill3.SelectedIndex = j
						End If
					Next
				End If
				scaleprompt3.Text = ob(4).item(1).item(i).item(4)
			End If
		Next
		' The pointer list holds name, value, colour and prompt in that order.
		pointname.Text = ob(4).item(2).item(0)
		pointvalue.Text = ob(4).item(2).item(1)
		Dim colorp = ob(4).item(2).item(2)
		If colorp Is Nothing Then
			' A missing pointer colour falls back to index 3, which is White.
			pointfill.SelectedIndex = 3
		Else
			If colorp.gettype.name = "String" Then
				pointfill.Text = ob(4).item(2).item(2)
			Else
				For j As Integer = 0 To pointfill.Items.Count - 1
					If pointfill.Items(j) = ob(4).item(2).item(2) Then
						If pointfill.Items(j) = ob(4).item(2).item(2) Then
							pointfill.SelectedIndex = j
						End If
					End If
				Next
			End If
		End If
		
		pointprompt.Text = ob(4).item(2).item(3)

		If ob(3).count > 0 Then
			For i As Integer = 0 To ob(3).count - 1
				GlacialList1.ItemHeight = 35
				' On the first load only, two Nothing entries are inserted at the front of the
				' stored list itself, shifting its entries by two.
				If Not actionsPadded Then
					ob(3).item(i).item(2).Insert(0, Nothing)
					ob(3).item(i).item(2).Insert(0, Nothing)
				End If
				' Item 0 of each action entry becomes the label text, while item 1 and the padded
				' item 2 go to gauge_label_action.
				Dim action_label As New gauge_label_action(reportnode, ob(3).item(i).item(2), ob(3).item(i).item(1), ob(0).item(2))
				Dim textbox1 As New TextBox
				textbox1.Enabled = False
				' Each row gets a disabled text box in column 0 and the action control in column
				' 1, with rows 35 pixels high.
				GlacialList1.Items.Add(GlacialList1.Count)
				textbox1.Text = ob(3).item(i).item(0)
				GlacialList1.Items(GlacialList1.Items.Count - 1).subitems(0).control = textbox1
				GlacialList1.Items(GlacialList1.Items.Count - 1).subitems(1).control = action_label
			Next
			actionsPadded = True
		End If
	End Sub
End Class
