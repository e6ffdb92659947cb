Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.ComponentModel
Public Class RowRegionEditor
    Inherits UITypeEditor
    Public Shared ob As Object
    Public Shared modify_object As Object

    Public Overloads Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object

        ' Sets the shared myPageName, which the form also receives as its last argument.
        myPageName = "行组区域"
        Dim row_args As fmRowColumnRegion = New fmRowColumnRegion(modify_object, ob, Nothing, Nothing, myPageName)
        '用对话框填充或者删除这个空间

        row_args.ShowDialog()

        'Apply the value when I press ok!
        If row_args.DialogResult = DialogResult.OK Then

            ' Only item(4) is taken back from the dialog's ob.
            ob.item(4) = row_args.ob.item(4)
        End If

        ' A form shown with ShowDialog is not disposed when the user closes it, so it is disposed
        ' here, after its ob was read.
        row_args.Close()
        row_args.Dispose()


        Return value
    End Function


    'Select the modal editor style
    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    'This method will not indicate the value.
    Public Overloads Overrides Function GetPaintValueSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return False
    End Function

End Class
