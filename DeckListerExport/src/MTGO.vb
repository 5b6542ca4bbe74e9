' Writes a deck as plain text: one "quantity name" line per main-deck card, then a blank line and
' a "Sideboard" line, then the sideboard cards in the same form.
Imports System.Text

Public Class MTGO
    Implements I_DeckExporter

    Public Sub SaveDeck(ByVal FileName As String, ByVal CurrentDeck As Dal.Deck) Implements I_DeckExporter.SaveDeck
        Dim db As New StringBuilder

        For Each dCard As Dal.DeckCard In CurrentDeck.CardList
            db.AppendLine(dCard.Quantity & " " & dCard.Name)
        Next

        db.AppendLine(vbCrLf & "Sideboard")

        For Each dCard As Dal.DeckCard In CurrentDeck.Sideboard
            db.AppendLine(dCard.Quantity & " " & dCard.Name)
        Next

        DeckLister.IO.IO.SaveFile(FileName, db.ToString)
    End Sub
End Class
