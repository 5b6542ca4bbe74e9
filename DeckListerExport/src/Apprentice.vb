' Writes a deck as plain text, one "quantity name" line per main-deck card, then the sideboard
' cards prefixed "SB: ", and passes the text to SaveFile.
Imports System.Text

Public Class Apprentice
    Implements I_DeckExporter

    Public Sub SaveDeck(ByVal FileName As String, ByVal CurrentDeck As Dal.Deck) Implements I_DeckExporter.SaveDeck
        Dim db As New StringBuilder

        For Each dCard As Dal.DeckCard In CurrentDeck.CardList
            db.AppendLine(dCard.Quantity & " " & dCard.Name)
        Next

        For Each dCard As Dal.DeckCard In CurrentDeck.Sideboard
            db.AppendLine("SB: " & dCard.Quantity & " " & dCard.Name)
        Next

        DeckLister.IO.IO.SaveFile(FileName, db.ToString)
    End Sub
End Class
