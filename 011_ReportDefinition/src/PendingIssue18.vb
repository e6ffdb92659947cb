' Placeholder, not the designer: the visual report designer rp_design (rp_design*.vb) is issue 18
' and stays out of the build until then. rp_modify's 设计 button opens it; until issue 18 lands it
' shows only this note. Delete this file and the Compile Remove line of rp_design*.vb then.
Public Class rp_design
    Inherits Form

    Public Sub New(ByVal modify As Object)
        Text = "设计"
        Controls.Add(New Label() With {.Text = "The visual designer is not in this build yet: " & modify.reportpath, .Dock = DockStyle.Fill})
    End Sub
End Class
