' A small form that shows one table detail cell's value and opens the full text box editor for it.
' The constructor stores the report object, the table name, a nested list holding the cell's
' properties and the dataset name. Load copies the stored text into TextBox1. On the button, the
' edited text is written back into the list. rp_modify_textbox then opens with groups of
' properties shown or hidden depending on whether the cell is numeric. On OK its updated list and
' value column replace the local ones.
Imports System.Windows.Forms
Imports PowerbiReportPublic
Imports PowerbiPublicForm
Imports public_rpt.PowerbiRptModify
Public Class detail_textbox
    Public txt, tablixname As String
    Public listobject As Object
    Public modify_object As Object
    Private dataset As String
    Dim myReadOnlyPropertyGridProperties As New ReadOnlyPropertyGridProperties
    Public modifytype As modifytype = modifytype.数值
    ''' <summary>
    ''' Sort expression and scope handed to rp_modify_textbox. Both default to empty strings when
    ''' the caller does not set them.
    ''' </summary>
    Public sortexp As String = ""
    Public sortscope As String = ""
    Public Sub New(ByVal modify_object1 As Object, ByVal tablixname1 As String, ByVal listobject1 As Object, ByVal value As String, ByVal dataset1 As String)
        InitializeComponent()
        ' txt is kept so that Load can refill TextBox1 after InitializeComponent.
        txt = value
        TextBox1.Text = txt
        tablixname = tablixname1
        listobject = listobject1
        modify_object = modify_object1
        dataset = dataset1
    End Sub
    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub rp_addvalues_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = txt
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Writes the current text into the nested list before the editor opens, so the editor
        ' starts from what the user typed here rather than the text passed to the constructor.
        listobject.item(2).item(0).item(0).item(0) = TextBox1.Text
        Dim myform As New rp_modify_textbox(public_rs2005, public_rs2010, modify_object, Nothing, listobject, tablixname, Nothing, dataset)
        myform.sortscope = sortscope
        myform.sortexp = sortexp
        myform.modifytype1 = modifytype
        ' Numeric cells hide the interactive-sort properties and the border and background
        ' colours. They show the go-to-report properties, DataGridView1 and two toolbar buttons.
        ' Other cells get the opposite.
        If modifytype = modifytype.数值 Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "文本框启用交互式排序", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "排序内容", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "排序依据", False)
            ' 转到报表 is read once, before the dialog opens. For a numeric cell, when it is already
            ' on, the target report, parameter name and value are also shown.
            If myform.my表详细区域设计.转到报表 Then
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "指定报表", True)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "转到报表", True)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "参数名", True)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "编辑值", True)
            Else
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "转到报表", True)
            End If
            myform.DataGridView1.Visible = True
            myform.ToolStripButton6.Visible = True
            myform.ToolStripButton7.Visible = True

            myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "边框颜色表达式", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "边框颜色", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "背景颜色", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "背景颜色表达式", False)
        Else
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "文本框启用交互式排序", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "排序内容", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "排序依据", True)
            ' In the non-numeric branch the same check hides the action properties instead, so a
            ' cell with 转到报表 on still shows none of them.
            If myform.my表详细区域设计.转到报表 Then
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "指定报表", False)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "转到报表", False)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "参数名", False)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "编辑值", False)
            Else
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "转到报表", False)
            End If
            myform.DataGridView1.Visible = False
            myform.ToolStripButton6.Visible = False
            myform.ToolStripButton7.Visible = False
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "边框颜色表达式", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "边框颜色", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "背景颜色", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(myform.my表详细区域设计, "背景颜色表达式", True)
        End If
        myform.ShowDialog()
        ' Only OK copies back the editor's list and its 列 value. Otherwise the write made before
        ' opening the dialog is the only change kept.
        If myform.DialogResult = Windows.Forms.DialogResult.OK Then
            listobject = myform.ob
            TextBox1.Text = myform.my表详细区域设计.列
            myform.Close()
        Else
            myform.Close()
        End If
        myform.Dispose()
    End Sub

   
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
