''' <summary>
''' Runs a step-by-step wizard that gathers the settings for a new table, chart, gauge or
''' thermometer and packs them into nested List(Of Object) structures for an RDL report. The
''' constructor receives a tree node and the Report. The tree node's third child lists the datasets
''' with their fields, and Load reads the report's existing tablixes and charts. ValidatePage checks
''' the page being left and picks the next page index from the chosen type in num and the cometable
''' check box, while AfterPageDisplayed and BeforeSummaryPageDisplayed set matching back-step
''' counts. gettablixlist, getchartlist and getgaugelist fill the public newtablix, newchart and
''' newgauge lists, and getchartlist first calls gettablixlist and reuses the detail, row and
''' columns fields that it fills.
''' </summary>
Public Class navigation_add
    ''' <summary>
    ''' Root node passed in; its third child holds one node per dataset, each with one child node
    ''' per field (see Load and addvalue).
    ''' </summary>
    Public treenode As New TreeNode
    ''' <summary>
    ''' Selected object type, set when the type page is validated: 0 table, 1 chart, 2 gauge, 3
    ''' thermometer, and -1 until then. Page routing, back steps and which existing list fills
    ''' tablename all branch on it.
    ''' </summary>
    Public num As Integer = -1
    ''' <summary>
    ''' In the code here it is used only to generate unique object names and to delete value-list
    ''' rows.
    ''' </summary>
    Public birptweb As New public_rpt.PowerbiRptWeb
    ''' <summary>
    ''' Output of gettablixlist, in order: tablix info [name, dataset], value fields, row groups,
    ''' column groups, filters, sort flags. It is appended to and not cleared here.
    ''' </summary>
    Public newtablix As New List(Of Object)
    ''' <summary>
    ''' Output of getchartlist: [type, name, dataset, chart type], filters, title list, chart data
    ''' members, category groups, series groups.
    ''' </summary>
    Public newchart As New List(Of Object)
    ''' <summary>
    ''' Output of getgaugelist: dataset name, label text, value expression, CStr-wrapped expression,
    ''' filters.
    ''' </summary>
    Public newgauge As New List(Of Object)
    ''' <summary>
    ''' Six three-entry color lists from setstyle1, captured when the tablix style page is
    ''' validated.
    ''' </summary>
    Public stylelist As New List(Of Object)
    ''' <summary>
    ''' Copied from the rowistotal and columnsistotal check boxes when leaving the tablix style
    ''' page; True until then.
    ''' </summary>
    Public rowtotalboolean As Boolean = True
    Public columnstotalboolean As Boolean = True
    ''' <summary>
    ''' Value texts collected by gettablixlist. Like row, columns and detailsort, this form field is
    ''' added to but never cleared here, so a further call appends to what is already there.
    ''' </summary>
    Private detail As New List(Of Object)
    Private row As New List(Of Object)
    Private columns As New List(Of Object)
    ''' <summary>
    ''' One flag per value row, taken from the sort check box of the two-column table layout; it
    ''' stays empty for the one-column chart layout.
    ''' </summary>
    Private detailsort As New List(Of Boolean)
    Private report As Microsoft.ReportingServices.RdlObjectModel.Report
    ''' <summary>
    ''' Existing tablixes and charts read at load. A chart built from an existing object takes its
    ''' source from tablixlist, and a table takes its source from chartlist.
    ''' </summary>
    Private tablixlist As New List(Of Object)
    Private chartlist As New List(Of Object)
    Public operatorname As String = Nothing
    ''' <summary>
    ''' Stores the dataset tree and the report; nothing is read from them until the Load event.
    ''' </summary>
    Public Sub New(ByVal treenode1 As TreeNode, ByVal report1 As Microsoft.ReportingServices.RdlObjectModel.Report)

        ' 此调用是必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        treenode = treenode1
        report = report1


    End Sub

    ''' <summary>
    ''' Sets captions, fills the dataset picker, snapshots the existing tablixes and charts, sets up
    ''' the chart-type picker and creates the three filter columns on both grids.
    ''' </summary>
    Private Sub navigation_add_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim obj As Object = Wizard1
        Dim backtuiguang As String = Wizard1.BackText

        ' Replaces the wizard's button and heading captions with Chinese text.
        Wizard1.BackText = "返回"
        Wizard1.NextText = "下一步"
        Wizard1.CancelText = "取消"
        Wizard1.FinishText = "完成"
        Wizard1.WelcomeHeadingText = "欢迎使用新建向导！"
        Wizard1.FinishHeadingText = "完成"
        Wizard1.FinishSuccessText = "您已经完成配置，若要执行配置请单击""完成"" "
        Wizard1.FinishCloseText = ""

        pageselecttype.Heading = "选择类型"
        pageselecttype.Description = "请选择新建对象的类型！"

        pageselectdataset.Heading = "选择数据集"
        pageselectdataset.Description = "请选择新建对象所用数据集！"

        pageconfiguretablix.Heading = "配置字段"
        pageconfiguretablix.Description = "配置字段以便按行或列对数据进行分组，数据按列组沿页面横向展开，按行组沿页面纵向展开，在""值""框的字段中使用Sum,Avg和Count等函数进行聚合！"

        pagetablixdefination.Heading = "选择总计和样式"
        pagetablixdefination.Description = "请选择是否显示总计和表样式！"

        pagechartdefination.Heading = "图表样式"
        pagechartdefination.Description = "请选择新建图表的样式！"

        pagegaugedefination.Heading = "配置仪表或温度计"
        pagegaugedefination.Description = "请选择仪表指针或温度计银柱的值和汇总，并填写面板标题！"

        datasetname.Items.Clear()
        ' Dataset names come from the third child of the given node; the tree needs at least three
        ' children, otherwise NextNode is Nothing and reading Nodes throws.
        For Each loopnode As TreeNode In treenode.FirstNode.NextNode.NextNode.Nodes
            datasetname.Items.Add(loopnode.Text)
        Next

        tablixlist.Clear()
        chartlist.Clear()
        ' Each returned entry is read elsewhere as entry(0).item(1) for the display name shown in
        ' tablename and entry(0).item(2) for its dataset name.
        tablixlist = public_rpt.PowerbiRptModify.readbody_tablix(report)
        chartlist = public_rpt.PowerbiRptModify.readbody_chart(report)

        ' ExtCombo1 is the chart type picker; its first list item's ImageIndex is later read as
        ' the chart type, with -1 meaning nothing chosen.
        ExtCombo1.AddControl_image(CType(ImagelistCombo1, ExtensiveCombo.IEXTCombo), ImagelistCombo1.imageList1)
        ExtCombo1.LoadChildControl()

        ' dgfilter holds filters for tables and charts, and DataGridView1 holds those for gauges.
        ' Both start with field, operator and expression columns, and ifaddcolumns may add a
        ' fourth for Between.
        dgfilter.Columns.Add("字段", "字段")
        dgfilter.Columns.Add("运算符", "运算符")
        dgfilter.Columns.Add("表达式", "表达式")

        DataGridView1.Columns.Add("字段", "字段")
        DataGridView1.Columns.Add("运算符", "运算符")
        DataGridView1.Columns.Add("表达式", "表达式")

    End Sub
    ''' <summary>
    ''' Appends one filter row: the field name in a read-only text cell, an operator drop-down and
    ''' an empty expression cell. The operator strings must match the Select Case labels in
    ''' getfilter exactly, or getfilter maps them to no Operators value.
    ''' </summary>
    Public Sub addfilterrow(ByVal fieldvalue As String, ByVal datagridview1 As DataGridView)

        Dim row As New DataGridViewRow
        Dim cell1 As New DataGridViewTextBoxCell
        Dim cell2 As New DataGridViewComboBoxCell
        Dim cell3 As New DataGridViewTextBoxCell
        cell2.Items.Add("Between")
        cell2.Items.Add("In")
        cell2.Items.Add("Equal")
        cell2.Items.Add("NotEqual")
        cell2.Items.Add("LessThan")
        cell2.Items.Add("LessThanOrEqual")
        cell2.Items.Add("GreaterThan")
        cell2.Items.Add("GreaterThanOrEqual")
        cell2.Items.Add("BottomN")
        cell2.Items.Add("BottomPercent")
        cell2.Items.Add("TopN")
        cell2.Items.Add("TopPercent")
        cell2.Items.Add("Like")
        cell1.Value = fieldvalue
        row.Cells.Add(cell1)
        cell1.ReadOnly = True
        row.Cells.Add(cell2)
        row.Cells.Add(cell3)
        datagridview1.Rows.Add(row)


    End Sub
    ''' <summary>
    ''' Builds the color set for table style number stylenum, the index picked in ListView2. The
    ''' result always has six lists in the order title, odd header, even header, odd row, even row,
    ''' total. Each list holds three entries that mix hex strings, Color values and Nothing. A
    ''' stylenum outside 0 to 4, such as -1 when no style was chosen, matches no Case and returns
    ''' six empty lists.
    ''' </summary>
    Public Function setstyle1(ByVal stylenum As Integer) As List(Of Object)
        ' Local list; the form's stylelist field is set only by the caller.
        Dim stylelist As New List(Of Object)
        Dim titlestyle As New List(Of Object)
        Dim oddheadstyle As New List(Of Object)
        Dim evenheadstyle As New List(Of Object)
        Dim oddstyle As New List(Of Object)
        Dim evenstyle As New List(Of Object)
        Dim totalstyle As New List(Of Object)
        Select Case stylenum
            Case 0  '公司
                titlestyle.Add("#4e648a")
                titlestyle.Add("#384c70")
                titlestyle.Add(Color.White)
                oddheadstyle.Add("#aab292")
                oddheadstyle.Add("#949a7e")
                oddheadstyle.Add(Color.White)
                evenheadstyle.Add("#b8c09e")
                evenheadstyle.Add("#aab292")
                evenheadstyle.Add(Color.White)
                oddstyle.Add("#d0d6be")
                oddstyle.Add("#b8c09e")
                oddstyle.Add(Color.White)
                evenstyle.Add("#8a9a9a")
                evenstyle.Add("#728586")
                evenstyle.Add(Color.White)
                totalstyle.Add("#e5e5e5")
                totalstyle.Add(Nothing)
                totalstyle.Add("#4d4d4d")
            Case 1  '海洋
                titlestyle.Add("#7292cc")
                titlestyle.Add("#4c68a2")
                titlestyle.Add(Color.White)
                oddheadstyle.Add("#c6daf8")
                oddheadstyle.Add("#9eb6e4")
                oddheadstyle.Add("#465678")
                evenheadstyle.Add("#e6eefc")
                evenheadstyle.Add("#c6daf8")
                evenheadstyle.Add("#4c68a2")
                oddstyle.Add("#FFFFFF")
                oddstyle.Add("#e6eefc")
                oddstyle.Add("#4c68a2")
                evenstyle.Add("#9eb6e4")
                evenstyle.Add("#7292cc")
                evenstyle.Add(Color.White)
                totalstyle.Add("#FFFFFF")
                totalstyle.Add("#e6eefc")
                totalstyle.Add("#4c68a2")
            Case 2   '红木
                titlestyle.Add("#622424")
                titlestyle.Add("#4e0000")
                titlestyle.Add(Color.White)
                oddheadstyle.Add("#de9646")
                oddheadstyle.Add("#ea9e52")
                oddheadstyle.Add("#4e0000")
                evenheadstyle.Add("#e8a25a")
                evenheadstyle.Add("#f3af67")
                evenheadstyle.Add("#4e0000")
                oddstyle.Add("#f6be80")
                oddstyle.Add("#ffca90")
                oddstyle.Add("#4e0000")
                evenstyle.Add("#a81616")
                evenstyle.Add("#920202")
                evenstyle.Add(Color.White)
                totalstyle.Add("#e5e5e5")
                totalstyle.Add(Nothing)
                totalstyle.Add(Color.Black)
            Case 3  '石板
                titlestyle.Add("#949ca4")
                titlestyle.Add("#7c8692")
                titlestyle.Add(Color.White)
                oddheadstyle.Add("#aab6c4")
                oddheadstyle.Add("#96a4b2")
                oddheadstyle.Add("#333333")
                evenheadstyle.Add("#bec8ce")
                evenheadstyle.Add("#aab6c4")
                evenheadstyle.Add("#333333")
                oddstyle.Add("#c8d8e4")
                oddstyle.Add("#bec8ce")
                oddstyle.Add("#333333")
                evenstyle.Add("#8ca2ba")
                evenstyle.Add("#748caa")
                evenstyle.Add(Color.White)
                totalstyle.Add("#e5e5e5")
                totalstyle.Add(Nothing)
                totalstyle.Add("#4d4d4d")
            Case 4  '通用
                titlestyle.Add(Color.LightGray)
                titlestyle.Add(Nothing)
                titlestyle.Add(Color.Black)
                oddheadstyle.Add(Color.LightGray)
                oddheadstyle.Add(Nothing)
                oddheadstyle.Add(Color.Black)
                evenheadstyle.Add(Color.LightGray)
                evenheadstyle.Add(Nothing)
                evenheadstyle.Add(Color.Black)
                oddstyle.Add(Color.LightGray)
                oddstyle.Add(Nothing)
                oddstyle.Add(Color.Black)
                evenstyle.Add(Color.LightGray)
                evenstyle.Add(Nothing)
                evenstyle.Add(Color.Black)
                totalstyle.Add(Color.LightGray)
                totalstyle.Add(Nothing)
                totalstyle.Add(Color.Black)
        End Select
        stylelist.Add(titlestyle)
        stylelist.Add(oddheadstyle)
        stylelist.Add(evenheadstyle)
        stylelist.Add(oddstyle)
        stylelist.Add(evenstyle)
        stylelist.Add(totalstyle)

        Return stylelist
    End Function
    ''' <summary>
    ''' Checks the page being left and chooses the next page by index. The indices used are 2 for
    ''' the dataset page, 3 for field configuration, 4 for the tablix style, 5 for the chart style,
    ''' 6 for the gauge page and 7 for the final step. Setting NextPage to the current page's own
    ''' index keeps the user there after an error message.
    ''' </summary>
    Private Sub Wizard1_ValidatePage(ByVal sender As System.Object, ByVal e As WizardControl.WizardPageValidateEventArgs) Handles Wizard1.ValidatePage
        Dim j As Integer

        If e.Page Is pageselectdataset Then
            ' A source is valid when an existing object name is chosen with cometable checked, or
            ' when a dataset name is present with it cleared.
            If (cometable.Checked And tablename.Text <> "") Or (Not cometable.Checked And datasetname.Text <> "") Then
                ' Building from an existing object skips field configuration and goes straight to
                ' the style page, 4 for tables and 5 for charts; otherwise fields are configured
                ' first on page 3.
                If table.Checked Then
                    If cometable.Checked Then
                        e.NextPage = 4
                    Else
                        e.NextPage = 3
                    End If
                ElseIf tubiao.Checked Then
                    e.NextPage = 2
                    If cometable.Checked Then
                        e.NextPage = 5
                    Else
                        e.NextPage = 3
                    End If
                Else
                    ' Gauges and thermometers cannot use an existing object, so the option is
                    ' cleared and hidden before moving to gauge page 6.
                    cometable.Checked = False
                    cometable.Visible = False
                    tablename.Visible = False
                    e.NextPage = 6
                End If
            Else
                MsgBox("请选择数据集、表或图表！", MsgBoxStyle.OkOnly, "温馨提示！")
                e.NextPage = 2
            End If
            ' Runs on every exit from this page, even after a failed check. It clears all field,
            ' value and filter panels and refills the field lists for the current dataset, so
            ' returning here and moving on again discards earlier configuration.
            addvalue()
        ElseIf e.Page Is pageselecttype Then
            ' The type choice fixes num and the value-list layout: tables get a sort check box
            ' column plus a value column, and charts get a single value column. gettablixlist and
            ' ToolStripMenuItem1 tell the two layouts apart by the column count.
            If table.Checked Then
                num = 0
                cometable.Visible = True
                tablename.Visible = True
                Dim column1 As New GlacialComponents.Controls.GLColumn
                Dim column2 As New GlacialComponents.Controls.GLColumn
                column1.Text = "排序"
                column2.Text = "值"
                column1.Width = 50
                column2.Width = 100
                panelvalue.Columns.Clear()
                panelvalue.Columns.Add(column1)
                panelvalue.Columns.Add(column2)
            ElseIf tubiao.Checked Then
                num = 1
                cometable.Visible = True
                tablename.Visible = True
                Dim column1 As New GlacialComponents.Controls.GLColumn
                column1.Text = "值"
                column1.Width = 100
                panelvalue.Columns.Clear()
                panelvalue.Columns.Add(column1)
            ElseIf yibiaopan.Checked Then
                ' Gauge and thermometer leave panelvalue as it is; their value goes into
                ' GlacialList1 on the gauge page.
                num = 2
                cometable.Visible = False
                tablename.Visible = False
            ElseIf wenduji.Checked Then
                num = 3
                cometable.Visible = False
                tablename.Visible = False
            End If


            ' The existing-object picker is filled crosswise: charts list the existing tablixes
            ' and tables list the existing charts. This matches where getchartlist and
            ' gettablixlist read the selected entry from. Gauge types leave the picker empty.
            tablename.Items.Clear()
            If num = 1 Then
                For i = 0 To tablixlist.Count - 1
                    tablename.Items.Add(tablixlist(i).Item(0).item(1))
                Next
            ElseIf num = 0 Then
                For i = 0 To chartlist.Count - 1
                    tablename.Items.Add(chartlist(i).Item(0).item(1))

                Next
            End If
        ElseIf e.Page Is pageconfiguretablix Then
            If panelvalue.Items.Count <= 0 Then
                MsgBox("值列表至少要有一个字段！", MsgBoxStyle.OkOnly, "温馨提示！")
                e.NextPage = 3
                Exit Sub
                '当在filter中添加了一行的时候   
            ElseIf dgfilter.Rows.Count > 0 Then
                ' Every editable cell after the field column must be non-empty. Read-only cells,
                ' such as the fourth column on rows whose operator is not Between, are skipped.
                For i = 0 To dgfilter.Rows.Count - 1
                    For j = 1 To dgfilter.ColumnCount - 1
                        If Not dgfilter.Rows(i).Cells(j).ReadOnly And dgfilter.Rows(i).Cells(j).EditedFormattedValue = "" Then
                            MsgBox("筛选区域有空值！", MsgBoxStyle.Information, "温馨提示！")
                            e.NextPage = 3
                            Exit Sub
                        End If
                    Next
                Next
                ' Tables go to style page 4 and charts to page 5; the branch below repeats this
                ' when the filter grid is empty.
                If num = 0 Then
                    e.NextPage = 4
                ElseIf num = 1 Then
                    e.NextPage = 5
                End If

            Else   '如果筛选视图为空的话
                If num = 0 Then
                    e.NextPage = 4
                ElseIf num = 1 Then
                    e.NextPage = 5
                End If
            End If
        ElseIf e.Page Is pagetablixdefination Then
            ' Totals flags and the color set are captured before the final step. The style number
            ' is the ImageIndex that ListView2's selection wrote into ListView1's first item.
            rowtotalboolean = rowistotal.Checked
            columnstotalboolean = columnsistotal.Checked
            stylelist = Me.setstyle1(ListView1.Items(0).ImageIndex)
            e.NextPage = 7
        ElseIf e.Page Is pagechartdefination Then
            ' ImageIndex -1 means no chart type was chosen in ExtCombo1.
            If ExtCombo1.listview.Items(0).ImageIndex = -1 Then
                MsgBox("请正确选择图表类型！", MsgBoxStyle.OkOnly, "温馨提示！")
                e.NextPage = 5
            Else
                e.NextPage = 7
            End If
        Else
            ' Any other page is the gauge page. It needs one value and a label text, and it
            ' applies the same empty-cell check as the filter grid above to DataGridView1.
            If GlacialList1.Items.Count <= 0 Or yblabel.Text = "" Then
                MsgBox("请配置完整！", MsgBoxStyle.OkOnly, "温馨提示！")
                e.NextPage = 6
                Exit Sub
            End If
            For i = 0 To DataGridView1.Rows.Count - 1
                For j = 1 To DataGridView1.ColumnCount - 1
                    If Not DataGridView1.Rows(i).Cells(j).ReadOnly And DataGridView1.Rows(i).Cells(j).EditedFormattedValue = "" Then
                        MsgBox("筛选区域有空值！", MsgBoxStyle.Information, "温馨提示！")
                        e.NextPage = 6
                        Exit Sub
                    End If
                Next
            Next

        End If


    End Sub

    ''' <summary>
    ''' Appends one tablix description to newtablix. With cometable cleared, it reads the group
    ''' lists, the value texts with their sort flags, and the filter grid. With cometable checked
    ''' and num 0, it copies the dataset, groups, values and filters from the chosen existing chart.
    ''' With cometable checked and another num, only the name is new: the group, value and sort
    ''' entries are whatever those fields already hold, and the filter list is empty.
    ''' </summary>
    Public Sub gettablixlist()
        Dim rowpanelvalue As ListViewItem
        Dim columnspanelvalue As ListViewItem
        Dim tablixinfo As New List(Of Object)
        Dim filter As New List(Of Object)
        Dim tablixname As String
        Dim textloop As Object
        Dim chbbox As Object
        Dim selecttablix As List(Of Object)
        Dim j, k, l As Integer
        ' A new unique name goes first in tablixinfo, followed by the dataset name.
        tablixname = birptweb.generateobname(public_rpt.PowerbiRptModify.public_tablixname, 2)
        tablixinfo.Add(tablixname)

        If Not cometable.Checked Then
            '-----------------------------------------
            tablixinfo.Add(datasetname.Text)

            For Each rowpanelvalue In panelrow.Items
                row.Add(rowpanelvalue.Text)
            Next
            For Each columnspanelvalue In panelcolumns.Items
                columns.Add(columnspanelvalue.Text)
            Next

            '-----------------------------------------
            For i = 0 To panelvalue.Items.Count - 1
                ' Two columns means the table layout chosen on the type page: column 0 holds the
                ' sort check box and column 1 the value editor. In the chart layout the editor is
                ' in column 0.
                If panelvalue.Columns.Count = 2 Then
                    textloop = panelvalue.Items(i).SubItems(1).Control
                    chbbox = panelvalue.Items(i).SubItems(0).Control
                    If chbbox.checked Then
                        detailsort.Add(True)
                    Else
                        detailsort.Add(False)
                    End If
                Else
                    textloop = panelvalue.Items(i).SubItems(0).Control
                End If

                ' The value is the text shown in the aggregation combo, read through its inner
                ' text box.
                detail.Add(textloop.txtTextBox.text)
            Next
            '-----------------------------------------

            filter = getfilter(dgfilter)

        Else
            If num = 0 Then  '当数据集来自图表时
                selecttablix = chartlist(tablename.SelectedIndex)
                tablixinfo.Add(selecttablix(0).item(2))
                ' The existing object's group lists are flat, with six entries per group and the
                ' group expression at offset 2. For example, 12 entries give j = 0 and 1, which
                ' read items 2 and 8. getchartlist writes rowgroup and seriesgroup in this same
                ' layout.
                For j = 0 To selecttablix(4).count / 6 - 1
                    row.Add(selecttablix(4).item(j * 6 + 2))
                Next
                For k = 0 To selecttablix(5).count / 6 - 1
                    columns.Add(selecttablix(5).item(k * 6 + 2))
                Next
                For l = 0 To selecttablix(3).count - 1
                    ' Each value entry of the existing object is itself a list, and its second
                    ' item is taken as the value text.
                    detail.Add(selecttablix(3).item(l).item(1))
                Next

                ' The existing object's filters are reused as they are, not rebuilt from the grid.
                filter = selecttablix.Item(1)
            End If
        End If
        ' The order of these adds fixes indices 0 to 5 of newtablix.
        newtablix.Add(tablixinfo)
        newtablix.Add(detail)
        newtablix.Add(row)
        newtablix.Add(columns)
        newtablix.Add(filter)
        newtablix.Add(detailsort)
    End Sub

    ''' <summary>
    ''' Turns each grid row into a flat filter list: field expression, Nothing, Operators value,
    ''' first value, Nothing, plus the second value and Nothing when the grid has a fourth column.
    ''' For example, the row Amount, Between, 10, 20 in a four-column grid gives [expression for
    ''' Amount, Nothing, Operators.Between, "10", Nothing, "20", Nothing]. Once the column exists,
    ''' every row gets seven entries, including rows whose fourth cell is read-only.
    ''' </summary>
    Public Function getfilter(ByVal datagridview1 As DataGridView) As List(Of Object)
        ' Local variable, separate from the form's operatorname field. Text that matches no Case
        ' leaves it at the previous row's value, or at the enum default on the first row; the page
        ' validation rejects empty operator cells.
        Dim operatorname As Microsoft.ReportingServices.RdlObjectModel.Operators
        Dim filter As New List(Of Object)
        Dim perfilter As List(Of Object)
        For i = 0 To datagridview1.Rows.Count - 1
            perfilter = New List(Of Object)
            ' Only the first item that getfieldexp returns for the field name is kept.
            perfilter.Add(public_rpt.PowerbiRptModify.getfieldexp(datagridview1.Rows(i).Cells(0).EditedFormattedValue).item(0))
            perfilter.Add(Nothing)
            Select Case datagridview1.Rows(i).Cells(1).EditedFormattedValue
                Case "Between"
                    operatorname = Microsoft.ReportingServices.RdlObjectModel.Operators.Between
                Case "In"
                    operatorname = Microsoft.ReportingServices.RdlObjectModel.Operators.[In]
                Case "Equal"
                    operatorname = Microsoft.ReportingServices.RdlObjectModel.Operators.Equal
                Case "NotEqual"
                    operatorname = Microsoft.ReportingServices.RdlObjectModel.Operators.NotEqual
                Case "LessThan"
                    operatorname = Microsoft.ReportingServices.RdlObjectModel.Operators.LessThan
                Case "LessThanOrEqual"
                    operatorname = Microsoft.ReportingServices.RdlObjectModel.Operators.LessThanOrEqual
                Case "GreaterThan"
                    operatorname = Microsoft.ReportingServices.RdlObjectModel.Operators.GreaterThan
                Case "GreaterThanOrEqual"
                    operatorname = Microsoft.ReportingServices.RdlObjectModel.Operators.GreaterThanOrEqual
                Case "BottomN"
                    operatorname = Microsoft.ReportingServices.RdlObjectModel.Operators.BottomN
                Case "BottomPercent"
                    operatorname = Microsoft.ReportingServices.RdlObjectModel.Operators.BottomPercent
                Case "TopN"
                    operatorname = Microsoft.ReportingServices.RdlObjectModel.Operators.TopN
                Case "TopPercent"
                    operatorname = Microsoft.ReportingServices.RdlObjectModel.Operators.TopPercent
                Case "Like"
                    operatorname = Microsoft.ReportingServices.RdlObjectModel.Operators.[Like]
            End Select
            perfilter.Add(operatorname)
            perfilter.Add(datagridview1.Rows(i).Cells(2).EditedFormattedValue)
            perfilter.Add(Nothing)
            If datagridview1.ColumnCount > 3 Then
                perfilter.Add(datagridview1.Rows(i).Cells(3).EditedFormattedValue)
                perfilter.Add(Nothing)
            End If
            filter.Add(perfilter)
        Next
        Return filter
    End Function
    ''' <summary>
    ''' Appends one chart description to newchart. It first runs gettablixlist, which fills the
    ''' detail, row and columns fields used below and also appends to newtablix. Without cometable,
    ''' the data members, category groups and series groups come from those fields. With cometable,
    ''' they come from the selected existing tablix through getcolumnsgroup and getrowgroup.
    ''' </summary>
    Public Sub getchartlist()
        gettablixlist()
        Dim chartname As String
        Dim textboxname As String
        Dim newchartlist As New List(Of Object)
        Dim selectchartlist As List(Of Object)
        Dim newchartdata As New List(Of Object)
        Dim rowgroup As New List(Of Object)
        Dim seriesgroup As New List(Of Object)

        ' newchartlist ends up as ["Chart", name, dataset name, chart type ImageIndex]; the type
        ' is added last, after the branches.
        newchartlist.Add("Chart")
        chartname = birptweb.generateobname(public_rpt.PowerbiRptModify.public_chartname, 4)
        newchartlist.Add(chartname)
        Dim detaillist As New List(Of Object)
        Dim oddfilter As New List(Of Object)
        Dim charttitle As New List(Of Object)
        ' The title is a one-entry list holding [text box name, title text, empty style list], and
        ' it becomes newchart's third entry.
        textboxname = birptweb.generateobname(public_rpt.PowerbiRptModify.public_textboxname, 1)
        charttitle.Add(textboxname)
        charttitle.Add(tblable.Text)
        Dim cellstyle As New List(Of Object)
        charttitle.Add(cellstyle)
        oddfilter.Add(charttitle)
        Dim nullvalue As Object
        Dim cellstringvalue As Object
        Dim cellstylevalue As Object
        If Not cometable.Checked Then
            '-----------------------------------------
            newchartlist.Add(datasetname.Text)
            detaillist = getfilter(dgfilter)
            ' Creates one data member per value expression: [name_ChartData i, expression,
            ' expression, label, style list].
            For i As Integer = 0 To public_rpt.PowerbiRptModify.getfieldexp(detail).Item(0).Count - 1
                Dim newchartmember As New List(Of Object)
                Dim tempchartname As String
                tempchartname = chartname & "_ChartData" & i
                newchartmember.Add(tempchartname)
                cellstringvalue = public_rpt.PowerbiRptModify.getfieldexp(detail).Item(0).item(i)
                ' The label text from getfieldexp's second list is wrapped in double quotes so it
                ' can be joined into an expression.
                cellstylevalue = """" & public_rpt.PowerbiRptModify.getfieldexp(detail).Item(1).item(i) & """"
                newchartmember.Add(cellstringvalue)

                newchartmember.Add(cellstringvalue)

                '获取聚合
                Dim qianzhui As String = Nothing
                ' Builds a prefix from the column group expressions, each followed by "-", keeping
                ' a leading "=" only on the first. For example, column expressions "=a" and "=b"
                ' with label text v give the prefix "=a-b-" and the label =a-b-"v". With no column
                ' groups, the label is just the quoted text.
                For j As Integer = 0 To public_rpt.PowerbiRptModify.getfieldexp(columns).Item(0).Count - 1
                    Dim valudstringvalue As String = public_rpt.PowerbiRptModify.getfieldexp(columns).Item(0).item(j).ToString
                    If Not j = 0 Then
                        If public_rpt.PowerbiRptModify.getfieldexp(columns).Item(0).item(j).ToString.IndexOf("=") = 0 Then
                            valudstringvalue = public_rpt.PowerbiRptModify.getfieldexp(columns).Item(0).item(j).ToString.Substring(1)
                        End If
                    Else
                        valudstringvalue = public_rpt.PowerbiRptModify.getfieldexp(columns).Item(0).item(j)

                    End If

                    qianzhui = qianzhui & valudstringvalue & "-"
                Next
                ' Chart types with ImageIndex 17 to 26 get no label at all.
                If ExtCombo1.listview.Items(0).ImageIndex >= 17 And ExtCombo1.listview.Items(0).ImageIndex <= 26 Then
                    cellstylevalue = Nothing
                Else
                    cellstylevalue = qianzhui + cellstylevalue
                End If

                newchartmember.Add(cellstylevalue)
                Dim cellvalue As New List(Of Object)
                newchartmember.Add(cellstyle)
                newchartdata.Add(newchartmember)
            Next

            ' Category groups take six entries per row group field: [number from 1,
            ' name_CategoryGroup i, expression, expression, Ascending, empty list]. This is the
            ' stride-6 layout that gettablixlist reads back.
            For i As Integer = 0 To public_rpt.PowerbiRptModify.getfieldexp(row).Item(0).Count - 1
                Dim temprowgroupname As String
                temprowgroupname = chartname & "_CategoryGroup" & i
                rowgroup.Add(i + 1)
                rowgroup.Add(temprowgroupname)
                rowgroup.Add(public_rpt.PowerbiRptModify.getfieldexp(row).Item(0).Item(i))
                rowgroup.Add(public_rpt.PowerbiRptModify.getfieldexp(row).Item(0).Item(i))
                rowgroup.Add(Microsoft.ReportingServices.RdlObjectModel.SortDirections.Ascending)

                Dim onegroup As New List(Of Object)
                rowgroup.Add(onegroup)
            Next

            ' Series groups use the same six-entry layout for each column group field.
            For i As Integer = 0 To public_rpt.PowerbiRptModify.getfieldexp(columns).Item(0).Count - 1
                Dim tempseriesgroupname As String
                tempseriesgroupname = chartname & "_SeriesGroup" & i
                seriesgroup.Add(i + 1)
                seriesgroup.Add(tempseriesgroupname)
                seriesgroup.Add(public_rpt.PowerbiRptModify.getfieldexp(columns).Item(0).Item(i))
                seriesgroup.Add(public_rpt.PowerbiRptModify.getfieldexp(columns).Item(0).Item(i))
                seriesgroup.Add(Microsoft.ReportingServices.RdlObjectModel.SortDirections.Ascending)

                Dim onegroup As New List(Of Object)
                seriesgroup.Add(onegroup)
            Next

        Else
            ' For an existing tablix source, the dataset is entry(0).item(2) and its filters in
            ' entry(1) are reused directly.
            selectchartlist = tablixlist(tablename.SelectedIndex)
            newchartlist.Add(selectchartlist(0).item(2))
            detaillist = selectchartlist.Item(1)
            ' The data member count comes from getcolumnsgroup's second item; when that is 0, half
            ' the count of entry(2).item(0) is used. For example, 8 items give 4 data members.
            Dim categorycount As Integer = public_rpt.PowerbiRptModify.getcolumnsgroup(report, tablename.Text).Item(1)
            If categorycount = 0 Then
                categorycount = selectchartlist(2).item(0).count / 2
            End If
            For i = 0 To categorycount - 1
                Dim newchartmember As New List(Of Object)

                Dim tempchartname As String
                Dim tablecellvalue As String
                tempchartname = chartname & "_ChartData" & i
                newchartmember.Add(tempchartname)
                ' Each data member takes its expression from this fixed nested path into the
                ' tablix entry, indexed by i; its label is Nothing.
                tablecellvalue = selectchartlist(2).item(1).item(0).item(i).item(2).item(0).item(0).item(0)

                nullvalue = Nothing

                newchartmember.Add(tablecellvalue)

                newchartmember.Add(tablecellvalue)

                newchartmember.Add(nullvalue)

                Dim cellvalue As New List(Of Object)

                newchartmember.Add(cellstyle)

                newchartdata.Add(newchartmember)
            Next

            ' Category groups follow the tablix's row groups and series groups follow its column
            ' groups, in the same six-entry layout as the branch above.
            For i = 0 To public_rpt.PowerbiRptModify.getrowgroup(report, tablename.Text).Count - 1
                Dim temprowgroupname As String
                temprowgroupname = chartname & "_CategoryGroup" & i
                rowgroup.Add(i + 1)
                rowgroup.Add(temprowgroupname)
                public_rpt.PowerbiRptModify.getcolumnsgroup(report, tablename.Text)
                Dim temprow As String = public_rpt.PowerbiRptModify.getrowgroup(report, tablename.Text).Item(i)
                rowgroup.Add(temprow)
                rowgroup.Add(temprow)
                rowgroup.Add(Microsoft.ReportingServices.RdlObjectModel.SortDirections.Ascending)

                Dim onegroup As New List(Of Object)
                rowgroup.Add(onegroup)
            Next

            For i As Integer = 0 To public_rpt.PowerbiRptModify.getcolumnsgroup(report, tablename.Text).Item(0).Count - 1
                Dim tempseriesgroupname As String
                tempseriesgroupname = chartname & "_SeriesGroup" & i
                seriesgroup.Add(i + 1)
                seriesgroup.Add(tempseriesgroupname)
                Dim tempcolumns As String = public_rpt.PowerbiRptModify.getcolumnsgroup(report, tablename.Text).Item(0).Item(i)
                seriesgroup.Add(tempcolumns)
                seriesgroup.Add(tempcolumns)
                seriesgroup.Add(Microsoft.ReportingServices.RdlObjectModel.SortDirections.Ascending)

                Dim onegroup As New List(Of Object)
                seriesgroup.Add(onegroup)
            Next
        End If

        ' The order of the six adds below fixes newchart's indices.
        newchartlist.Add(ExtCombo1.listview.Items(0).ImageIndex)
        newchart.Add(newchartlist)
        newchart.Add(detaillist)
        newchart.Add(oddfilter)
        newchart.Add(newchartdata)
        newchart.Add(rowgroup)
        newchart.Add(seriesgroup)

    End Sub
    ''' <summary>
    ''' Appends five entries to newgauge: dataset name, label text, value expression, the CStr
    ''' display expression, and the gauge filters from DataGridView1.
    ''' </summary>
    Public Sub getgaugelist()
        Dim textloop As Object
        '-----------------------------------------
        newgauge.Add(Me.datasetname.Text)
        newgauge.Add(Me.yblabel.Text)
        Dim gaugename As String = Nothing
        ' Only the last row's expression survives the loop. With an empty list, gaugename stays
        ' Nothing and the Substring below throws; the gauge page check prevents this by requiring
        ' at least one item.
        For i = 0 To GlacialList1.Items.Count - 1
            textloop = GlacialList1.Items(i).SubItems(0).Control
            gaugename = public_rpt.PowerbiRptModify.getfieldexp(textloop.txtTextBox.Text).item(0)
        Next
        ' Drops the first character and wraps the rest in CStr; for example, an expression
        ' "=Sum(x)" becomes "=CStr(Sum(x))".
        Dim gaugefield As String = "=CStr(" & gaugename.Substring(1) & ")"
        Dim filter As New List(Of Object)
        filter = getfilter(DataGridView1)
        newgauge.Add(gaugename)
        newgauge.Add(gaugefield)
        newgauge.Add(filter)
    End Sub
    ''' <summary>
    ''' Resets every field, value and filter panel. It then refills panelselect, used for tables and
    ''' charts, and ListView3, used for gauges, with the child nodes of the dataset whose name
    ''' matches datasetname. If no dataset node matches, both lists stay empty.
    ''' </summary>
    Public Sub addvalue()

        Dim showdatagroup As TreeNode
        Dim npanelvalue As TreeNode

        panelselect.Items.Clear()
        panelrow.Items.Clear()
        panelcolumns.Items.Clear()

        panelvalue.Items.Clear()
        dgfilter.Rows.Clear()
        GlacialList1.Items.Clear()
        DataGridView1.Rows.Clear()

        ListView3.Items.Clear()
        For Each showdatagroup In treenode.FirstNode.NextNode.NextNode.Nodes
            ' Names are matched by exact text, so two dataset nodes with the same name would both
            ' add their fields.
            If showdatagroup.Text = datasetname.Text Then
                For Each npanelvalue In showdatagroup.Nodes

                    panelselect.Items.Add(npanelvalue.Text)
                    ListView3.Items.Add(npanelvalue.Text)

                Next
            End If
        Next


    End Sub
    ''' <summary>
    ''' Sets how many pages Back moves so that it mirrors the forward route. For example, a chart
    ''' without an existing source goes 2, 3, 5, so Back from 5 moves 2 steps to page 3. With an
    ''' existing source the chart goes from 2 straight to 5, so Back moves 3 steps to page 2.
    ''' </summary>
    Private Sub Wizard1_AfterPageDisplayed(ByVal sender As System.Object, ByVal e As WizardControl.WizardPageEventArgs) Handles Wizard1.AfterPageDisplayed

        If e.Page Is pageselectdataset Then
        ElseIf e.Page Is pageselecttype Then
        ElseIf e.Page Is pageconfiguretablix Then
        ElseIf e.Page Is pagetablixdefination Then
            ' A table goes 2, 3, 4, giving one step back to 3; from an existing object it goes 2,
            ' 4, giving two steps back to 2.
            If Not cometable.Checked Then
                e.BackSteps = 1
            Else
                e.BackSteps = 2
            End If
        ElseIf e.Page Is pagechartdefination Then
            If Not cometable.Checked Then
                e.BackSteps = 2
            Else
                e.BackSteps = 3
            End If
        ElseIf e.Page Is pagegaugedefination Then
            ' The gauge page is reached directly from page 2, which is four steps back.
            e.BackSteps = 4
        End If
    End Sub

    ''' <summary>
    ''' From the final step, Back returns to the style page: 3 steps to page 4 for tables and 2
    ''' steps to page 5 for charts. Gauges set nothing here.
    ''' </summary>
    Private Sub Wizard1_BeforeSummaryPageDisplayed(ByVal sender As System.Object, ByVal e As WizardControl.WizardPageSummaryEventArgs) Handles Wizard1.BeforeSummaryPageDisplayed
        If num = 0 Then
            e.BackSteps = 3
        ElseIf num = 1 Then
            e.BackSteps = 2
        End If

    End Sub

    Private Sub ComboBoxEx1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub btaddrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Copies each selected field name from panelselect into the given group list. The parameter
    ''' hides the panelrow control, so whichever list is passed is the target. A name already
    ''' present shows a message and is skipped, and the jump to exit1 still lets the remaining
    ''' selections be processed.
    ''' </summary>
    Public Sub addlvvalue(ByVal panelrow As ListView)
        For Each selectpanel As ListViewItem In panelselect.SelectedItems
            For Each evpanelrow As ListViewItem In panelrow.Items
                If evpanelrow.Text = selectpanel.Text Then
                    MsgBox("已存在同名项！", MsgBoxStyle.OkOnly, "温馨提示！")
                    GoTo exit1
                End If
            Next
            panelrow.Items.Add(selectpanel.Text)
exit1:
        Next
    End Sub

    ''' <summary>
    ''' Adds one value row per field selected in panelselect. Each row holds an aggregation combo
    ''' whose text and tag start as the field name, and the item text is the row count before
    ''' adding: 0, 1, 2 and so on. With towcolumnnum, a sort check box goes in column 0 and the
    ''' combo in column 1, which is the layout gettablixlist reads back.
    ''' </summary>
    Public Sub addlvvalue(ByVal panelvalue As GlacialComponents.Controls.GlacialList, ByVal panelselect As ListView, ByVal towcolumnnum As Boolean)


        For Each selectpanel As ListViewItem In panelselect.SelectedItems


            Dim gltextbox As New ExtensiveCombo.EXTCombo
            Dim valuecombo As New ExtensiveCombo.MultiSelect4Combo
            valuecombo.Items.Add("Sum")
            valuecombo.Items.Add("Avg")
            valuecombo.Items.Add("Max")
            valuecombo.Items.Add("Min")
            valuecombo.Items.Add("Count")
            valuecombo.Items.Add("CountDistinct")
            valuecombo.Items.Add("StDev")
            valuecombo.Items.Add("StDevP")
            valuecombo.Items.Add("Var")
            valuecombo.Items.Add("VarP")
            valuecombo.Items.Add("First")
            valuecombo.Items.Add("Last")
            valuecombo.Items.Add("Previous")
            valuecombo.Items.Add("Aggregate")

            gltextbox.Width = 100
            gltextbox.AddControl(CType(valuecombo, ExtensiveCombo.IEXTCombo), True)
            gltextbox.LoadChildControl()
            gltextbox.txtTextBox.Text = selectpanel.Text
            gltextbox.txtTextBox.Tag = selectpanel.Text
            panelvalue.Items.Add(panelvalue.Items.Count.ToString)
            If towcolumnnum Then
                Dim checkboxsort As New CheckBox
                panelvalue.Items(panelvalue.Items.Count - 1).SubItems(0).Control = checkboxsort
                panelvalue.Items(panelvalue.Items.Count - 1).SubItems(1).Control = gltextbox
            Else
                panelvalue.Items(panelvalue.Items.Count - 1).SubItems(0).Control = gltextbox
            End If

            gltextbox.cmbDropDown_Closed(Nothing, Nothing)
        Next


    End Sub
    Public Sub dellvvalue(ByVal panelvalue As GlacialComponents.Controls.GlacialList)
        birptweb.delglrow(panelvalue, 0)

    End Sub
    ''' <summary>
    ''' Removes selected items from the end backwards. Each removal also drops the item from
    ''' SelectedItems, so starting at the last index keeps the remaining indices valid.
    ''' </summary>
    Public Sub dellvvalue(ByVal panelrow As ListView)
        For i = panelrow.SelectedItems.Count - 1 To 0 Step -1
            panelrow.Items.RemoveAt(panelrow.SelectedItems.Item(i).Index)
        Next
    End Sub

    Private Sub btcolumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub panelrow_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles panelrow.DoubleClick
        dellvvalue(panelrow)
    End Sub

    Private Sub panelcolumns_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles panelcolumns.DoubleClick
        dellvvalue(panelcolumns)

    End Sub

    Private Sub btaddvalue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub panelvalue_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles panelvalue.DoubleClick
        dellvvalue(panelvalue)
        panelvalue.Refresh()
    End Sub

    ''' <summary>
    ''' The selected style's index is stored as the ImageIndex of ListView1's first item, which is
    ''' later passed to setstyle1. ListView2's item order must therefore match the Case numbers
    ''' there.
    ''' </summary>
    Private Sub ListView2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView2.SelectedIndexChanged
        If ListView2.SelectedItems.Count > 0 Then
            Dim o As ListViewItem = ListView2.SelectedItems(0)
            ListView1.Items(0).ImageIndex = o.Index
        End If
    End Sub

    ''' <summary>
    ''' Keeps a fourth, second-value column only while some row uses Between. It adds the column on
    ''' the first Between row, makes Between rows' fourth cells editable and other rows' read-only,
    ''' and removes the column when no row uses Between. Because it runs on every mouse move, rows
    ''' before the first Between row are marked read-only on a later pass.
    ''' </summary>
    Sub ifaddcolumns(ByVal datagridview1 As DataGridView)
        Dim columnend As Boolean = False
        For i = 0 To datagridview1.Rows.Count - 1
            If datagridview1.Rows(i).Cells(1).EditedFormattedValue = "Between" Then
                If datagridview1.Columns.Count < 4 Then
                    Dim newcell As New DataGridViewTextBoxCell()
                    newcell.ReadOnly = False
                    datagridview1.Columns.Add("", "")
                End If
                datagridview1.Rows(i).Cells(3).ReadOnly = False
                columnend = True
            Else
                If datagridview1.Columns.Count >= 4 Then
                    datagridview1.Rows(i).Cells(3).ReadOnly = True
                End If
            End If
        Next

        ' Removal waits until the whole loop has shown that no row needs the column.
        If datagridview1.Columns.Count >= 4 And Not columnend Then
            datagridview1.Columns.RemoveAt(3)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Re-evaluates the extra column on each mouse move; any exception is shown as a message
    ''' instead of being raised.
    ''' </summary>
    Private Sub dgfilter_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgfilter.MouseMove
        Try
            ifaddcolumns(dgfilter)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "温馨提示！")
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a row header deletes that filter row.
    ''' </summary>
    Private Sub dgfilter_RowHeaderMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgfilter.RowHeaderMouseDoubleClick
        dgfilter.Rows.RemoveAt(e.RowIndex)

    End Sub

    Private Sub btfilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub DataGridView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseMove
        Try
            ifaddcolumns(DataGridView1)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "温馨提示！")
        End Try

    End Sub

    Private Sub DataGridView1_RowHeaderMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.RowHeaderMouseDoubleClick
        DataGridView1.Rows.RemoveAt(e.RowIndex)

    End Sub

    Private Sub GlacialList1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GlacialList1.DoubleClick
        dellvvalue(GlacialList1)
        GlacialList1.Refresh()
    End Sub

    ''' <summary>
    ''' Only one source picker is enabled at a time: the existing object name or the dataset name.
    ''' </summary>
    Private Sub cometable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cometable.CheckedChanged
        If cometable.Checked Then
            datasetname.Enabled = False
            tablename.Enabled = True
        Else
            datasetname.Enabled = True
            tablename.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' An existing gauge value is replaced only after a Yes; getgaugelist uses just the last row
    ''' anyway.
    ''' </summary>
    Private Sub 添加到值ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 添加到值ToolStripMenuItem.Click
        If GlacialList1.Items.Count > 0 Then
            Dim abc As DialogResult = MsgBox("已存在值是否覆盖！", MsgBoxStyle.YesNoCancel, "温馨提示！")
            If abc = DialogResult.Yes Then
                GlacialList1.Items.Clear()
                addlvvalue(GlacialList1, ListView3, False)
                GlacialList1.Refresh()
            End If
        Else
            addlvvalue(GlacialList1, ListView3, False)
            GlacialList1.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Only the first selected field becomes a gauge filter row.
    ''' </summary>
    Private Sub 添加到筛选列表ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 添加到筛选列表ToolStripMenuItem.Click
        If ListView3.SelectedItems.Count > 0 Then
            addfilterrow(ListView3.SelectedItems(0).Text, DataGridView1)
        End If

    End Sub

    ''' <summary>
    ''' Two columns means the table layout chosen on the type page, so sort check boxes are added as
    ''' well.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        If panelvalue.Columns.Count = 2 Then
            addlvvalue(panelvalue, panelselect, True)
        Else
            addlvvalue(panelvalue, panelselect, False)
        End If
        panelvalue.Refresh()
    End Sub

    ''' <summary>
    ''' Only the first selected field becomes a filter row.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        If panelselect.SelectedItems.Count > 0 Then
            addfilterrow(panelselect.SelectedItems(0).Text, dgfilter)
        End If

    End Sub

    Private Sub 添加到行组列表ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 添加到行组列表ToolStripMenuItem.Click
        addlvvalue(panelrow)
    End Sub

    Private Sub 添加到列组列表ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 添加到列组列表ToolStripMenuItem.Click
        addlvvalue(panelcolumns)
    End Sub
End Class
