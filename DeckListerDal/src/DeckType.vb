''' <summary>
''' Deck layout kinds. The last three names alias earlier values; for example, Type is ByType, which
''' is 3.
''' </summary>
<CLSCompliant(True)> _
Public Enum DeckType As Integer
    MagicDeck
    MagicCardList
    DeckComposition
    ByType
    ByColor
    Type = ByType
    Color = ByColor
    ForComposition = DeckComposition
End Enum
