''' <summary>
''' Modal editor that opens a PWDChar form and returns its Result, seeding the form from the shared
''' PWDvalue field.
''' </summary>
Public Class PWDCharEdit
    Inherits System.Drawing.Design.UITypeEditor
    ''' <summary>
    ''' Shared across all editor instances; whatever code last set it decides what the form starts
    ''' with.
    ''' </summary>
    Public Shared PWDvalue As String

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object

        Dim dd As New PWDChar

        If Not value Is Nothing Then
            ' Seeds from PWDvalue, not from value; value only decides whether seeding happens.
            dd.Result = PWDvalue
        End If

        dd.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
        dd.ShowDialog()

        ' Result is read before Dispose, so the returned value is taken while the form is still
        ' live.
        Dim edited As Object = dd.Result
        dd.Dispose()
        Return edited
    End Function 'EditValue

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return System.Drawing.Design.UITypeEditorEditStyle.Modal
    End Function 'GetEditStyle

    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function 'GetPaintValueSupported
End Class
