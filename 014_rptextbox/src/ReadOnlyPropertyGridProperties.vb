' Changes at run time whether a property grid shows a property as read-only or shows it at all.
' Both methods look up the property's descriptor by name, fetch the ReadOnly or Browsable
' attribute from its collection, and write that attribute's private field through reflection.
Imports System.Reflection
Imports System.ComponentModel

Public Class ReadOnlyPropertyGridProperties
    ''' <summary>
    ''' propertyName must name an existing property of obj; otherwise descriptor is Nothing and
    ''' reading its Attributes fails.
    ''' </summary>
    Public Sub SetPropertyReadOnly(ByVal obj As Object, _
                                         ByVal propertyName As String, _
                                         ByVal [readOnly] As Boolean)
        Dim attributes As System.ComponentModel.AttributeCollection
        Dim fld As System.Reflection.FieldInfo
        Dim descriptor As System.ComponentModel.PropertyDescriptor
        Dim attrType As Type = GetType(System.ComponentModel.ReadOnlyAttribute)
        descriptor = System.ComponentModel.TypeDescriptor.GetProperties(obj)(propertyName)
        attributes = descriptor.Attributes
        fld = attrType.GetField("isReadOnly", _
        System.Reflection.BindingFlags.Instance Or _
        System.Reflection.BindingFlags.NonPublic Or _
        System.Reflection.BindingFlags.CreateInstance)
        ' When the property declares no such attribute, the collection returns the shared Default
        ' instance, which is left untouched, so the property must carry its own attribute for this
        ' method to have any effect.
        If Not attributes(attrType) Is System.ComponentModel.ReadOnlyAttribute.Default Then
            fld.SetValue(attributes(attrType), [readOnly])
        End If
    End Sub
    Public Sub SetPropertyVisibility(ByVal obj As Object,
                                        ByVal propertyName As String,
                                        ByVal visible As Boolean)
        Dim attributes As System.ComponentModel.AttributeCollection
        Dim fld As System.Reflection.FieldInfo
        Dim descriptor As System.ComponentModel.PropertyDescriptor
        Dim attrType As Type = GetType(BrowsableAttribute)
        descriptor = TypeDescriptor.GetProperties(obj)(propertyName)
        attributes = descriptor.Attributes
        fld = attrType.GetField("browsable",
        BindingFlags.Instance Or
        BindingFlags.NonPublic)
        ' The guard works as in SetPropertyReadOnly: a property without its own Browsable
        ' attribute is left unchanged.
        If Not attributes(attrType) Is BrowsableAttribute.Default Then
            fld.SetValue(attributes(attrType), visible)
        End If
    End Sub
End Class
