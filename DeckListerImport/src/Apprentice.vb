Public Class Apprentice
    Implements I_Importer

    ''' <summary>
    ''' Reads "quantity name" lines into the main deck and "SB: quantity name" lines into the
    ''' sideboard. Lines starting with // are comments.
    ''' </summary>
    Public Function GenerateDeck(ByVal FileName As String) As Dal.Deck Implements I_Importer.GenerateDeck
        Return ReadMarkedDeck(FileName, Function(Line) Line)
    End Function
End Class
