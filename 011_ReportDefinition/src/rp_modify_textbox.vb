' Property panel that edits one report textbox, or a row group of a table, and publishes the
' changed report definition. The constructor stores the report services, the owning editor object
' and a nested list describing the item, then runs rp_modify_textbox_Load to fill the tabs from
' that list. Saving calls savedata first, which rebuilds ob in the same shape the load reads and
' fills express, scope, actionlist and rowslist. It then calls publish_report, which passes those
' values to PowerbiRptModify, publishes the result, refreshes the owner and closes the panel.
Imports Microsoft.ReportingServices.RdlObjectModel
Imports public_rpt
Public Class rp_modify_textbox
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Nested list in the shape savedata builds: item(0) is the header [kind, name, map,
    ''' expression, scope], item(1) the action list, item(2) the rows and item(3) the border Style.
    ''' </summary>
    Public ob As Object 'ReportItemsObjectList()
    Public modify_object1 As Object
    Public birptweb As New PowerbiRptWeb
    Public biform As New PowerbiPublicForm
    Public node As New TreeNode 'combobox treenode.text
    Public reportnode As New TreeNode 'combobox Reportnode.treenode.text
    Public rs As ReportService2005.ReportingService2005
    Public rs10 As ReportService2010.ReportingService2010
    ''' <summary>
    ''' express, scope, actionlist and rowslist are reset and filled by savedata and read by
    ''' publish_report, so savedata must run first.
    ''' </summary>
    Dim express As String = Nothing
    Dim scope As String = Nothing
    Dim actionlist As New List(Of Object)
    Dim rowslist As New List(Of Object)
    ''' <summary>
    ''' Name the item had when the panel loaded; publish_report uses it to find the item in the
    ''' report even after tbname has been renamed.
    ''' </summary>
    Dim originalname As Object = Nothing
    Public textboxvalue As String
    Public grouplist As New List(Of Object) 'grouplist(0)=rowslist; grouplist(1)=columnslist; grouplist(2)=ob;
    Public dataset As String
    Sub New(ByVal rs2005 As ReportService2005.ReportingService2005, ByVal rs2010 As ReportService2010.ReportingService2010, ByVal modify_object As Object, ByVal grouplist1 As Object, ByVal listob As Object, ByVal treenode As TreeNode, ByVal reportnode1 As TreeNode, ByVal dataset1 As String)
        ' 此调用是初始化页所必需的。
        InitializeComponent()
        ob = listob
        modify_object1 = modify_object
        node = treenode
        ' reportnode is taken from modify_object1, not from the reportnode1 argument, so
        ' modify_object must be set for construction to succeed.
        reportnode = modify_object1.reportnode
        rs = rs2005
        rs10 = rs2010
        dataset = dataset1
        grouplist = grouplist1
        ' Loading runs inside the constructor, after every field it reads has been assigned.
        rp_modify_textbox_Load()
        ' 在 InitializeComponent() 调用后添加任何初始化。
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Closes the panel without saving by removing its host container from that container's
        ' parent.
        Me.Parent.Parent.Controls.Remove(Me.Parent)
    End Sub

    Private Sub rp_modify_textbox_Load()
        ComboBox1.Items.Clear()
        If Not modify_object1 Is Nothing Then
            ' In table mode the text after 表 in the node is the tablix name, and every group of
            ' the matching Tablix becomes a choice in ComboBox1 for the scope.
            If node.Text.IndexOf("表") >= 0 Then
                Dim name As Object = node.Text.Substring(node.Text.IndexOf("表") + 1)
                Dim report As Report = modify_object1.report
                For camount As Integer = 0 To report.Body.ReportItems.Count - 1
                    If report.Body.ReportItems(camount).GetType().Name = "Tablix" And report.Body.ReportItems(camount).Name = name Then
                        Dim tablix As Tablix = report.Body.ReportItems(camount)
                        For Each group As Group In tablix.AllGroups
                            ComboBox1.Items.Add(group.Name)
                        Next
                    End If
                Next
            End If
        End If
        ' ob is Nothing for a new textbox, so the fields are filled from the list only when
        ' editing an existing item.
        If Not ob Is Nothing Then
            tbname.Text = ob.item(0).item(1)
            originalname = ob.item(0).item(1)
            tbmap.Text = ob.item(0).item(2)

            ' Each row entry holds one or two column lists, and each column list starts with its
            ' value. A single-column entry gets a one-element list holding Nothing, so both row
            ' controls can still be built.
            For amount As Integer = 0 To ob.item(2).count - 1
                If ob.item(2).item(amount).count > 1 Then
                    addrcvalue(ob, ob.item(2).item(amount).item(0), ob.item(2).item(amount).item(1), ob.item(2).item(amount).item(0).item(0), ob.item(2).item(amount).item(1).item(0))
                Else
                    Dim list1 As New List(Of Object)
                    list1.Add(Nothing)
                    addrcvalue(ob, ob.item(2).item(amount).item(0), list1, ob.item(2).item(amount).item(0).item(0), Nothing)
                End If
                ' TextBox10 and the font style always come from the first column of the first row,
                ' so every pass through the loop sets the same values.
                TextBox10.Text = ob.item(2).item(0).item(0).item(0)
                Dim bi As New Style

                bi = ob.item(2).item(0).item(0).item(1)

                ' A Style colour holds either a fixed value or an expression. With no expression
                ' the fixed colour is shown and cbwb is cleared; otherwise cbwb is checked and the
                ' expression text is shown.
                If bi.Color.Expression Is Nothing Then
                    cbwb.Checked = False
                    TextBox1.Text = bi.Color.Value.Color.Name
                    TextBox1.Font = birptweb.styletofont(bi)
                    TextBox1.BackColor = bi.Color.Value.Color
                Else
                    cbwb.Checked = True
                    TextBox1.Text = bi.Color.Expression
                    TextBox1.Font = birptweb.styletofont(bi)
                    Dim colorcon As New ColorConverter
                    ' The expression is parsed as a colour name only for the preview swatch. For
                    ' text that is not a colour name, the back colour goes back to its default.
                    Try
                        TextBox1.BackColor = colorcon.ConvertFromString(bi.Color.Expression)
                    Catch
                        TextBox1.BackColor = Nothing
                    End Try
                End If
            Next
            '################################## 添加排序设置 #############################################
            If ob.item(0).count > 3 Then
                CheckBox1.Checked = True
                If ob.item(0).item(4) IsNot Nothing Or ob.item(0).item(4) <> "" Then
                    RadioButton2.Checked = True
                    ComboBox1.Text = ob.item(0).item(4)
                Else
                    RadioButton1.Checked = True
                End If
                If ob.item(0).item(3) = Nothing Then CheckBox1.Checked = False
                TextBox2.Text = ob.item(0).item(3)
            Else
                CheckBox1.Checked = False
            End If
            '################################## 添加操作设置 #############################################
            If ob.item(1).count > 0 Then
                RadioButton3.Checked = True
                TextBox3.Text = ob.item(1).item(0)
                For amount As Integer = 0 To (ob.item(1).count - 1) / 2 - 1
                    addprvalue(ob.item(1).item(amount * 2 + 1), ob.item(1).item(amount * 2 + 2))
                Next
            Else
                RadioButton4.Checked = True
            End If

            ' Border colour and background colour follow the same rule as the font colour: an
            ' expression sets the checkbox and shows the text, and a fixed value shows its colour
            ' and name.
            Dim borderstyle As Style = ob.item(3)
            If Not borderstyle Is Nothing Then
                If Not borderstyle.Border.Color.Expression Is Nothing Then
                    cbbk.Checked = True
                    Dim s As String = borderstyle.Border.Color.Expression
                    Dim colorcon As New ColorConverter
                    Try
                        TextBox4.BackColor = colorcon.ConvertFromString(borderstyle.Border.Color.Expression)
                    Catch ex As Exception
                        TextBox4.BackColor = Nothing
                    End Try
                    TextBox4.Text = borderstyle.Border.Color.Expression
                Else
                    Dim colors As New ReportColor
                    cbbk.Checked = False
                    colors = borderstyle.Border.Color.Value
                    TextBox4.BackColor = colors.Color
                    TextBox4.Text = borderstyle.Border.Color.Value.Color.Name
                End If
            If Not borderstyle.BackgroundColor.Expression Is Nothing Then
                cbbj.Checked = True
                Dim s As String = borderstyle.BackgroundColor.Expression
                TextBox9.Text = borderstyle.BackgroundColor.Expression
                Dim colorcon As New ColorConverter
                Try
                    TextBox9.BackColor = colorcon.ConvertFromString(borderstyle.BackgroundColor.Expression)
                Catch ex As Exception
                    TextBox9.BackColor = Nothing
                End Try


            Else : Dim colors As New ReportColor
                cbbj.Checked = False
                colors = borderstyle.BackgroundColor.Value
                TextBox9.BackColor = colors.Color
                TextBox9.Text = borderstyle.BackgroundColor.Value.Color.Name
            End If
            End If
        Else
            ' A new textbox gets a generated name from the shared textbox name base.
            Dim name As Object = birptweb.generateobname(PowerbiRptModify.public_textboxname, 1)
            tbname.Text = name.ToString '创建名称
        End If
        ' These handlers are called directly so that the enabled states, list row heights and
        ' parameter choices match the loaded data.
        RadioButton4_CheckedChanged(Nothing, Nothing)
        CheckBox1_Click(Nothing, Nothing)
        TabControl1_Click(Nothing, Nothing)
        GlacialList1_ColumnClickedEvent(Nothing, Nothing)
    End Sub

    Public Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        ' savedata has to run before publish_report, which reads the fields and the new ob that
        ' savedata produces.
        savedata()
        publish_report()


    End Sub
    Public Sub publish_report()

        Dim reportzi As New Report
        If node.Text.IndexOf("文本框") >= 0 Then
            ' The If operator passes originalname, or the name stored in ob when that is Nothing,
            ' so the old name locates the textbox and tbname.Text renames it. The last argument is
            ' the first row's Style built by savedata.
            reportzi = PowerbiRptModify.modifybody_textbox(modify_object1.report, If(originalname, ob.item(0).item(1)), tbname.Text, tbmap.Text, express, scope, actionlist, rowslist, ob.item(3), ob.item(2).item(0).item(0).item(1))

        ElseIf node.Text.IndexOf("表") >= 0 Then
            ' In table mode the edited list goes into slot 2 of grouplist, next to the row and
            ' column lists, before the tablix row group is rewritten.
            grouplist(2) = ob
            Dim oball As Object = ob
            Dim name As Object = node.Text.Substring(node.Text.IndexOf("表") + 1)
            reportzi = PowerbiRptModify.modifybody_tablix_rowgroup(modify_object1.report, name, grouplist, ob.item(0).item(1))

        End If
        ' A Nothing result means neither branch matched, so nothing is published and the panel
        ' just closes.
        If Not reportzi Is Nothing Then
            PowerbiRptModify.PublishReportDefinition(modify_object1.rs, reportzi, modify_object1.reportpath)
            modify_object1.report = reportzi
            modify_object1.bodylist = PowerbiRptModify.readbody(reportzi) '添加报表body属性
            modify_object1.loadreportbody(modify_object1.bodysNode) '重载报表属性
            modify_object1.bodysNode.Expand()
            If node.Text.IndexOf("表") >= 0 Then '判断是否属于编辑表 
                ' The form that owns the table editor sits five parents up. Its tablix is re-read
                ' from the new definition by name so the table view shows the change.
                Dim frm As Object = Me.Parent.Parent.Parent.Parent.Parent
                For amount As Integer = 0 To reportzi.Body.ReportItems.Count - 1
                    If reportzi.Body.ReportItems(amount).GetType().Name = "Tablix" And reportzi.Body.ReportItems(amount).Name = frm.ob.item(0).item(1) Then
                        frm.ob = PowerbiRptModify.readtablix(reportzi.Body.ReportItems(amount))
                        frm.loadtablix()
                    End If
                Next
            End If
        End If
        ' Closes the panel after publishing, in the same way as the close button.
        Me.Parent.Parent.Controls.Remove(Me.Parent) '退出属性面板


    End Sub
    Public Sub savedata()
        ' Every output field starts from scratch, so values from an earlier save never carry over.
        express = Nothing
        scope = Nothing
        actionlist = New List(Of Object)
        rowslist = New List(Of Object)
        ' The expression is kept only while CheckBox1 is checked, and the scope only when the
        ' group option (RadioButton2) is also chosen. Otherwise both stay Nothing.
        If CheckBox1.Checked Then
            If RadioButton2.Checked Then
                scope = ComboBox1.Text
            End If
            express = TextBox2.Text
        End If
        ' Builds the [path, name, value, ...] layout that the load reads. The value of each row
        ' comes from the ComboBox1 of the control in its second cell.
        If RadioButton3.Checked = True Then
            actionlist.Add(TextBox3.Text)
            For amount As Integer = 0 To GlacialList1.Items.Count - 1
                actionlist.Add(GlacialList1.Items(amount).SubItems(0).Control.Text)
                Dim comboboxco As Object = GlacialList1.Items(amount).SubItems(1).Control
                actionlist.Add(comboboxco.ComboBox1.text)
            Next
        End If

        ' The loop runs exactly once, so only one row holding a single column list [value, Style]
        ' is saved, no matter how many rows GlacialList2 shows.
        For amount1 As Integer = 0 To 0
            Dim rowslist1, rowslist11 As New List(Of Object)
            rowslist11.Add(TextBox10.Text)
            ' An unchecked box stores the BackColor of TextBox1. A checked box stores the
            ' expression text of TextBox1.
            If cbwb.Checked = False Then
                rowslist11.Add(birptweb.fonttostyle(TextBox1.Font, TextBox1.BackColor))
            Else : rowslist11.Add(birptweb.fonttostyle(TextBox1.Font, TextBox1.Text))
            End If
            rowslist1.Add(rowslist11)
            rowslist.Add(rowslist1)
        Next
        ' The header list starts with "Textbox" and uses the same indexes the load reads: name 1,
        ' map 2, expression 3, scope 4.
        Dim list2, list1 As New List(Of Object)
        list1.Add("Textbox")
        list1.Add(tbname.Text)
        list1.Add(tbmap.Text)
        list1.Add(express)
        list1.Add(scope)
        list2.Add(list1)
        list2.Add(actionlist)
        list2.Add(rowslist)
        ob = list2
        ' The border Style is added as item 3 of ob. Each colour is stored as a fixed ReportColor
        ' taken from the swatch when its checkbox is clear, and as an expression taken from the
        ' text box when it is checked.
        Dim bi As New Style
        If cbbk.Checked = False Then
            Dim cr As New ReportColor
            cr.Color = TextBox4.BackColor
            Dim ree As New ReportExpression(Of ReportColor)
            ree.Value = cr
            Dim border As New Border
            border.Color = ree
            bi.Border = border
        Else
            Dim rex As New ReportExpression(Of ReportColor)
            rex.Expression = TextBox4.Text
            Dim border As New Border
            border.Color = rex
            bi.Border = border
        End If
        If cbbj.Checked = False Then
            Dim cr As New ReportColor
            cr.Color = TextBox9.BackColor
            Dim ree As New ReportExpression(Of ReportColor)
            ree.Value = cr
            bi.BackgroundColor = ree
        Else
            Dim rex As New ReportExpression(Of ReportColor)
            rex.Expression = TextBox9.Text
            bi.BackgroundColor = rex

        End If
        ob.add(bi) '保存边框样式
    End Sub
    ''' <summary>
    ''' Enables the sort controls only while CheckBox1 is checked. ComboBox1 is also disabled while
    ''' RadioButton1 is chosen, because a scope is saved only with RadioButton2.
    ''' </summary>
    Private Sub CheckBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        If CheckBox1.Checked Then
            Label3.Enabled = True
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
            ComboBox1.Enabled = True
            Label4.Enabled = True
            TextBox2.Enabled = True
            Button1.Enabled = True
            If RadioButton1.Checked Then
                ComboBox1.Enabled = False
            Else : ComboBox1.Enabled = True
            End If
        Else
            Label3.Enabled = False
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
            ComboBox1.Enabled = False
            Label4.Enabled = False
            TextBox2.Enabled = False
            Button1.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Refills a parameter ComboBox with the parameter names of the report whose path is in
    ''' TextBox3. Any failure, such as an empty or wrong path, leaves the box empty.
    ''' </summary>
    Public Sub addparameters(ByVal combobox As Object)
        Try

            combobox.items.clear()
            Dim report As New Report
            ' Element 1 of the returned value is the loaded Report.
            report = PowerbiRptModify.LoadReportDefinition(PowerbiRptModify.public_rs2010, report, TextBox3.Text)(1)
            Dim parameters As New List(Of Object)
            parameters = PowerbiRptModify.readParameters(report)
            For amount As Integer = 0 To parameters.Count - 1
                combobox.Items.Add(parameters(amount).item(0).item(0))
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Adds one action row numbered by the current row count. Cell 0 is a ComboBox showing the
    ''' parameter name and cell 1 an rp_addcbvalues control seeded with the value, and savedata
    ''' later reads both.
    ''' </summary>
    Public Sub addprvalue(ByVal name As String, ByVal value As String)
        GlacialList1.ItemHeight = 35
        GlacialList1.Items.Add(GlacialList1.Items.Count.ToString)
        Dim combobox As New ComboBox
        combobox.Text = name
        Dim combox As New rp_addcbvalues(reportnode, value, dataset)
        GlacialList1.Items(GlacialList1.Items.Count - 1).SubItems(0).Control = combobox
        GlacialList1.Items(GlacialList1.Items.Count - 1).SubItems(1).Control = combox
        GlacialList1.Refresh()
    End Sub
    ''' <summary>
    ''' Adds one row to GlacialList2 with two rp_addcolumnsvalues controls, built from the first and
    ''' second column lists and their first values.
    ''' </summary>
    Public Sub addrcvalue(ByVal oball As List(Of Object), ByVal ob1 As List(Of Object), ByVal ob2 As List(Of Object), ByVal columns1 As String, ByVal columns2 As String)

        GlacialList2.ItemHeight = 40
        GlacialList2.Items.Add(GlacialList2.Items.Count.ToString)

        Dim rowcommand As New rp_addcolumnsvalues(rs, rs10, ob1, reportnode, columns1, dataset)
        Dim columnscommand As New rp_addcolumnsvalues(rs, rs10, ob2, reportnode, columns2, dataset)

        GlacialList2.Items(GlacialList2.Items.Count - 1).SubItems(0).Control = rowcommand
        GlacialList2.Items(GlacialList2.Items.Count - 1).SubItems(1).Control = columnscommand
        GlacialList2.Refresh()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        addprvalue(Nothing, Nothing)
        GlacialList1_ColumnClickedEvent(Nothing, Nothing)

    End Sub
    ''' <summary>
    ''' Adds an empty row, using one-element lists holding Nothing, as the load does for a missing
    ''' second column.
    ''' </summary>
    Public Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim list1, list2 As New List(Of Object)
        list1.Add(Nothing)
        list2.Add(Nothing)
        addrcvalue(ob, list1, list2, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Bound to RadioButton3 while the handler below is bound to RadioButton4, so a change to
    ''' either radio re-applies the rule: action controls are enabled only while RadioButton4 is
    ''' clear.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton4.Checked = True Then
            TextBox3.Enabled = False
            Button2.Enabled = False
            Button4.Enabled = False
            Button3.Enabled = False
            GlacialList1.Enabled = False
        Else
            TextBox3.Enabled = True
            Button2.Enabled = True
            Button4.Enabled = True
            Button3.Enabled = True
            GlacialList1.Enabled = True
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        birptweb.delglrow(GlacialList1, 0)

    End Sub

    Private Sub GlacialList1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        birptweb.selectglrow(GlacialList1, 2)
    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        birptweb.delglrow(GlacialList1, 0)
    End Sub

    Private Sub GlacialList1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlacialList1.Click
        birptweb.selectglrow(GlacialList1, 2)
    End Sub

    Private Sub GlacialList2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlacialList2.Click
        birptweb.selectglrow(GlacialList2, 2)
        TabControl1_Click(Nothing, Nothing)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        birptweb.delglrow(GlacialList2, 0)
    End Sub

    ''' <summary>
    ''' Resets row heights and repaints both lists so the embedded controls fit. The list click and
    ''' tab page handlers call it again.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        GlacialList1.ItemHeight = 35
        GlacialList2.ItemHeight = 40
        GlacialList1.Refresh()
        GlacialList2.Refresh()
    End Sub

    Private Sub RadioButton4_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If RadioButton4.Checked = True Then
            TextBox3.Enabled = False
            Button2.Enabled = False
            Button4.Enabled = False
            Button3.Enabled = False
            GlacialList1.Enabled = False
        Else
            TextBox3.Enabled = True
            Button2.Enabled = True
            Button4.Enabled = True
            Button3.Enabled = True
            GlacialList1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Picks a target report for the action. Setting TextBox3 fires TextBox3_TextChanged, which
    ''' reloads the parameter choices.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim actionselectreport As New selectactionreport(ReportService2005.ItemTypeEnum.Report)
        actionselectreport.ShowDialog()
        If actionselectreport.DialogResult = DialogResult.OK Then
            TextBox3.Text = actionselectreport.reportpath
            actionselectreport.Close()
        Else
            actionselectreport.Close()
        End If
    End Sub
    ''' <summary>
    ''' Reloads the parameter names of the target report into the first-cell ComboBox of every
    ''' action row, loading the report definition once per row.
    ''' </summary>
    Private Sub GlacialList1_ColumnClickedEvent(ByVal source As Object, ByVal e As GlacialComponents.Controls.ClickEventArgs) Handles GlacialList1.ColumnClickedEvent
        For amount As Integer = 0 To GlacialList1.Items.Count - 1
            Dim combobox As Object = GlacialList1.Items(amount).SubItems(0).Control
            addparameters(combobox)
        Next
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        GlacialList1_ColumnClickedEvent(Nothing, Nothing)
    End Sub

    Private Sub TabPage3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tpaction.Click

    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tpbase.Click
        TabControl1_Click(Nothing, Nothing)
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        CheckBox1_Click(Nothing, Nothing)
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        CheckBox1_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Opens the shared value editor on TextBox2, which holds the sort expression saved as express.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        biform.showvalue(TextBox2, reportnode, dataset)

    End Sub

    Private Sub tbname_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbname.TextChanged

    End Sub

    Private Sub ToolStrip3_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip3.ItemClicked

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' In fixed mode the swatch takes birptweb.color1 and shows its name. In expression mode the
    ''' value editor fills TextBox4, and text that cannot be parsed as a colour name gives the
    ''' default Color value.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If cbbk.Checked = False Then
            TextBox4.BackColor = birptweb.color1
            TextBox4.Text = TextBox4.BackColor.Name

        Else
            biform.showvalue(TextBox4, reportnode, dataset)
            Dim colorcon As New ColorConverter
            Dim tempcolor As Color
            Try
                TextBox4.BackColor = CType(colorcon.ConvertFromString(TextBox4.Text), System.Drawing.Color)
            Catch ex As Exception
                TextBox4.BackColor = tempcolor
            End Try


        End If
    End Sub

    ''' <summary>
    ''' Same rule as the border button, applied to the background colour in TextBox9.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        If cbbj.Checked = False Then
            TextBox9.BackColor = birptweb.color1
            TextBox9.Text = TextBox9.BackColor.Name

        Else
            biform.showvalue(TextBox9, reportnode, dataset)
            Dim colorcon As New ColorConverter
            Dim tempcolor As Color
            Try
                TextBox9.BackColor = CType(colorcon.ConvertFromString(TextBox9.Text), System.Drawing.Color)
            Catch ex As Exception
                TextBox9.BackColor = tempcolor
            End Try


        End If
    End Sub

    ''' <summary>
    ''' In fixed mode a font dialog, seeded with TextBox10's fore colour, sets TextBox1's font,
    ''' colour name and back colour, which savedata turns into the text Style. In expression mode
    ''' TextBox1 gets expression text instead.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        If cbwb.Checked = False Then
            Dim fd As New FontDialog
            fd.AllowScriptChange = True
            fd.Color = TextBox10.ForeColor
            fd.ShowColor = True
            Dim res As New DialogResult
            res = fd.ShowDialog()
            If res = DialogResult.OK Then
                TextBox1.Font = fd.Font
                TextBox1.Text = fd.Color.Name
                TextBox1.BackColor = fd.Color
            End If
        Else
            biform.showvalue(TextBox1, reportnode, dataset)
            Dim colorcon As New ColorConverter
            Dim tempcolor As Color
            Try
                TextBox1.BackColor = CType(colorcon.ConvertFromString(TextBox1.Text), System.Drawing.Color)
            Catch ex As Exception
                TextBox1.BackColor = tempcolor
            End Try


        End If
    End Sub

    ''' <summary>
    ''' Opens the value editor on TextBox10, whose text savedata stores as the first value of the
    ''' row.
    ''' </summary>
    Private Sub Button7_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        biform.showvalue(TextBox10, reportnode, dataset)

    End Sub
End Class
