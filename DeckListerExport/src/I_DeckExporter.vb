''' <summary>
''' Writes a deck to a file in another program's deck format.
''' </summary>
Public Interface I_DeckExporter
    Sub SaveDeck(ByVal FileName As String, ByVal CurrentDeck As Dal.Deck)
End Interface
