''' <summary>
''' Checks a cached report wrapper placed in a container: each CreateReport call returns a new
''' report with the wrapper's site. Section names follow their numbering, while ReportDefinition
''' keeps the embedded listing's order, so index 2 is Section6. The resource name ignores
''' assignments.
''' </summary>
Public Class ReportTests

    <Fact>
    Public Sub CachedReportCreatesAReportWhoseSectionsFollowTheRpt()
        Dim cached As New CachedCrystalReport1
        Dim container As New ComponentModel.Container
        container.Add(cached)
        Dim report As CrystalReport1 = CType(cached.CreateReport(), CrystalReport1)

        Assert.NotSame(report, cached.CreateReport())
        Assert.Same(cached.Site, report.Site)
        Dim sections = {report.Section1, report.Section2, report.Section3, report.Section4, report.Section5, report.Section6, report.Section7}
        For i As Integer = 0 To 6
            Assert.Equal("Section" & (i + 1), sections(i).Name)
        Next
        Assert.Same(report.ReportDefinition.Sections(2), report.Section6)

        report.ResourceName = "Other.rpt"
        Assert.Equal("CrystalReport1.rpt", report.ResourceName)
    End Sub

End Class
