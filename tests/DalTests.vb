Imports DeckLister.Dal

''' <summary>
''' Each test works on the one temporary database that Ready sets up. xUnit makes a new instance for
''' every test, so the constructor calls Ready each time, but only the first call builds anything.
''' The tests expect a card's status to come from the collection when a deck is read, not from the
''' file.
''' </summary>
Public Class DalTests
    Public Sub New()
        Ready()
    End Sub

    <Fact>
    Public Sub SavedDeckOpensWithItsCardsAndTheirStatus()
        Dim FileName As String = TempFile(".xml")
        ' SampleDeck caches the four main-deck cards but not Naturalize, and the status checks
        ' below depend on that.
        DeckLister.IO.IO.SaveDeck(FileName, SampleDeck())

        Dim Opened As Deck = DeckLister.IO.IO.OpenDeck(FileName)

        Assert.Equal("Sample", Opened.Name)
        Assert.Equal("Llanowar Elves x4, Giant Growth x2, Forest x4, Pacifism x3", Cards(Opened.CardList))
        Assert.Equal("Naturalize x2", Cards(Opened.Sideboard))
        ' Opening looks each card up. The four cached cards come back Ok, and the uncached
        ' Naturalize comes back Working because its lookup is still to be done.
        Assert.All(Opened.CardList, Sub(c) Assert.Equal(DeckCard.WorkStatus.Ok, c.Status))
        Assert.Equal(DeckCard.WorkStatus.Working, Opened.Sideboard(0).Status)
    End Sub

    <Fact>
    Public Sub DeckIsOpenedForReadingAndReleasedWhenItIsNoDeck()
        Dim FileName As String = TempFile(".xml")
        DeckLister.IO.IO.SaveDeck(FileName, SampleDeck())
        ' This handle lets other handles only read, so OpenDeck succeeds here only if it asks for
        ' read access alone.
        Using Reader As New System.IO.FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
            Assert.Equal("Sample", DeckLister.IO.IO.OpenDeck(FileName).Name)
        End Using

        System.IO.File.WriteAllText(FileName, "not a deck")
        Assert.Throws(Of InvalidOperationException)(Function() DeckLister.IO.IO.OpenDeck(FileName))
        ' A share-nothing open fails with an IOException while any other handle is open, so this
        ' line passes only if the failed OpenDeck released the file.
        System.IO.File.Open(FileName, System.IO.FileMode.Open, System.IO.FileAccess.ReadWrite, System.IO.FileShare.None).Dispose()
    End Sub

    <Fact>
    Public Sub DeckWrittenWithTheStatusNamesOpens()
        Dim FileName As String = TempFile(".xml")
        ' Each status is written by name and set opposite to what the collection gives. Forest is
        ' cached only afterwards, and the test expects Error to become Ok and Ok to become
        ' Working.
        System.IO.File.WriteAllText(FileName, "<?xml version=""1.0""?><Deck><Name>Old</Name><CardList>" &
            "<DeckCard><Status>Error</Status><Name>Forest</Name><Quantity>3</Quantity></DeckCard></CardList><Sideboard>" &
            "<DeckCard><Status>Ok</Status><Name>Nowhere Card</Name><Quantity>1</Quantity></DeckCard></Sideboard></Deck>")
        Cache("Forest", "Basic Land - Forest", "", 0, "Land")

        Dim Opened As Deck = DeckLister.IO.IO.OpenDeck(FileName)

        Assert.Equal(DeckCard.WorkStatus.Ok, Opened.CardList(0).Status)
        Assert.Equal(DeckCard.WorkStatus.Working, Opened.Sideboard(0).Status)
    End Sub

    <Fact>
    Public Sub PrefsAreInsertedThenUpdated()
        PrefsDataAccess.Save("TestKey", "first")
        Assert.Equal("first", PrefsDataAccess.GetOneByKey("TestKey").Value)

        ' The same key is updated, not added again, and the apostrophe must come back exactly as
        ' written.
        PrefsDataAccess.Save("TestKey", "it's second")
        Assert.Equal("it's second", PrefsDataAccess.GetOneByKey("TestKey").Value)
        ' A missing key gives an entry with an empty Key, not Nothing.
        Assert.Equal("", PrefsDataAccess.GetOneByKey("NoSuchKey").Key)
    End Sub

    <Fact>
    Public Sub CollectionFindsCardsWithCaseIgnoredAndUpdatesThem()
        Cache("Serra's Sanctum", "Legendary Land", "", 0, "Land")
        ' The same name in another case: the test expects the first spelling kept, the second
        ' call's Type taken, and one row in all.
        Cache("SERRA'S SANCTUM", "Land", "", 0, "Land")

        Dim Found As CollectionEntityBase = CollectionDataAccess.GetOneByName("serra's sanctum")

        Assert.Equal("Serra's Sanctum", Found.Name)
        Assert.Equal("Land", Found.Type)
        Assert.NotNull(Found.Image)
        Assert.Single(CollectionDataAccess.GetList(), Function(c) c.Name.ToUpper = "SERRA'S SANCTUM")
        ' Unlike the prefs lookup, an unknown card name gives Nothing.
        Assert.Null(CollectionDataAccess.GetOneByName("No Such Card"))
    End Sub

    <Fact>
    Public Sub LookupsLeaveTheDatabaseFreeForAnotherWriter()
        Cache("Forest", "Basic Land - Forest", "", 0, "Land")
        PrefsDataAccess.Save("Free", "yes")

        Assert.NotNull(CollectionDataAccess.GetOneByName("Forest"))
        Assert.Equal("yes", PrefsDataAccess.GetOneByKey("Free").Value)
        ' With Default Timeout=1 this writer waits only about a second for a lock, so it updates
        ' only if neither lookup above left the file held.
        Using Other As New System.Data.SQLite.SQLiteConnection("Data Source=" & SQLHelper.DatabaseFile & ";Default Timeout=1")
            Other.Open()
            Using Command As System.Data.SQLite.SQLiteCommand = Other.CreateCommand
                Command.CommandText = "UPDATE tblPrefs SET [Value] = 'no' WHERE [Key] = 'Free'"
                Command.ExecuteNonQuery()
            End Using
        End Using

        ' The Dal must then read the other writer's value, not an earlier one.
        Assert.Equal("no", PrefsDataAccess.GetOneByKey("Free").Value)
    End Sub

    <Fact>
    Public Sub UpdateDatabaseMakesBothTablesAndKeepsTheirRows()
        PrefsDataAccess.Save("Kept", "yes")
        Cache("Kept Card", "Instant", "U", 1, "Blue")

        ' Runs again over tables that already exist and hold rows.
        Update.UpdateDatabase()

        Assert.Equal("yes", PrefsDataAccess.GetOneByKey("Kept").Value)
        Assert.NotNull(CollectionDataAccess.GetOneByName("Kept Card"))
    End Sub
End Class
