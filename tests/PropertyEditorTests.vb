' 007_EasyIDEControls: the PropertyEditor wired to a design surface's selection and change services.
Imports System.ComponentModel.Design
Imports System.Windows.Forms
Imports EasyIDE.Controls

Public Class PropertyEditorTests
    <Fact>
    Public Sub ListsAddedComponentsAndFollowsTheSelectionBothWays()
        Dim manager As New DesignSurfaceManager()
        Dim surface = manager.CreateDesignSurface()
        ' The surface becomes active and loads a Form root before the editor is attached, so the
        ' editor must pick up a surface that is already active and loaded.
        manager.ActiveDesignSurface = surface
        surface.BeginLoad(GetType(Form))
        Dim editor As New PropertyEditor()
        editor.DesignManager = manager
        Dim host = CType(surface.GetService(GetType(IDesignerHost)), IDesignerHost)
        ' Both buttons are created after DesignManager is set, so the asserts below check that the
        ' editor lists components added later.
        Dim b1 = host.CreateComponent(GetType(Button), "b1")
        Dim b2 = host.CreateComponent(GetType(Button), "b2")
        Assert.True(editor._combo.Items.Contains(b1))
        Assert.True(editor._combo.Items.Contains(b2))

        Dim selection = CType(surface.GetService(GetType(ISelectionService)), ISelectionService)
        selection.SetSelectedComponents(New Object() {b1})
        Assert.Same(b1, editor._combo.SelectedItem)
        Assert.Same(b1, editor._propertyGrid.SelectedObject)

        ' With two components selected, the combo is expected to show nothing while the grid edits
        ' both objects.
        selection.SetSelectedComponents(New Object() {b1, b2})
        Assert.Null(editor._combo.SelectedItem)
        Assert.Equal(2, editor._propertyGrid.SelectedObjects.Length)

        ' Choosing in the combo must push back into the selection service, shrinking the selection
        ' to just b2.
        editor._combo.SelectedItem = b2
        Assert.Same(b2, selection.PrimarySelection)
        Assert.Equal(1, selection.SelectionCount)

        ' A rename while the combo has no selection, and a rename of a component other than
        ' the selected one, each keep every component listed once.
        selection.SetSelectedComponents(New Object() {b1, b2})
        b1.Site.Name = "b3"
        selection.SetSelectedComponents(New Object() {b1}, SelectionTypes.Replace)
        b2.Site.Name = "b4"
        ' Counting by reference with Is catches a rename that re-adds a component without removing
        ' its old entry.
        Assert.Equal(1, editor._combo.Items.Cast(Of Object)().Count(Function(x) x Is b1))
        Assert.Equal(1, editor._combo.Items.Cast(Of Object)().Count(Function(x) x Is b2))
        Assert.Same(b1, editor._combo.SelectedItem)
    End Sub
End Class
