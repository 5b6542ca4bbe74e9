Imports DeckLister.Dal

''' <summary>
''' Shows the main deck's composition. A deck of fewer than 10 cards, counted by quantity, is not
''' analysed; the caller reads NotEnoughCards.
''' </summary>
Public Class fmDeckComposition

    Private m_NotEnoughCards As Boolean

    Public Sub New(ByVal CurrentDeck As Deck)
        InitializeComponent()

        m_NotEnoughCards = CurrentDeck.MainDeckCardCount() < 10
        If Not m_NotEnoughCards Then
            txtComposition.Text = Export.Text.Generate(CurrentDeck, DeckType.DeckComposition)
        End If
    End Sub

    Public ReadOnly Property NotEnoughCards() As Boolean
        Get
            Return m_NotEnoughCards
        End Get
    End Property

End Class
