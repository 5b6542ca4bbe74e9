Imports System.Text

Public Class Text

    ''' <summary>
    ''' ByType and ByColor give a plain-text deck list grouped as HTML.Generate groups it, with the
    ''' sideboard after it; DeckComposition gives the main deck's counts. Any other mode gives the
    ''' by-color list. One main-deck card not found in the collection makes the result "".
    ''' </summary>
    Public Shared Function Generate(ByVal CurrentDeck As Dal.Deck, ByVal Mode As Dal.DeckType) As String
        Select Case Mode
            Case Dal.DeckType.ByType
                Return Generate_List(GetCards(Of CollectionEntityExport_ByType)(CurrentDeck), CurrentDeck, Function(c) c.Type)
            Case Dal.DeckType.DeckComposition
                Return Generate_Composition(CurrentDeck)
            Case Else
                Return Generate_List(GetCards(Of CollectionEntityExport_ByColor)(CurrentDeck), CurrentDeck, Function(c) c.Color)
        End Select
    End Function

    ''' <summary>
    ''' The main deck's cards from the collection, sorted by their group rank and then by name, or
    ''' Nothing when one of them is not in the collection.
    ''' </summary>
    Private Shared Function GetCards(Of T As {New, CollectionEntityExport, IComparable(Of T)})(ByVal CurrentDeck As Dal.Deck) As List(Of T)
        Dim colCards As New List(Of T)
        Dim baseCard As Dal.CollectionEntityBase

        For Each dCard As Dal.DeckCard In CurrentDeck.CardList
            baseCard = Dal.CollectionDataAccess.GetOneByName(dCard.Name)
            If baseCard Is Nothing Then
                Return Nothing
            End If
            colCards.Add(CopyCardForExport(Of T)(baseCard, dCard.Quantity))
        Next

        colCards.Sort()
        Return colCards
    End Function

    Private Shared Function Generate_List(Of T As CollectionEntityExport)(ByVal colCards As List(Of T), ByVal CurrentDeck As Dal.Deck, ByVal Group As Func(Of T, String)) As String
        Dim s As New StringBuilder
        Dim LastGroup As String = Nothing

        If colCards Is Nothing Then
            Return ""
        End If

        s.AppendLine(CurrentDeck.Name)

        For Each Card As T In colCards
            ' The cards are sorted by group, so a new heading starts each group.
            If Not String.Equals(LastGroup, Group(Card)) Then
                LastGroup = Group(Card)
                s.AppendLine()
                s.AppendLine(LastGroup)
            End If
            s.AppendLine(Card.Count & " " & Card.Name)
        Next

        s.AppendLine()
        s.AppendLine("Sideboard")
        For Each dCard As Dal.DeckCard In CurrentDeck.Sideboard
            s.AppendLine(dCard.Quantity & " " & dCard.Name)
        Next

        Return s.ToString
    End Function

    ''' <summary>
    ''' Counts the main deck by type, by color and by converted mana cost, each count with its
    ''' share of the main deck in per cent.
    ''' </summary>
    Private Shared Function Generate_Composition(ByVal CurrentDeck As Dal.Deck) As String
        Dim ByType As List(Of CollectionEntityExport_ByType) = GetCards(Of CollectionEntityExport_ByType)(CurrentDeck)
        Dim ByColor As List(Of CollectionEntityExport_ByColor) = GetCards(Of CollectionEntityExport_ByColor)(CurrentDeck)
        Dim s As New StringBuilder

        If ByType Is Nothing Then
            Return ""
        End If

        s.AppendLine(CurrentDeck.Name)
        AppendCounts(s, "By Type", ByType, Function(c) c.Type)
        AppendCounts(s, "By Color", ByColor, Function(c) c.Color)
        ByType.Sort(Function(a, b) a.ConvertedManaCost.CompareTo(b.ConvertedManaCost))
        AppendCounts(s, "By Converted Mana Cost", ByType, Function(c) c.ConvertedManaCost.ToString)

        Return s.ToString
    End Function

    Private Shared Sub AppendCounts(Of T As CollectionEntityExport)(ByVal s As StringBuilder, ByVal Heading As String, ByVal colCards As List(Of T), ByVal Group As Func(Of T, String))
        Dim Counts As New List(Of KeyValuePair(Of String, Integer))
        Dim Total As Integer = 0

        ' The cards come in group order, so each group is counted in one run.
        For Each Card As T In colCards
            If Counts.Count = 0 OrElse Counts(Counts.Count - 1).Key <> Group(Card) Then
                Counts.Add(New KeyValuePair(Of String, Integer)(Group(Card), 0))
            End If
            Counts(Counts.Count - 1) = New KeyValuePair(Of String, Integer)(Group(Card), Counts(Counts.Count - 1).Value + Card.Count)
            Total += Card.Count
        Next

        s.AppendLine()
        s.AppendLine(Heading)
        For Each Count As KeyValuePair(Of String, Integer) In Counts
            s.AppendLine(Count.Key & ": " & Count.Value & " (" & Math.Round(Count.Value * 100 / Total) & "%)")
        Next
    End Sub
End Class
