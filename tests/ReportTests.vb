''' <summary>
''' Builds each typed report through its cached wrapper. It then compares the section and parameter
''' names that its properties return with the names in the report definition, in file order.
''' </summary>
Public Class ReportTests

    <Fact>
    Public Sub TicketTakesItsSectionsByPosition()
        ' CreateReport is declared to return ReportDocument, so the cast is needed to reach the
        ' typed section properties.
        Dim report As ticket = CType(New Cachedticket().CreateReport(), ticket)
        Assert.Equal({"Section1", "Section2", "Section3", "Section4", "Section5"},
                     {report.Section1.Name, report.Section2.Name, report.Section3.Name, report.Section4.Name, report.Section5.Name})
    End Sub

    <Fact>
    Public Sub Repo2TakesItsSectionsByPosition()
        Dim report As repo2 = CType(New Cachedrepo2().CreateReport(), repo2)
        ' The group header and footer sections sit between Section2 and Section3, so a property's
        ' number doesn't match its position; Section3 is the fourth entry.
        Assert.Equal({"Section1", "Section2", "GroupHeaderSection1", "Section3", "GroupFooterSection1", "Section4", "Section5"},
                     {report.Section1.Name, report.Section2.Name, report.GroupHeaderSection1.Name, report.Section3.Name,
                      report.GroupFooterSection1.Name, report.Section4.Name, report.Section5.Name})
    End Sub

    <Fact>
    Public Sub RepocanceladosTakesItsSectionsAndParametersByPosition()
        Dim report As repocancelados = CType(New Cachedrepocancelados().CreateReport(), repocancelados)
        ' The two parameter names come from the {?Name} lines and keep their own casing; they are
        ' listed separately from the nine sections.
        Assert.Equal({"Section1", "Section2", "GroupHeaderSection2", "GroupHeaderSection1", "Section3", "GroupFooterSection1",
                      "GroupFooterSection2", "Section4", "Section5", "Fechainicancela", "fechafincancela"},
                     {report.Section1.Name, report.Section2.Name, report.GroupHeaderSection2.Name, report.GroupHeaderSection1.Name,
                      report.Section3.Name, report.GroupFooterSection1.Name, report.GroupFooterSection2.Name, report.Section4.Name,
                      report.Section5.Name, report.Parameter_Fechainicancela.Name, report.Parameter_fechafincancela.Name})
    End Sub
End Class
