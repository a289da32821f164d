Imports System.Text.RegularExpressions
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports Xunit

Public Class FieldConverterTests
    ''' <summary>
    ''' One field is a pair of bars around text that holds no bar; the evaluator receives the whole
    ''' match, bars included.
    ''' </summary>
    Private Const FieldPattern As String = "[|]{1}([^|]*)[|]{1}"

    Private Shared Function Fill(pattern As String, oConverter As FieldConverter2) As String
        ' Each field is replaced by the converter's value, and text outside fields is kept, so
        ' "-V" stays as typed.
        Return Regex.Replace(pattern, FieldPattern, AddressOf oConverter.matchEvaluatorFunction)
    End Function

    ' The export names its files and articles from a pattern resolved on each vault file.
    <Fact>
    Public Sub Pattern_IsFilledFromTheVaultFile()
        Dim tv As New TestVault()
        Dim oFile = tv.AddFile(tv.Parts, "A100.sldprt", "<part><configuration name=""Default""/></part>",
                               TestVault.Var("Description", "Default", "Bracket"))
        Dim oConverter As New FieldConverter2(oFile, tv.Parts, "Default", Nothing, tv.Std, False)

        ' Traced: Name "A100" without its extension, Description "Bracket" from configuration
        ' Default, version 1 after the first check-in, configuration "Default".
        Assert.Equal("A100-Bracket-V1-Default", Fill("|I#Name|-|Description|-V|I#Version|-|I#Configuration|", oConverter))
    End Sub

    ' Field kinds: parent file (F#), folder card (D#), constants, the task counter and the file's
    ' system values.
    <Fact>
    Public Sub FieldKinds_ReadTheirOwnSource()
        Dim tv As New TestVault()
        ' The folder card value is set through the folder's variable enumerator with an empty
        ' configuration.
        Dim oFolderVars = CType(tv.Parts, IEdmEnumeratorVariable5)
        oFolderVars.SetVar("Project", "", CObj("P-17"))
        Dim oPart = tv.AddFile(tv.Parts, "bracket.sldprt", "<part><configuration name=""Default""/></part>")
        ' The assembly references the part, and its Customer is set at file level "@"; that is
        ' what F#Customer reads from the part's converter.
        tv.AddFile(tv.Parts, "frame.sldasm", "<assembly><component path=""bracket.sldprt"" configuration=""Default"" quantity=""2""/></assembly>",
                   TestVault.Var("Customer", "@", "ACME"))
        ' ValueCounterInterne feeds the Counter# field.
        Dim oConverter As New FieldConverter2(oPart, tv.Parts, "Default", Nothing, tv.Std, False) With {.ValueCounterInterne = 42}

        ' String# and C# both return their text unchanged; D# reads the folder card and F# reads
        ' the referencing file.
        Assert.Equal("ACME/P-17/Fixed/STEEL/42", Fill("|F#Customer|/|D#Project|/|String#Fixed|/|C#STEEL|/|Counter#|", oConverter))
        ' relativedirectory is the folder path from the vault root with a leading separator, and
        ' pdmweid is the file ID.
        Assert.Equal("bracket.sldprt " & IO.Path.DirectorySeparatorChar & "Parts " & oPart.ID & " Work in progress Default Workflow",
                     Fill("|I#NameWithExtension| |I#relativedirectory| |I#pdmweid| |I#State| |I#workflowname|", oConverter))
        ' The folder-only converter takes the folder name for I#Name and reads a plain variable
        ' from the folder card.
        Assert.Equal("Parts P-17", Fill("|I#Name| |Project|", New FieldConverter2(tv.Parts, tv.Std)))
    End Sub

    ' A variable without a value in the configuration is "" unless the converter falls back to
    ' the file level "@"; an unknown field is "".
    <Fact>
    Public Sub MissingValue_IsEmptyOrTakenFromTheFileLevel()
        Dim tv As New TestVault()
        Dim oFile = tv.AddFile(tv.Parts, "A200.sldprt", "<part><configuration name=""Default""/></part>",
                               TestVault.Var("Material", "@", "S235"))

        ' The value exists only at "@", so a lookup in configuration Default finds nothing when
        ' the fallback flag is False.
        Assert.Equal("", New FieldConverter2(oFile, tv.Parts, "Default", Nothing, tv.Std, False).getFieldValue("Material"))
        ' With the last argument True the lookup falls back to the file-level "@" value.
        Assert.Equal("S235", New FieldConverter2(oFile, tv.Parts, "Default", Nothing, tv.Std, True).getFieldValue("Material"))
        Assert.Equal("", New FieldConverter2(oFile, tv.Parts, "Default", Nothing, tv.Std, True).getFieldValue("NoSuchVariable"))
        ' Bars around the name are accepted, and with an empty configuration and the trailing True
        ' the file-level value is read even though the fallback flag is False.
        Assert.Equal("S235", New FieldConverter2(oFile, tv.Parts, "", Nothing, tv.Std, False, Nothing, -1, True).getFieldValue("|Material|"))
    End Sub

    ' The options dialog's text rules, with positions clipped to the text.
    <Fact>
    Public Sub TextRules_CutTheValueWithinItsBounds()
        Dim tv As New TestVault()
        ' A converter over the vault alone is enough for constant fields; Date.MinValue leaves the
        ' date unforced.
        Dim oConverter As New FieldConverter2(tv.Vault, tv.Std, Date.MinValue)

        ' SBR#start:length:source; "Bracket-Left" from 0 for 3 gives "Bra".
        Assert.Equal("Bra", oConverter.getFieldValue("|SBR#0:3:String#Bracket-Left|"))
        ' Without a length the rest is taken: index 8 of "Bracket-Left" is "L".
        Assert.Equal("Left", oConverter.getFieldValue("|SBR#8:String#Bracket-Left|"))
        ' A negative start counts from the end: 12 - 4 = 8.
        Assert.Equal("Left", oConverter.getFieldValue("|SBR#-4:String#Bracket-Left|"))
        Assert.Equal("Le", oConverter.getFieldValue("|SBR#-4:2:String#Bracket-Left|"))
        ' The length is clipped to the end: from 5, only 7 characters remain.
        Assert.Equal("et-Left", oConverter.getFieldValue("|SBR#5:99:String#Bracket-Left|"))
        ' A start past the end gives "", not an error.
        Assert.Equal("", oConverter.getFieldValue("|SBR#99:2:String#Bracket-Left|"))
        ' -99 is clipped to 0, so the whole text is returned.
        Assert.Equal("Bracket-Left", oConverter.getFieldValue("|SBR#-99:String#Bracket-Left|"))
        ' SPLIT#separator:index counts from 1: the parts are "Bracket" and "Left".
        Assert.Equal("Left", oConverter.getFieldValue("|SPLIT#-:2:String#Bracket-Left|"))
        ' An index past the last part gives "".
        Assert.Equal("", oConverter.getFieldValue("|SPLIT#-:3:String#Bracket-Left|"))
    End Sub

    ' Date fields take the forced date, so every name of one run agrees; unset, the current time.
    <Fact>
    Public Sub DateFields_UseTheForcedDate()
        Dim tv As New TestVault()
        Dim oConverter As New FieldConverter2(tv.Vault, tv.Std, New Date(2024, 3, 5, 14, 7, 9))

        ' Hours, minutes and seconds are two digits each, and the timestamp is the same instant as
        ' yyyyMMddHHmmss.
        Assert.Equal("2024-03-05 14h07m09 20240305140709", oConverter.getFieldValue("|I#Date| |I#hours|h|I#minutes|m|I#secondes| |I#timestamp|"))
        ' Date.MinValue counts as unset, so the current time is used; only the year is compared.
        oConverter.ForceDate = Date.MinValue
        Assert.Equal(Date.Now.Year.ToString, oConverter.getFieldValue("|I#year|"))
    End Sub
End Class
