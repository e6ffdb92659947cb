/*
 * Keeps a drop-down list of design components above a property grid, both in step with a design
 * surface's selection. Nothing is wired until DesignManager is set, which takes services from the
 * active surface and subscribes the handlers. Surface selection changes fill the grid and the
 * combo, and picking in the combo replaces the surface selection. Added components are appended to
 * the combo, and renames rewrite their entries.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;

namespace EasyIDE.Controls
{
    public class PropertyEditor : Control
    {
        public ComboBox _combo;
        public PropertyGrid _propertyGrid;
        public DesignSurfaceManager _manager;
        public IComponentChangeService _compchangeSvc;
        public ISelectionService _selectionSvc;

        public PropertyEditor()
        {
            _combo = new ComboBox();
            _propertyGrid = new PropertyGrid();
            Controls.Add(_combo);
            _combo.Dock = DockStyle.Top;
            _combo.DropDownStyle = ComboBoxStyle.DropDownList;
            Controls.Add(_propertyGrid);
            _propertyGrid.Dock = DockStyle.Fill;
            // Docking follows z-order, so bringing the Fill grid to the front docks it last and it
            // takes only the space the Top combo leaves.
            _propertyGrid.BringToFront();
        }

        public DesignSurfaceManager DesignManager
        {
            set
            {
                // A null value is ignored and the earlier manager and services are kept.
                if(value!=null)
                {
                    _manager = value;
                    // Both services are read once from whichever surface is active at this moment.
                    _compchangeSvc = (IComponentChangeService)_manager.ActiveDesignSurface.GetService(typeof(IComponentChangeService));
                    _selectionSvc = (ISelectionService)_manager.ActiveDesignSurface.GetService(typeof(ISelectionService));
                    _selectionSvc.SelectionChanged+=new EventHandler(_selectionSvc_SelectionChanged);
                    _compchangeSvc.ComponentAdded+=new ComponentEventHandler(_compchangeSvc_ComponentAdded);
                    _compchangeSvc.ComponentRename+=new ComponentRenameEventHandler(_compchangeSvc_ComponentRename);
                    _combo.SelectedIndexChanged += new EventHandler(_combo_selectindexchanged);

                }

            }

        }

        public void _combo_selectindexchanged(object sender, EventArgs e)
        {
            // Picking a component in the combo selects it on the design surface.
            if (_combo.SelectedItem != null && (_selectionSvc.SelectionCount > 1 || _combo.SelectedItem != _selectionSvc.PrimarySelection))
                _selectionSvc.SetSelectedComponents(new object[] { _combo.SelectedItem }, SelectionTypes.Replace);
        }

        public void _selectionSvc_SelectionChanged(object sender, EventArgs e)
        {

            _propertyGrid.SelectedObjects = (object[])_selectionSvc.GetSelectedComponents();
            // With several components selected the combo can show none of them, so it is cleared;
            // the combo handler ignores the resulting null selection.
            if(_selectionSvc.SelectionCount>1)
            {
                _combo.SelectedItem=null;
                return;

            }
            // When the combo raises its change event here, its item already equals
            // PrimarySelection and the combo handler skips it, so no selection loop forms.
            _combo.SelectedItem = _selectionSvc.PrimarySelection;
        }

        public void _compchangeSvc_ComponentAdded(object sender, ComponentEventArgs e)
        {
            _combo.Items.Add(e.Component);
        }

        public void _compchangeSvc_ComponentRename(object sender, ComponentRenameEventArgs e)
        {
            // The renamed component is written back into its own slot in the combo
            // so its displayed text is refreshed.
            int index = _combo.Items.IndexOf(e.Component);
            if(index >= 0)
                _combo.Items[index] = e.Component;
        }
    }

   

}
