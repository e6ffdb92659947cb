' Stand-in for the value types and enumerations of the RDL object model (Microsoft.ReportingServices.RdlObjectModel),
' as this project uses them, not the real library. Text forms follow the RDL 2008/2010 schemas.
Imports System.Drawing
Imports System.Globalization
Imports System.Xml.Serialization

Namespace Microsoft.ReportingServices.RdlObjectModel

    Public Enum DataTypes
        [String] = 0
        [Boolean] = 1
        DateTime = 2
        [Integer] = 3
        Float = 4
    End Enum

    Public Enum Operators
        Equal = 0
        [Like] = 1
        NotEqual = 2
        GreaterThan = 3
        GreaterThanOrEqual = 4
        LessThan = 5
        LessThanOrEqual = 6
        TopN = 7
        BottomN = 8
        TopPercent = 9
        BottomPercent = 10
        [In] = 11
        Between = 12
    End Enum

    Public Enum SizeTypes
        Invalid = 0
        Inch = 1
        Cm = 2
        Centimeter = 2
        Mm = 3
        Millimeter = 3
        Point = 4
        Pica = 5
    End Enum

    Public Enum SortDirections
        Ascending = 0
        Descending = 1
    End Enum

    Public Enum Sizings
        AutoSize = 0
        Fit = 1
        FitProportional = 2
        Clip = 3
    End Enum

    Public Enum SourceType
        External = 0
        Embedded = 1
        Database = 2
    End Enum

    Public Enum SecurityTypeEnum
        None = 0
        DataBase = 1
        Windows = 2
        Integrated = 3
    End Enum

    Public Enum KeepWithGroupTypes
        None = 0
        Before = 1
        After = 2
    End Enum

    Public Enum BackgroundGradients
        None = 0
        LeftRight = 1
        TopBottom = 2
        Center = 3
        DiagonalLeft = 4
        DiagonalRight = 5
        HorizontalCenter = 6
        VerticalCenter = 7
    End Enum

    Public Enum BorderStyles
        [Default] = 0
        None = 1
        Dotted = 2
        Dashed = 3
        Solid = 4
        [Double] = 5
        DashDot = 6
        DashDotDot = 7
    End Enum

    Public Enum ChartBorderSkinTypes
        None = 0
        Emboss = 1
        Raised = 2
        Sunken = 3
    End Enum

    Public Enum ChartMarkerTypes
        None = 0
        Auto = 1
        Square = 2
        Circle = 3
        Diamond = 4
        Triangle = 5
        Cross = 6
    End Enum

    Public Enum ChartPalettes
        [Default] = 0
        BrightPastel = 1
        EarthTones = 2
        Excel = 3
        GrayScale = 4
        Light = 5
        Pastel = 6
        SemiTransparent = 7
        Berry = 8
        Chocolate = 9
        Fire = 10
        SeaGreen = 11
        Pacific = 12
        Custom = 13
    End Enum

    Public Enum ChartPositions
        TopCenter = 0
        TopLeft = 1
        TopRight = 2
        LeftTop = 3
        LeftCenter = 4
        LeftBottom = 5
        RightTop = 6
        RightCenter = 7
        RightBottom = 8
        BottomRight = 9
        BottomCenter = 10
        BottomLeft = 11
    End Enum

    ''' <summary>Numbers are what the callers compare with (0 bar, 1 area, 2 line, 3 pie); the RDL text is the schema's.</summary>
    Public Enum ChartTypes
        Bar = 0
        Area = 1
        Line = 2
        ''' <summary>
        ''' Pie carries the schema's Shape text, the RDL chart type under which pies and doughnuts
        ''' fall, with the pie forms left to ChartSubtypes; the schema's Column chart type has no
        ''' member here, so RdlText.Parse throws on "Column" and ReportExpression(Of T).Parse keeps
        ''' that text as an Expression.
        ''' </summary>
        <XmlEnum("Shape")> Pie = 3
        Scatter = 5
        Polar = 6
        Range = 7
    End Enum

    ''' <summary>Numbers are what the callers compare with; the RDL text is the schema's where it has one.</summary>
    Public Enum ChartSubtypes
        Plain = 0
        Stacked = 1
        <XmlEnum("PercentStacked")> Stacked100 = 2
        <XmlEnum("Smooth")> SmoothLine = 3
        <XmlEnum("Stepped")> SteppedLine = 4
        Pie = 5
        <XmlEnum("ExplodedPie")> Exploded = 6
        <XmlEnum("Doughnut")> Donut = 8
        <XmlEnum("ExplodedDoughnut")> DonutExploded = 9
        Gradient = 10
        ExplodedGradient = 11
    End Enum

    Public Enum FontStyles
        [Default] = 0
        Normal = 1
        Italic = 2
    End Enum

    Public Enum FontWeights
        [Default] = 0
        Bold = 1
        Normal = 2
        Thin = 3
        ExtraLight = 4
        Light = 5
        Medium = 6
        SemiBold = 7
        ExtraBold = 8
        Heavy = 9
    End Enum

    Public Enum TextDecorations
        [Default] = 0
        None = 1
        Underline = 2
        LineThrough = 3
        Overline = 4
    End Enum

    ''' <summary>A size with its unit, written as RDL text ("2.5in", "10pt").</summary>
    Public Structure ReportSize
        Private m_value As Double
        Private m_type As SizeTypes

        Public Sub New(value As Double, type As SizeTypes)
            m_value = value
            m_type = type
        End Sub

        Public Sub New(value As Double)
            Me.New(value, SizeTypes.Point)
        End Sub

        Public Property Value As Double
            Get
                Return m_value
            End Get
            Set(v As Double)
                m_value = v
            End Set
        End Property

        Public Property Type As SizeTypes
            Get
                Return m_type
            End Get
            Set(v As SizeTypes)
                m_type = v
            End Set
        End Property

        Public Function ToPoints() As Double
            Select Case m_type
                Case SizeTypes.Inch : Return m_value * 72
                Case SizeTypes.Cm : Return m_value * 72 / 2.54
                Case SizeTypes.Mm : Return m_value * 72 / 25.4
                Case SizeTypes.Pica : Return m_value * 12
                Case Else : Return m_value
            End Select
        End Function

        Public Overrides Function ToString() As String
            Dim unit As String
            Select Case m_type
                Case SizeTypes.Inch : unit = "in"
                Case SizeTypes.Cm : unit = "cm"
                Case SizeTypes.Mm : unit = "mm"
                Case SizeTypes.Pica : unit = "pc"
                Case Else : unit = "pt"
            End Select
            Return m_value.ToString("0.#####", CultureInfo.InvariantCulture) & unit
        End Function

        Public Shared Function Parse(text As String) As ReportSize
            Dim t = text.Trim().ToLowerInvariant()
            Dim units = New String() {"in", "cm", "mm", "pt", "pc"}
            Dim kinds = New SizeTypes() {SizeTypes.Inch, SizeTypes.Cm, SizeTypes.Mm, SizeTypes.Point, SizeTypes.Pica}
            For i = 0 To units.Length - 1
                If t.EndsWith(units(i)) Then
                    Return New ReportSize(Double.Parse(t.Substring(0, t.Length - 2).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture), kinds(i))
                End If
            Next
            Throw New FormatException("Not an RDL size: " & text)
        End Function

        Public Shared Operator =(a As ReportSize, b As ReportSize) As Boolean
            Return a.m_value = b.m_value AndAlso a.m_type = b.m_type
        End Operator

        Public Shared Operator <>(a As ReportSize, b As ReportSize) As Boolean
            Return Not a = b
        End Operator
    End Structure

    ''' <summary>A colour, written as an RDL colour name or #rrggbb.</summary>
    Public Structure ReportColor
        Private m_color As Color

        Public Sub New(color As Color)
            m_color = color
        End Sub

        Public Property Color As Color
            Get
                Return m_color
            End Get
            Set(v As Color)
                m_color = v
            End Set
        End Property

        Public Overrides Function ToString() As String
            If m_color.IsEmpty Then Return "Black"
            If m_color.IsNamedColor AndAlso Not m_color.IsSystemColor Then Return m_color.Name
            If m_color.A = 0 Then Return "Transparent"
            Return String.Format("#{0:x2}{1:x2}{2:x2}", m_color.R, m_color.G, m_color.B)
        End Function

        Public Shared Function Parse(text As String) As ReportColor
            Dim t = text.Trim()
            If t.StartsWith("#") Then
                If t.Length <> 7 AndAlso t.Length <> 9 Then Throw New FormatException("Not an RDL colour: " & text)
                Dim v = Convert.ToUInt32(t.Substring(1), 16)
                If t.Length = 7 Then Return New ReportColor(Color.FromArgb(255, CInt((v >> 16) And 255), CInt((v >> 8) And 255), CInt(v And 255)))
                Return New ReportColor(Color.FromArgb(CInt((v >> 24) And 255), CInt((v >> 16) And 255), CInt((v >> 8) And 255), CInt(v And 255)))
            End If
            Dim c = Color.FromName(t)
            If Not c.IsKnownColor Then Throw New FormatException("Not an RDL colour: " & text)
            Return New ReportColor(c)
        End Function

        Public Shared Operator =(a As ReportColor, b As ReportColor) As Boolean
            Return a.m_color.ToArgb() = b.m_color.ToArgb()
        End Operator

        Public Shared Operator <>(a As ReportColor, b As ReportColor) As Boolean
            Return Not a = b
        End Operator
    End Structure

    ''' <summary>Bytes of an embedded image, written as base64.</summary>
    Public Structure ImageData
        Public Property Bytes As Byte()
    End Structure

    ''' <summary>An untyped RDL expression or constant: the text as written in the RDL.</summary>
    Public Structure ReportExpression
        Private m_text As String
        Private m_dataType As DataTypes

        Public Sub New(text As String)
            m_text = text
        End Sub

        Public Sub New(text As String, dataType As DataTypes)
            m_text = text
            m_dataType = dataType
        End Sub

        Public Property Expression As String
            Get
                Return m_text
            End Get
            Set(v As String)
                m_text = v
            End Set
        End Property

        Public Property Value As String
            Get
                Return m_text
            End Get
            Set(v As String)
                m_text = v
            End Set
        End Property

        Public Property DataType As DataTypes
            Get
                Return m_dataType
            End Get
            Set(v As DataTypes)
                m_dataType = v
            End Set
        End Property

        Public ReadOnly Property IsExpression As Boolean
            Get
                Return m_text IsNot Nothing AndAlso m_text.StartsWith("=")
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return m_text
        End Function

        Public Shared Widening Operator CType(text As String) As ReportExpression
            Return New ReportExpression(text)
        End Operator
    End Structure

    ''' <summary>
    ''' A typed RDL value: either a constant (Value) or an expression / unparsable text (Expression).
    ''' A value never set equals Nothing and is not written.
    ''' </summary>
    Public Structure ReportExpression(Of T)
        Private m_value As T
        Private m_expression As String
        Private m_set As Boolean

        Public Sub New(value As T)
            m_value = value
            m_set = True
        End Sub

        Public Property Value As T
            Get
                Return m_value
            End Get
            Set(v As T)
                m_value = v
                m_expression = Nothing
                m_set = True
            End Set
        End Property

        Public Property Expression As String
            Get
                Return m_expression
            End Get
            Set(v As String)
                m_expression = v
                m_set = True
            End Set
        End Property

        Public ReadOnly Property IsExpression As Boolean
            Get
                Return m_expression IsNot Nothing
            End Get
        End Property

        Friend ReadOnly Property IsSet As Boolean
            Get
                Return m_set OrElse m_expression IsNot Nothing
            End Get
        End Property

        ' The value RDL gives an element left out: read back, never written.
        Friend Shared Function Unset(value As T) As ReportExpression(Of T)
            Dim r As New ReportExpression(Of T)
            r.m_value = value
            Return r
        End Function

        Public Overrides Function ToString() As String
            If m_expression IsNot Nothing Then Return m_expression
            Return RdlText.Format(m_value)
        End Function

        Public Shared Function Parse(text As String) As ReportExpression(Of T)
            Dim r As New ReportExpression(Of T)
            r.m_set = True
            If text Is Nothing OrElse text.StartsWith("=") Then
                r.m_expression = text
                Return r
            End If
            Try
                r.m_value = CType(RdlText.Parse(text, GetType(T)), T)
            Catch ex As Exception
                r.m_expression = text
            End Try
            Return r
        End Function

        Public Shared Operator =(a As ReportExpression(Of T), b As ReportExpression(Of T)) As Boolean
            Return Object.Equals(a.m_value, b.m_value) AndAlso String.Equals(a.m_expression, b.m_expression)
        End Operator

        Public Shared Operator <>(a As ReportExpression(Of T), b As ReportExpression(Of T)) As Boolean
            Return Not a = b
        End Operator

        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is ReportExpression(Of T) AndAlso Me = DirectCast(obj, ReportExpression(Of T))
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return If(m_expression, "").GetHashCode()
        End Function

        Public Shared Widening Operator CType(value As T) As ReportExpression(Of T)
            Return New ReportExpression(Of T)(value)
        End Operator
    End Structure

    ''' <summary>Text forms of RDL values (invariant culture, schema names of enumeration values).</summary>
    Friend Module RdlText
        Function Format(value As Object) As String
            If value Is Nothing Then Return ""
            If TypeOf value Is Boolean Then Return If(CBool(value), "true", "false")
            If TypeOf value Is [Enum] Then
                Dim name = [Enum].GetName(value.GetType(), value)
                If name Is Nothing Then Return CInt(value).ToString(CultureInfo.InvariantCulture)
                Dim f = value.GetType().GetField(name)
                Dim xe = CType(Attribute.GetCustomAttribute(f, GetType(XmlEnumAttribute)), XmlEnumAttribute)
                Return If(xe IsNot Nothing, xe.Name, name)
            End If
            If TypeOf value Is IFormattable Then Return CType(value, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
            Return value.ToString()
        End Function

        Function Parse(text As String, type As Type) As Object
            Dim t = text.Trim()
            If type Is GetType(String) Then Return text
            If type Is GetType(Boolean) Then Return Boolean.Parse(t)
            If type Is GetType(ReportSize) Then Return ReportSize.Parse(t)
            If type Is GetType(ReportColor) Then Return ReportColor.Parse(t)
            If type.IsEnum Then
                For Each f In type.GetFields(System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)
                    Dim xe = CType(Attribute.GetCustomAttribute(f, GetType(XmlEnumAttribute)), XmlEnumAttribute)
                    If String.Equals(If(xe IsNot Nothing, xe.Name, f.Name), t, StringComparison.OrdinalIgnoreCase) Then Return f.GetValue(Nothing)
                Next
                Throw New FormatException("Not a " & type.Name & " value: " & text)
            End If
            Return Convert.ChangeType(t, type, CultureInfo.InvariantCulture)
        End Function
    End Module

End Namespace
