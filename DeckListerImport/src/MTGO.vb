Public Class MTGO
    Implements I_Importer

    ''' <summary>
    ''' Reads "quantity name" lines into the main deck until a "Sideboard" line, and the lines after
    ''' it into the sideboard.
    ''' </summary>
    Public Function GenerateDeck(ByVal FileName As String) As Dal.Deck Implements I_Importer.GenerateDeck
        Dim NewDeck As New Dal.Deck
        Dim CardList As List(Of Dal.DeckCard) = NewDeck.CardList

        For Each Line As String In ReadLines(FileName)
            If String.Equals(Line, "Sideboard", StringComparison.OrdinalIgnoreCase) Then
                CardList = NewDeck.Sideboard
            Else
                AddLine(Line, CardList)
            End If
        Next

        Return NewDeck
    End Function
End Class
