''' <summary>
''' Reads another program's deck file into a deck. A file not of the format throws.
''' </summary>
Public Interface I_Importer
    Function GenerateDeck(ByVal FileName As String) As Dal.Deck
End Interface
