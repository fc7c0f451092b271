' Stand-in for the Crystal Reports engine (a renderer that can't be had here): only the members
' that the typed reports call. A ReportDocument loads its definition from the embedded resource
' that FullResourceName names, in its class's assembly, and fails when it is missing. The .rpt is
' plain text: one section name a line, in section order, and a line {?Name} for each parameter
' field, in order.
Imports System.ComponentModel
Imports System.IO
Imports CrystalDecisions.Shared

Namespace Global.CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Inherits Component

        Private loadedDefinition As ReportDefinition
        Private loadedData As DataDefinition

        Public Overridable Property ResourceName As String
        Public Overridable Property FullResourceName As String
        Public Overridable Property NewGenerator As Boolean

        Public ReadOnly Property ReportDefinition As ReportDefinition
            Get
                Load()
                Return loadedDefinition
            End Get
        End Property

        Public ReadOnly Property DataDefinition As DataDefinition
            Get
                Load()
                Return loadedData
            End Get
        End Property

        Private Sub Load()
            If loadedDefinition IsNot Nothing Then Return
            Dim stream As Stream = Me.GetType().Assembly.GetManifestResourceStream(FullResourceName)
            If stream Is Nothing Then Throw New FileNotFoundException("Load report failed: no embedded report " & FullResourceName)
            Dim definition As New ReportDefinition, data As New DataDefinition
            Using reader As New StreamReader(stream)
                Dim line As String = reader.ReadLine()
                While line IsNot Nothing
                    line = line.Trim()
                    If line.StartsWith("{?") AndAlso line.EndsWith("}") Then
                        data.ParameterFields.Add(New ParameterFieldDefinition(line.Substring(2, line.Length - 3)))
                    ElseIf line <> "" Then
                        definition.Sections.Add(New Section(line))
                    End If
                    line = reader.ReadLine()
                End While
            End Using
            loadedDefinition = definition
            loadedData = data
        End Sub
    End Class

    Public Class ReportClass
        Inherits ReportDocument
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections As New List(Of Section)
    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New List(Of ParameterFieldDefinition)
    End Class

    Public Class Section
        Public ReadOnly Property Name As String

        Friend Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class ParameterFieldDefinition
        Implements IParameterField

        Public ReadOnly Property Name As String Implements IParameterField.Name

        Friend Sub New(name As String)
            Me.Name = name
        End Sub
    End Class
End Namespace

Namespace Global.CrystalDecisions.Shared

    Public Interface IParameterField
        ReadOnly Property Name As String
    End Interface

    Public Class ExportOptions
    End Class

    Public Class RequestContext
    End Class
End Namespace

Namespace Global.CrystalDecisions.ReportSource

    Public Interface ICachedReport
        Property IsCacheable As Boolean
        Property ShareDBLogonInfo As Boolean
        Property CacheTimeOut As TimeSpan
        Function CreateReport() As CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(request As CrystalDecisions.Shared.RequestContext) As String
    End Interface

    Public Class CachedReportConstants
        ' The stand-in's own choice of how long a cached report is kept.
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromMinutes(10)
    End Class
End Namespace
