' Provides a dialog for editing one report filter: an expression, a data type, an operator and one
' or two values, against a named dataset of an RDL report. The constructor stores the incoming
' filter and then runs the load routine, which fills the combo boxes and selects the incoming
' values. The expression list and the fieldtype list are filled together, so their indexes line
' up. Choosing an expression sets the data type, and choosing Between shows GroupBox1.
Imports Microsoft.ReportingServices.RdlObjectModel
Public Class rp_addfilters
    Public cboperator1 As Operators
    Public treenode As New TreeNode
    Public report As New Microsoft.ReportingServices.RdlObjectModel.Report
    Public datasetname As String
    ''' <summary>
    ''' Holds each listed field's type string, in the same order as the entries in cbexpress, so it
    ''' can be indexed by cbexpress.SelectedIndex.
    ''' </summary>
    Public fieldtype As New List(Of Object)
    Public ftexpress, fttype As String
    Public biform As New PowerbiPublicForm
    Public ftoperator As Operators
    Public Sub New(ByVal report1 As Microsoft.ReportingServices.RdlObjectModel.Report, ByVal datasetname1 As String, ByVal treenode1 As TreeNode, ByVal ftexpress1 As String, ByVal fttype1 As String, ByVal ftoperator1 As Operators, ByVal ftvalue As String, ByVal ftvalue2 As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.treenode = treenode1
        Me.ftexpress = ftexpress1
        Me.fttype = fttype1
        Me.ftoperator = ftoperator1
        Me.report = report1
        Me.datasetname = datasetname1
        ' tbvalue and tbvalue1 both start with the first value, so the single-value box and the
        ' first Between box agree.
        Me.tbvalue.Text = ftvalue
        Me.tbvalue1.Text = ftvalue
        Me.tbvalue2.Text = ftvalue2
        ' The load routine has no Handles clause, so it is called here by hand. It must come after
        ' the fields above are set, because it reads them.
        rp_addfilters_Load(Nothing, Nothing)
    End Sub
    Private Sub rp_addfilters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim fields_list As List(Of Object) = public_rpt.PowerbiRptModify.readDataSets(report)
        ' Clearing first means a repeated load does not add the entries twice.
        fieldtype.Clear()
        cbexpress.Items.Clear()
        cbtype.Items.Clear()
        cboperator.Items.Clear()
        Dim i, j As Integer
        For i = 0 To fields_list.Count - 1
            ' The dataset name is read from item(0).item(1) of each entry, and the field list from
            ' item(1). Each field gives its name at item(0) and its type at item(2).
            If fields_list(i).item(0).item(1) = datasetname Then
                For j = 0 To fields_list(i).item(1).count - 1
                    cbexpress.Items.Add("=Fields!" + fields_list(i).item(1).item(j).item(0) + ".Value")
                    fieldtype.Add(fields_list(i).item(1).item(j).item(2))
                Next
            End If
        Next
        cboperator.Items.Add(Operators.Between)
        cboperator.Items.Add(Operators.In)
        cboperator.Items.Add(Operators.Equal)
        cboperator.Items.Add(Operators.NotEqual)
        cboperator.Items.Add(Operators.LessThan)
        cboperator.Items.Add(Operators.LessThanOrEqual)
        cboperator.Items.Add(Operators.GreaterThan)
        cboperator.Items.Add(Operators.GreaterThanOrEqual)
        cboperator.Items.Add(Operators.BottomN)
        cboperator.Items.Add(Operators.BottomPercent)
        cboperator.Items.Add(Operators.TopN)
        cboperator.Items.Add(Operators.TopPercent)
        cboperator.Items.Add(Operators.Like)
        ' These indexes are fixed: 0 String, 1 Boolean, 2 DateTime, 3 Integer, 4 Float. The
        ' expression handler selects types by these numbers.
        cbtype.Items.Add(DataTypes.String)
        cbtype.Items.Add(DataTypes.Boolean)
        cbtype.Items.Add(DataTypes.DateTime)
        cbtype.Items.Add(DataTypes.Integer)
        cbtype.Items.Add(DataTypes.Float)
        If cboperator.SelectedItem = Operators.Between Then
            GroupBox1.Visible = True
        Else
            GroupBox1.Visible = False
        End If
        Dim k As Integer = 0
        For k = 0 To cbexpress.Items.Count - 1
            If cbexpress.Items(k) = ftexpress Then
                cbexpress.SelectedIndex = k
            End If
        Next
        ' An expression that is not in the field list is kept as free text.
        If cbexpress.SelectedIndex = -1 Then cbexpress.Text = ftexpress
        For k = 0 To cbtype.Items.Count - 1
            If cbtype.Items(k) = fttype Then
                cbtype.SelectedIndex = k
            End If
        Next
        For k = 0 To cboperator.Items.Count - 1
            If cboperator.Items(k) = ftoperator Then
                ' Setting SelectedIndex raises SelectedIndexChanged, which sets GroupBox1's
                ' visibility for the incoming operator.
                cboperator.SelectedIndex = k
            End If
        Next
        For k = 0 To cbtype.Items.Count - 1
            If cbtype.Items(k) = fttype Then
                cbtype.SelectedIndex = k
            End If
        Next
        ' This runs the field-type mapping, which can replace the type chosen just above.
        cbexpress_SelectedIndexChanged(Nothing, Nothing)

    End Sub

    Private Sub GroupBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GroupBox1.Paint
        ' Filling the whole surface with the form colour hides the group box's frame and caption.
        e.Graphics.Clear(Me.BackColor)
    End Sub

    Private Sub cboperator_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboperator.SelectedIndexChanged

        If cboperator.SelectedItem = Operators.Between Then
            GroupBox1.Visible = True
        Else
            GroupBox1.Visible = False
        End If

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Each button passes a different target control to showvalue, together with the tree node
        ' and the dataset name.
        biform.showvalue(Me.cbexpress, treenode, datasetname)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        biform.showvalue(Me.tbvalue1, treenode, datasetname)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        biform.showvalue(Me.tbvalue2, treenode, datasetname)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        biform.showvalue(Me.tbvalue, treenode, datasetname)
    End Sub

    Private Sub cbexpress_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbexpress.SelectedValueChanged, cbexpress.TextChanged, cbexpress.SelectedIndexChanged

        For i = 0 To cbtype.Items.Count - 1
            ' A typed expression leaves SelectedIndex at -1, so no field type is looked up.
            If cbexpress.SelectedIndex > -1 And fieldtype.Count > 0 Then
                If fieldtype(cbexpress.SelectedIndex) = "System.String" Then
                    cbtype.SelectedIndex = 0
                ElseIf fieldtype(cbexpress.SelectedIndex) = "System.Decimal" Or fieldtype(cbexpress.SelectedIndex) = "System.Double" Or fieldtype(cbexpress.SelectedIndex) = "System.Single" Then
                    cbtype.SelectedIndex = 4
                ElseIf fieldtype(cbexpress.SelectedIndex) = "System.DateTime" Then
                    cbtype.SelectedIndex = 2
                ElseIf fieldtype(cbexpress.SelectedIndex) = "System.Int16" Or _
                    fieldtype(cbexpress.SelectedIndex) = "System.Int32" Or fieldtype(cbexpress.SelectedIndex) = "System.Int64" Then
                    ' For example, a field typed "System.Int64" selects index 3, which is
                    ' DataTypes.Integer.
                    cbtype.SelectedIndex = 3
                ElseIf fieldtype(cbexpress.SelectedIndex) = "System.Boolean" Then
                    cbtype.SelectedIndex = 1
                Else
                    cbtype.SelectedIndex = 0
                End If
            End If
        Next
        ' A case-insensitive check that the text begins with "=fields!". For example,
        ' "=Fields!Amount.Value" locks the type taken from the field. Any other text unlocks it
        ' and resets it to String, and this happens on each text change.
        If cbexpress.Text.ToLower.IndexOf("=fields!") = 0 Then
            cbtype.Enabled = False
        Else
            cbtype.Enabled = True
            cbtype.SelectedIndex = 0
        End If

    End Sub
End Class
