Imports DeckLister.Dal
Imports DeckLister.Web

''' <summary>
''' These go through the stand-in server of stubs/, which the test run starts and points
''' http_proxy at.
''' </summary>
Public Class WebTests
    <Theory>
    <InlineData(Workqueue.Site.MagicCardsInfo, "shivan dragon", "Shivan Dragon", "Creature — Dragon", "4RR", 6, "Red")>
    <InlineData(Workqueue.Site.Gatherer, "shivan dragon", "Shivan Dragon", "Creature — Dragon", "4RR", 6, "Red")>
    <InlineData(Workqueue.Site.MagicCardsInfo, "Æther Vial", "Æther Vial", "Artifact", "1", 1, "Colorless")>
    <InlineData(Workqueue.Site.Gatherer, "Æther Vial", "Æther Vial", "Artifact", "1", 1, "Colorless")>
    <InlineData(Workqueue.Site.Gatherer, "Forest", "Forest", "Basic Land — Forest", "", 0, "Land")>
    Public Sub WorkqueueFindsAListedCard(ByVal Site As Workqueue.Site, ByVal Asked As String, ByVal Name As String, ByVal Type As String, ByVal Cost As String, ByVal CMC As Integer, ByVal Color As String)
        Dim Found As CollectionEntityBase = Lookup(Site, Asked)

        Assert.NotNull(Found)
        Assert.Equal({Name, Type, Cost, CMC.ToString, Color}, {Found.Name, Found.Type, Found.ManaCost, Found.ConvertedManaCost.ToString, Found.Color})
        Assert.Equal(Drawing.Imaging.ImageFormat.Png, Image.FromStream(New System.IO.MemoryStream(Found.Image)).RawFormat)
    End Sub

    <Theory>
    <InlineData(Workqueue.Site.MagicCardsInfo)>
    <InlineData(Workqueue.Site.Gatherer)>
    Public Sub WorkqueueReportsAnUnlistedCardAsNothing(ByVal Site As Workqueue.Site)
        Assert.Null(Lookup(Site, "No Such Card"))
    End Sub

    Private Shared Function Lookup(ByVal Site As Workqueue.Site, ByVal Name As String) As CollectionEntityBase
        Dim Queue As New Workqueue
        Dim Result As CollectionEntityBase = Nothing
        Dim Done As New Threading.ManualResetEvent(False)
        AddHandler Queue.Work_Update, Sub(Card, CardName)
                                          Result = Card
                                          Done.Set()
                                      End Sub
        Try
            Queue.SetDataSite(Site)
            Queue.Add(New WorkqueueItem(Name, 0))
            Assert.True(Done.WaitOne(20000), "no answer for " & Name)
            Return Result
        Finally
            Queue.Dispose()
        End Try
    End Function

    <Fact>
    Public Sub UploadedDeckComesBack()
        Dim FileName As String = TempFile(".xml")
        Dim Back As String = TempFile(".xml")
        System.IO.File.WriteAllText(FileName, "<Deck><Name>Up and back</Name></Deck>")

        Assert.Contains("uploaded", Upload.Send(FileName))
        Upload.Recieve(System.IO.Path.GetFileName(FileName), Back)

        Assert.Equal("<Deck><Name>Up and back</Name></Deck>", System.IO.File.ReadAllText(Back))
        Assert.ThrowsAny(Of Net.WebException)(Sub() Upload.Recieve("never-uploaded.xml", Back))
    End Sub
End Class
