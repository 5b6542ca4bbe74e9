Imports DeckLister.Dal
Imports System.IO

''' <summary>
''' Shows a sample seven-card hand. The next three draws stay under pnlHide until it is clicked.
''' </summary>
Public Class fmOpeningHand

    Private Cards As New List(Of DeckCard)

    Private m_AllowDrawing As Boolean
    Private m_NotEnoughCards As Boolean = False

    Public Sub New(ByVal CurrentDeck As Deck, ByVal AllowDrawing As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Add the appropriate number of cards to the list of available cards
        Dim CurrentCount As Integer = 0
        Dim CurrentCard As DeckCard
        If Not CurrentDeck Is Nothing Then
            ' Each DeckCard is added once per copy, so the list holds one entry per physical card.
            ' A quantity of zero or less adds nothing, and so does a card with no stored data, such
            ' as one not found on the card site, as it has no picture to deal.
            For Each CurrentCard In CurrentDeck.CardList
                CurrentCount = CurrentCard.Quantity
                If CollectionDataAccess.GetOneByName(CurrentCard.Name) Is Nothing Then CurrentCount = 0
                Do While (CurrentCount > 0)
                    Cards.Add(CurrentCard)
                    CurrentCount -= 1
                Loop
            Next
        End If

        ' Ten cards fill the hand plus the three draws. The caller reads NotEnoughCards.
        If Cards.Count < 10 Then
            m_NotEnoughCards = True
        End If

        ' Get rid of the cover over the draw pile
        pnlHide.Location = New System.Drawing.Point(0, 0)

        ' When drawing is not allowed, Load does not deal. SetCards is then how the hand gets
        ' filled.
        m_AllowDrawing = AllowDrawing

        If Not m_AllowDrawing Then
            btnGo.Enabled = False
        End If
    End Sub

    Public ReadOnly Property NotEnoughCards() As Boolean
        Get
            Return m_NotEnoughCards
        End Get
    End Property

    ''' <summary>
    ''' Shows the given cards in their given order, without shuffling. At least seven are needed. A
    ''' width of 331 pushes the draw panel, which starts at x 325, out of view.
    ''' </summary>
    Public Sub SetCards(ByVal CardList As List(Of DeckCard))
        Dim CurrentCard As DeckCard
        If Not CardList Is Nothing Then
            Cards.Clear()
            For Each CurrentCard In CardList
                Cards.Add(CurrentCard)
            Next
            Reset()
            Draw()

            Me.Width = 331
            Me.Height = 485
        End If
    End Sub

    Private Sub fmOpeningHand_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If m_AllowDrawing Then
            btnGo.PerformClick()
        End If
    End Sub

    '''<summary>
    '''Reset the hand
    '''</summary>
    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click
        ' Reset comes first, so the cover is back in place before new draw images appear.
        Reset()
        Shuffle()
        Draw()
    End Sub

    ''' <summary>
    ''' Each BringToFront puts the control on top within its panel. Hand7 and Draw3 end on top, and
    ''' pnlHide covers the draw pile last.
    ''' </summary>
    Private Sub Reset()
        ' Put cards on top
        Hand1.BringToFront()
        Hand2.BringToFront()
        Hand3.BringToFront()
        Hand4.BringToFront()
        Hand5.BringToFront()
        Hand6.BringToFront()
        Hand7.BringToFront()
        Draw1.BringToFront()
        Draw2.BringToFront()
        Draw3.BringToFront()
        pnlHide.Visible = True
        pnlHide.BringToFront()
    End Sub

    Private Sub Shuffle()
        Dim CurrentCard As Integer
        Dim r As New Random
        ' Do the actual shuffling
        Dim Temp As New List(Of DeckCard)
        While Cards.Count > 0
            ' The upper bound is exclusive, so every remaining card is equally likely to be
            ' picked.
            CurrentCard = r.Next(0, Cards.Count)
            Temp.Add(Cards(CurrentCard))
            Cards.RemoveAt(CurrentCard)
        End While
        Cards = Temp
    End Sub

    Private Sub Draw()
        If Hand1.Image IsNot Nothing Then Hand1.Image.Dispose()
        Hand1.Image = System.Drawing.Image.FromStream(New MemoryStream(CollectionDataAccess.GetOneByName(Cards(0).Name).Image))
        If Hand2.Image IsNot Nothing Then Hand2.Image.Dispose()
        Hand2.Image = System.Drawing.Image.FromStream(New MemoryStream(CollectionDataAccess.GetOneByName(Cards(1).Name).Image))
        If Hand3.Image IsNot Nothing Then Hand3.Image.Dispose()
        Hand3.Image = System.Drawing.Image.FromStream(New MemoryStream(CollectionDataAccess.GetOneByName(Cards(2).Name).Image))
        If Hand4.Image IsNot Nothing Then Hand4.Image.Dispose()
        Hand4.Image = System.Drawing.Image.FromStream(New MemoryStream(CollectionDataAccess.GetOneByName(Cards(3).Name).Image))
        If Hand5.Image IsNot Nothing Then Hand5.Image.Dispose()
        Hand5.Image = System.Drawing.Image.FromStream(New MemoryStream(CollectionDataAccess.GetOneByName(Cards(4).Name).Image))
        If Hand6.Image IsNot Nothing Then Hand6.Image.Dispose()
        Hand6.Image = System.Drawing.Image.FromStream(New MemoryStream(CollectionDataAccess.GetOneByName(Cards(5).Name).Image))
        If Hand7.Image IsNot Nothing Then Hand7.Image.Dispose()
        Hand7.Image = System.Drawing.Image.FromStream(New MemoryStream(CollectionDataAccess.GetOneByName(Cards(6).Name).Image))

        ' A draw box with no card left for it, as with seven cards, keeps whatever image it
        ' already held. Each replaced image is disposed.
        If Cards.Count > 7 Then
            If Draw1.Image IsNot Nothing Then Draw1.Image.Dispose()
            Draw1.Image = System.Drawing.Image.FromStream(New MemoryStream(CollectionDataAccess.GetOneByName(Cards(7).Name).Image))
        End If
        If Cards.Count > 8 Then
            If Draw2.Image IsNot Nothing Then Draw2.Image.Dispose()
            Draw2.Image = System.Drawing.Image.FromStream(New MemoryStream(CollectionDataAccess.GetOneByName(Cards(8).Name).Image))
        End If
        If Cards.Count > 9 Then
            If Draw3.Image IsNot Nothing Then Draw3.Image.Dispose()
            Draw3.Image = System.Drawing.Image.FromStream(New MemoryStream(CollectionDataAccess.GetOneByName(Cards(9).Name).Image))
        End If
    End Sub

    '''<summary>
    '''Click a card to bring it to the top
    '''</summary>
    Private Sub Card_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Hand1.Click, _
            Hand2.Click, _
            Hand3.Click, _
            Hand4.Click, _
            Hand5.Click, _
            Hand6.Click, _
            Hand7.Click, _
            Draw1.Click, _
            Draw2.Click, _
            Draw3.Click
        ' The card only rises within its own panel.
        CType(sender, Control).BringToFront()
    End Sub

    Private Sub lblHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHide.Click, pnlHide.Click
        pnlHide.Visible = False
    End Sub

End Class
