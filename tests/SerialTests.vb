Public Class SerialTests
    <Theory>
    <InlineData("")>
    <InlineData("ABCD-EFGH-IJKL")>
    <InlineData("ABCD-EFGH-IJKL-MNOP-QRST")>
    <InlineData("AAAA-AAAA-AAAA-AAAA")>
    <InlineData("A-B-C-D")>
    Public Sub KeysOfTheWrongShapeAreRefused(ByVal Key As String)
        Assert.False(Serial.VerifyKey(Serial.AppType.DeckLister, Key))
    End Sub
End Class
