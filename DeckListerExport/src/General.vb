' Builds a sortable export entity of type T from a catalog card, copying its fields and attaching
' a deck quantity.
Imports DeckLister.Dal

Module General
    Public Function CopyCardForExport(Of T As {New, CollectionEntityExport})(ByVal FromCard As CollectionEntityBase, ByVal Quantity As Integer) As T
        Dim output As New T

        output.ID = FromCard.ID
        output.Name = FromCard.Name
        output.Artist = FromCard.Artist
        ' Color and Type are overridable, so T's own setters run here and fill its ColorSort or
        ' TypeSort rank.
        output.Color = FromCard.Color
        output.Expansion = FromCard.Expansion
        output.ManaCost = FromCard.ManaCost
        output.ConvertedManaCost = FromCard.ConvertedManaCost
        output.Rarity = FromCard.Rarity
        output.Text = FromCard.Text
        output.Type = FromCard.Type
        output.Count = Quantity

        Return output
    End Function
End Module
