' A modal property-grid editor: EditValue copies the current value into a TextBox, hands that box
' to PowerbiPublicForm.showvalue with the shared modify_object's reportnode and datasetname, and
' returns whatever text the box holds afterwards.
Imports System.Windows.Forms
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports Microsoft.ReportingServices.ReportRendering
Imports Microsoft.VisualBasic
Public Class GaugepanelTipsEditor
    Inherits UITypeEditor
    ''' <summary>
    ''' Shared, so one modify_object serves every use of this editor; it must be set before
    ''' EditValue runs, since reportnode is read from it late-bound.
    ''' </summary>
    Public Shared ob, modify_object
    Public Shared treenode As New TreeNode
    Public Shared datasetname As String = ""

    Public Overloads Overrides Function EditValue( _
        ByVal context As System.ComponentModel.ITypeDescriptorContext, _
        ByVal provider As System.IServiceProvider, _
        ByVal value As Object) As Object

        Dim ss_rptf As New PowerbiPublicForm
        Dim textbox1 As New TextBox
        textbox1.Text = CStr(value)
        ss_rptf.showvalue(textbox1, modify_object.reportnode, datasetname)
        Return textbox1.Text
    End Function

    Public Overloads Overrides Function GetEditStyle( _
        ByVal context As System.ComponentModel.ITypeDescriptorContext) _
        As UITypeEditorEditStyle

        Return UITypeEditorEditStyle.Modal

    End Function

    Public Overloads Overrides Function GetPaintValueSupported( _
        ByVal context As System.ComponentModel.ITypeDescriptorContext) _
        As Boolean

        Return False

    End Function

End Class
