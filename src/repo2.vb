' Wraps an embedded Crystal Reports layout in a typed report class and a component that builds it
' for report caching. repo2 tells the engine which embedded resource to load through its
' resource-name properties, and exposes each layout section by its fixed position in the report
' definition. Cachedrepo2 implements ICachedReport, so a viewer or cache can ask it for a fresh
' repo2 through CreateReport. It reports caching as on, database logon information as not shared,
' and the library's default timeout. Every property setter in both classes discards the assigned
' value, so each reported setting stays fixed.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System
Imports System.ComponentModel

Public Class repo2
    Inherits ReportClass

    ''' <summary>
    ''' Short file name of the layout. The setter ignores assignments, so the name cannot be changed
    ''' at run time.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "repo2.rpt"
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

    ''' <summary>
    ''' Namespace-qualified resource name. The embedded .rpt must be stored under exactly this name
    ''' in the assembly, or the engine cannot find the layout.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "controlcajas.repo2.rpt"
        End Get
        Set
            '''Do nothing
        End Set
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section1() As Section
        Get
            ' The section properties index ReportDefinition.Sections by position, 0 through 6
            ' here. Adding, removing or reordering sections in the layout shifts which section
            ' each property returns.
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
    Public ReadOnly Property GroupHeaderSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section3() As Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupFooterSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section4() As Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section5() As Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property
End Class

<ToolboxBitmapAttribute(GetType(ExportOptions),"report.bmp")>  _
Public Class Cachedrepo2
    Inherits System.ComponentModel.Component
    Implements ICachedReport

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        '''NOTE: If the customized cache key can't be created for any reason, then return Nothing. This will
        '''cause a cache key to be created by the default standard caching policy (or by a custom caching
        '''policy if there is one.
        Return Nothing
    End Function

    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As repo2
        ' Each call builds a new report instance. Copying Site ties the report to the same
        ' container or designer as this component.
        rpt = New repo2()
        rpt.Site = Me.Site
        Return rpt
    End Function

    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return true
        End Get
        Set
            '''' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Returning false tells the cache not to share database logon information between report
    ''' instances.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set
            '''' Do nothing
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Uses the library's standard timeout constant rather than a value specific to this
            ' report.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
            '''' Do nothing
        End Set
    End Property
End Class
