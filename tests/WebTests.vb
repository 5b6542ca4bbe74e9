Imports DeckLister.Dal
Imports DeckLister.Web

''' <summary>
''' These go through the stand-in server of stubs/, which the test run starts and points
''' http_proxy at.
''' </summary>
Public Class WebTests
    ''' <summary>
    ''' Each row gives the site, the name as asked, and the expected name, type, mana cost,
    ''' converted cost and color; the Æther Vial rows check that a name starting with Æ comes back
    ''' unchanged, and the Forest row expects an empty cost, 0 and the color Land.
    ''' </summary>
    <Theory>
    <InlineData(Workqueue.Site.MagicCardsInfo, "shivan dragon", "Shivan Dragon", "Creature — Dragon", "4RR", 6, "Red")>
    <InlineData(Workqueue.Site.Gatherer, "shivan dragon", "Shivan Dragon", "Creature — Dragon", "4RR", 6, "Red")>
    <InlineData(Workqueue.Site.MagicCardsInfo, "Æther Vial", "Æther Vial", "Artifact", "1", 1, "Colorless")>
    <InlineData(Workqueue.Site.Gatherer, "Æther Vial", "Æther Vial", "Artifact", "1", 1, "Colorless")>
    <InlineData(Workqueue.Site.Gatherer, "Forest", "Forest", "Basic Land — Forest", "", 0, "Land")>
    Public Sub WorkqueueFindsAListedCard(ByVal Site As Workqueue.Site, ByVal Asked As String, ByVal Name As String, ByVal Type As String, ByVal Cost As String, ByVal CMC As Integer, ByVal Color As String)
        Dim Found As CollectionEntityBase = Lookup(Site, Asked)

        Assert.NotNull(Found)
        ' Comparing one array to another shows all five fields together when any differs; the
        ' converted cost is compared as text so both arrays hold strings.
        Assert.Equal({Name, Type, Cost, CMC.ToString, Color}, {Found.Name, Found.Type, Found.ManaCost, Found.ConvertedManaCost.ToString, Found.Color})
        ' The card image is held as bytes, and decoding them must give a PNG.
        Assert.Equal(Drawing.Imaging.ImageFormat.Png, Image.FromStream(New System.IO.MemoryStream(Found.Image)).RawFormat)
    End Sub

    <Theory>
    <InlineData(Workqueue.Site.MagicCardsInfo)>
    <InlineData(Workqueue.Site.Gatherer)>
    Public Sub WorkqueueReportsAnUnlistedCardAsNothing(ByVal Site As Workqueue.Site)
        ' An unlisted card is still reported through Work_Update, with Nothing as the card.
        Assert.Null(Lookup(Site, "No Such Card"))
    End Sub

    ''' <summary>
    ''' Each call uses its own queue and returns the card from the first Work_Update; Result is
    ''' assigned before Done is set, so once WaitOne returns the reported value can be read here.
    ''' </summary>
    Private Shared Function Lookup(ByVal Site As Workqueue.Site, ByVal Name As String) As CollectionEntityBase
        Dim Queue As New Workqueue
        Dim Result As CollectionEntityBase = Nothing
        Dim Done As New Threading.ManualResetEvent(False)
        AddHandler Queue.Work_Update, Sub(Card, CardName)
                                          Result = Card
                                          Done.Set()
                                      End Sub
        Try
            ' The site is set before the item is queued, so the lookup is made against Site.
            Queue.SetDataSite(Site)
            Queue.Add(New WorkqueueItem(Name, 0))
            Assert.True(Done.WaitOne(20000), "no answer for " & Name)
            Return Result
        Finally
            ' Disposing in Finally shuts the queue down even when the wait timed out.
            Queue.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' A web server on this machine that answers every request with Page once Gate is open. It is
    ''' the default proxy from its start until Restore or Dispose.
    ''' </summary>
    Private Class PageServer
        Implements IDisposable

        ''' <summary>
        ''' Gate starts open; a test resets it to hold the reply and sets it to release it. Asked is
        ''' set once a request's headers have been read.
        ''' </summary>
        Public ReadOnly Gate As New Threading.ManualResetEvent(True)
        Public ReadOnly Asked As New Threading.ManualResetEvent(False)
        ''' <summary>
        ''' The proxy in place when the server starts, which Restore puts back.
        ''' </summary>
        Private ReadOnly Stub As Net.IWebProxy = Net.WebRequest.DefaultWebProxy
        Private ReadOnly Page As Byte()
        ''' <summary>
        ''' Port 0 lets the system pick a free port, read back from LocalEndpoint when the proxy is
        ''' set.
        ''' </summary>
        Private ReadOnly Listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)

        Public Sub New(ByVal Page As String)
            Me.Page = System.Text.Encoding.UTF8.GetBytes(Page)
            Listener.Start()
            ' Every request that uses the default proxy now reaches Serve, whatever host it names.
            Net.WebRequest.DefaultWebProxy = New Net.WebProxy("127.0.0.1", CType(Listener.LocalEndpoint, Net.IPEndPoint).Port)
            Call New Threading.Thread(AddressOf Serve) With {.IsBackground = True}.Start()
        End Sub

        Public Sub Restore()
            Net.WebRequest.DefaultWebProxy = Stub
        End Sub

        Private Sub Serve()
            Try
                Do
                    Using Client As Net.Sockets.TcpClient = Listener.AcceptTcpClient, Stream As Net.Sockets.NetworkStream = Client.GetStream
                        Dim Reader As New System.IO.StreamReader(Stream)
                        ' Reads header lines up to the blank line; a connection closed before it
                        ' makes ReadLine return Nothing, and the exception that follows ends Serve
                        ' through the Catch.
                        Do While Reader.ReadLine.Length > 0
                        Loop
                        ' Asked is set before waiting on Gate, so a test learns the lookup arrived
                        ' while the reply is still held.
                        Asked.Set()
                        Gate.WaitOne()
                        ' Content-Length counts the UTF-8 bytes, not the characters: a page of "Æ"
                        ' alone is 2 bytes long.
                        Dim Head As Byte() = System.Text.Encoding.ASCII.GetBytes("HTTP/1.0 200 OK" & vbCrLf & "Content-Type: text/html; charset=utf-8" & vbCrLf & "Content-Length: " & Page.Length & vbCrLf & vbCrLf)
                        Stream.Write(Head, 0, Head.Length)
                        Stream.Write(Page, 0, Page.Length)
                    End Using
                Loop
            Catch
                ' The server is stopped, or the client gave up its request.
            End Try
        End Sub

        ''' <summary>
        ''' The proxy is restored first, then Gate opens so a held reply can finish, then stopping
        ''' the listener makes AcceptTcpClient throw and ends Serve.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Restore()
            Gate.Set()
            Listener.Stop()
        End Sub
    End Class

    ''' <summary>
    ''' Starts a queue for Site on "Held Card", once Server has been asked, and gathers every report
    ''' it gives as the card name, then ":" and the found name or "Nothing".
    ''' </summary>
    Private Shared Function Watch(ByVal Site As Workqueue.Site, ByVal Server As PageServer, ByVal Reports As List(Of String)) As Workqueue
        Dim Queue As New Workqueue
        ' The handler is attached before the item is added so no report is missed; Reports is
        ' locked because WaitFor reads it under the same lock.
        AddHandler Queue.Work_Update, Sub(Card, CardName)
                                          SyncLock Reports
                                              Reports.Add(CardName & ":" & If(Card Is Nothing, "Nothing", Card.Name))
                                          End SyncLock
                                      End Sub
        Queue.SetDataSite(Site)
        Queue.Add(New WorkqueueItem("Held Card", 0))
        ' Returns only once the request is at the server, so the lookup is in flight.
        Assert.True(Server.Asked.WaitOne(20000), "the lookup never came")
        Return Queue
    End Function

    Private Shared Sub WaitFor(ByVal Reports As List(Of String), ByVal Count As Integer)
        ' Polls up to 200 times 100 ms, 20 s in all, and returns without failing; the caller's
        ' assertion then reports what arrived.
        For i As Integer = 1 To 200
            SyncLock Reports
                If Reports.Count >= Count Then Exit For
            End SyncLock
            Threading.Thread.Sleep(100)
        Next
    End Sub

    ''' <summary>
    ''' The moved page is tried on both sites; the Gatherer details block has the name but no other
    ''' field.
    ''' </summary>
    <Theory>
    <InlineData(Workqueue.Site.Gatherer, "<html>This page has moved.</html>")>
    <InlineData(Workqueue.Site.MagicCardsInfo, "<html>This page has moved.</html>")>
    <InlineData(Workqueue.Site.Gatherer, "<html><!-- Card Details Table -->Card Name:</div><div class=""value"">Held Card</div><!-- End Card Details Table --></html>")>
    Public Sub WorkqueueReportsAPageWithoutTheCardOnceAsNothing(ByVal Site As Workqueue.Site, ByVal Page As String)
        Dim Reports As New List(Of String)
        Using Server As New PageServer(Page)
            Dim Queue As Workqueue = Watch(Site, Server, Reports)
            WaitFor(Reports, 1)
            ' The pause gives a second report time to arrive, since exactly one is expected.
            Threading.Thread.Sleep(2000)
            Queue.Dispose()
        End Using

        Assert.Equal({"Held Card:Nothing"}, Reports)
    End Sub

    <Fact>
    Public Sub WorkqueueReadsALookupWithTheSiteItWasAskedOf()
        Dim Reports As New List(Of String)
        Using Server As New PageServer("<html><table class=""t0""><tr><td><a href=""/en/1.html"">Held Card</a><p>Instant, U (1)<br></p><img src=""/scans/1.jpg""></td></tr></table></html>")
            Server.Gate.Reset()
            Dim Queue As Workqueue = Watch(Workqueue.Site.MagicCardsInfo, Server, Reports)
            ' The reply is in the MagicCardsInfo layout, so the card is found only if the lookup
            ' keeps the site it began with.
            Queue.SetDataSite(Workqueue.Site.Gatherer)
            Server.Gate.Set()
            WaitFor(Reports, 1)
            Queue.Dispose()
        End Using

        Assert.Equal({"Held Card:Held Card"}, Reports)
    End Sub

    <Fact>
    Public Sub WorkqueueGoesOnAfterAFlushDuringALookup()
        Dim Reports As New List(Of String)
        Using Server As New PageServer("<html></html>")
            Server.Gate.Reset()
            Dim Queue As Workqueue = Watch(Workqueue.Site.MagicCardsInfo, Server, Reports)
            ' The flush comes while the reply for Held Card is held at Gate.
            Queue.Flush()
            ' Later requests use the earlier proxy; the held reply is released only when the
            ' server is disposed.
            Server.Restore()
            Queue.Add(New WorkqueueItem("Shivan Dragon", 0))
            WaitFor(Reports, 2)
            Queue.Dispose()
        End Using

        ' The flushed item must be reported as Nothing before the new item's result.
        Assert.Equal({"Held Card:Nothing", "Shivan Dragon:Shivan Dragon"}, Reports)
    End Sub

    <Fact>
    Public Sub UploadedDeckComesBack()
        ' The suffix puts a space and # into the uploaded file's name.
        Dim FileName As String = TempFile(" #2.xml")
        Dim Back As String = TempFile(".xml")
        System.IO.File.WriteAllText(FileName, "<Deck><Name>Up and back</Name></Deck>")

        Assert.Contains("uploaded", Upload.Send(FileName))
        ' The file is fetched back by its bare name into Back.
        Upload.Recieve(System.IO.Path.GetFileName(FileName), Back)

        Assert.Equal("<Deck><Name>Up and back</Name></Deck>", System.IO.File.ReadAllText(Back))
        ' Fetching a name that was never uploaded throws a WebException or a type derived from it.
        Assert.ThrowsAny(Of Net.WebException)(Sub() Upload.Recieve("never-uploaded.xml", Back))
    End Sub
End Class
