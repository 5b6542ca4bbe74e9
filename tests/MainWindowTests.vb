Imports DeckLister.Dal

''' <summary>
''' Each test opens the main window as the program does, goes past the register reminder, and
''' drives its menus and controls as a user would. Card data comes from the stand-in server.
''' </summary>
Public Class MainWindowTests
    Implements IDisposable

    Private ReadOnly Ui As New Ui
    ''' <summary>
    ''' Replaced by each Open, so the helpers and properties read the window that is currently open.
    ''' </summary>
    Private Main As fmMain
    ''' <summary>
    ''' A unique temp path with no extension, made into a folder by the constructor, where the tests
    ''' save their files.
    ''' </summary>
    Private ReadOnly Folder As String = TempFile("")

    ''' <summary>
    ''' Ready comes first so the database is in place before Open builds the window.
    ''' </summary>
    Public Sub New()
        Ready()
        System.IO.Directory.CreateDirectory(Folder)
        Open()
    End Sub

    Private Sub Open()
        Ui.Answer("Continue")
        Main = New fmMain
        Main.Show()
        ' A filled quantity label is taken as the sign that the window has finished starting.
        Ui.WaitFor(Function() Main.lblQuantity.Text.Length > 0)
    End Sub

    Private Sub Close()
        Main.Close()
        ' Waiting for IsDisposed lets the closing code finish before OptionsAreKeptAfterARestart
        ' opens the window again and checks the kept options.
        Ui.WaitFor(Function() Main.IsDisposed)
    End Sub

    Private ReadOnly Property Deck() As Deck
        Get
            ' Read by reflection on every call, so the deck object is the current one after a deck
            ' is made, opened or imported.
            Return CType(Field("CurrentDeck"), Deck)
        End Get
    End Property

    Private Function Field(ByVal Name As String) As Object
        ' A renamed field makes GetField return Nothing, and GetValue then throws
        ' NullReferenceException.
        Return GetType(fmMain).GetField(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Main)
    End Function

    ''' <summary>
    ''' "name xquantity" for each row of the grid.
    ''' </summary>
    Private Function Rows(ByVal Grid As DataGridView) As String
        ' Cells are read by the form's column indexes. An empty cell would throw on ToString, so
        ' this is used after Settle.
        Return String.Join(", ", Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(Main.colCardName.Index).Value.ToString & " x" & r.Cells(Main.colCardQuantity.Index).Value.ToString))
    End Function

    Private Sub NewDeck(ByVal Name As String)
        Ui.Answer("OK", Name)
        Main.mnuNew.PerformClick()
        ' Waits for all three conditions so that an Add after this goes into the new, empty deck.
        Ui.WaitFor(Function() Main.gbAdd.Enabled AndAlso Main.Text.Contains("[" & Name & "]") AndAlso Main.grdMain.Rows.Count = 0)
    End Sub

    Private Sub Add(ByVal Name As String, ByVal Quantity As Integer, Optional ByVal Sideboard As Boolean = False)
        Main.rbSideboard.Checked = Sideboard
        ' Both radio buttons are set, so the target list does not depend on which one was checked
        ' before.
        Main.rbMainDeck.Checked = Not Sideboard
        Main.txtName.Text = Name
        ' The control takes zero, and the form is expected to ignore a zero or empty-name add.
        Main.numQTY.Value = Quantity
        Main.btnAdd.PerformClick()
    End Sub

    ''' <summary>
    ''' Waits until every card's lookup is over and the grids show the deck.
    ''' </summary>
    Private Sub Settle()
        ' A card is settled once its status is no longer Working. The spinner must also be hidden
        ' and each grid must have one row per list entry, so a grid still being rebuilt does not
        ' pass.
        Ui.WaitFor(Function() Deck.CardList.Concat(Deck.Sideboard).All(Function(c) c.Status <> DeckCard.WorkStatus.Working) AndAlso Not Main.picLoading.Visible _
                       AndAlso Main.grdMain.Rows.Count = Deck.CardList.Count AndAlso Main.grdSideboard.Rows.Count = Deck.Sideboard.Count)
        ' Then 300 ms more, so work that runs after the condition turns true is done before any
        ' assert.
        Ui.Pump(300)
    End Sub

    Private Sub Choose(ByVal Grid As DataGridView, ByVal Row As Integer)
        ' Setting the current cell selects the row that the card menus act on, and the 200 ms lets
        ' the selection handlers run.
        Grid.CurrentCell = Grid.Rows(Row).Cells(1)
        Ui.Pump(200)
    End Sub

    ''' <summary>
    ''' A cached green deck of 12 cards with a cached sideboard card.
    ''' </summary>
    Private Sub GreenDeck()
        Cache("Llanowar Elves", "Creature - Elf Druid", "G", 1, "Green")
        Cache("Giant Growth", "Instant", "G", 1, "Green")
        Cache("Forest", "Basic Land - Forest", "", 0, "Land")
        ' The main deck holds 4 + 2 + 6 = 12 cards, enough for the ten-card checks, and Giant
        ' Growth is also in the sideboard so moves can merge.
        NewDeck("Green")
        Add("Llanowar Elves", 4)
        Add("Giant Growth", 2)
        Add("Forest", 6)
        Add("Giant Growth", 1, True)
        Settle()
    End Sub

    <Fact>
    Public Sub StartsBehindTheReminderWithNoDeck()
        ' The reminder's text is the first entry in Seen, recorded before the window is used.
        Assert.Equal("Please Register Deck Lister: ", Ui.Seen(0))
        Assert.Equal("Deck Lister **Not Registered**", Main.Text)
        Assert.False(Main.gbAdd.Enabled)
        ' Starting the window makes the Decks folder under InitialDirectory.
        Assert.True(System.IO.Directory.Exists(General.InitialDirectory & "\Decks"))
        Assert.True(Main.mnuActivate.Available)

        Dim Product As String = Nothing
        ' Product is set inside Check while the about box is shown.
        Ui.Answer("OK", Check:=Sub(f) Product = CType(f, fmAboutDecklister).LabelProductName.Text)
        Main.mnuAboutDecklister.PerformClick()
        Assert.Equal("Deck Lister", Product)
        Ui.Answer("Cancel")
        ' Cancelling activation leaves the title unregistered.
        Main.mnuActivate.PerformClick()
        Assert.Equal("Deck Lister **Not Registered**", Main.Text)
    End Sub

    <Fact>
    Public Sub CardsAreAddedLookedUpAndMarked()
        NewDeck("Dragons")
        Assert.Equal("Deck Lister [Dragons] **Not Registered**", Main.Text)

        ' An empty name and a quantity of 0 add nothing. The lower-case repeat merges into the
        ' first entry, which keeps the name as looked up.
        Add("", 2)
        Add("Shivan Dragon", 0)
        Add("shivan dragon", 2)
        Add("Serra Angel", 1, True)
        ' A name the lookup does not find stays in the list with Error status and is still
        ' counted.
        Add("No Such Card", 1)
        Settle()

        Assert.Equal("Shivan Dragon x2, No Such Card x1", Rows(Main.grdMain))
        Assert.Equal("Serra Angel x1", Rows(Main.grdSideboard))
        Dim Dragon As DataGridViewRow = Main.grdMain.Rows(0)
        ' Color, cost, converted cost and type come from the lookup, and the type uses an em dash
        ' rather than a hyphen.
        Assert.Equal({"Red", "4RR", "6", "Creature — Dragon"}, {Dragon.Cells(Main.colCardColor.Index).Value, Dragon.Cells(Main.colCardCost.Index).Value, Dragon.Cells(Main.colCMC.Index).Value.ToString, Dragon.Cells(Main.colCardType.Index).Value})
        Assert.Equal({DeckCard.WorkStatus.Ok, DeckCard.WorkStatus.Error}, Deck.CardList.Select(Function(c) c.Status).ToArray)
        Assert.Equal(DeckCard.WorkStatus.Ok, Deck.Sideboard(0).Status)
        Assert.IsAssignableFrom(Of Image)(Dragon.Cells(0).Value)
        ' The main deck has 2 + 1 = 3 cards, the Error card included, plus 1 sideboard card, for a
        ' total of 4.
        Assert.Equal("Cards in main deck: 3 Cards in sideboard: 1 Total Cards: 4", Main.lblQuantity.Text)
    End Sub

    Private Sub Move(ByVal Grid As DataGridView, ByVal Row As Integer, ByVal Button As Button, ByVal MainRows As String, ByVal SideboardRows As String)
        Choose(Grid, Row)
        Button.PerformClick()
        Settle()
        Assert.Equal(MainRows, Rows(Main.grdMain))
        Assert.Equal(SideboardRows, Rows(Main.grdSideboard))
    End Sub

    <Fact>
    Public Sub CardsMoveBetweenMainDeckAndSideboard()
        GreenDeck()

        ' Forest in row 2 holds 6. Moving one leaves 5 and adds Forest x1 after the existing
        ' sideboard entry.
        Move(Main.grdMain, 2, Main.btnMove1ToSide, "Llanowar Elves x4, Giant Growth x2, Forest x5", "Giant Growth x1, Forest x1")
        ' Giant Growth x2 leaves the main deck and merges into the sideboard entry: 1 + 2 = 3.
        Move(Main.grdMain, 1, Main.btnMoveAllToSide, "Llanowar Elves x4, Forest x5", "Giant Growth x3, Forest x1")
        ' The last Forest returns and merges back, 5 + 1 = 6, and the sideboard entry left at zero
        ' is removed.
        Move(Main.grdSideboard, 1, Main.btnMove1ToMain, "Llanowar Elves x4, Forest x6", "Giant Growth x3")
        ' With no Giant Growth left in the main deck, the moved entry is appended at the end.
        Move(Main.grdSideboard, 0, Main.btnMoveAllToMain, "Llanowar Elves x4, Forest x6, Giant Growth x3", "")
    End Sub

    <Fact>
    Public Sub CardsAreRenamedDeletedCountedAndReloaded()
        GreenDeck()

        Choose(Main.grdMain, 1)
        Ui.Answer("OK", "Lightning Bolt")
        ' The renamed card moves to the end of the list and is looked up again under its new name.
        Main.mnuRename.PerformClick()
        Settle()
        Assert.Equal("Llanowar Elves x4, Forest x6, Lightning Bolt x2", Rows(Main.grdMain))

        Choose(Main.grdMain, 0)
        Ui.Answer("OK", "3")
        Main.mnuQuantity.PerformClick()
        Settle()
        Choose(Main.grdMain, 1)
        ' After the rename row 1 is Forest, so deleting it leaves Llanowar Elves x3 and Lightning
        ' Bolt x2.
        Main.mnuDeleteCard.PerformClick()
        Settle()
        Assert.Equal("Llanowar Elves x3, Lightning Bolt x2", Rows(Main.grdMain))

        Choose(Main.grdMain, 1)
        Main.ReloadImageToolStripMenuItem.PerformClick()
        ' Reload marks the card Working at once, before its lookup ends.
        Assert.Equal(DeckCard.WorkStatus.Working, Deck.CardList(1).Status)
        Settle()
        Assert.Equal(DeckCard.WorkStatus.Ok, Deck.CardList(1).Status)

        Choose(Main.grdSideboard, 0)
        Ui.Answer("OK", "4")
        Main.mnuSideboardQuantity.PerformClick()
        Settle()
        Ui.Answer("OK", "300")
        ' 300 is refused for both lists, and the asserts below show the quantities kept at 3 and
        ' 4.
        Main.mnuSideboardQuantity.PerformClick()
        Choose(Main.grdMain, 0)
        Ui.Answer("OK", "300")
        Main.mnuQuantity.PerformClick()
        Settle()
        Assert.Equal("Llanowar Elves x3, Lightning Bolt x2", Rows(Main.grdMain))
        Assert.Equal("Giant Growth x4", Rows(Main.grdSideboard))
        Ui.Answer("OK", "Counterspell")
        ' Rename, reload and delete all act on the sideboard entry chosen above.
        Main.mnuSideboardRename.PerformClick()
        Settle()
        Assert.Equal("Counterspell x4", Rows(Main.grdSideboard))
        Main.mnuSideboardReloadCardData.PerformClick()
        Settle()
        Main.mnuSideboardDeleteCard.PerformClick()
        Settle()
        Assert.Equal("", Rows(Main.grdSideboard))
    End Sub

    <Fact>
    Public Sub SideboardQuantityIsSetWhileTheMainDeckIsEmpty()
        Cache("Giant Growth", "Instant", "G", 1, "Green")
        NewDeck("Side")
        Add("Giant Growth", 1, True)
        Settle()

        Choose(Main.grdSideboard, 0)
        Ui.Answer("OK", "3")
        ' The sideboard quantity command must work while the main grid has no rows.
        Main.mnuSideboardQuantity.PerformClick()
        Settle()
        Assert.Equal("Giant Growth x3", Rows(Main.grdSideboard))
    End Sub

    <Fact>
    Public Sub CardsAreStillLookedUpWhenClosingIsCancelled()
        GreenDeck()

        Ui.Answer("Cancel")
        ' Cancel keeps the window open, and a card added afterwards must still be looked up.
        Main.Close()
        Assert.False(Main.IsDisposed)
        Add("Shivan Dragon", 1)
        Settle()
        Assert.Equal(DeckCard.WorkStatus.Ok, Deck.CardList.Last.Status)
    End Sub

    <Fact>
    Public Sub UnreadablePictureShowsThePlaceholderInThePopup()
        Ready()
        ' Three bytes that do not form an image are stored as this card's picture.
        CollectionDataAccess.Add(New CollectionEntityBase With {.Name = "Torn Card", .Type = "Instant", .ManaCost = "U", .ConvertedManaCost = 1, .Color = "Blue", .Image = {1, 2, 3}})
        Cache("Forest", "Basic Land - Forest", "", 0, "Land")
        NewDeck("Torn")
        Add("Forest", 1)
        Add("Torn Card", 1)
        Settle()

        ' Pictures are shown outside the form from the start.
        Assert.True(Main.mnuCardImageOutsideFormToolStripMenuItem.Checked)
        Choose(Main.grdMain, 0)
        ' Row 0 is chosen first so that choosing row 1 changes the selection. The popup must then
        ' hold a placeholder image, not Nothing.
        Choose(Main.grdMain, 1)
        Assert.NotNull(CType(Field("frmPopup"), fmPopup).Image)
    End Sub

    <Fact>
    Public Sub FailedUpdateCheckIsQuiet()
        ' Port 0 lets the system pick a free port. Stopping the listener leaves a port that
        ' refuses connections, so the update check's request through this proxy fails.
        Dim Closed As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Closed.Start()
        Dim Stub As Net.IWebProxy = Net.WebRequest.DefaultWebProxy
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("127.0.0.1", CType(Closed.LocalEndpoint, Net.IPEndPoint).Port)
        Closed.Stop()
        Dim Seen As Integer = Ui.Seen.Count
        Try
            Main.CheckForUpdatesToolStripMenuItem1.PerformClick()
            Ui.Pump(3000)
        Finally
            ' The default proxy is process-wide, so it is put back even when the click throws.
            Net.WebRequest.DefaultWebProxy = Stub
        End Try

        ' The Seen count is unchanged and the window is still visible.
        Assert.Equal(Seen, Ui.Seen.Count)
        Assert.True(Main.Visible)
    End Sub

    <Fact>
    Public Sub DeckIsSavedAndOpened()
        GreenDeck()
        Dim FileName As String = System.IO.Path.Combine(Folder, "Green.xml")

        Ui.Answer("Save", FileName)
        Main.mnuSave.PerformClick()
        Ui.WaitFor(Function() System.IO.File.Exists(FileName))
        NewDeck("Other")
        Assert.Equal("", Rows(Main.grdMain))
        Add("Forest", 1)
        ' Other has an unsaved card, so No is given before the file to open.
        Ui.Answer("No")
        Ui.Answer("Open", FileName)
        Main.mnuOpen.PerformClick()
        Settle()

        Assert.Equal("Deck Lister [Green] **Not Registered**", Main.Text)
        Assert.Equal("Llanowar Elves x4, Giant Growth x2, Forest x6", Rows(Main.grdMain))
        Assert.Equal("Giant Growth x1", Rows(Main.grdSideboard))
        Dim Seen As Integer = Ui.Seen.Count
        Close()
        ' Closing right after opening the saved deck must add nothing to Seen.
        Assert.Equal(Seen, Ui.Seen.Count)
    End Sub

    <Theory>
    <InlineData(0, "Burn.dec")>
    <InlineData(1, "Burn.mwDeck")>
    <InlineData(2, "Burn.txt")>
    <InlineData(3, "Burn.xml")>
    Public Sub DeckIsExportedAndImportedInEachFormat(ByVal Format As Integer, ByVal File As String)
        GreenDeck()
        Dim FileName As String = System.IO.Path.Combine(Folder, File)
        ' The same index is used in the export and import menus, so both must list the four
        ' formats in the same order.
        Dim Export As ToolStripItem = Main.DeckAsToolStripMenuItem.DropDownItems(Format)
        Dim Import As ToolStripItem = Main.ImportToolStripMenuItem.DropDownItems(Format)

        Ui.Answer("Save", FileName)
        Export.PerformClick()
        Ui.WaitFor(Function() System.IO.File.Exists(FileName))
        NewDeck("Other")
        Ui.Answer("Open", FileName)
        Import.PerformClick()
        Settle()

        ' The imported deck takes its name from the file, Burn, except in the XML format, which
        ' keeps the deck's own name, Green.
        Assert.EndsWith(If(Format = 3, "[Green] **Not Registered**", "Burn] **Not Registered**"), Main.Text)
        Assert.Equal("Llanowar Elves x4, Giant Growth x2, Forest x6", Rows(Main.grdMain))
        Assert.Equal("Giant Growth x1", Rows(Main.grdSideboard))
    End Sub

    <Fact>
    Public Sub ImportingAnotherFormatSaysTheDeckIsNotValid()
        GreenDeck()
        Dim FileName As String = System.IO.Path.Combine(Folder, "Green.xml")
        Ui.Answer("Save", FileName)
        Main.mnuSaveAs.PerformClick()
        Ui.WaitFor(Function() System.IO.File.Exists(FileName))

        Dim Rejected As String = System.IO.Path.Combine(Folder, "Rejected.txt")
        System.IO.File.WriteAllText(Rejected, "not a deck")

        Ui.Answer("Open", Rejected)
        Ui.Answer("OK")
        ' A file that is not of the format brings a message, and the current deck and its file
        ' stay as they were.
        Main.MagicTheGatheringOnlineDeckToolStripMenuItem.PerformClick()

        Assert.Equal("DeckLister: The selected deck is not a valid Magic: The Gathering Online Deck", Ui.Seen.Last)
        Settle()
        Assert.Equal("Llanowar Elves x4, Giant Growth x2, Forest x6", Rows(Main.grdMain))
        Add("Forest", 1)
        Main.mnuSave.PerformClick()
        ' Save still writes to Green.xml: the rejected file is untouched, and Forest has merged to
        ' 6 + 1 = 7.
        Assert.Equal("not a deck", System.IO.File.ReadAllText(Rejected))
        Assert.Contains("<Quantity>7</Quantity>", System.IO.File.ReadAllText(FileName))
    End Sub

    <Fact>
    Public Sub DeckIsShownAndSavedAsHtmlAndText()
        GreenDeck()
        Ui.WaitFor(Function() Main.mnuExport.Enabled)

        For Each Item As ToolStripMenuItem In {Main.mnuExportHTMLByTypeShow, Main.mnuExportHTMLByColorShow, Main.mnuExportTextByTypeShow, Main.mnuExportTextByColorShow, Main.DeckCompositionToolStripMenuItem1}
            Ui.Answer("Close")
            Item.PerformClick()
        Next
        ' The five shown outputs are the last five entries, in menu order.
        Dim Shown As String() = Ui.Seen.Skip(Ui.Seen.Count - 5).ToArray
        Assert.Contains("<b>Creature</b>", Shown(0))
        Assert.Contains("<b>Green</b>", Shown(1))
        Assert.Contains("Creature" & Environment.NewLine & "4 Llanowar Elves", Shown(2))
        Assert.Contains("Land" & Environment.NewLine & "6 Forest", Shown(3))
        ' Six of the twelve main-deck cards are land, which is 50%.
        Assert.Contains("Land: 6 (50%)", Shown(4))

        Dim WorkingFolder As String = Environment.CurrentDirectory
        ' The save items write into the current directory under the deck's name, so it is pointed
        ' at Folder here and put back in Finally.
        Environment.CurrentDirectory = Folder
        Try
            Main.mnuExportHTMLByTypeSave.PerformClick()
            Main.mnuExportTextByColorSave.PerformClick()
        Finally
            Environment.CurrentDirectory = WorkingFolder
        End Try
        Assert.Contains("Llanowar Elves</a> x4", System.IO.File.ReadAllText(System.IO.Path.Combine(Folder, "Green.html")))
        Assert.Contains("6 Forest", System.IO.File.ReadAllText(System.IO.Path.Combine(Folder, "Green.txt")))
    End Sub

    ''' <summary>
    ''' The PDF files that the PDF printer has written so far, in the printing user's home.
    ''' </summary>
    Private Shared Function Printed() As String()
        ' The sixth colon-separated field of the user's /etc/passwd line is the home folder, and
        ' First throws if the user has no line.
        Dim Home As String = System.IO.File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(f) f(0) = Environment.UserName)(5)
        Dim Folder As String = System.IO.Path.Combine(Home, "PDF")
        Return If(System.IO.Directory.Exists(Folder), System.IO.Directory.GetFiles(Folder, "*.pdf"), {})
    End Function

    <Fact>
    Public Sub ListsAndProxiesArePrinted()
        GreenDeck()
        Ui.WaitFor(Function() Main.mnuPrint.Enabled)
        ' Earlier runs may have left files, so only new ones are counted.
        Dim Before As Integer = Printed().Length

        Ui.Answer("OK")
        Main.mnuPrintByType.PerformClick()
        Ui.Answer("OK")
        Main.mnuPrintByColor.PerformClick()
        Choose(Main.grdMain, 1)
        Ui.Answer("OK")
        Main.mnuPrintProxies_2.PerformClick()
        ' Cache draws each picture 10 + name length wide, so a width of 10 + 12 = 22 shows the
        ' Giant Growth picture was used unscaled.
        Assert.Equal(10 + "Giant Growth".Length, DeckLister.IO.Print.ProxyImage.Width)
        Choose(Main.grdSideboard, 0)
        Ui.Answer("OK")
        Main.mnuSideboardPrintProxies_3.PerformClick()
        Add("No Such Card", 1)
        Settle()
        For Each Time As Integer In {1, 2}
            ' Row 2 is Forest, set to 3 in the print dialog before printing.
            Ui.Answer("Print", Check:=Sub(f) CType(f, fmPrintDeckAsProxies).grdCards.Rows(2).Cells(1).Value = "3")
            Ui.Answer("OK")
            Main.PrintEntireDeckAsProxiesToolStripMenuItem.PerformClick()
        Next

        ' Two lists, two single-card proxy prints and two whole-deck prints make six files, waited
        ' for up to 60 s.
        Ui.WaitFor(Function() Printed().Length >= Before + 6, 60)
        ' Nine proxies fill one page, the second time as the first, and the card that was not
        ' found is left out.
        Dim Last As String = Printed().OrderBy(Function(f) System.IO.File.GetLastWriteTime(f)).Last
        ' Matching /Page not followed by s counts page objects and skips /Pages. The count is
        ' waited for because the file may still be being written.
        Ui.WaitFor(Function() Text.RegularExpressions.Regex.Matches(System.IO.File.ReadAllText(Last), "/Type\s*/Page[^s]").Count = 1, 10)
    End Sub

    <Fact>
    Public Sub OpeningHandIsDealtFromTenCardsOrMore()
        GreenDeck()
        Ui.WaitFor(Function() Main.mnuAnalyze.Enabled)
        Dim Dealt As Boolean = False

        Dim Shown As New List(Of Form)
        Ui.Answer("Close", Check:=Sub(f)
                                      Shown.Add(f)
                                      Dim Hand As fmOpeningHand = CType(f, fmOpeningHand)
                                      ' With twelve cards, all seven hand pictures and all three
                                      ' draws must be filled.
                                      Dealt = {Hand.Hand1, Hand.Hand2, Hand.Hand3, Hand.Hand4, Hand.Hand5, Hand.Hand6, Hand.Hand7, Hand.Draw1, Hand.Draw2, Hand.Draw3}.All(Function(p) p.Image IsNot Nothing)
                                  End Sub)
        Main.mnuAnalizeOpeningHand.PerformClick()
        Assert.True(Dealt)
        Dim Composition As String = Nothing
        Ui.Answer("Close", Check:=Sub(f)
                                      Shown.Add(f)
                                      Composition = CType(f, fmDeckComposition).txtComposition.Text
                                  End Sub)
        Main.DeckCompisitionToolStripMenuItem.PerformClick()
        ' 4 of 12 cards is 33%.
        Assert.Contains("Creature: 4 (33%)", Composition)
        ' Both forms must be disposed once they are closed.
        Assert.True(Shown.Count = 2 AndAlso Shown.All(Function(f) f.IsDisposed))

        ' Cards that were not found are not dealt, so nine found cards are too few.
        Add("No Such Card", 20)
        ' Row 2 is Forest. At 3, the found cards come to 4 + 2 + 3 = 9.
        Choose(Main.grdMain, 2)
        Ui.Answer("OK", "3")
        Main.mnuQuantity.PerformClick()
        Settle()
        Ui.Answer("OK")
        Main.mnuAnalizeOpeningHand.PerformClick()
        Assert.Equal("Deck Lister: You must have at least 10 cards in your deck.", Ui.Seen.Last)
    End Sub

    <Fact>
    Public Sub OptionsAreKeptAfterARestart()
        Main.GathererToolStripMenuItem1.PerformClick()
        Main.mnuCardImageOutsideFormToolStripMenuItem.PerformClick()
        Main.CheckForUpdatesToolStripMenuItem.PerformClick()
        ' Taken after the toggles, so the restart must give back exactly these values.
        Dim Wanted As Boolean() = {Main.mnuCardImageOutsideFormToolStripMenuItem.Checked, Main.CheckForUpdatesToolStripMenuItem.Checked}
        Close()
        Open()

        Assert.True(Main.GathererToolStripMenuItem1.Checked)
        Assert.False(Main.MagicCardsinfoToolStripMenuItem.Checked)
        ' The source menu's caption follows the chosen source.
        Assert.Equal("Gatherer", Main.GathererToolStripMenuItem.Text)
        Assert.Equal(Wanted, {Main.mnuCardImageOutsideFormToolStripMenuItem.Checked, Main.CheckForUpdatesToolStripMenuItem.Checked})

        Main.MagicCardsinfoToolStripMenuItem.PerformClick()
        Main.mnuCardImageOutsideFormToolStripMenuItem.PerformClick()
        Main.CheckForUpdatesToolStripMenuItem.PerformClick()
        Close()
        Open()
        Assert.True(Main.MagicCardsinfoToolStripMenuItem.Checked)
        Assert.Equal("MagicCards.Info", Main.GathererToolStripMenuItem.Text)
        ' Toggling again and restarting gives the opposite of Wanted.
        Assert.Equal(Wanted.Select(Function(b) Not b).ToArray, {Main.mnuCardImageOutsideFormToolStripMenuItem.Checked, Main.CheckForUpdatesToolStripMenuItem.Checked})
    End Sub

    <Fact>
    Public Sub LoginUploadDownloadAndLogout()
        Ui.Answer("Login", Check:=Sub(f)
                                      CType(f, fmLogin).txtUsername.Text = "me"
                                      CType(f, fmLogin).txtPassword.Text = "secret"
                                  End Sub)
        Main.mnuCommunityLogin.PerformClick()
        ' Login copies both fields into General.
        Assert.Equal({"me", "secret"}, {General.CurrentUsername, General.CurrentPassword})

        GreenDeck()
        Dim FileName As String = System.IO.Path.Combine(Folder, "Shared Green.xml")
        Ui.Answer("Save", FileName)
        Main.mnuSave.PerformClick()
        Ui.WaitFor(Function() System.IO.File.Exists(FileName))
        Ui.Answer("OK")
        ' Upload sends the file the deck was saved to, and the message names that file.
        Main.mnuCommunityUpload.PerformClick()
        Assert.Equal("Deck Lister: Deck Shared Green.xml uploaded.", Ui.Seen.Last)

        Ui.Answer("OK", "Shared Green.xml")
        Ui.Answer("OK")
        Main.mnuCommunityDownload.PerformClick()
        ' Download writes the deck into the Decks folder under InitialDirectory, with the same
        ' text that was uploaded.
        Assert.Equal(System.IO.File.ReadAllText(FileName), System.IO.File.ReadAllText(General.InitialDirectory & "\Decks\Shared Green.xml"))
        Ui.Answer("OK", "Never Shared.xml")
        Ui.Answer("OK")
        Main.mnuCommunityDownload.PerformClick()
        ' An unknown deck name gives a failure message.
        Assert.StartsWith("Deck Lister: The deck could not be downloaded", Ui.Seen.Last)

        Main.mnuCommunityLogout.PerformClick()
        ' Logout empties both values.
        Assert.Equal({"", ""}, {General.CurrentUsername, General.CurrentPassword})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Some tests close the window themselves, so it is closed here only if still open.
        If Not Main.IsDisposed Then Close()
        Ui.Dispose()
    End Sub
End Class
