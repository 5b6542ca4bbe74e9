Imports DeckLister.Dal

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: one temporary card database, made before anything opens the Dal's
''' connection, and the decks and files they build.
''' </summary>
Module Common
    Private m_Ready As Boolean

    Public Sub Ready()
        If Not m_Ready Then
            SQLHelper.DatabaseFile = TempFile(".s3db")
            Update.UpdateDatabase()
            m_Ready = True
        End If
    End Sub

    Public Function TempFile(ByVal Extension As String) As String
        Return System.IO.Path.Combine(System.IO.Path.GetTempPath(), "DeckListerTests-" & Guid.NewGuid.ToString("N") & Extension)
    End Function

    ''' <summary>
    ''' Puts a card straight into the collection, with a small picture as wide as 10 plus its name's length.
    ''' </summary>
    Public Sub Cache(ByVal Name As String, ByVal Type As String, ByVal Cost As String, ByVal CMC As Integer, ByVal Color As String)
        Ready()
        Dim Card As New CollectionEntityBase With {.Name = Name, .Type = Type, .ManaCost = Cost, .ConvertedManaCost = CMC, .Color = Color}
        Using Picture As New Bitmap(10 + Name.Length, 28), Stream As New System.IO.MemoryStream
            Picture.Save(Stream, Imaging.ImageFormat.Png)
            Card.Image = Stream.ToArray
        End Using
        CollectionDataAccess.Add(Card)
    End Sub

    ''' <summary>
    ''' Cached: 4 Llanowar Elves, 2 Giant Growth, 4 Forest and 3 Pacifism in the main deck; 2
    ''' Naturalize, not cached, in the sideboard.
    ''' </summary>
    Public Function SampleDeck() As Deck
        Cache("Llanowar Elves", "Creature - Elf Druid", "G", 1, "Green")
        Cache("Giant Growth", "Instant", "G", 1, "Green")
        Cache("Forest", "Basic Land - Forest", "", 0, "Land")
        Cache("Pacifism", "Enchantment - Aura", "1W", 2, "White")
        Dim Sample As New Deck With {.Name = "Sample"}
        Sample.CardList.Add(New DeckCard("Llanowar Elves", 4))
        Sample.CardList.Add(New DeckCard("Giant Growth", 2))
        Sample.CardList.Add(New DeckCard("Forest", 4))
        Sample.CardList.Add(New DeckCard("Pacifism", 3))
        Sample.Sideboard.Add(New DeckCard("Naturalize", 2))
        Return Sample
    End Function

    ''' <summary>
    ''' "name xquantity" for each list entry, in order.
    ''' </summary>
    Public Function Cards(ByVal List As List(Of DeckCard)) As String
        Return String.Join(", ", List.Select(Function(c) c.Name & " x" & c.Quantity))
    End Function
End Module
