Imports DeckLister.Dal

''' <summary>
''' Each format is written by the exporter and read back by the importer of the same class name.
''' Both are found by reflection, so every entry in Formats must name a class in both namespaces.
''' </summary>
Public Class ImportTests
    Public Sub New()
        Ready()
    End Sub

    Public Shared ReadOnly Formats As New TheoryData(Of String) From {"Apprentice", "MagicWorkstation", "MTGO", "OCTGN"}

    Private Shared Function Exporter(ByVal Format As String) As Export.I_DeckExporter
        ' GetType gives Nothing for an unknown name, and CreateInstance then throws
        ' ArgumentNullException.
        Return CType(Activator.CreateInstance(GetType(Export.I_DeckExporter).Assembly.GetType("DeckLister.Export." & Format)), Export.I_DeckExporter)
    End Function

    Private Shared Function Importer(ByVal Format As String) As Import.I_Importer
        Return CType(Activator.CreateInstance(GetType(Import.I_Importer).Assembly.GetType("DeckLister.Import." & Format)), Import.I_Importer)
    End Function

    <Theory, MemberData(NameOf(Formats))>
    Public Sub EachFormatReadsBackWhatItsExporterWrote(ByVal Format As String)
        Dim FileName As String = TempFile(".deck")
        Exporter(Format).SaveDeck(FileName, SampleDeck())

        Dim Imported As Deck = Importer(Format).GenerateDeck(FileName)

        Assert.Equal("Llanowar Elves x4, Giant Growth x2, Forest x4, Pacifism x3", Cards(Imported.CardList))
        Assert.Equal("Naturalize x2", Cards(Imported.Sideboard))
        ' Only OCTGN carries the deck name, and the other formats import with an empty name.
        Assert.Equal(If(Format = "OCTGN", "Sample", ""), Imported.Name)
        Assert.Equal(DeckCard.WorkStatus.Ok, Imported.CardList(0).Status)
        Assert.Equal(DeckCard.WorkStatus.Working, Imported.Sideboard(0).Status)
    End Sub

    <Fact>
    Public Sub CommentsAndBlankLinesAreSkippedAndRepeatedNamesAddUp()
        Dim FileName As String = TempFile(".dec")
        ' The comment and blank lines are skipped, and the 2 + 1 copies of Forest merge under the
        ' first spelling.
        System.IO.File.WriteAllText(FileName, "// Burn" & vbCrLf & vbCrLf & "2 Forest" & vbCrLf & "1 forest" & vbCrLf & "SB: 1 Naturalize" & vbCrLf)

        Dim Imported As Deck = New Import.Apprentice().GenerateDeck(FileName)

        Assert.Equal("Forest x3", Cards(Imported.CardList))
        Assert.Equal("Naturalize x1", Cards(Imported.Sideboard))
    End Sub

    <Theory, MemberData(NameOf(Formats))>
    Public Sub AFileOfAnotherFormatThrows(ByVal Format As String)
        Dim FileName As String = TempFile(".deck")
        ' Each importer gets the other kind of file: XML for the line formats, and a line for
        ' OCTGN.
        System.IO.File.WriteAllText(FileName, If(Format = "OCTGN", "4 Forest", "<deck><card>Forest</card></deck>"))

        ' ThrowsAny is used because the formats fail with different exception types.
        Assert.ThrowsAny(Of Exception)(Function() Importer(Format).GenerateDeck(FileName))
    End Sub
End Class
