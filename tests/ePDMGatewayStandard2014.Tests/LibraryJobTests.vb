Imports System.IO
Imports System.Xml
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports ePDMGatewayStandard2014.Talsaro.Library
Imports Xunit

Public Class LibraryJobTests

    ''' <summary>
    ''' A PDFInfo with empty strings, no attributes and every flag False, built fresh for each
    ''' article or BOM that needs one.
    ''' </summary>
    Private Shared Function NoPdf() As PDFInfo
        Return New PDFInfo("", "", "", "", New List(Of Attribut), False, False, "", "", False, False)
    End Function

    ' The export writes each article (versions, configurations, fields) and the one-level BOM of
    ' an assembly, whose lines come from the assembly's references in the vault.
    <Fact>
    Public Sub ArticleAndBom_AreWrittenToXml()
        Dim tv As New TestVault()
        tv.AddFile(tv.Parts, "bracket.sldprt", "<part><configuration name=""Default""/></part>", TestVault.Var("Description", "Default", "Bracket"))
        Dim oAsm = tv.AddFile(tv.Parts, "frame.sldasm", "<assembly><configuration name=""Default""/><component path=""bracket.sldprt"" configuration=""Default"" quantity=""2""/></assembly>",
                              TestVault.Var("Description", "Default", "Frame"))
        ' The SQL helper gets empty strings for its last two arguments.
        Dim oSQL As New clRequestSQL(tv.Std, tv.Vault, "", "")
        Dim oXml As New XmlManagement("EPDM_GATEWAY", "1.0", "utf-8", True)

        Dim oArticle As New Article(tv.Vault, oAsm, tv.Parts, NoPdf(), tv.Std, oSQL)
        ' AddVersion creates the entry that Version(0) reads; version 1 is the first check-in made
        ' by AddFile.
        oArticle.AddVersion(CType(oAsm, IEdmEnumeratorVersion5).GetVersion(1))
        Dim oConverter As New FieldConverter2(oAsm, tv.Parts, "Default", oSQL, tv.Std, False)
        ' The configuration gets DESIGNATION from the converter ("Frame"), and its FileConverter
        ' resolves the name and configuration patterns when writing.
        oArticle.Version(0).AddConfiguration("Default", New List(Of Attribut) From {New Attribut("DESIGNATION", oConverter.getFieldValue("Description"), "char")}).FileConverter = oConverter
        ' The product's name attribute keeps the extension, while the Name field filled from
        ' |I#Name| drops it.
        Dim oProduct As XmlNode = oArticle.ToXML("|I#Name|", "|I#Configuration|", oXml, Nothing)

        Assert.Equal("frame.sldasm", oProduct.Attributes("name").Value)
        Assert.Equal("1", oProduct.SelectSingleNode("VERSION/@Version").Value)
        Assert.Equal("frame", oProduct.SelectSingleNode("VERSION/CONFIGURATION/FIELD[@name='Name']/@value").Value)
        Assert.Equal("Frame", oProduct.SelectSingleNode("VERSION/CONFIGURATION/FIELD[@name='DESIGNATION']/@value").Value)

        ' The parent BOM is built for version 1 of the assembly in configuration Default, and its
        ' converter supplies the fields on BOM_ONE_LEVEL.
        Dim oBom As New BOM(tv.Vault, oAsm, tv.Parts, "Default", 1, NoPdf(), tv.Std, oSQL) With {.FileConverter = oConverter}
        ' The tree is opened with the folder ID as project; GetNextChild advances oPos until it is
        ' null, so each direct reference is visited once.
        Dim oTree = oAsm.GetReferenceTree(tv.Parts.ID)
        Dim oPos = oTree.GetFirstChildPosition("", True, True, 0)
        While Not oPos.IsNull
            Dim oRef = CType(oTree.GetNextChild(oPos), IEdmReference9)
            ' Each child gets its own BOM and converter from the reference's file, folder,
            ' configuration and version, so its fields read the child, not the assembly.
            Dim oChild As New BOM(tv.Vault, oRef.File, oRef.Folder, oRef.RefConfiguration, oRef.VersionRef, NoPdf(), tv.Std, oSQL) With {
                .FileConverter = New FieldConverter2(oRef.File, oRef.Folder, oRef.RefConfiguration, oSQL, tv.Std, False)}
            ' RefCount carries the quantity="2" of the assembly XML into the item's Quantity
            ' attribute.
            oBom.glItemList.Add(New BOMComponent(tv.Vault, oChild, oRef.RefCount, tv.Std, oRef.FoundPath))
        End While
        Dim oBomNode As XmlNode = oBom.ToXML(False, "|I#Name|", "|I#Configuration|", oXml)

        Assert.Equal("BOM_ONE_LEVEL", oBomNode.Name)
        Assert.Equal("frame", oBomNode.SelectSingleNode("FIELD[@name='Name']/@value").Value)
        Dim oItem As XmlNode = oBomNode.SelectSingleNode("BOM_ITEMS_LIST/BOM_ITEM")
        Assert.Equal("2", oItem.Attributes("Quantity").Value)
        Assert.Equal("bracket", oItem.SelectSingleNode("FIELD[@name='Name']/@value").Value)
        ' Items added this way are written with LINKTYPE "BOM".
        Assert.Equal("BOM", oItem.SelectSingleNode("FIELD[@name='LINKTYPE']/@value").Value)
    End Sub

    ' Folder export: the folder's class and card values, under its path from the vault root.
    <Fact>
    Public Sub Folder_IsWrittenWithItsProperties()
        Dim tv As New TestVault()
        ' The folder card value is read back below through the folder's own converter.
        CType(tv.Parts, IEdmEnumeratorVariable5).SetVar("Project", "", CObj("P-17"))
        ' ClassName "*" is written as an empty Class attribute.
        Dim oFolder As New Folder(tv.Vault, tv.Parts, tv.Std) With {.ClassName = "*"}
        oFolder.Properties = New List(Of Attribut) From {New Attribut("PROJECT", oFolder.ofolderConverter.getFieldValue("Project"), "char")}

        Dim oNode As XmlNode = oFolder.ToXML(New XmlManagement("EPDM_GATEWAY", "1.0", "utf-8", True))

        ' The folder's Name is its path from the vault root, with a leading separator.
        Assert.Equal(Path.DirectorySeparatorChar & "Parts", oNode.Attributes("Name").Value)
        Assert.Equal("", oNode.Attributes("Class").Value)
        Assert.Equal("P-17", oNode.SelectSingleNode("FIELD[@name='PROJECT']/@value").Value)
    End Sub

    ' The add-in keeps its settings and lists in a vault dictionary.
    <Fact>
    Public Sub Dictionary_KeepsAValue()
        Dim tv As New TestVault()
        Dim oVault As IEdmVault11 = tv.Vault
        ' Call is needed to use a method on a New expression as a statement; a second instance
        ' reads the value back, so it is kept in the vault, not only in the object.
        Call New DictionaryManagement(oVault, "PDM_Gateway_List", True).SetValue("List1", "42;43")

        Assert.Equal("42;43", New DictionaryManagement(oVault, "PDM_Gateway_List", True).GetValue("List1"))
    End Sub

    ' The export passes its XML through the task's style sheets.
    <Fact>
    Public Sub Xslt_TransformsANode()
        ' A unique temp name keeps this style sheet apart from any other run.
        Dim stXsl = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xsl")
        File.WriteAllText(stXsl, "<xsl:stylesheet version=""1.0"" xmlns:xsl=""http://www.w3.org/1999/XSL/Transform"">" &
                                 "<xsl:template match=""/PRODUCT""><ITEM code=""{FIELD[@name='Name']/@value}""/></xsl:template></xsl:stylesheet>")
        Dim oXml As New XmlManagement("EPDM_GATEWAY", "1.0", "utf-8", True)
        ' The node is created by the document but is not attached to it yet.
        Dim oProduct = oXml.oXml.CreateNode(XmlNodeType.Element, "PRODUCT", "")
        Dim oField = oXml.oXml.CreateNode(XmlNodeType.Element, "FIELD", "")
        oXml.SetAttributeValue(oField, "", "name", "Name")
        oXml.SetAttributeValue(oField, "", "value", "A100")
        oProduct.AppendChild(oField)

        Dim oResult = oXml.ApplyXLSTtoNode(stXsl, oProduct)

        Assert.Equal("ITEM", oResult.Name)
        Assert.Equal("A100", oResult.Attributes("code").Value)

        ' A node inside the document is transformed alone, not its whole document.
        oXml.oXml.DocumentElement.AppendChild(oProduct)
        ' The /PRODUCT match would fail if the surrounding document were transformed, so "A100"
        ' shows the node was taken as its own root.
        Assert.Equal("A100", oXml.ApplyXLSTtoNode(stXsl, oProduct).Attributes("code").Value)
    End Sub
End Class
