' Wraps the embedded Crystal Reports layout repocancelados.rpt in a typed report class and a
' component that builds it for caching. The report class names its resource and exposes nine
' layout sections by position, including two nested groups with headers and footers. It also
' exposes two parameter fields by their position in the data definition. Cachedrepocancelados
' implements ICachedReport, and CreateReport hands out a fresh repocancelados each time. Setters
' in both classes discard assigned values, and Option Strict Off permits late binding and implicit
' conversions throughout.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System
Imports System.ComponentModel

Public Class repocancelados
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "repocancelados.rpt"
        End Get
        Set
            '''Do nothing
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return true
        End Get
        Set
            '''Do nothing
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            ' The embedded .rpt must be stored under this namespace-qualified name for the engine
            ' to find the layout.
            Return "controlcajas.repocancelados.rpt"
        End Get
        Set
            '''Do nothing
        End Set
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section1() As Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section2() As Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupHeaderSection2() As Section
        Get
            ' Group headers open from outer to inner, so GroupHeaderSection2 at index 2 comes
            ' before GroupHeaderSection1 at index 3. The numbers in the names do not follow the
            ' section order.
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupHeaderSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section3() As Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupFooterSection1() As Section
        Get
            ' Footers close in the reverse order of the headers: GroupFooterSection1 at index 5
            ' comes before GroupFooterSection2 at index 6.
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupFooterSection2() As Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section4() As Section
        Get
            ' Indexes 7 and 8 are the last two sections. Any change to the layout's section list
            ' shifts these positions.
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section5() As Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_Fechainicancela() As IParameterField
        Get
            ' Parameters are looked up by position in ParameterFields. Indexes 0 and 1 must match
            ' the order of the two parameters in the report definition; reordering them there
            ' swaps what these properties return.
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_fechafincancela() As IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property
End Class

<ToolboxBitmapAttribute(GetType(ExportOptions),"report.bmp")>  _
Public Class Cachedrepocancelados
    Inherits System.ComponentModel.Component
    Implements ICachedReport

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        '''NOTE: If the customized cache key can't be created for any reason, then return Nothing. This will
        '''cause a cache key to be created by the default standard caching policy (or by a custom caching
        '''policy if there is one.
        Return Nothing
    End Function

    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As repocancelados
        rpt = New repocancelados()
        ' Builds a new instance on every call and gives it this component's Site, so it belongs to
        ' the same container.
        rpt.Site = Me.Site
        Return rpt
    End Function

    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' True lets the caching layer keep built reports. Because GetCustomizedCacheKey
            ' returns Nothing, the cache policy chooses the key.
            Return true
        End Get
        Set
            '''' Do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' False keeps database logon information from being shared between report instances.
            Return false
        End Get
        Set
            '''' Do nothing
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Same library default timeout as Cachedrepo2 uses.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
            '''' Do nothing
        End Set
    End Property
End Class
