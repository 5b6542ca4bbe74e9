Imports System.Xml

Public Class OCTGN
    Implements I_Importer

    ''' <summary>
    ''' Reads the wizardsmagicdeck XML: the title is the deck's name, and each card element under
    ''' maindeck or sideboard is one copy.
    ''' </summary>
    Public Function GenerateDeck(ByVal FileName As String) As Dal.Deck Implements I_Importer.GenerateDeck
        Dim NewDeck As New Dal.Deck
        Dim Doc As New XmlDocument

        Doc.LoadXml(DeckLister.IO.IO.OpenFile(FileName))
        If Doc.DocumentElement.Name <> "wizardsmagicdeck" Then
            Throw New FormatException("Not an OCTGN deck")
        End If

        Dim Title As XmlNode = Doc.SelectSingleNode("/wizardsmagicdeck/deck/deckinfo/title")
        If Title IsNot Nothing Then
            NewDeck.Name = Title.InnerText.Trim
        End If

        For Each Card As XmlNode In Doc.SelectNodes("/wizardsmagicdeck/deck/maindeck/card")
            AddCard(Card.InnerText.Trim, 1, NewDeck.CardList)
        Next
        For Each Card As XmlNode In Doc.SelectNodes("/wizardsmagicdeck/deck/sideboard/card")
            AddCard(Card.InnerText.Trim, 1, NewDeck.Sideboard)
        Next

        Return NewDeck
    End Function
End Class
