Imports System.ComponentModel
Imports System.Reflection
Public Class ReadOnlyPropertyGridProperties


    ''' <summary>
    ''' Flips the private isReadOnly field of the property's ReadOnlyAttribute through reflection.
    ''' </summary>
    Public Sub SetPropertyReadOnly(ByVal obj As Object, ByVal propertyName As String, ByVal [readOnly] As Boolean)
        ' Gets the attributes for the property.   
        Dim attrType As Type = GetType(ReadOnlyAttribute)
        Dim props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(obj)
        ' Throws NullReferenceException if propertyName doesn't match a property of obj.
        Dim attrs As AttributeCollection = props(propertyName).Attributes

        ' Gets the ReadOnly attribute and sets it to the specified parameter value.   
        Dim finfo As FieldInfo = attrType.GetField("isReadOnly", _
        BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.CreateInstance)

        ' Property descriptors are cached per type, so this changes the attribute for every
        ' instance of obj's class. When the property has no ReadOnlyAttribute, the indexer returns
        ' the shared default instance, which is left unchanged.
        If Not attrs(attrType) Is ReadOnlyAttribute.Default Then
            finfo.SetValue(attrs(attrType), [readOnly])
        End If
        ' If you want to notify PropertyGrid of the changes automatically, no additional works are required.   
        ' Otherwise, MemberDescriptorChanged or PropertyValueChanged event must be raised.   

    End Sub

    ''' <summary>
    ''' Same reflection approach, using BrowsableAttribute's private browsable field, with the same
    ''' per-type effect; the shared default instance is left unchanged here too.
    ''' </summary>
    Public Sub SetPropertyVisibility(ByVal obj As Object, ByVal propertyName As String, ByVal visible As Boolean)
        ' Gets the attributes for the property.   
        Dim attrType As Type = GetType(BrowsableAttribute)
        Dim props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(obj)
        Dim attrs As AttributeCollection = props(propertyName).Attributes

        ' Gets the Browsable attribute and sets it to the specified parameter value.   
        Dim finfo As FieldInfo = attrType.GetField("browsable", BindingFlags.Instance Or BindingFlags.NonPublic)

        If Not attrs(attrType) Is BrowsableAttribute.Default Then
            finfo.SetValue(attrs(attrType), visible)
        End If
        ' If you want to notify PropertyGrid of the changes automatically, no additional works are required.   
        ' Otherwise, MemberDescriptorChanged or PropertyValueChanged event must be raised.   

    End Sub
End Class
