' Serializes a deck into an XML document and saves it through SaveFile. It holds a header
' declaring codepage 1252, deck info with the deck name and fixed description and comments, and
' main-deck and sideboard sections. Both card sections are built by the same loop over their card
' lists.
Imports System.Text

Public Class OCTGN
    Implements I_DeckExporter

    ''' <summary>
    ''' Writes the whole deck as one line of XML with no line breaks. Every card uses id "0" and is
    ''' identified only by its name, escaped as XML text.
    ''' </summary>
    Public Sub SaveDeck(ByVal FileName As String, ByVal CurrentDeck As Dal.Deck) Implements I_DeckExporter.SaveDeck
        Dim db As New StringBuilder

        db.Append("<wizardsmagicdeck Version=""1.0"">")
        db.Append("<header>")
        db.Append("<charset codepage=""1252""/>")
        db.Append("</header>")
        db.Append("<deck>")
        db.Append("<deckinfo>")
        db.Append("<title>")
        db.Append(System.Security.SecurityElement.Escape(CurrentDeck.Name))
        db.Append("</title>")
        ' The deck type id, creator, version and email are written with fixed or empty values
        ' whatever the deck holds.
        db.Append("<decktypeid>0</decktypeid>")
        db.Append("<creator/>")
        db.Append("<version/>")
        db.Append("<description>")
        db.Append("Exported From DeckLister http://decklister.example/")
        db.Append("</description>")
        db.Append("<email/>")
        db.Append("<comments>")
        db.Append("Exported From DeckLister http://decklister.example/")
        db.Append("</comments>")
        db.Append("</deckinfo>")
        db.Append("<maindeck>")

        For Each dcard As Dal.DeckCard In CurrentDeck.CardList
            ' A card with quantity n is written as n separate card elements, so a quantity of 0 or
            ' less writes none.
            For count As Integer = 1 To dcard.Quantity
                db.Append("<card id=""0"">" & System.Security.SecurityElement.Escape(dcard.Name) & "</card>")
            Next
        Next

        db.Append("</maindeck>")

        ' An empty sideboard is written as a single self-closing sideboard element rather than an
        ' empty open and close pair.
        If CurrentDeck.Sideboard.Count > 0 Then
            db.Append("<sideboard>")

            For Each dcard As Dal.DeckCard In CurrentDeck.Sideboard
                For count As Integer = 1 To dcard.Quantity
                    db.Append("<card id=""0"">" & System.Security.SecurityElement.Escape(dcard.Name) & "</card>")
                Next
            Next

            db.Append("</sideboard>")
        Else
            db.Append("<sideboard/>")
        End If

        db.Append("</deck>")
        db.Append("</wizardsmagicdeck>")

        DeckLister.IO.IO.SaveFile(FileName, db.ToString)
    End Sub
End Class
