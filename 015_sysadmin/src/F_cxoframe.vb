' 管理驾驶舱界面设置 (opened by the menu 管理驾驶舱设置 > 管理驾驶舱界面设置): the four cockpit
' lights, each a standard KPI (code Tlight1..4, name desclight1..4) picked with fkpi_select, which
' reads the KPIs of connsource (the chosen set) and writes the light named by the global dest. The
' form only shows the chosen lights; it does not store them.
Partial Friend Class F_cxoframe
    Inherits System.Windows.Forms.Form

    Friend WithEvents C_acctname As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents Tlight1 As New System.Windows.Forms.TextBox
    Friend WithEvents Tlight2 As New System.Windows.Forms.TextBox
    Friend WithEvents Tlight3 As New System.Windows.Forms.TextBox
    Friend WithEvents Tlight4 As New System.Windows.Forms.TextBox
    Friend WithEvents desclight1 As New System.Windows.Forms.TextBox
    Friend WithEvents desclight2 As New System.Windows.Forms.TextBox
    Friend WithEvents desclight3 As New System.Windows.Forms.TextBox
    Friend WithEvents desclight4 As New System.Windows.Forms.TextBox
    Friend WithEvents Command1 As New Button
    Friend WithEvents Command2 As New Button
    Friend WithEvents Command3 As New Button
    Friend WithEvents Command4 As New Button
    Dim sets As List(Of String())

    Public Sub New()
        Me.Text = "管理驾驶舱界面设置"
        Me.ClientSize = New Size(420, 170)
        place(Me, New Label, 12, 15, 80, 20, "帐套名称：")
        place(Me, C_acctname, 100, 12, 300, 21)
        Dim codes() As TextBox = {Tlight1, Tlight2, Tlight3, Tlight4}
        Dim names() As TextBox = {desclight1, desclight2, desclight3, desclight4}
        Dim picks() As Button = {Command1, Command2, Command3, Command4}
        For k As Integer = 0 To 3
            place(Me, New Label, 12, 45 + k * 28, 80, 20, "指示灯" & (k + 1) & "：")
            place(Me, codes(k), 100, 42 + k * 28, 90, 21).ReadOnly = True
            place(Me, names(k), 200, 42 + k * 28, 140, 21).ReadOnly = True
            place(Me, picks(k), 350, 41 + k * 28, 50, 23, "选择")
        Next
    End Sub

    Private Sub F_cxoframe_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        sets = loadacctsets(C_acctname)
        If C_acctname.Items.Count > 0 Then C_acctname.SelectedIndex = 0
    End Sub

    Private Sub C_acctname_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles C_acctname.SelectedIndexChanged
        useacctset(sets(C_acctname.SelectedIndex))
    End Sub

    ''' <summary>选择: fkpi_select writes the KPI picked into the light named by dest.</summary>
    Private Sub pick_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click, Command2.Click, Command3.Click, Command4.Click
        dest = "light" & (Array.IndexOf(New Button() {Command1, Command2, Command3, Command4}, sender) + 1)
        fkpi_select.Show()
    End Sub
End Class
