' Fills chart, table and text box property editors from a report item's stored data list and the
' designer's tree. Each loader hands its editor the shared modify_object, its report tree node and
' the list ob, then reads fields by fixed positions: ob(0) holds the name at index 1 and the
' dataset or document-map value at index 2. The chart and table loaders read dataset names from
' the report node's third child into the datasetname combo and into an array on their module's
' GlobalClass. The text box loader turns stored RDL styles into font, colour and border values,
' keeping an expression when it can't be read as a colour.
Imports rp_tablix
Imports rp_textbox
Imports rp_chart
Imports Microsoft.ReportingServices.RdlObjectModel
Partial Public Class rp_design
    Inherits System.Windows.Forms.Form

    Public WithEvents datasetname As System.Windows.Forms.ComboBox
    Public WithEvents lvimage As System.Windows.Forms.ListView

    Public Sub rp_chart_load(ByVal rp_chart1 As rp_chart.rp_chart, ByVal ob As System.Collections.Generic.List(Of Object))
        rp_chart1.object1 = ob
        rp_chart1.modify_object = modify_object
        ' These module-level fields on rp_chart.Module1 are overwritten on every chart load, so
        ' they always reflect the chart loaded most recently.
        rp_chart.Module1.myMe = Me.ob
        rp_chart1.treenode = modify_object.reportNode
        rp_chart.Module1.mymodify_object = modify_object
        ' This index selects the lvimage item whose text becomes the chart's display type; a new
        ' chart, with an empty list, takes the first.
        Dim j As Integer = If(ob.Count > 0, ob(0).item(3), 0)
        rp_chart1.A显示类型 = lvimage.Items(j).Text
        Dim datasetname As String
        datasetname = ""
        Dim tfstnode As TreeNode
        tfstnode = modify_object.reportNode
        ' Clearing first means repeated chart loads list each dataset name once.
        Me.datasetname.Items.Clear()
        ' Dataset names are the children of the report node's third child; two datasets build
        ' "Sales,Stock,", which is trimmed to "Sales,Stock" and split into two entries.
        For Each tn1 As TreeNode In tfstnode.FirstNode.NextNode.NextNode.Nodes

            Me.datasetname.Items.Add(tn1.Text)

            datasetname = datasetname & tn1.Text & ","
        Next
        ' With no datasets the string stays empty and the global array keeps whatever it held
        ' before.
        If datasetname.Length > 0 Then
            datasetname = datasetname.Substring(0, datasetname.Length - 1)
            rp_chart.GlobalClass._图表设置_A数据集 = Split(datasetname, ",")
        End If

        ' An existing chart supplies its name and dataset from ob(0) and its label value from the
        ' first entry of ob(2), and the combo shows the stored dataset.
        If ob.Count > 0 Then
            rp_chart1.Name = ob(0).item(1)
            rp_chart1.A数据集 = ob(0).item(2)
            rp_chart1.A标签值 = ob(2).item(0).item(1)

            Me.datasetname.Text = ob(0).item(2)

        Else
            Dim n As String
            n = birptweb.generateobname(public_rpt.PowerbiRptModify.public_chartname, 4)
            ' A new chart starts with the first listed dataset selected.
            Me.datasetname.SelectedIndex = 0
        End If
    End Sub
    Public Sub rp_tablix_load(ByVal rp_tablix1 As rp_tablix.rp_tablix, ByVal ob As System.Collections.Generic.List(Of Object))
        rp_tablix1.modify_object = modify_object
        rp_tablix1.treenode = modify_object.reportNode
        rp_tablix1.object1 = ob
        Dim datasetname As String
        datasetname = ""
        ' Same dataset gathering as the chart loader, feeding the table editor's GlobalClass list
        ' instead.
        For Each tn1 As TreeNode In modify_object.reportNode.FirstNode.NextNode.NextNode.Nodes

            Me.datasetname.Items.Add(tn1.Text)

            datasetname = datasetname & tn1.Text & ","
        Next
        If datasetname.Length > 0 Then
            datasetname = datasetname.Substring(0, datasetname.Length - 1)
            rp_tablix.GlobalClass._常规_数据集 = Split(datasetname, ",")
        End If

        ' ob must hold at least one entry here, since the dataset is read without a count check.
        rp_tablix1.数据集 = ob(0).item(2)
    End Sub
    Public Sub rp_textbox_load(ByVal rp_textbox1 As rp_textbox.rp_textbox, ByVal ob As System.Collections.Generic.List(Of Object))
        rp_textbox1.modify_object = modify_object
        rp_textbox1.treenode = modify_object.reportNode
        rp_textbox1.object1 = ob
        rp_textbox1.Name = ob(0).item(1)
        rp_textbox1.文档结构图 = ob(0).item(2)
        Dim value As String = Nothing
        ' The value is the first item of the first run of the first paragraph; an empty ob(2)
        ' leaves text and value as Nothing.
        If ob(2).count > 0 Then
            value = ob(2).item(0).item(0).item(0)
        End If

        rp_textbox1.Text = value
        rp_textbox1.值 = value
        Dim st As Style
        st = If(ob(2).item(0).item(0).item(1), New Style) ' a text run without a style (a new text box) reads as an empty one
        rp_textbox1.字体样式 = birptweb.styletofont(st)
        ' A literal colour is used directly; an expression is kept in ztcolor and tried as a
        ' colour name, so "Red" becomes a Color while a field expression fails conversion and
        ' lands in 字体颜色表达式.
        If st.Color.Expression Is Nothing Then
            rp_textbox1.字体颜色 = st.Color.Value.Color
            rp_textbox1.ztcolor = st.Color.Value.Color
        Else
            rp_textbox1.ztcolor = st.Color.Expression
            Dim cc As New ColorConverter
            Try
                rp_textbox1.字体颜色 = cc.ConvertFromString(st.Color.Expression)
            Catch ex As Exception
                rp_textbox1.字体颜色表达式 = st.Color.Expression
            End Try
        End If
        Dim style1 As Style
        ' ob(3) holds the text box's own style; when it is Nothing, border and background are left
        ' untouched.
        style1 = ob(3)
        If Not style1 Is Nothing Then
            ' A style with no border shows RoyalBlue in both border fields.
            If style1.Border Is Nothing Then
                rp_textbox1.边框颜色 = Color.RoyalBlue
                rp_textbox1.bkcolor = Color.RoyalBlue

            Else
                If Not style1.Border.Color.Expression Is Nothing Then
                    rp_textbox1.bkcolor = style1.Border.Color.Expression
                    Dim cc As New ColorConverter
                    Try
                        rp_textbox1.边框颜色 = cc.ConvertFromString(style1.Border.Color.Expression)
                    Catch ex As Exception
                        rp_textbox1.边框颜色表达式 = style1.Border.Color.Expression
                    End Try

                Else
                    rp_textbox1.边框颜色 = style1.Border.Color.Value.Color
                    rp_textbox1.bkcolor = style1.Border.Color.Value.Color
                End If

            End If
        End If

        If Not style1 Is Nothing Then
            ' The background follows the same convert-or-keep rule as the font colour, with
            ' unreadable expressions stored in 背景颜色表达式.
            If Not style1.BackgroundColor.Expression Is Nothing Then
                rp_textbox1.bjcolor = style1.BackgroundColor.Expression
                Dim cc As New ColorConverter
                Try
                    rp_textbox1.背景颜色 = cc.ConvertFromString(style1.BackgroundColor.Expression)
                Catch ex As Exception
                    rp_textbox1.背景颜色表达式 = style1.BackgroundColor.Expression
                End Try

            Else
                Dim bjcolor As ReportColor
                rp_textbox1.背景颜色 = style1.BackgroundColor.Value.Color
                rp_textbox1.bjcolor = style1.BackgroundColor.Value.Color
            End If
        End If

    End Sub

End Class
