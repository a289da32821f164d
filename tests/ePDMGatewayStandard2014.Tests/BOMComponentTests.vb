Imports ePDMGatewayStandard2014
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports Xunit

Public Class BOMComponentTests

    ' Lines of one part and configuration are one article, which the export merges by adding the
    ' quantities; the Clipper lines carry the quantity and, when parts are checked, only the
    ' numbered ones.
    <Fact>
    Public Sub Lines_AreOneArticlePerPartAndConfiguration_AndCarryTheirQuantity()
        ' Each line needs a Standard; "FARO2013" is the library's Standard used throughout these
        ' tests.
        Dim oStd As New Standard("FARO2013")
        Dim oPdf As New PDFInfo("", "", "", "", New List(Of Attribut), False, False, "", "", False, False)
        ' Quantity "2" and no piece number; the part path is the same for all three lines.
        Dim oFirst As New BOMComponent(Nothing, New BOM("Default", oStd, oPdf, Nothing), "2", oStd, IO.Path.Combine("Parts", "screw.sldprt"))
        ' The extra argument "001/002" is the piece number that appears in the Clipper line, with
        ' quantity "3".
        Dim oSecond As New BOMComponent(Nothing, New BOM("Default", oStd, oPdf, Nothing), "3", "001/002", oStd, IO.Path.Combine("Parts", "screw.sldprt"))
        Dim oOther As New BOMComponent(Nothing, New BOM("Long", oStd, oPdf, Nothing), "1", oStd, IO.Path.Combine("Parts", "screw.sldprt"))

        ' ReferenceArticle is compared with Like: the same file in configuration "Default"
        ' matches, while "Long" does not, even though the path is the same.
        Assert.True(oSecond.ReferenceArticle Like oFirst.ReferenceArticle)
        Assert.False(oOther.ReferenceArticle Like oFirst.ReferenceArticle)

        ' The test merges by hand: 2 + 3 = 5, which the first line then carries.
        oFirst._iQuantity = CInt(oFirst._iQuantity) + CInt(oSecond._iQuantity)
        ' With the third argument False the line is prefix, article, name from the pattern,
        ' quantity, then a trailing separator.
        Assert.Equal("LIEN;A100;screw;5;", oFirst.ToASCII("A100", "|I#Name|", False, ";", New List(Of String)))
        Assert.Equal("LIEN;A100;screw;001/002;3;", oSecond.ToASCII("A100", "|I#Name|", True, ";", New List(Of String)))
        oFirst.CheckPieceClipper = True
        oSecond.CheckPieceClipper = True
        ' Once CheckPieceClipper is set, a line without a piece number yields "" and so drops out
        ' of the export.
        Assert.Equal("", oFirst.ToASCII("A100", "|I#Name|", True, ";", New List(Of String)))
        Assert.StartsWith("LIEN;A100;screw;001/002;", oSecond.ToASCII("A100", "|I#Name|", True, ";", New List(Of String)))
    End Sub
End Class
