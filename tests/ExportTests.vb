Imports DeckLister.Dal
Imports DeckLister.Export

''' <summary>
''' Each test gets its own Sample from SampleDeck, since xUnit makes a new instance per test, so
''' changing it in one test leaves the others alone. Exported writes through an exporter to a
''' temporary file and reads the text back.
''' </summary>
Public Class ExportTests
    Private ReadOnly Sample As Deck = SampleDeck()

    Private Function Exported(ByVal Exporter As I_DeckExporter, ByVal CurrentDeck As Deck) As String
        Dim FileName As String = TempFile(".deck")
        Exporter.SaveDeck(FileName, CurrentDeck)
        Return System.IO.File.ReadAllText(FileName)
    End Function

    <Fact>
    Public Sub EachExporterWritesItsFormat()
        Dim Small As New Deck With {.Name = "Small"}
        Small.CardList.Add(New DeckCard(DeckCard.WorkStatus.Ok, "Forest", 2))
        Small.Sideboard.Add(New DeckCard(DeckCard.WorkStatus.Ok, "Naturalize", 1))

        ' Carriage returns are dropped so the checks hold with either line ending. The three line
        ' formats differ in how they write the set brackets and mark the sideboard.
        Assert.Equal("2 Forest" & vbLf & "SB: 1 Naturalize" & vbLf, Exported(New Apprentice, Small).Replace(vbCr, ""))
        Assert.Equal("2 [] Forest" & vbLf & "SB: 1 [] Naturalize" & vbLf, Exported(New MagicWorkstation, Small).Replace(vbCr, ""))
        Assert.Equal("2 Forest" & vbLf & vbLf & "Sideboard" & vbLf & "1 Naturalize" & vbLf, Exported(New MTGO, Small).Replace(vbCr, ""))
        Dim Octgn As String = Exported(New OCTGN, Small)
        Assert.Contains("<title>Small</title>", Octgn)
        ' Each copy gets its own card element, so a quantity of 2 gives two elements.
        Assert.Contains("<maindeck><card id=""0"">Forest</card><card id=""0"">Forest</card></maindeck>", Octgn)
        Assert.Contains("<sideboard><card id=""0"">Naturalize</card></sideboard>", Octgn)

        Dim Lair As New Deck With {.Name = "R&D's <Lair>"}
        Lair.CardList.Add(New DeckCard(DeckCard.WorkStatus.Ok, "R&D's Secret Lair", 1))
        Lair.Sideboard.Add(New DeckCard(DeckCard.WorkStatus.Ok, "R&D's Secret Lair", 1))
        Dim Doc As New Xml.XmlDocument
        Doc.LoadXml(Exported(New OCTGN, Lair))
        ' Loading the output proves that & and < are escaped. The union query returns nodes in
        ' document order: the title, then the main-deck card, then the sideboard card.
        Assert.Equal({"R&D's <Lair>", "R&D's Secret Lair", "R&D's Secret Lair"}, Doc.SelectNodes("//title | //card").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
    End Sub

    <Fact>
    Public Sub TextListsGroupTheMainDeckThenTheSideboard()
        Dim NL As String = Environment.NewLine

        ' Groups come out as Creature, Instant, Enchantment, Land, which is neither alphabetical
        ' nor deck order. The sideboard is listed without groups even though Naturalize is not
        ' cached.
        Assert.Equal("Sample" & NL & NL & "Creature" & NL & "4 Llanowar Elves" & NL & NL & "Instant" & NL & "2 Giant Growth" & NL & NL &
                     "Enchantment" & NL & "3 Pacifism" & NL & NL & "Land" & NL & "4 Forest" & NL & NL & "Sideboard" & NL & "2 Naturalize" & NL,
                     Text.Generate(Sample, DeckType.ByType))
        ' By color, White comes before Green and Land comes last. Cards inside a group are sorted
        ' by name, so Giant Growth precedes Llanowar Elves.
        Assert.Equal("Sample" & NL & NL & "White" & NL & "3 Pacifism" & NL & NL & "Green" & NL & "2 Giant Growth" & NL & "4 Llanowar Elves" & NL & NL &
                     "Land" & NL & "4 Forest" & NL & NL & "Sideboard" & NL & "2 Naturalize" & NL,
                     Text.Generate(Sample, DeckType.ByColor))
    End Sub

    <Fact>
    Public Sub HtmlGroupsTheMainDeckInOrder()
        Dim ByType As String = HTML.Generate(Sample, DeckType.Type)
        Dim ByColor As String = HTML.Generate(Sample, DeckType.Color)

        Assert.True(ByType.IndexOf("<b>Creature</b>") < ByType.IndexOf("<b>Instant</b>") AndAlso ByType.IndexOf("<b>Enchantment</b>") < ByType.IndexOf("<b>Land</b>"))
        ' The link's address ends with the card name, with its spaces written as \s and followed
        ' by $/.
        Assert.Contains("Llanowar\sElves$/'>Llanowar Elves</a> x4", ByType)
        Assert.True(ByColor.IndexOf("<b>White</b>") < ByColor.IndexOf("<b>Green</b>") AndAlso ByColor.IndexOf("Giant Growth") < ByColor.IndexOf("Llanowar Elves"))

        Cache("Bonesplitter", "Artifact - Equipment", "1", 1, "Colorless")
        Cache("Mox Opal", "Legendary Artifact", "0", 0, "Colorless")
        Cache("Sol Ring", "Artifact", "1", 1, "Colorless")
        Cache("Gaea's Cradle", "Legendary Land", "", 0, "Land")
        Dim Artifacts As New Deck With {.Name = "Artifacts"}
        For Each Name As String In {"Bonesplitter", "Mox Opal", "Sol Ring", "Gaea's Cradle"}
            Artifacts.CardList.Add(New DeckCard(Name, 1))
        Next
        ByType = HTML.Generate(Artifacts, DeckType.ByType)
        ' Three different artifact type lines, with and without Legendary or a subtype, must share
        ' one Artifact heading.
        Assert.Single(System.Text.RegularExpressions.Regex.Matches(ByType, "<b>Artifact</b>"))
        ' The apostrophe is percent-encoded as %27 in the address but left plain in the link text.
        Assert.Contains("Gaea%27s\sCradle$/'>Gaea's Cradle</a>", ByType)
    End Sub

    <Fact>
    Public Sub ListsAreEmptyWhileAMainDeckCardIsNotCached()
        Sample.CardList.Add(New DeckCard(DeckCard.WorkStatus.Working, "Not Cached Yet", 1))

        For Each Mode As DeckType In {DeckType.ByType, DeckType.ByColor, DeckType.DeckComposition}
            ' One main-deck card still Working is enough to make every mode of both generators
            ' return an empty string.
            Assert.Equal("", Text.Generate(Sample, Mode))
            Assert.Equal("", HTML.Generate(Sample, Mode))
        Next
    End Sub

    <Fact>
    Public Sub CompositionCountsTheMainDeckWithShares()
        Dim NL As String = Environment.NewLine

        ' Shares of the 13 main-deck cards are rounded to the nearest percent: 4/13 = 30.8 gives
        ' 31, 2/13 = 15.4 gives 15, and 6/13 = 46.2 gives 46. Cost 1 counts Llanowar Elves and
        ' Giant Growth, 4 + 2 = 6.
        Assert.Equal("Sample" & NL & NL & "By Type" & NL & "Creature: 4 (31%)" & NL & "Instant: 2 (15%)" & NL & "Enchantment: 3 (23%)" & NL & "Land: 4 (31%)" & NL &
                     NL & "By Color" & NL & "White: 3 (23%)" & NL & "Green: 6 (46%)" & NL & "Land: 4 (31%)" & NL &
                     NL & "By Converted Mana Cost" & NL & "0: 4 (31%)" & NL & "1: 6 (46%)" & NL & "2: 3 (23%)" & NL,
                     Text.Generate(Sample, DeckType.ForComposition))
    End Sub
End Class
