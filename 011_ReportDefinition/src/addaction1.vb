' Edits a report's jump-to-report action as a list of objects in which entries 0 and 1 are
' Nothing, entry 2 is the target report path, and the remaining entries are pairs of parameter
' name and value. On load the list is unpacked into a radio choice, a path box and one GlacialList
' row per pair. Changing the path reloads the parameter names into every row's name combo box. OK
' packs the controls back into the same layout and replaces ob.
Imports System.Windows.Forms
Imports GlacialComponents.Controls
Imports Microsoft.ReportingServices.RdlObjectModel
Imports public_rpt

Public Class addaction1
    ''' <summary>
    ''' Holds the caller's list on entry and the rebuilt list after OK.
    ''' </summary>
    Public ob As New List(Of Object)

    Public reportnode As New TreeNode

    Public birptweb As New public_rpt.PowerbiRptWeb
    Public rs As public_rpt.ReportService2005.ReportingService2005
    Public rs10 As public_rpt.ReportService2010.ReportingService2010
    Public dataset As String
    Public Sub New(ByVal rs2005 As public_rpt.ReportService2005.ReportingService2005, ByVal rs2010 As public_rpt.ReportService2010.ReportingService2010, ByVal ob1 As List(Of Object), ByVal reportnode1 As TreeNode, ByVal dataset1 As String)

        ' 此调用是设计器所必需的。

        InitializeComponent()
        ob = ob1
        reportnode = reportnode1
        dataset = dataset1
        rs = rs2005
        rs10 = rs2010
        '''' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    Private Sub addaction_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load


        If ob.Count > 2 Then
            RadioButton3.Checked = True
            TextBox3.Text = ob(2)

            ' Pairs start at index 3. For example, with 7 entries the bound is (7-3)/2-1 = 1, so
            ' the rows come from indices 3,4 and 5,6. With exactly 3 entries the bound is -1 and
            ' no rows are added.
            For i = 0 To ((ob.Count - 3) / 2 - 1)
                addprvalue(ob(i * 2 + 3), ob(i * 2 + 4))
            Next

        Else
            RadioButton4.Checked = True
        End If
        ' Called directly so the enabled state matches the radio button chosen above.
        RadioButton4_CheckedChanged(Nothing, Nothing)
        ' Fills the name lists of the rebuilt rows from the target report.
        TextBox3_TextChanged(Nothing, Nothing)
        GlacialList1.ItemHeight = 35
        GlacialList1.Refresh()
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged, RadioButton4.CheckedChanged
        If RadioButton4.Checked Then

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
    ''' Each row holds a ComboBox for the parameter name and an rp_addcbvalues control for the
    ''' value. Button5 later reads the value control's ComboBox1 text.
    ''' </summary>
    Public Sub addprvalue(ByVal name As String, ByVal value As String)
        GlacialList1.ItemHeight = 35
        GlacialList1.Items.Add(GlacialList1.Items.Count.ToString) '添加一行   '直接加listview会出错
        Dim classname As rp_addcbvalues

        Dim combobox As New ComboBox

        combobox.Text = name
        classname = New rp_addcbvalues(reportnode, value, dataset)
        GlacialList1.Items.Item(GlacialList1.Items.Count - 1).SubItems(0).Control = combobox
        GlacialList1.Items.Item(GlacialList1.Items.Count - 1).SubItems(1).Control = classname


        GlacialList1.Refresh()

    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        addprvalue(Nothing, Nothing)
        ' Every row is repopulated, not only the new one.
        TextBox3_TextChanged(Nothing, Nothing)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Public Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Dim ob1 As New List(Of Object)
        ' Two leading placeholders keep the path at index 2. When no action is chosen the list
        ' stays at two entries, so the next load selects RadioButton4.
        ob1.Add(Nothing)
        ob1.Add(Nothing)

        If RadioButton3.Checked Then
            ob1.Add(TextBox3.Text) '第三位是要转到的报表
            For i = 0 To GlacialList1.Items.Count - 1
                Dim ctr As Object = GlacialList1.Items(i).SubItems(0).Control
                ob1.Add(ctr.text)
                Dim ctr1 As Object = GlacialList1.Items(i).SubItems(1).Control
                ob1.Add(ctr1.ComboBox1.text)
            Next

        End If

        ob = ob1

    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        birptweb.delglrow(GlacialList1, 0)
        GlacialList1.ItemHeight = 35
        GlacialList1.Refresh()
    End Sub

    Private Sub GlacialList1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlacialList1.Click
        birptweb.selectglrow(GlacialList1, 2)
        GlacialList1.ItemHeight = 35
        GlacialList1.Refresh()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim selectaction As New selectactionreport(2)
        selectaction.ShowDialog()
        If selectaction.DialogResult = DialogResult.OK Then
            ' Setting the text raises TextChanged, which reloads the parameter names.
            TextBox3.Text = selectaction.reportpath
            selectaction.Close()
        Else
            selectaction.Close()
        End If
    End Sub

    Public Sub addparameters(ByVal combobox As Object)
        Try


            ' Items are cleared before loading. Any failure, such as an empty or invalid path, is
            ' swallowed and leaves the list empty.
            combobox.items.clear()


            Dim report As New Report
            ' Element 1 of the loader's result is used as the report.
            report = PowerbiRptModify.LoadReportDefinition(rs10, report, TextBox3.Text)(1)

            Dim parameters As New List(Of Object)
            parameters = PowerbiRptModify.readParameters(report)
            For i = 0 To parameters.Count - 1
                ' The parameter name is taken from the first item of the first item of each
                ' parameter entry.
                combobox.Items.Add(parameters(i).item(0).item(0))
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        ' Runs on every text change and loads the report definition once per row.
        For i = 0 To GlacialList1.Items.Count - 1
            Dim ctr As Object = GlacialList1.Items(i).SubItems(0).Control
            addparameters(ctr)
        Next


    End Sub

    Private Sub addaction_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        GlacialList1.ItemHeight = 35
        GlacialList1.Refresh()

    End Sub
End Class
