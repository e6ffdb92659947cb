' Changes, through reflection on private fields, the read-only and visibility flags that a
' PropertyGrid reads from ReadOnlyAttribute and BrowsableAttribute, so a named property can be
' locked or hidden at run time.
Imports System.ComponentModel
Imports System.Reflection
Public Class ReadOnlyPropertyGridProperties
    ' 设置对象只读
    Public Sub SetPropertyReadOnly(ByVal obj As Object, ByVal propertyName As String, ByVal [readOnly] As Boolean)
        Dim type As Type = GetType(ReadOnlyAttribute)
        Dim props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(obj)
        ' props(propertyName) is Nothing for an unknown name, which makes this line throw.
        Dim attrs As AttributeCollection = props(propertyName).Attributes
        Dim field As FieldInfo = type.GetField( _
                 "isReadOnly", BindingFlags.NonPublic _
                 Or BindingFlags.Instance Or BindingFlags.CreateInstance)
        ' Writes the private field of the attribute instance the descriptor returns, so the change
        ' lands on that attribute object, not on a value of obj.
        field.SetValue(attrs(type), [readOnly])
    End Sub
    ' 设置对象可见性
    Public Sub SetPropertyVisibility(ByVal obj As Object, ByVal propertyName As String, ByVal visible As Boolean)
        Dim type As Type = GetType(BrowsableAttribute)
        Dim props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(obj)
        Dim attrs As AttributeCollection = props(propertyName).Attributes
        Dim field As FieldInfo = type.GetField( _
                "browsable", BindingFlags.NonPublic Or BindingFlags.Instance)
        field.SetValue(attrs(type), visible)
    End Sub
End Class
