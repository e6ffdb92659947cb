' A form that stores two report service clients, a list of objects, a tree node and a dataset name
' handed in by its caller, and shows the passed text in TextBox1 both at construction and when the
' form loads.
Imports public_rpt.ReportService2005
Imports public_rpt.ReportService2010

Public Class rp_addcolumnsvalues
    Public txt As String
    Public ob1 As New List(Of Object)
    Public reportnode As New TreeNode
    Public rs As ReportingService2005
    Public rs10 As ReportingService2010
    Public dataset As String
    ''' <summary>
    ''' Copies each argument into the public fields so the caller can read them back, and keeps the
    ''' text in txt so Load can show it again.
    ''' </summary>
    Public Sub New(ByVal rs2005 As ReportingService2005, ByVal rs2010 As ReportingService2010, ByVal obect1 As List(Of Object), ByVal reportnode1 As TreeNode, ByVal value As String, ByVal dataset1 As String)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        txt = value

        TextBox1.Text = txt
        ob1 = obect1
        dataset = dataset1
        reportnode = reportnode1
        rs = rs2005
        rs10 = rs2010
    End Sub

    ''' <summary>
    ''' Leaves txt as Nothing, so Load sets TextBox1 to empty text.
    ''' </summary>
    Public Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
    End Sub
    Private Sub rp_addvalues_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Re-applies txt on load, so the box shows the constructor's value.
        TextBox1.Text = txt

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
