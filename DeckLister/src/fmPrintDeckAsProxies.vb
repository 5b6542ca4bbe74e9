Imports DeckLister.Dal

''' <summary>
''' Lists the main deck's cards, each with the number of proxies to print, the deck's quantity at
''' first.
''' </summary>
Public Class fmPrintDeckAsProxies

    Public Sub New(ByVal CurrentDeck As Deck)
        InitializeComponent()

        For Each Card As DeckCard In CurrentDeck.CardList
            grdCards.Rows.Add(Card.Name, Card.Quantity)
        Next
    End Sub

    ''' <summary>
    ''' The cards whose number is above 0, each with that number. A number that is not 0 to 255
    ''' leaves the card out.
    ''' </summary>
    Public ReadOnly Property CardList() As List(Of DeckCard)
        Get
            Dim Cards As New List(Of DeckCard)
            Dim Count As Byte

            For Each Row As DataGridViewRow In grdCards.Rows
                If Byte.TryParse(Convert.ToString(Row.Cells(colCount.Index).Value), Count) AndAlso Count > 0 Then
                    Cards.Add(New DeckCard(DeckCard.WorkStatus.Ok, Row.Cells(colName.Index).Value.ToString, Count))
                End If
            Next

            Return Cards
        End Get
    End Property

End Class
