' Provides a modal property-grid editor for a gauge's filter list, which is held in the shared ob
' list described below. EditValue opens fmTableix_filter on ob(1). On OK it replaces ob(1) with
' the form's filterlist, and the text shown in the grid only marks whether that list has any
' items. ob must be filled before the grid opens this editor.
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Windows.Forms
Public Class GaugepanelGeneralEditor
    Inherits UITypeEditor
    '''<arg1:modify_object 对象
    '''<arg1:object(0)) GlacialComponents.Controls.PowerPack.Gauge 
    '''<arg2:object(1) list of filteritem
    '''<arg2:object(2) 参数list
    '''<arg3:object(3) tableix默认event on Me
    Public Shared ob As List(Of Object)
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Dim fm_reportvariable As New fmTableix_filter(mymodify_object, myMe, ob(1), Nothing, ob(0).item(2))
        fm_reportvariable.ShowDialog()
        ' On cancel, neither ob(1) nor the value changes.
        If fm_reportvariable.DialogResult = Windows.Forms.DialogResult.OK Then
            ob(1) = fm_reportvariable.filterlist
            If fm_reportvariable.filterlist.Count > 0 Then
                value = "<集合>"
            Else
                value = "<无>"
            End If
        End If
        fm_reportvariable.Close()
        fm_reportvariable.Dispose()
        Return value
    End Function

    Public Overloads Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return (UITypeEditorEditStyle.Modal)
    End Function

    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
