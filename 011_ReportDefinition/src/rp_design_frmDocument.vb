''' <summary>
''' Hosts one design surface in a borderless, maximized MDI child. ShowNewDocument gets a new
''' surface from the parent's design manager, loads it with a Form root and makes it active, then
''' docks its view to fill this window before showing it.
''' </summary>
Public Class rp_design_frmDocument

    Public _designSurface As System.ComponentModel.Design.DesignSurface

    Public Sub ShowNewDocument(ByVal mdiParent As rp_design)
        _designSurface = mdiParent._DesignManager.CreateDesignSurface()
        _designSurface.BeginLoad(GetType(System.Windows.Forms.Form))

        mdiParent._DesignManager.ActiveDesignSurface = _designSurface

        Dim designerView As Control = TryCast(_designSurface.View, Control)
        designerView.Size = Me.Size
        Me.Controls.Add(designerView)
        designerView.Dock = DockStyle.Fill
        WindowState = FormWindowState.Maximized
        Me.MdiParent = mdiParent
        Me.BackColor = Color.White
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Show()

    End Sub
End Class
