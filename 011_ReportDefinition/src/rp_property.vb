Option Explicit On
Option Strict On
Imports public_rpt.ReportService2005
Public Class rp_property
    Public Sub New(ByVal [Property] As [Property]())
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Dim item As ListViewItem
        ' Must run after InitializeComponent, which creates ListView1; passing Nothing instead of
        ' an array throws here.
        For Each it As [Property] In [Property]
            item = ListView1.Items.Add(it.Name)
            ' The first sub-item fills the value column.
            item.SubItems.Add(it.Value)
        Next
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged


    End Sub
End Class
