Public Class Apprentice
    Implements I_Importer

    ''' <summary>
    ''' Reads "quantity name" lines into the main deck and "SB: quantity name" lines into the
    ''' sideboard. Lines starting with // are comments.
    ''' </summary>
    Public Function GenerateDeck(ByVal FileName As String) As Dal.Deck Implements I_Importer.GenerateDeck
        Dim NewDeck As New Dal.Deck

        For Each Line As String In ReadLines(FileName)
            If Line.StartsWith("//") Then
                Continue For
            ElseIf Line.StartsWith("SB:") Then
                AddLine(Line.Substring(3).Trim, NewDeck.Sideboard)
            Else
                AddLine(Line, NewDeck.CardList)
            End If
        Next

        Return NewDeck
    End Function
End Class
