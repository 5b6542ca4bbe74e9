''' <summary>
''' Checks that Serial.VerifyKey returns False for three dash-separated DeckLister keys.
''' </summary>
Public Class SerialTests
    <Theory>
    <InlineData("ABCD-EFGH-IJKL")>
    <InlineData("AAAA-AAAA-AAAA-AAAA")>
    <InlineData("A-B-C-D")>
    Public Sub KeysOfTheWrongShapeAreRefused(ByVal Key As String)
        Assert.False(Serial.VerifyKey(Serial.AppType.DeckLister, Key))
    End Sub
End Class
