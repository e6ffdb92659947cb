' Stand-in for the classes of the RDL object model (Microsoft.ReportingServices.RdlObjectModel), not the real
' library. Only the members the project uses. Each property maps to the RDL element of the same name (see
' Serialization.vb); elements not modelled here are kept and written back.
Imports System.Collections.ObjectModel
Imports System.Xml.Linq

Namespace Microsoft.ReportingServices.RdlObjectModel

    Public Interface IContainedObject
    End Interface

    ''' <summary>Marks a property that is not an RDL element of its own.</summary>
    <AttributeUsage(AttributeTargets.Property)>
    Friend Class RdlIgnoreAttribute
        Inherits Attribute
    End Class

    ''' <summary>Marks a property written in the report designer namespace (rd:).</summary>
    <AttributeUsage(AttributeTargets.Property)>
    Friend Class RdlDesignerAttribute
        Inherits Attribute
    End Class

    Public MustInherit Class ReportObjectBase
        Implements IContainedObject

        Private m_parent As IContainedObject

        ''' <summary>The object whose list holds this one (set when it is added to a list).</summary>
        <RdlIgnore>
        Public Property Parent As IContainedObject
            Get
                Return m_parent
            End Get
            Friend Set(value As IContainedObject)
                m_parent = value
            End Set
        End Property
    End Class

    Public MustInherit Class ReportObject
        Inherits ReportObjectBase
        ''' <summary>RDL attributes and elements of this object that the model does not know, kept for writing back.</summary>
        Friend ReadOnly Unknown As New List(Of XObject)

        Protected Function NewList(Of T)() As RdlCollection(Of T)
            Return New RdlCollection(Of T)(Me)
        End Function

        ''' <summary>A copy of this object and all it holds, made through its RDL form; the copy has no parent.</summary>
        Public Function DeepClone() As ReportObject
            Return Serialization.RdlSerializer.Copy(Me)
        End Function
    End Class

    ''' <summary>The list type of every list property; items added get this list's owner as Parent.</summary>
    Public Class RdlCollection(Of T)
        Inherits Collection(Of T)
        Private ReadOnly m_owner As IContainedObject

        Public Sub New()
        End Sub

        Public Sub New(owner As IContainedObject)
            m_owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            Adopt(item)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            Adopt(item)
        End Sub

        Private Sub Adopt(item As T)
            Dim o = TryCast(CObj(item), ReportObjectBase)
            If o IsNot Nothing AndAlso m_owner IsNot Nothing Then o.Parent = m_owner
        End Sub
    End Class

    ' ---------------------------------------------------------------- report, sections, body

    Public Class Report
        Inherits ReportObject
        Friend RdlNamespace As String = RdlNs.Rdl2010

        Public Sub New()
            DataSources = NewList(Of DataSource)()
            DataSets = NewList(Of DataSet)()
            ReportSections = NewList(Of ReportSection)()
            ReportSections.Add(New ReportSection())
            ReportParameters = NewList(Of ReportParameter)()
            EmbeddedImages = NewList(Of EmbeddedImage)()
            Variables = NewList(Of Variable)()
        End Sub

        Public Property DataSources As RdlCollection(Of DataSource)
        Public Property DataSets As RdlCollection(Of DataSet)
        Public Property ReportSections As RdlCollection(Of ReportSection)
        Public Property ReportParameters As RdlCollection(Of ReportParameter)
        Public Property Code As String
        Public Property EmbeddedImages As RdlCollection(Of EmbeddedImage)
        Public Property Variables As RdlCollection(Of Variable)

        ''' <summary>The body of the first section.</summary>
        <RdlIgnore>
        Public Property Body As Body
            Get
                Return ReportSections(0).Body
            End Get
            Set(value As Body)
                ReportSections(0).Body = value
            End Set
        End Property

        ''' <summary>The width of the first section.</summary>
        <RdlIgnore>
        Public Property Width As ReportSize
            Get
                Return ReportSections(0).Width
            End Get
            Set(value As ReportSize)
                ReportSections(0).Width = value
            End Set
        End Property

        Public Shared Function Load(path As String) As Report
            Return Load(IO.File.ReadAllBytes(path))
        End Function

        Public Shared Function Load(rdl As Byte()) As Report
            Using ms As New IO.MemoryStream(rdl)
                Return CType(New Serialization.RdlSerializer().Deserialize(ms), Report)
            End Using
        End Function
    End Class

    Public Class ReportSection
        Inherits ReportObject
        Public Sub New()
            Body = New Body()
            Width = New ReportSize(6.5, SizeTypes.Inch)
            ' RDL 2010 requires a Page element in every ReportSection, and this stub has no Page
            ' property, unlike the real ReportSection, so it adds an empty Page element to the
            ' kept unknown elements.
            Unknown.Add(New XElement(XName.Get("Page", RdlNs.Rdl2010)))
        End Sub
        Public Property Body As Body
        Public Property Width As ReportSize
    End Class

    Public Class Body
        Inherits ReportObject
        Public Sub New()
            ReportItems = NewList(Of ReportItem)()
            Height = New ReportSize(2, SizeTypes.Inch)
        End Sub
        Public Property ReportItems As RdlCollection(Of ReportItem)
        Public Property Height As ReportSize
        Public Property Style As Style
    End Class

    ' ---------------------------------------------------------------- report items

    Public MustInherit Class ReportElement
        Inherits ReportObject
        Public Property Style As Style
    End Class

    Public MustInherit Class ReportItem
        Inherits ReportElement
        Public Property Name As String
        Public Property ActionInfo As ActionInfo
        Public Property Top As ReportSize
        Public Property Left As ReportSize
        Public Property Height As ReportSize
        Public Property Width As ReportSize
        Public Property ToolTip As ReportExpression
        Public Property DocumentMapLabel As ReportExpression
    End Class

    ''' <summary>A report item of a kind the model does not cover, kept as its RDL element.</summary>
    Public Class UnmodelledReportItem
        Inherits ReportItem
        Friend Raw As XElement
    End Class

    Public MustInherit Class DataRegion
        Inherits ReportItem
        Public Property DataSetName As String
        Public Property Filters As RdlCollection(Of Filter)
    End Class

    Public Class Textbox
        Inherits ReportItem
        Public Sub New()
            Paragraphs = NewList(Of Paragraph)()
            Dim p As New Paragraph()
            p.TextRuns.Add(New TextRun())
            Paragraphs.Add(p)
        End Sub
        Public Property CanGrow As Boolean
        Public Property CanShrink As Boolean
        Public Property Paragraphs As RdlCollection(Of Paragraph)
        Public Property UserSort As UserSort
    End Class

    Public Class Paragraph
        Inherits ReportElement
        Public Sub New()
            TextRuns = NewList(Of TextRun)()
        End Sub
        Public Property TextRuns As RdlCollection(Of TextRun)
    End Class

    Public Class TextRun
        Inherits ReportElement
        Public Sub New()
            Value = New ReportExpression("")
        End Sub
        Public Property Value As ReportExpression
        Public Property ActionInfo As ActionInfo
    End Class

    Public Class UserSort
        Inherits ReportObject
        Public Property SortExpression As ReportExpression
        Public Property SortExpressionScope As String
    End Class

    Public Class Image
        Inherits ReportItem
        Public Property Source As SourceType
        Public Property Value As ReportExpression
        Public Property Sizing As ReportExpression(Of Sizings)
    End Class

    Public Class EmbeddedImage
        Inherits ReportObject
        Public Property Name As String
        Public Property MIMEType As String
        Public Property ImageData As ImageData
    End Class

    ' ---------------------------------------------------------------- style

    Public Class Style
        Inherits ReportObject
        Public Property Border As Border
        Public Property BackgroundColor As ReportExpression(Of ReportColor)
        Public Property BackgroundGradientType As ReportExpression(Of BackgroundGradients)
        Public Property FontStyle As ReportExpression(Of FontStyles)
        Public Property FontFamily As ReportExpression
        ' Left out, FontSize is RDL's default 10pt (a font of size 0 cannot be made).
        Public Property FontSize As ReportExpression(Of ReportSize)
            Get
                Return If(m_fontSize.IsSet, m_fontSize, ReportExpression(Of ReportSize).Unset(New ReportSize(10, SizeTypes.Point)))
            End Get
            Set(v As ReportExpression(Of ReportSize))
                m_fontSize = v
            End Set
        End Property
        Private m_fontSize As ReportExpression(Of ReportSize)
        Public Property FontWeight As ReportExpression(Of FontWeights)
        Public Property TextDecoration As ReportExpression(Of TextDecorations)
        Public Property Color As ReportExpression(Of ReportColor)
    End Class

    Public Class Border
        Inherits ReportObject
        Public Property Color As ReportExpression(Of ReportColor)
        Public Property Style As ReportExpression(Of BorderStyles)
        Public Property Width As ReportExpression(Of ReportSize)
    End Class

    Public Class Visibility
        Inherits ReportObject
        Public Property Hidden As ReportExpression(Of Boolean)
        Public Property ToggleItem As String
    End Class

    ' ---------------------------------------------------------------- actions

    Public Class ActionInfo
        Inherits ReportObject
        Public Sub New()
            Actions = NewList(Of Action)()
        End Sub
        Public Property Actions As RdlCollection(Of Action)
    End Class

    Public Class Action
        Inherits ReportObject
        Public Property Drillthrough As Drillthrough
    End Class

    Public Class Drillthrough
        Inherits ReportObject
        Public Sub New()
            Parameters = NewList(Of Parameter)()
        End Sub
        Public Property ReportName As ReportExpression
        Public Property Parameters As RdlCollection(Of Parameter)
    End Class

    Public Class Parameter
        Inherits ReportObject
        Public Property Name As String
        Public Property Value As ReportExpression
    End Class

    ' ---------------------------------------------------------------- tablix

    Public Class Tablix
        Inherits DataRegion
        Public Sub New()
            TablixBody = New TablixBody()
            TablixColumnHierarchy = New TablixHierarchy()
            TablixRowHierarchy = New TablixHierarchy()
            Filters = NewList(Of Filter)()
        End Sub
        Public Property TablixCorner As TablixCorner
        Public Property TablixBody As TablixBody
        Public Property TablixColumnHierarchy As TablixHierarchy
        Public Property TablixRowHierarchy As TablixHierarchy

        ''' <summary>Every group of the row and column hierarchies, outer groups first.</summary>
        Public ReadOnly Property AllGroups As IEnumerable(Of Group)
            Get
                Dim result As New List(Of Group)
                For Each h In New TablixHierarchy() {TablixRowHierarchy, TablixColumnHierarchy}
                    If h IsNot Nothing Then CollectGroups(h.TablixMembers, result)
                Next
                Return result
            End Get
        End Property

        Private Shared Sub CollectGroups(members As IList(Of TablixMember), result As List(Of Group))
            If members Is Nothing Then Return
            For Each m In members
                If m.Group IsNot Nothing Then result.Add(m.Group)
                CollectGroups(m.TablixMembers, result)
            Next
        End Sub
    End Class

    Public Class TablixBody
        Inherits ReportObject
        Public Sub New()
            TablixColumns = NewList(Of TablixColumn)()
            TablixRows = NewList(Of TablixRow)()
        End Sub
        Public Property TablixColumns As RdlCollection(Of TablixColumn)
        Public Property TablixRows As RdlCollection(Of TablixRow)
    End Class

    Public Class TablixColumn
        Inherits ReportObject
        Public Property Width As ReportSize
    End Class

    Public Class TablixRow
        Inherits ReportObject
        Public Sub New()
            TablixCells = NewList(Of TablixCell)()
        End Sub
        Public Property Height As ReportSize
        Public Property TablixCells As RdlCollection(Of TablixCell)
    End Class

    Public Class TablixCell
        Inherits ReportObject
        Public Property CellContents As CellContents
    End Class

    Public Class CellContents
        Inherits ReportObject
        ''' <summary>Written as the item's own element (Textbox, Tablix, ...).</summary>
        Public Property ReportItem As ReportItem
    End Class

    Public Class TablixCorner
        Inherits ReportObject
        Public Sub New()
            TablixCornerRows = NewList(Of TablixCornerRow)()
        End Sub
        Public Property TablixCornerRows As RdlCollection(Of TablixCornerRow)
    End Class

    ''' <summary>A corner row is the list of its cells.</summary>
    Public Class TablixCornerRow
        Inherits RdlCollection(Of TablixCornerCell)
    End Class

    Public Class TablixCornerCell
        Inherits ReportObject
        Public Property CellContents As CellContents
    End Class

    Public Class TablixHierarchy
        Inherits ReportObject
        Public Sub New()
            TablixMembers = NewList(Of TablixMember)()
        End Sub
        Public Property TablixMembers As RdlCollection(Of TablixMember)
    End Class

    Public Class TablixMember
        Inherits ReportObject
        Public Sub New()
            SortExpressions = NewList(Of SortExpression)()
            TablixMembers = NewList(Of TablixMember)()
            Visibility = New Visibility()
        End Sub
        Public Property Group As Group
        Public Property SortExpressions As RdlCollection(Of SortExpression)
        Public Property TablixHeader As TablixHeader
        Public Property TablixMembers As RdlCollection(Of TablixMember)
        Public Property Visibility As Visibility
        Public Property KeepWithGroup As KeepWithGroupTypes
    End Class

    Public Class TablixHeader
        Inherits ReportObject
        Public Sub New()
            CellContents = New CellContents()
        End Sub
        Public Property Size As ReportSize
        Public Property CellContents As CellContents
    End Class

    Public Class Group
        Inherits ReportObject
        Public Sub New()
            GroupExpressions = NewList(Of ReportExpression)()
            Filters = NewList(Of Filter)()
        End Sub
        Public Property Name As String
        Public Property GroupExpressions As RdlCollection(Of ReportExpression)
        Public Property Filters As RdlCollection(Of Filter)
    End Class

    Public Class SortExpression
        Inherits ReportObject
        Public Property Value As ReportExpression
        Public Property Direction As SortDirections
    End Class

    Public Class Filter
        Inherits ReportObject
        Public Sub New()
            FilterValues = NewList(Of ReportExpression)()
        End Sub
        Public Property FilterExpression As ReportExpression
        Public Property [Operator] As Operators
        Public Property FilterValues As RdlCollection(Of ReportExpression)
    End Class

    ' ---------------------------------------------------------------- chart

    Public Class Chart
        Inherits DataRegion
        Public Sub New()
            ChartSeriesHierarchy = New ChartHierarchy()
            ChartCategoryHierarchy = New ChartHierarchy()
            ChartAreas = NewList(Of ChartArea)()
            ChartLegends = NewList(Of ChartLegend)()
            ChartTitles = NewList(Of ChartTitle)()
            Filters = NewList(Of Filter)()
        End Sub
        Public Property ChartCategoryHierarchy As ChartHierarchy
        Public Property ChartSeriesHierarchy As ChartHierarchy
        Public Property ChartData As ChartData
        Public Property ChartAreas As RdlCollection(Of ChartArea)
        Public Property ChartLegends As RdlCollection(Of ChartLegend)
        Public Property ChartTitles As RdlCollection(Of ChartTitle)
        Public Property Palette As ReportExpression(Of ChartPalettes)
        Public Property ChartBorderSkin As ChartBorderSkin
    End Class

    Public Class ChartHierarchy
        Inherits ReportObject
        Public Sub New()
            ChartMembers = NewList(Of ChartMember)()
        End Sub
        Public Property ChartMembers As RdlCollection(Of ChartMember)
    End Class

    Public Class ChartMember
        Inherits ReportObject
        Public Sub New()
            ChartMembers = NewList(Of ChartMember)()
            SortExpressions = NewList(Of SortExpression)()
        End Sub
        Public Property Group As Group
        Public Property SortExpressions As RdlCollection(Of SortExpression)
        Public Property ChartMembers As RdlCollection(Of ChartMember)
        Public Property Label As ReportExpression
    End Class

    Public Class ChartData
        Inherits ReportObject
        Public Sub New()
            ChartSeriesCollection = NewList(Of ChartSeries)()
        End Sub
        Public Property ChartSeriesCollection As RdlCollection(Of ChartSeries)
    End Class

    Public Class ChartSeries
        Inherits ReportObject
        Public Sub New()
            ChartDataPoints = NewList(Of ChartDataPoint)()
            CustomProperties = NewList(Of CustomProperty)()
        End Sub
        Public Property Name As String
        Public Property ChartDataPoints As RdlCollection(Of ChartDataPoint)
        Public Property Type As ReportExpression(Of ChartTypes)
        Public Property Subtype As ReportExpression(Of ChartSubtypes)
        Public Property CustomProperties As RdlCollection(Of CustomProperty)
        Public Property ChartItemInLegend As ChartItemInLegend
    End Class

    Public Class ChartDataPoint
        Inherits ReportObject
        Public Sub New()
            ChartDataPointValues = New ChartDataPointValues()
        End Sub
        Public Property ChartDataPointValues As ChartDataPointValues
        Public Property ChartDataLabel As ChartDataLabel
        Public Property ActionInfo As ActionInfo
        Public Property ToolTip As ReportExpression
        Public Property ChartMarker As ChartMarker
        Public Property ChartItemInLegend As ChartItemInLegend
    End Class

    Public Class ChartDataPointValues
        Inherits ReportObject
        Public Property Y As ReportExpression
    End Class

    Public Class ChartDataLabel
        Inherits ReportObject
        Public Property Label As ReportExpression
        Public Property Visible As ReportExpression(Of Boolean)
    End Class

    Public Class ChartMarker
        Inherits ReportObject
        Public Property Type As ReportExpression(Of ChartMarkerTypes)
        Public Property Size As ReportExpression(Of ReportSize)
    End Class

    Public Class ChartItemInLegend
        Inherits ReportObject
        Public Property LegendText As ReportExpression
    End Class

    Public Class CustomProperty
        Inherits ReportObject
        Public Property Name As ReportExpression
        Public Property Value As ReportExpression
    End Class

    Public Class ChartArea
        Inherits ReportObject
        Public Sub New()
            ChartCategoryAxes = NewList(Of ChartAxis)()
            ChartValueAxes = NewList(Of ChartAxis)()
        End Sub
        Public Property Name As String
        Public Property ChartCategoryAxes As RdlCollection(Of ChartAxis)
        Public Property ChartValueAxes As RdlCollection(Of ChartAxis)
        Public Property ChartThreeDProperties As ChartThreeDProperties
    End Class

    Public Class ChartAxis
        Inherits ReportObject
        Public Property Name As String
    End Class

    Public Class ChartThreeDProperties
        Inherits ReportObject
        Public Property Enabled As ReportExpression(Of Boolean)
        Public Property Clustered As ReportExpression(Of Boolean)
    End Class

    Public Class ChartLegend
        Inherits ReportObject
        Public Property Name As String
        Public Property Position As ReportExpression(Of ChartPositions)
    End Class

    Public Class ChartTitle
        Inherits ReportObject
        Public Property Name As String
        Public Property Caption As ReportExpression
        Public Property ActionInfo As ActionInfo
    End Class

    Public Class ChartBorderSkin
        Inherits ReportObject
        Public Property ChartBorderSkinType As ReportExpression(Of ChartBorderSkinTypes)
    End Class

    ' ---------------------------------------------------------------- gauges

    Public Class GaugePanel
        Inherits DataRegion
        Public Sub New()
            LinearGauges = NewList(Of LinearGauge)()
            RadialGauges = NewList(Of RadialGauge)()
            GaugeLabels = NewList(Of GaugeLabel)()
            Filters = NewList(Of Filter)()
        End Sub
        Public Property LinearGauges As RdlCollection(Of LinearGauge)
        Public Property RadialGauges As RdlCollection(Of RadialGauge)
        Public Property GaugeLabels As RdlCollection(Of GaugeLabel)
    End Class

    Public MustInherit Class GaugePanelItem
        Inherits ReportObject
        Public Property Name As String
        Public Property ActionInfo As ActionInfo
        Public Property ToolTip As ReportExpression
    End Class

    Public MustInherit Class Gauge
        Inherits GaugePanelItem
        Public Sub New()
            GaugeScales = NewList(Of GaugeScale)()
        End Sub
        Public Property GaugeScales As RdlCollection(Of GaugeScale)
    End Class

    Public Class RadialGauge
        Inherits Gauge
    End Class

    Public Class LinearGauge
        Inherits Gauge
    End Class

    Public Class GaugeLabel
        Inherits GaugePanelItem
        Public Property Text As ReportExpression
        Public Property ParentItem As String
    End Class

    Public MustInherit Class GaugeScale
        Inherits ReportObject
        Public Sub New()
            GaugePointers = NewList(Of GaugePointer)()
            ScaleRanges = NewList(Of ScaleRange)()
        End Sub
        Public Property Name As String
        Public Property GaugePointers As RdlCollection(Of GaugePointer)
        Public Property ScaleRanges As RdlCollection(Of ScaleRange)
        Public Property MinimumValue As GaugeInputValue
        Public Property MaximumValue As GaugeInputValue
        Public Property ActionInfo As ActionInfo
        Public Property ToolTip As ReportExpression
    End Class

    Public Class RadialScale
        Inherits GaugeScale
    End Class

    Public Class LinearScale
        Inherits GaugeScale
    End Class

    Public MustInherit Class GaugePointer
        Inherits ReportObject
        Public Property Name As String
        Public Property Style As Style
        Public Property GaugeInputValue As GaugeInputValue
        Public Property ActionInfo As ActionInfo
        Public Property ToolTip As ReportExpression
    End Class

    Public Class RadialPointer
        Inherits GaugePointer
    End Class

    Public Class LinearPointer
        Inherits GaugePointer
    End Class

    Public Class ScaleRange
        Inherits ReportObject
        Public Property Name As String
        Public Property Style As Style
        Public Property StartValue As GaugeInputValue
        Public Property EndValue As GaugeInputValue
        Public Property ToolTip As ReportExpression
    End Class

    Public Class GaugeInputValue
        Inherits ReportObject
        Public Property Value As ReportExpression
    End Class

    ' ---------------------------------------------------------------- data

    Public Class DataSource
        Inherits ReportObject
        Public Property Name As String
        Public Property ConnectionProperties As ConnectionProperties
        Public Property DataSourceReference As String
        <RdlDesigner>
        Public Property SecurityType As SecurityTypeEnum
        Public ReadOnly Property IsReference As Boolean
            Get
                Return DataSourceReference IsNot Nothing
            End Get
        End Property
    End Class

    Public Class ConnectionProperties
        Inherits ReportObject
        Public Property DataProvider As String
        Public Property ConnectString As ReportExpression
        Public Property IntegratedSecurity As Boolean
    End Class

    Public Class DataSourceCredentials
        Inherits ReportObject
    End Class

    Public MustInherit Class DataSetBase
        Inherits ReportObject
        Public Property Name As String
    End Class

    Public Class DataSet
        Inherits DataSetBase
        Public Sub New()
            Fields = NewList(Of Field)()
            Filters = NewList(Of Filter)()
        End Sub
        Public Property Query As Query
        Public Property Fields As RdlCollection(Of Field)
        Public Property Filters As RdlCollection(Of Filter)
    End Class

    Public MustInherit Class QueryBase
        Inherits ReportObject
        Public Property CommandText As ReportExpression
    End Class

    Public Class Query
        Inherits QueryBase
        Public Property DataSourceName As String
    End Class

    Public Class Field
        Inherits ReportObject
        Public Property Name As String
        Public Property DataField As String
        <RdlDesigner>
        Public Property TypeName As String
        <RdlDesigner>
        Public Property DefaultAggregateExpression As String
    End Class

    Public Class ReportParameter
        Inherits ReportObject
        Public Property Name As String
        Public Property DataType As DataTypes
        Public Property Nullable As Boolean
        Public Property DefaultValue As DefaultValue
        Public Property Prompt As ReportExpression
        Public Property ValidValues As ValidValues
        Public Property Hidden As Boolean
        Public Property MultiValue As Boolean
    End Class

    Public Class DefaultValue
        Inherits ReportObject
        Public Sub New()
            Values = NewList(Of ReportExpression?)()
        End Sub
        Public Property DataSetReference As DataSetReference
        Public Property Values As RdlCollection(Of ReportExpression?)
    End Class

    Public Class ValidValues
        Inherits ReportObject
        Public Sub New()
            ParameterValues = NewList(Of ParameterValue)()
        End Sub
        Public Property DataSetReference As DataSetReference
        Public Property ParameterValues As RdlCollection(Of ParameterValue)
    End Class

    Public Class ParameterValue
        Inherits ReportObject
        Public Property Value As ReportExpression?
        Public Property Label As ReportExpression
    End Class

    Public Class DataSetReference
        Inherits ReportObject
        Public Property DataSetName As String
        Public Property ValueField As String
        Public Property LabelField As String
    End Class

    Public Class Variable
        Inherits ReportObject
        Public Property Name As String
        Public Property Value As ReportExpression
    End Class

End Namespace
