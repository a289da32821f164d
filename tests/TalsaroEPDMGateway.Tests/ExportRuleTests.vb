Imports Talsaro.EPDM.Gateway
Imports Xunit

''' <summary>
''' Rules the BOM export rests on: the export conditions of the filter page.
''' </summary>
Public Class ExportRuleTests

    ' A line whose condition says ARTICLE_NON is left out; a phantom sub-assembly gives its own
    ' lines to its parent, multiplied by its quantity (hinge x2 holding bolt x2 gives bolt x4), and
    ' has no BOM of its own. First level and multi-level take their own paths.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub ExportConditions_ExcludeLines_AndDissolvePhantoms(multiLevel As Boolean)
        Dim v As New ExportVault()
        With v.Settings.Configuration
            .MultiNiveau = multiLevel
            .UseExportFilter = True
            .ListExportConditions.Add(New TaskConfigData.ExportData("*.*", "Description|=|Plate", "ARTICLE_NON", 0, "", ""))
            .ListExportConditions.Add(New TaskConfigData.ExportData("*.*", "Description|=|Hinge", "ARTICLE_FANTOME", 0, "", ""))
        End With

        Assert.True(v.Export("frame.sldasm"))

        Dim heads = v.Xml("BOM-frame.xml").Root.Descendants().Where(Function(e) e.Name.LocalName.StartsWith("BOM_") AndAlso e.@name IsNot Nothing AndAlso e.Name <> "BOM_ITEM")
        Dim head = Assert.Single(heads)
        Assert.Equal({"bolt.sldprt:4"}, head.Element("BOM_ITEMS_LIST").Elements("BOM_ITEM").Select(Function(i) i.@name & ":" & i.@Quantity))
    End Sub
End Class
