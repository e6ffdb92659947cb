' Fills a gauge editor from a nested object list. It first loads the form's combo boxes and the
' property object's combo boxes with dataset names, gauge types and four fill colors, and
' publishes the same option strings to rp_gauge.GlobalClass. It then copies the stored values into
' the property object. The list ob is passed by reference to the property object and to
' rp_gauge.Module1, so the defaults added here (a label entry and three scale ranges) become part
' of the stored data. Its slots are read as ob(0) general settings, ob(1) filters, ob(3) label
' entries, and ob(4) range, scales and pointer.
Imports ReportDefinition.util_xml
Imports ReportDefinition.util_rsd
Partial Public Class rp_design
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects ob to hold at least five slots, with ob(0) indexed up to 4. The report node must
    ''' have a third child that holds the dataset nodes.
    ''' </summary>
    Public Sub rp_gaugepanel_Load(ByVal rp_gauge1 As rp_gauge.rp_gauge, ByVal ob As List(Of Object))
        ' When there is no label entry yet, a default one is appended: a generated name, a Nothing
        ' value and an empty list. This ensures the reads of ob(3).item(0) at the end always find
        ' an entry.
        If ob(3).count < 1 Then
            Dim z As System.Collections.Generic.List(Of Object) = New System.Collections.Generic.List(Of Object)

            public_rpt.PowerbiRptModify.public_textboxname = birptweb.getobjectname(modify_object.reportpath, 1)
            Dim obname As String = birptweb.generateobname(public_rpt.PowerbiRptModify.public_textboxname, 1)

            z.Add(obname)
            z.Add(Nothing)
            Dim rowcolls As System.Collections.Generic.List(Of Object) = New System.Collections.Generic.List(Of Object)
            z.Add(rowcolls)
            ob(3).add(z)
        End If
        ' The same list references, not copies, go to the property object and the module, so later
        ' edits through either one change ob itself.
        Me.ob = ob
        rp_gauge1.ob = Me.ob
        '将ob赋值到模块中，主要通过模块解决这个问题
        rp_gauge.Module1.myMe = Me.ob
        rp_gauge1.treenode = modify_object.reportNode

        rp_gauge1.modify_object = modify_object
        rp_gauge.Module1.mymodify_object = modify_object

        datasetname.Items.Clear()
        type.Items.Clear()
        scalefill.Items.Clear()
        scalefill2.Items.Clear()
        scalefill3.Items.Clear()
        pointfill.Items.Clear()

        ' The filter text shows a collection marker when ob(1) holds any filters, and a none
        ' marker otherwise.
        If ob(1).count > 0 Then
            rp_gauge1.筛选器 = "<集合>"
        Else
            rp_gauge1.筛选器 = "<无>"
        End If
        Dim PD As New rp_gauge.ReadOnlyPropertyGridProperties()
        PD.SetPropertyReadOnly(rp_gauge1, "Name", False)

        Dim B As String = ""
        Dim charse As TreeNode


        charse = modify_object.reportNode

        ' The third child of the report node holds the datasets. Each name fills the dataset combo
        ' and is joined into B, so "ds1,ds2," is trimmed to "ds1,ds2" and then split back into an
        ' array.
        For Each node1 As TreeNode In charse.FirstNode.NextNode.NextNode.Nodes
            datasetname.Items.Add(node1.Text)
            B &= node1.Text & ","
        Next


        If B.Length > 0 Then
            B = B.Substring(0, B.Length - 1)
        End If
        rp_gauge.GlobalClass._仪表盘常规_数据集 = Split(B, ",")

        ' The order here matches the index stored in ob(0).item(3), where 0 selects the first type
        ' and 1 the second.
        type.Items.Add("指针盘")
        type.Items.Add("温度计")
        Dim A As String
        A = "指针盘,温度计"
        rp_gauge.GlobalClass._仪表盘常规_类型 = Split(A, ",")

        ' The four colors are added in the same order in every list, so index 3 is White
        ' everywhere; the pointer default below relies on this.
        scalefill.Items.Add(Drawing.Color.Red)
        scalefill.Items.Add(Drawing.Color.Yellow)
        scalefill.Items.Add(Drawing.Color.Green)
        scalefill.Items.Add(Drawing.Color.White)

        rp_gauge1.scalefill.Items.Clear()
        rp_gauge1.scalefill.Items.Add(Drawing.Color.Red)
        rp_gauge1.scalefill.Items.Add(Drawing.Color.Yellow)
        rp_gauge1.scalefill.Items.Add(Drawing.Color.Green)
        rp_gauge1.scalefill.Items.Add(Drawing.Color.White)

        rp_gauge.GlobalClass._范围填充_红 = Split("Red,Yellow,Green,White", ",")

        scalefill2.Items.Add(Drawing.Color.Red)
        scalefill2.Items.Add(Drawing.Color.Yellow)
        scalefill2.Items.Add(Drawing.Color.Green)
        scalefill2.Items.Add(Drawing.Color.White)

        rp_gauge1.scalefill2.Items.Clear()
        rp_gauge1.scalefill2.Items.Add(Drawing.Color.Red)
        rp_gauge1.scalefill2.Items.Add(Drawing.Color.Yellow)
        rp_gauge1.scalefill2.Items.Add(Drawing.Color.Green)
        rp_gauge1.scalefill2.Items.Add(Drawing.Color.White)

        rp_gauge.GlobalClass._范围填充_黄 = Split("Red,Yellow,Green,White", ",")

        scalefill3.Items.Add(Drawing.Color.Red)
        scalefill3.Items.Add(Drawing.Color.Yellow)
        scalefill3.Items.Add(Drawing.Color.Green)
        scalefill3.Items.Add(Drawing.Color.White)

        rp_gauge1.scalefill3.Items.Clear()
        rp_gauge1.scalefill3.Items.Add(Drawing.Color.Red)
        rp_gauge1.scalefill3.Items.Add(Drawing.Color.Yellow)
        rp_gauge1.scalefill3.Items.Add(Drawing.Color.Green)
        rp_gauge1.scalefill3.Items.Add(Drawing.Color.White)
        rp_gauge.GlobalClass._范围填充_绿 = Split("Red,Yellow,Green,White", ",")

        pointfill.Items.Add(Drawing.Color.Red)
        pointfill.Items.Add(Drawing.Color.Yellow)
        pointfill.Items.Add(Drawing.Color.Green)
        pointfill.Items.Add(Drawing.Color.White)

        rp_gauge1.pointfill.Items.Clear()
        rp_gauge1.pointfill.Items.Add(Drawing.Color.Red)
        rp_gauge1.pointfill.Items.Add(Drawing.Color.Yellow)
        rp_gauge1.pointfill.Items.Add(Drawing.Color.Green)
        rp_gauge1.pointfill.Items.Add(Drawing.Color.White)

        rp_gauge.GlobalClass._指针填充 = Split("Red,Yellow,Green,White", ",")


        ' The type items must already exist before SelectedIndex is set, or type.Text would be
        ' read as empty.
        rp_gauge1.Name = ob(0).item(1)
        type.SelectedIndex = ob(0).item(3)
        rp_gauge1.类型 = type.Text
        rp_gauge1.提示 = ob(0).item(4)
        rp_gauge1.数据集 = ob(0).item(2)
        Module1.myDBname = ob(0).item(2)
        datasetname.Text = ob(0).item(2)
        rp_gauge1.最小值 = ob(4).item(0).item(0)
        rp_gauge1.最大值 = ob(4).item(0).item(1)
        ' Scale entries are [name, start, end, color, tooltip]. When none exist, three defaults
        ' are added covering 0 to 30 red, 30 to 60 yellow and 60 to 100 green.
        If ob(4).item(1).count < 1 Then
            Dim list1 As New List(Of Object)
            list1.Add("scale1")
            list1.Add(0)
            list1.Add(30)
            list1.Add(Drawing.Color.Red)
            list1.Add(Nothing)
            Dim list2 As New List(Of Object)
            list2.Add("scale2")
            list2.Add(30)
            list2.Add(60)
            list2.Add(Drawing.Color.Yellow)
            list2.Add(Nothing)
            Dim list3 As New List(Of Object)
            list3.Add("scale3")
            list3.Add(60)
            list3.Add(100)
            list3.Add(Drawing.Color.Green)
            list3.Add(Nothing)
            ob(4).item(1).add(list1)
            ob(4).item(1).add(list2)
            ob(4).item(1).add(list3)

        End If

        Dim n As Integer
        Dim item1 As Object
        Dim item2 As Object
        Dim s1 As String
        Dim s2 As String
        ' Only entries 0, 1 and 2 are mapped to the red, yellow and green properties, and any
        ' further entries are ignored. Index 2 is read on every pass, so at least three entries
        ' are required.
        For n = 0 To ob(4).item(1).count - 1
            ' The red threshold is normally the first scale's end and the green threshold the
            ' third scale's start; with the defaults, s1 = 30 and s2 = 60. If both are numbers and
            ' the third start is below the first end, for example 20 against 50, the outer bounds
            ' (first start and third end) are used instead.
            s1 = ob(4).item(1).item(0).item(2)
            s2 = ob(4).item(1).item(2).item(1)
            If IsNumeric(s1) = True And IsNumeric(s2) = True Then
                If CDbl(s2) < CDbl(s1) Then
                    s1 = ob(4).item(1).item(0).item(1)
                    s2 = ob(4).item(1).item(2).item(2)
                End If
            End If
            If n = 0 Then
                rp_gauge1.名称_红 = ob(4).item(1).item(n).item(0)
                rp_gauge1.阀值_红 = s1
                item1 = ob(4).item(1).item(n).item(3)
                item2 = ob(4).item(1).item(n).item(3)
                ' A fill stored as text is used as is. A Color value is instead matched against
                ' the combo items, and the matching item's text becomes both fill properties.
                If item2.GetType().Name = "String" Then
                    rp_gauge1.填充_红 = ob(4).item(1).item(n).item(3)
                    rp_gauge1.编辑填充_红 = ob(4).item(1).item(n).item(3)
                    scalefill.Text = ob(4).item(1).item(n).item(3)
                Else
                    For i As Integer = 0 To scalefill.Items.Count - 1
                        If scalefill.Items.Item(i) = ob(4).item(1).item(n).item(3) Then
                            scalefill.SelectedIndex = i
                            rp_gauge1.填充_红 = scalefill.Text
                            rp_gauge1.编辑填充_红 = scalefill.Text
                        End If
                    Next
                End If
                rp_gauge1.提示_红 = ob(4).item(1).item(n).item(4)
            ElseIf n = 1 Then
                rp_gauge1.名称_黄 = ob(4).item(1).item(n).item(0)
                item2 = ob(4).item(1).item(n).item(3)
                If item2.GetType().Name = "String" Then
                    rp_gauge1.填充_黄 = ob(4).item(1).item(n).item(3)
                    rp_gauge1.编辑填充_黄 = ob(4).item(1).item(n).item(3)
                    scalefill2.Text = ob(4).item(1).item(n).item(3)
                Else
                    For i As Integer = 0 To scalefill.Items.Count - 1
                        If scalefill2.Items.Item(i) = ob(4).item(1).item(n).item(3) Then
                            scalefill2.SelectedIndex = i
                            rp_gauge1.填充_黄 = scalefill2.Text
                            rp_gauge1.编辑填充_黄 = scalefill2.Text
                        End If
                    Next
                End If
                rp_gauge1.提示_黄 = ob(4).item(1).item(n).item(4)
            ElseIf n = 2 Then
                rp_gauge1.名称_绿 = ob(4).item(1).item(n).item(0)
                rp_gauge1.阀值_绿 = s2
                item2 = ob(4).item(1).item(n).item(3)
                If item2.GetType().Name = "String" Then
                    rp_gauge1.填充_绿 = ob(4).item(1).item(n).item(3)

                    rp_gauge1.编辑填充_绿 = ob(4).item(1).item(n).item(3)
                    scalefill3.Text = ob(4).item(1).item(n).item(3)
                Else
                    For i As Integer = 0 To scalefill.Items.Count - 1
                        If scalefill3.Items.Item(i) = ob(4).item(1).item(n).item(3) Then
                            scalefill3.SelectedIndex = i
                            rp_gauge1.填充_绿 = scalefill3.Text
                            rp_gauge1.编辑填充_绿 = scalefill3.Text
                        End If
                    Next
                End If
                rp_gauge1.提示_绿 = ob(4).item(1).item(n).item(4)
            End If
        Next

        ' The pointer entry is [name, value, fill, tooltip].
        rp_gauge1.指针名称 = ob(4).item(2).item(0)
        rp_gauge1.值 = ob(4).item(2).item(1)
        item1 = ob(4).item(2).item(2)
        If item1 Is Nothing = False Then

            If item1.GetType().Name = "String" Then
                rp_gauge1.填充 = ob(4).item(2).item(2)
                pointfill.Text = ob(4).item(2).item(2)
            Else
                For i As Integer = 0 To pointfill.Items.Count - 1
                    If pointfill.Items.Item(i) = ob(4).item(2).item(2) Then
                        If pointfill.Items.Item(i) = ob(4).item(2).item(2) Then
                            pointfill.SelectedIndex = i
                            rp_gauge1.填充 = pointfill.Text
                        End If
                    End If
                Next
            End If
        Else
            ' With no stored fill, the pointer falls back to the fourth color, White, and that is
            ' written to the property object.
            pointfill.SelectedIndex = 3
            rp_gauge1.填充 = pointfill.Text
        End If

        rp_gauge1.指针提示 = ob(4).item(2).item(3)
        ' Two Nothing entries are prepended to the label entry's list on every load, which shifts
        ' its existing items two places each time.
        ob(3).item(0).item(2).Insert(0, Nothing)
        ob(3).item(0).item(2).Insert(0, Nothing)

        ' Convert.ToString turns a Nothing label value into a string instead of failing.
        rp_gauge1.标签值 = Convert.ToString(ob(3).item(0).item(1))

    End Sub

End Class
