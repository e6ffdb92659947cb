Option Strict On
Option Explicit On


Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("rp_chart.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property name0() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name0", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name10", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name11() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name11", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name12() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name12", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name13() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name13", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name14() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name14", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name15", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name17() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name17", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name18() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name18", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name19() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name19", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name20", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name21() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name21", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name22() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name22", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name23() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name23", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name24", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name25() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name25", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name26", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name27() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name27", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name28() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name28", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name29() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name29", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name30() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name30", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name31() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name31", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name33() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name33", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name34() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name34", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name35() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name35", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name36() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name36", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name37() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name37", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name5", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name6() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name6", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name7() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name7", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name8", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property name9() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("name9", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
