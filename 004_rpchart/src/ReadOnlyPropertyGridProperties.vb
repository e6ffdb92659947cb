Imports System.Reflection
Imports System

Imports System.ComponentModel

''' <summary>
''' Changes ReadOnly or Browsable at run time by writing the private field of the attribute instance
''' attached to the property.
''' </summary>
Public Class ReadOnlyPropertyGridProperties
    Public Sub SetPropertyReadOnly(ByVal obj As Object, ByVal propertyName As String, ByVal [readOnly] As Boolean)
        Dim attributeType As Type = GetType(ReadOnlyAttribute)
        Dim props As PropertyDescriptorCollection = _
            TypeDescriptor.GetProperties(obj)
        ' propertyName must name a property that exists on obj.
        Dim attrs As AttributeCollection = props(propertyName).Attributes
        Dim fld As FieldInfo = attributeType.GetField("isReadOnly", _
            (System.Reflection.BindingFlags.NonPublic Or _
            (System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.CreateInstance)))
        If fld Is Nothing Then fld = attributeType.GetField("<IsReadOnly>k__BackingField", BindingFlags.Instance Or BindingFlags.NonPublic) ' Mono's name
        ' The property should declare its own ReadOnlyAttribute. Without one, the indexer returns
        ' the shared default instance, which is left unchanged.
        If Not attrs(attributeType) Is ReadOnlyAttribute.Default Then
            fld.SetValue(attrs(attributeType), [readOnly])
        End If
    End Sub
    Public Sub SetPropertyVisibility(ByVal obj As Object, ByVal propertyName As String, ByVal visible As Boolean)
        Dim attributeType As Type = GetType(BrowsableAttribute)
        Dim props As PropertyDescriptorCollection = _
            TypeDescriptor.GetProperties(obj)
        Dim attrs As AttributeCollection = props(propertyName).Attributes
        Dim fld As FieldInfo = attributeType.GetField("browsable", _
        System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        If fld Is Nothing Then fld = attributeType.GetField("<Browsable>k__BackingField", BindingFlags.Instance Or BindingFlags.NonPublic) ' Mono's name
        ' The same rule applies here: without a declared Browsable, the shared default instance is
        ' left unchanged.
        If Not attrs(attributeType) Is BrowsableAttribute.Default Then
            fld.SetValue(attrs(attributeType), visible)
        End If
    End Sub

End Class
