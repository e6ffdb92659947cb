''' <summary>
''' Lets the user pick a connection row for the current project and returns the choice through the
''' shared destconnid value. Loading lists t_connstr rows whose fprojid equals projid and selects
''' the first. The first toolbar button stores the selected fid, and the second stores 0, before
''' each closes the form.
''' </summary>
Public Class Form6

    Private Sub Form6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sql As String = "select fid,fname from t_connstr where fprojid=" & projid
        initcombobox1(sql, "fname", "fid", ComboBox37)
        If ComboBox37.Items.Count <> 0 Then
            ComboBox37.SelectedIndex = 0

        End If
        ' Resetting here means that closing the form without either button leaves destconnid at 0.
        destconnid = 0
    End Sub
    Public Sub initcombobox1(ByVal sql As String, ByVal fname As String, ByVal fid As String, ByVal combo As ComboBox)
        ' iscomboinit stays True while the binding fires selection changes, so code that checks it
        ' can tell them from user choices.
        iscomboinit = True
        Dim tb As DataTable = Populate(sql, connectionString, False)
        combo.Text = ""
        combo.DataSource = tb
        combo.DisplayMember = fname
        combo.ValueMember = fid
        combo.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        combo.AutoCompleteSource = AutoCompleteSource.ListItems
        combo.SelectedIndex = -1
        iscomboinit = False


    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        destconnid = CInt(ComboBox37.SelectedValue)
        Me.Close()

    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        destconnid = 0
        Me.Close()
    End Sub
End Class
