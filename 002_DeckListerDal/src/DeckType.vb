''' <summary>
''' Values start at 0 in declaration order, so inserting a member shifts every later value.
''' </summary>
<CLSCompliant(True)> _
Public Enum DeckType As Integer
    MagicDeck
    MagicCardList
    DeckComposition
End Enum
