' Renders a deck's main-deck cards as an HTML fragment of nested styled divs. Each card type or
' color gets a bold heading and a bullet list, and each card is linked to a search by its name and
' followed by its quantity. Each deck card is looked up by name in the collection and copied into
' a sortable export entity. The sorted list is then walked once, starting a new group whenever the
' type or color changes. Sideboard cards are not listed.
Imports System.Text

Public Class HTML
    Const LinkURL As String = "http://beta.gatherer.wizards.com/Pages/Search/Default.aspx?action=advanced&name=m/^{0}$/"

    ''' <summary>
    ''' Any mode other than ByType, ByColor included, produces the color grouping.
    ''' </summary>
    Public Shared Function Generate(ByVal CurrentDeck As Dal.Deck, ByVal Mode As Dal.DeckType) As String
        If Mode = Dal.DeckType.ByType Then
            Return Generate_ByType(CurrentDeck)
        Else
            Return Generate_ByColor(CurrentDeck)
        End If
    End Function

    Private Shared Function Generate_ByType(ByVal CurrentDeck As Dal.Deck)
        Dim s As New StringBuilder("")
        Dim LastType As String = ""
        Dim colCards As New List(Of CollectionEntityExport_ByType)
        Dim baseCard As Dal.CollectionEntityBase

        For Each dCard As Dal.DeckCard In CurrentDeck.CardList
            baseCard = Dal.CollectionDataAccess.GetOneByName(dCard.Name)

            ' One deck card missing from the collection makes the whole result an empty string,
            ' with no partial output.
            If baseCard Is Nothing = False Then
                colCards.Add(CopyCardForExport(Of CollectionEntityExport_ByType)(baseCard, dCard.Quantity))
            Else
                Return ""
            End If
        Next

        ' Sorting by rank, type and name keeps each group's cards adjacent, and the group-change
        ' check below depends on that.
        colCards.Sort()

        For Each Card As CollectionEntityExport_ByType In colCards
            If Not LastType = Card.Type Then
                ' An empty builder marks the first group, which also writes the outer frame and
                ' the deck name; later groups close the previous group's div and start a new one
                ' beneath it with clear:left.
                If s.Length = 0 Then
                    s.Append("<div align='center'><div style='text-align:left;padding:2px;border:solid 1px #AAAAAA;background-color:#EEEEEE;width:70%;overflow: auto;'><b>" & CurrentDeck.Name & "</b><div style='padding:2px;border:solid 1px #AAAAAA; background-color:#EFEFEF;overflow: auto;'><div style='float:right;padding:2px;'>" & vbCrLf)
                Else
                    s.Append("</div><div style='clear:left;padding:2px;'>" & vbCrLf)
                End If

                s.Append("<b>" & Card.Type & "</b><ul>" & vbCrLf)

                LastType = Card.Type
            End If

            ' Spaces become \s for the link's pattern search, so "Giant Growth" becomes
            ' "Giant\sGrowth". The rest of the name is URL-encoded, so an apostrophe cannot end the
            ' href.
            s.Append("<li><a href='" & String.Format(LinkURL, System.Net.WebUtility.UrlEncode(Card.Name).Replace("+", "\s")) & "'>" & Card.Name & "</a> x" & Card.Count & "</li>" & vbCrLf)
        Next

        ' Closes the current group's div and the three frame divs that were opened with the first
        ' group.
        s.Append("</div></div></div></div>")

        Return s.ToString
    End Function

    ''' <summary>
    ''' Follows the same flow as Generate_ByType but groups by Color in ColorSort order, and its
    ''' first-group divs have no fixed width or right float.
    ''' </summary>
    Private Shared Function Generate_ByColor(ByVal CurrentDeck As Dal.Deck)
        Dim s As New StringBuilder("")
        Dim LastType As String = ""
        Dim colCards As New List(Of CollectionEntityExport_ByColor)
        Dim baseCard As Dal.CollectionEntityBase

        For Each dCard As Dal.DeckCard In CurrentDeck.CardList
            baseCard = Dal.CollectionDataAccess.GetOneByName(dCard.Name)

            If baseCard Is Nothing = False Then
                colCards.Add(CopyCardForExport(Of CollectionEntityExport_ByColor)(baseCard, dCard.Quantity))
            Else
                Return ""
            End If
        Next

        colCards.Sort()

        For Each Card As CollectionEntityExport_ByColor In colCards
            If Not LastType = Card.Color Then
                If s.Length = 0 Then
                    s.Append("<div align='center'><div style='text-align:left;padding:2px;border:solid 1px #AAAAAA;background-color:#EEEEEE;overflow: auto;'><b>" & CurrentDeck.Name & "</b><div style='padding:2px;border:solid 1px #AAAAAA; background-color:#EFEFEF;overflow: auto;'><div style='padding:2px;'>" & vbCrLf)
                Else
                    s.Append("</div><div style='clear:left;padding:2px;'>" & vbCrLf)
                End If

                s.Append("<b>" & Card.Color & "</b><ul>" & vbCrLf)

                LastType = Card.Color
            End If

            s.Append("<li><a href='" & String.Format(LinkURL, System.Net.WebUtility.UrlEncode(Card.Name).Replace("+", "\s")) & "'>" & Card.Name & "</a> x" & Card.Count & "</li>" & vbCrLf)
        Next

        s.Append("</div></div></div></div>")

        Return s.ToString
    End Function
End Class
