' Main deck-editing window. Load prepares the working folder, updates the database, reads
' preferences, hooks the card data queue's events and then starts the timers. Edits to the current
' deck's main list and sideboard mostly change the deck and set the flags ReloadData, ReloadImages
' and ChangesMade. The tmrDisplayUpdate tick reads those flags, rebuilds both grids, refreshes the
' status icons and starts the one-time version check. Cards missing from the local collection go
' on CardDataQueue, whose update callback marks each matching deck entry as succeeded or failed
' and stores the cards it finds. New, open and close pass through SavePrompt while unsaved changes
' exist.
Imports System.Net
Imports DeckLister.Dal
Imports DeckLister.Web
Imports DeckLister.IO

Partial Public Class fmMain
    Inherits System.Windows.Forms.Form

#Region "Load/Close"
    ''' <summary>
    ''' The order matters here. The folder and the database update come before LoadPrefs, because
    ''' preferences are read from the database. Both timers stay off until the last lines, so no
    ''' tick can rebuild the grids or fade the popup before the handlers and the popup are set up.
    ''' </summary>
    Private Sub fmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set up the directories
        General.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Deck Lister"

        ' The Decks subfolder is created only in the same step as its parent, when the parent
        ' folder is missing.
        If Not System.IO.Directory.Exists(General.InitialDirectory) Then
            System.IO.Directory.CreateDirectory(General.InitialDirectory)
            System.IO.Directory.CreateDirectory(General.InitialDirectory & "\Decks")
        End If

        'Update the database if need be.
        Dal.Update.UpdateDatabase()

        'Initialize stuff
        LoadPrefs()
        Print.Init()

        'Add event handlers for the card queue
        AddHandler CardDataQueue.Work_Started, AddressOf ImageQueueWorkStarted
        ' The queue callbacks mostly set flags or change deck entries, and the next timer tick
        ' applies the results to the grids.
        AddHandler CardDataQueue.Work_Update, AddressOf ImageQueueWorkUpdate
        AddHandler CardDataQueue.Work_Finished, AddressOf ImageQueueWorkFinished

        ''Load popup formish thing which is initially transparent and not visible..
        tmrDisplayUpdate.Enabled = False
        tmrPopupFade.Enabled = False
        ' The popup is shown first so it exists as a window, then placed beside the form and
        ' hidden by zero opacity rather than by Visible.
        frmPopup.Show()
        frmPopup.Image = Nothing
        UpdatePopupLocation()
        frmPopup.Opacity = 0
        ' Makes the first timer tick build the grids.
        ReloadData = True

        picCardImage.Visible = False

        InitialLoad = False

        ''Unregistered... Bah.
        If Not Serial.VerifyKey(Serial.AppType.DeckLister, My.Settings.SerialKey) Then
            ' The reminder dialog only informs; loading carries on whatever it returns.
            Using f As New fmPleaseRegister
                f.ShowDialog(Me)
            End Using
        End If

        'Check your validation
        ValidateRegistration()

        'Start up the timer. IM BACK!
        tmrDisplayUpdate.Enabled = True
        tmrPopupFade.Enabled = True
    End Sub

    ''' <summary>
    ''' Starts an asynchronous download that sends the running version as a query value. The reply
    ''' is handled in VersionCheckComplete. The timer tick calls this once when m_VersionCheck is
    ''' set.
    ''' </summary>
    Private Sub CheckVersion()

        Dim c As New WebClient

        AddHandler c.DownloadStringCompleted, AddressOf VersionCheckComplete

        c.DownloadStringAsync(New Uri("http://updates.example/decklister/version.aspx?v=" & My.Application.Info.Version.ToString))

    End Sub

    ''' <summary>
    ''' Each check makes its own WebClient, so it is disposed as soon as the reply arrives.
    ''' </summary>
    Private Sub VersionCheckComplete(ByVal sender As Object, ByVal e As System.Net.DownloadStringCompletedEventArgs)
        CType(sender, WebClient).Dispose()
        ' A failed check has no result to read and offers no update.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            Dim strVersion As String = e.Result

            If strVersion.Trim <> My.Application.Info.Version.ToString.Trim Then
                Using f As New fmUpdate
                    ' Closing from here still raises FormClosing, so unsaved changes are prompted
                    ' for.
                    If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        Me.Close()
                    End If
                End Using
            End If
        End If
    End Sub


    ''' <summary>
    ''' Features stay on while the trial has not expired; after it expires, only a verifying key
    ''' turns them on. The result goes into EnableFeatures, which also gates the save prompt on
    ''' closing and the export menu refresh in the timer.
    ''' </summary>
    Private Sub ValidateRegistration()
        'Check trial status/registration.
        If My.Settings.TrialExpired Then
            If Serial.VerifyKey(Serial.AppType.DeckLister, My.Settings.SerialKey) Then
                'This is fine, user registered..
                EnableFeatures = True
            Else
                EnableFeatures = False
            End If
        Else
            EnableFeatures = True
        End If

        TogglePurchasedFunctions(EnableFeatures)
    End Sub

    ''' <summary>
    ''' mnuActivate visibility depends only on the key, not on Enable, so it also shows during an
    ''' unexpired trial.
    ''' </summary>
    Private Sub TogglePurchasedFunctions(ByVal Enable As Boolean)
        Me.mnuOpen.Enabled = Enable
        Me.mnuSave.Enabled = Enable
        Me.mnuSaveAs.Enabled = Enable
        Me.mnuPrint.Enabled = Enable
        Me.mnuEdit.Enabled = Enable
        ' While EnableFeatures is true, each timer tick resets mnuExport, mnuPrint and mnuAnalyze
        ' from CanExport, so the value set here lasts only until the next tick.
        mnuAnalyze.Enabled = Enable
        mnuExport.Enabled = Enable


        If Not Serial.VerifyKey(Serial.AppType.DeckLister, My.Settings.SerialKey) Then
            mnuActivate.Visible = True
        Else
            mnuActivate.Visible = False
        End If

    End Sub


    ''' <summary>
    ''' Each preference is read as a string, and an empty value means it was never set. Credentials
    ''' are copied into General without checks.
    ''' </summary>
    Private Sub LoadPrefs()
        ''Get prefs from db.

        General.CurrentUsername = PrefsDataAccess.GetOneByKey("UserName").Value
        General.CurrentPassword = PrefsDataAccess.GetOneByKey("Password").Value

        'CardImage
        Dim strPrefValue As String = PrefsDataAccess.GetOneByKey("CardImage").Value
        ' CType turns "True" or "False", or numeric text such as "0", into a Boolean. Any other
        ' text throws.
        If strPrefValue.Length > 0 Then
            Pref_CardImage = CType(strPrefValue, Boolean)
        Else
            'Default to true if it was not set before
            Pref_CardImage = True
        End If
        Me.mnuCardImageOutsideFormToolStripMenuItem.Checked = Pref_CardImage

        'CardDataSite
        strPrefValue = PrefsDataAccess.GetOneByKey("CardDataSite").Value
        ' An unset site defaults to "0". CInt throws on text that is not numeric.
        If strPrefValue.Length = 0 Then
            'Default
            strPrefValue = "0"
        End If
        CardDataQueue.SetDataSite(CInt(strPrefValue))
        ' The value "0" selects the first site; any other value selects the second. The link menu
        ' text set here is what GathererToolStripMenuItem_Click compares when choosing which page
        ' to open.
        If strPrefValue = "0" Then
            MagicCardsinfoToolStripMenuItem.Checked = True
            GathererToolStripMenuItem1.Checked = False
            GathererToolStripMenuItem.Text = "MagicCards.Info"
        Else
            MagicCardsinfoToolStripMenuItem.Checked = False
            GathererToolStripMenuItem1.Checked = True
            GathererToolStripMenuItem.Text = "Gatherer"
        End If

        'Check Version
        strPrefValue = PrefsDataAccess.GetOneByKey("CheckForUpdates").Value
        ' Update checking defaults to on. m_VersionCheck only schedules the check, which runs on
        ' the next timer tick.
        If strPrefValue.Length > 0 Then
            If CType(strPrefValue, Boolean) Then
                Me.CheckForUpdatesToolStripMenuItem.Checked = True
                m_VersionCheck = True
            Else
                Me.CheckForUpdatesToolStripMenuItem.Checked = False
                m_VersionCheck = False
            End If
        Else
            Me.CheckForUpdatesToolStripMenuItem.Checked = True
            m_VersionCheck = True
        End If

    End Sub


#End Region

#Region "Add Card To Deck Stuffs"
    ''' <summary>
    ''' The radio button picks the main list or the sideboard. The replacement is case-sensitive:
    ''' only lowercase "aether" becomes the ligature spelling, and "Aether" is left as it is.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If ValidInput() Then
            If rbMainDeck.Checked Then
                'Add to mainboard
                AddItemToList(txtName.Text.Trim.Replace("aether", "Æther"), numQTY.Value, CurrentDeck.CardList)
            Else
                'Add to sideboard
                AddItemToList(txtName.Text.Trim.Replace("aether", "Æther"), numQTY.Value, CurrentDeck.Sideboard)
            End If

            txtName.Text = ""
            numQTY.Value = 0
            txtName.Focus()
            ChangesMade = True
        End If

        ' Set whether or not the input was valid, so the grids refresh on the next tick either
        ' way.
        ReloadData = True
        ReloadImages = True

    End Sub

    Private Function ValidInput() As Boolean
        ' The length is checked on the untrimmed text, and the quantity must be at least 1.
        Return (txtName.Text.Length > 0 And numQTY.Value > 0)
    End Function

    Private Sub numQTY_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles numQTY.Enter
        'Select all when they click on it.
        numQTY.Select(0, numQTY.Text.Length)
    End Sub

    Private Sub txtName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.Enter
        txtName.SelectAll()
    End Sub

#End Region

#Region "Form Closing/Changes Made"
    ''' <summary>
    ''' The prompt runs only when features are enabled and changes exist, and a False from
    ''' SavePrompt cancels the close. The queue is disposed only when the close goes ahead, so a
    ''' cancelled close leaves lookups running.
    ''' </summary>
    Private Sub fmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Prompt to save if they made changes.
        If EnableFeatures AndAlso ChangesMade AndAlso Not SavePrompt() Then
            e.Cancel = True
        End If

        ''Cleanup, unless the window stays open
        If Not e.Cancel Then CardDataQueue.Dispose()
    End Sub

    ''' <summary>
    ''' Returns True when the caller may go on and False when it must stop. No goes on without
    ''' saving. With no changes, it returns True without asking.
    ''' </summary>
    Private Function SavePrompt() As Boolean
        If ChangesMade Then
            Select Case MessageBox.Show("Would you like to save your changes?", "Decklister", MessageBoxButtons.YesNoCancel)
                Case Windows.Forms.DialogResult.Yes
                    'User wants to save, so, lets fake on by saving.
                    mnuSave.PerformClick()
                    'If after save they made changes purposefully then we want to cancel.
                    If ChangesMade Then Return False
                Case Windows.Forms.DialogResult.Cancel
                    'Dont save and dont close
                    Return False
            End Select
        End If
        'We dont care if you meant to or not, were not making any more damn changes (either way, we wont save them)..
        Return True
    End Function
#End Region

#Region "Popup Stuff"
    ''' <summary>
    ''' The popup's left edge is placed at the form's right edge and its top is aligned with the
    ''' form's top. A form at (100, 50) that is 800 wide puts the popup at (900, 50).
    ''' </summary>
    Private Sub UpdatePopupLocation()
        Dim p As New System.Drawing.Point
        p.Y = Me.Location.Y
        p.X = Me.Location.X + Me.Size.Width
        Me.frmPopup.Location = p
    End Sub

#End Region

#Region "Misc"
    Private Sub SetQuantityToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuantity.Click
        Dim strQuantity As String = ""
        If Me.CurrentGridRowIndex > -1 AndAlso Me.grdMain.Rows.Count > 0 Then
            ' The entry is found by the card name in the selected row, not by row position. Only
            ' numeric values from 1 to 255 are accepted; anything else leaves the quantity unchanged.
            strQuantity = InputBox("Enter New Quantity.", "Decklister", CurrentDeck.CardList.Item(GetCardIndex(Me.grdMain.Rows.Item(Me.CurrentGridRowIndex).Cells(colCardName.Index).Value.ToString, CurrentDeck.CardList)).Quantity.ToString)
            ' Decimal text also passes IsNumeric, and CInt and CByte round it, so "2.6" sets the
            ' quantity to 3.
            If IsNumeric(strQuantity) Then
                If CInt(strQuantity) > 0 AndAlso CInt(strQuantity) <= Byte.MaxValue Then
                    ' The name lookup is repeated for the write. It assumes the selected row's
                    ' name is still in the main list.
                    CurrentDeck.CardList.Item(GetCardIndex(Me.grdMain.Rows.Item(Me.CurrentGridRowIndex).Cells(colCardName.Index).Value.ToString, CurrentDeck.CardList)).Quantity = CByte(strQuantity)
                    ChangesMade = True
                End If
            End If
        End If
        ReloadData = True
        ReloadImages = True
    End Sub

    ''' <summary>
    ''' Only sets the flag. The next tick shows picLoading, and the tick after that disables rename,
    ''' delete and quantity.
    ''' </summary>
    Public Sub ImageQueueWorkStarted()
        ShowLoadingImage = True
    End Sub

    ''' <summary>
    ''' A NewCard of Nothing means the lookup failed. Main-list entries match case-insensitively by
    ''' name, or when their stored name equals the found card's ID text. Matched entries take the
    ''' collection's spelling, so "island" becomes the collection's spelling of that card.
    ''' CollectionDataAccess.Add runs once for each matching entry.
    ''' </summary>
    Public Sub ImageQueueWorkUpdate(ByVal NewCard As CollectionEntityBase, ByVal CardName As String)
        If NewCard IsNot Nothing Then
            For Each dc As DeckCard In CurrentDeck.CardList
                If String.Equals(CardName.ToLower, dc.Name.ToLower) Or String.Equals(NewCard.ID.ToString, dc.Name) Then
                    dc.Status = DeckCard.WorkStatus.Success
                    dc.Name = NewCard.Name
                    CollectionDataAccess.Add(NewCard)
                End If
            Next
            ' The sideboard entries matched here are marked as succeeded but keep the names they
            ' already had.
            For Each dc As DeckCard In CurrentDeck.Sideboard
                If String.Equals(CardName.ToLower, dc.Name.ToLower) Or Object.Equals(NewCard.ID, dc.Name) Then
                    dc.Status = DeckCard.WorkStatus.Success
                    CollectionDataAccess.Add(NewCard)
                End If
            Next
        Else
            'Card not found, Change status to failed
            Dim i As Integer = GetCardIndex(CardName, CurrentDeck.CardList)
            If i >= 0 AndAlso i < CurrentDeck.CardList.Count Then
                CurrentDeck.CardList.Item(i).Status = DeckCard.WorkStatus.Failed
            End If
            i = GetCardIndex(CardName, CurrentDeck.Sideboard)
            If i >= 0 AndAlso i < CurrentDeck.Sideboard.Count Then
                CurrentDeck.Sideboard.Item(i).Status = DeckCard.WorkStatus.Failed
            End If
        End If
        ReloadImages = True
        ReloadData = True
    End Sub

    Public Sub ImageQueueWorkFinished()
        ShowLoadingImage = False
    End Sub

    ''' <summary>
    ''' An empty deck name counts as no deck loaded and disables the add group. txtName gets focus
    ''' only when that group goes from disabled to enabled, not on every refresh.
    ''' </summary>
    Public Sub UpdateDisplay()
        If CurrentDeck.Name.Length = 0 Then
            'Disable add section controls if no deck is loaded
            gbAdd.Enabled = False
            Me.Text = "Deck Lister"
        Else
            If gbAdd.Enabled = False Then
                gbAdd.Enabled = True
                txtName.Focus()
            End If
            Me.Text = "Deck Lister [" & CurrentDeck.Name & "]"
        End If
        If Not Serial.VerifyKey(Serial.AppType.DeckLister, My.Settings.SerialKey) Then
            Me.Text = Me.Text & " **Not Registered**"
        End If

        ' Only the first call after MaindeckFirst is set loads the main list first; every later
        ' call loads the sideboard first.
        If MaindeckFirst Then
            LoadMainDeck()
            LoadSideboard()
        Else
            LoadSideboard()
            LoadMainDeck()
        End If

        MaindeckFirst = False

        ' A deck with 60 main cards and 15 sideboard cards shows "Total Cards: 75".
        Me.lblQuantity.Text = "Cards in main deck: " & CurrentDeck.MainDeckCardCount() & " Cards in sideboard: " & CurrentDeck.SideboardCardCount() & " Total Cards: " & (CurrentDeck.MainDeckCardCount() + CurrentDeck.SideboardCardCount())
        ReloadData = False

        ' When this runs, the timer's own ReloadImages check that follows finds the flag already
        ' cleared.
        If ReloadImages Then
            UpdateImageStatus()
        End If

    End Sub

    ''' <summary>
    ''' Keeps the selected row index across the rebuild and clamps it. For example, 5 with 3 rows
    ''' becomes 2, and -1 with rows becomes 0. With no rows, a remembered 0 or higher becomes -1 and
    ''' a remembered -1 becomes 0, which is why handlers also check Rows.Count.
    ''' </summary>
    Private Sub LoadMainDeck()

        Dim intLast As Integer = Me.CurrentGridRowIndex
        Me.grdMain.Rows.Clear()
        Me.grdMain.SuspendLayout()
        For Each CurrentDeckCard As DeckCard In CurrentDeck.CardList
            AddCardToGrid(Me.grdMain, CurrentDeckCard)
        Next

        Me.CurrentGridRowIndex = intLast
        If Me.CurrentGridRowIndex >= Me.grdMain.Rows.Count Then
            Me.CurrentGridRowIndex = Me.grdMain.Rows.Count - 1
        ElseIf Me.CurrentGridRowIndex < 0 Then
            Me.CurrentGridRowIndex = 0
        End If

        If Me.grdMain.Rows.Count > 0 Then
            ' Item takes the column first, so this selects column 0 of the remembered row.
            Me.grdMain.CurrentCell = Me.grdMain.Item(0, Me.CurrentGridRowIndex)
        End If
        Me.grdMain.ResumeLayout()


    End Sub

    ''' <summary>
    ''' Same rebuild and clamping as LoadMainDeck, but against the sideboard grid and its own
    ''' remembered index.
    ''' </summary>
    Private Sub LoadSideboard()

        Dim intLast As Integer = Me.CurrentGridRowIndex_Sideboard
        Me.grdSideboard.Rows.Clear()
        For Each CurrentDeckCard As DeckCard In CurrentDeck.Sideboard
            AddCardToGrid(Me.grdSideboard, CurrentDeckCard)
        Next

        Me.CurrentGridRowIndex_Sideboard = intLast
        If Me.CurrentGridRowIndex_Sideboard >= Me.grdSideboard.Rows.Count Then
            Me.CurrentGridRowIndex_Sideboard = Me.grdSideboard.Rows.Count - 1
        ElseIf Me.CurrentGridRowIndex_Sideboard < 0 Then
            Me.CurrentGridRowIndex_Sideboard = 0
        End If

        If Me.grdSideboard.Rows.Count > 0 Then
            Me.grdSideboard.CurrentCell = Me.grdSideboard.Item(0, Me.CurrentGridRowIndex_Sideboard)
        End If

    End Sub

    ''' <summary>
    ''' Row i of each grid is taken to be item i of its list. This holds only because LoadMainDeck
    ''' and LoadSideboard add rows in list order. Any change to a list must also set ReloadData so
    ''' the grids are rebuilt before this runs. The status icon goes in the first column.
    ''' </summary>
    Public Sub UpdateImageStatus()
        Dim i As Integer = 0
        For Each dc As DeckCard In CurrentDeck.CardList
            ' Waiting shows an hourglass and Success shows a tick. Every other status, such as
            ' Failed, shows an exclamation mark.
            If dc.Status = DeckCard.WorkStatus.Waiting Then
                grdMain.Rows.Item(i).Cells(colDataStatus.Index).Value = My.Resources.hourglass
            ElseIf dc.Status = DeckCard.WorkStatus.Success Then
                grdMain.Rows.Item(i).Cells(colDataStatus.Index).Value = My.Resources.tick
            Else
                grdMain.Rows.Item(i).Cells(colDataStatus.Index).Value = My.Resources.exclamation
            End If
            i += 1
        Next

        i = 0
        ' The column index comes from grdMain's colDataStatus and is used for sideboard rows too,
        ' so both grids need the same column order. AddCardToGrid relies on this as well.
        For Each dc As DeckCard In CurrentDeck.Sideboard
            If dc.Status = DeckCard.WorkStatus.Waiting Then
                Me.grdSideboard.Rows.Item(i).Cells(colDataStatus.Index).Value = My.Resources.hourglass
            ElseIf dc.Status = DeckCard.WorkStatus.Success Then
                Me.grdSideboard.Rows.Item(i).Cells(colDataStatus.Index).Value = My.Resources.tick
            Else
                Me.grdSideboard.Rows.Item(i).Cells(colDataStatus.Index).Value = My.Resources.exclamation
            End If
            i += 1
        Next
        ReloadImages = False

    End Sub

    ''' <summary>
    ''' Drives the screen from the flags the handlers set. picLoading's visibility is updated after
    ''' the row-editing menus, so those menus follow the loading state of the previous tick. A
    ''' pending ReloadData runs UpdateDisplay, which clears ReloadImages itself when it refreshes
    ''' icons.
    ''' </summary>
    Private Sub tmrDisplayUpdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDisplayUpdate.Tick
        If EnableFeatures Then
            mnuExport.Enabled = CanExport()
            mnuPrint.Enabled = mnuExport.Enabled
            Me.mnuAnalyze.Enabled = mnuExport.Enabled
        End If
        Me.mnuRename.Enabled = Not Me.picLoading.Visible
        mnuDeleteCard.Enabled = Not Me.picLoading.Visible
        Me.mnuQuantity.Enabled = Not Me.picLoading.Visible

        If ShowLoadingImage Then
            Me.picLoading.Visible = True
        Else
            Me.picLoading.Visible = False
        End If

        If ReloadData Then
            UpdateDisplay()
        End If

        If ReloadImages Then
            UpdateImageStatus()
        End If


        ' Cleared right after starting, so each enabled preference gives exactly one check.
        If Me.m_VersionCheck Then
            CheckVersion()
            Me.m_VersionCheck = False
        End If

    End Sub

    Private Sub fmMain_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' Keeps the popup attached to the form's right edge while the form is dragged.
        UpdatePopupLocation()
    End Sub
#End Region

#Region "Grid Methods"
    ''' <summary>
    ''' Takes the name from the selected main grid row. Its main-list entry is set to Waiting, so it
    ''' shows an hourglass until the queue callback marks it succeeded or failed. ChangesMade is set
    ''' because an entry's status changes.
    ''' </summary>
    Private Sub ReloadImageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReloadImageToolStripMenuItem.Click
        Dim wqi As New Web.WorkqueueItem
        If Me.CurrentGridRowIndex > -1 AndAlso Me.grdMain.Rows.Count > 0 Then
            wqi.Name = Convert.ToString(Me.grdMain.Rows.Item(Me.CurrentGridRowIndex).Cells(colCardName.Index).Value)
            If wqi.Index > -1 Then
                ' The name from the grid must still be in the main list, because GetCardIndex
                ' returning -1 would fail on Item.
                CurrentDeck.CardList.Item(GetCardIndex(wqi.Name, CurrentDeck.CardList)).Status = DeckCard.WorkStatus.Waiting
                CardDataQueue.Add(wqi)
                ReloadImages = True
                ChangesMade = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Compares names case-insensitively through ToUpper and returns the position of the first
    ''' match, or -1. For a list of Island and Forest, "FOREST" gives 1 and "Swamp" gives -1.
    ''' Callers that pass the result straight to Item or RemoveAt depend on the name being present.
    ''' </summary>
    Private Function GetCardIndex(ByVal CardName As String, ByVal CardList As List(Of DeckCard)) As Integer
        Dim i As Integer = -1
        Dim x As Integer = 0
        For Each c As DeckCard In CardList
            If String.Equals(c.Name.ToUpper, CardName.ToUpper) Then
                i = x
                Exit For
            End If
            x += 1
        Next
        Return i
    End Function

    Private Sub AddCardToGrid(ByVal grd As DataGridView, ByVal Crd As DeckCard)

        ' A card found in the collection fills every detail column from it. A card not found shows
        ' its typed name and quantity with blank details.
        Dim coll As CollectionEntityBase = CollectionDataAccess.GetOneByName(Crd.Name)

        Dim dvr As New DataGridViewRow
        dvr.CreateCells(grd)
        If coll IsNot Nothing Then
            With dvr
                .Cells.Item(colCardName.Index).Value = coll.Name
                .Cells.Item(colCardColor.Index).Value = coll.Color
                .Cells.Item(colCardType.Index).Value = coll.Type
                ' " or " becomes a slash, so "2 or 3" is shown as "2/3".
                .Cells.Item(colCardCost.Index).Value = coll.ManaCost.Replace(" or ", "/")
                .Cells.Item(colCMC.Index).Value = coll.ConvertedManaCost
                .Cells.Item(colCardQuantity.Index).Value = Crd.Quantity
                ' The row count before the Add is the new row's position: 0 for the first card, 1
                ' for the second.
                .Cells.Item(colDeckIndex.Index).Value = grd.Rows.Count

            End With
        Else
            With dvr
                .Cells.Item(colCardName.Index).Value = Crd.Name
                .Cells.Item(colCardColor.Index).Value = ""
                .Cells.Item(colCardType.Index).Value = ""
                .Cells.Item(colCardCost.Index).Value = ""
                .Cells.Item(colCMC.Index).Value = ""
                .Cells.Item(colCardQuantity.Index).Value = Crd.Quantity
                .Cells.Item(colDeckIndex.Index).Value = grd.Rows.Count

            End With
        End If
        grd.Rows.Add(dvr)


    End Sub
#End Region

#Region "Add to list stuff"
    ''' <summary>
    ''' A card found in the collection is stored under the collection's spelling with status
    ''' Success. A card not found keeps the typed name, is set to Waiting and goes on the lookup
    ''' queue. Either way an existing entry matched case-insensitively has its quantity increased
    ''' instead of a duplicate being added. For example, Island x4 plus "island" x3 gives Island x7
    ''' when the card is found.
    ''' </summary>
    Public Sub AddItemToList(ByVal Name As String, ByVal QTY As Byte, ByVal CardList As List(Of DeckCard))
        ''Get card from cache
        Dim coll As CollectionEntityBase = CollectionDataAccess.GetOneByName(Name)

        If coll IsNot Nothing Then
            Dim d As New DeckCard(DeckCard.WorkStatus.Success, coll.Name, QTY)
            If GetCardIndex(coll.Name, CardList) >= 0 Then
                Dim dc As DeckCard = CardList.Item(GetCardIndex(coll.Name, CardList))
                dc.Quantity += QTY
            Else
                CardList.Add(d)
            End If
        Else
            ''Card not in Cache
            Dim d As New DeckCard(DeckCard.WorkStatus.Waiting, Name, QTY)
            If GetCardIndex(Name, CardList) >= 0 Then
                Dim dc As DeckCard = CardList.Item(GetCardIndex(Name, CardList))
                dc.Quantity += QTY
            Else
                CardList.Add(d)
            End If

            ' The item is queued even when the quantity was merged into an existing entry. Its
            ' index is the last position of the main list, whichever list was passed in. The
            ' update callback matches entries by name.
            CardDataQueue.Add(New Web.WorkqueueItem(Name, CurrentDeck.CardList.Count - 1))

        End If
        ChangesMade = True
        ReloadData = True
        ReloadImages = True
    End Sub
#End Region

#Region "Commands"

    ''' <summary>
    ''' The entry is taken by grid row position, which equals its list position only because the
    ''' grids are built in list order. It is removed and added again through AddItemToList with the
    ''' same quantity. That can merge it into an existing entry with the new name, and it queues a
    ''' lookup when the name is not in the collection. Cancelling the input box or leaving it blank
    ''' leaves the deck unchanged.
    ''' </summary>
    Private Sub mnuRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRename.Click
        Dim st As String = ""
        Dim dc As New DeckCard
        If CurrentGridRowIndex > -1 AndAlso grdMain.Rows.Count > 0 Then
            st = InputBox("Enter the new name", "Deck Lister", grdMain.Rows.Item(CurrentGridRowIndex).Cells(colCardName.Index).Value.ToString).Trim
            If st.Length > 0 Then
                dc = CurrentDeck.CardList.Item(CurrentGridRowIndex)
                CurrentDeck.CardList.RemoveAt(CurrentGridRowIndex)
                AddItemToList(st.Replace("aether", "Æther"), dc.Quantity, CurrentDeck.CardList)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The entry is found by the name in the selected row, not by the row's position.
    ''' </summary>
    Private Sub mnuDeleteCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteCard.Click
        If CurrentGridRowIndex > -1 AndAlso grdMain.Rows.Count > 0 Then
            ''Delete the card in the deck
            CurrentDeck.CardList.RemoveAt(GetCardIndex(grdMain.Rows.Item(CurrentGridRowIndex).Cells(colCardName.Index).Value.ToString, CurrentDeck.CardList))
            ChangesMade = True
        End If
        ReloadData = True
        ReloadImages = True
    End Sub


    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        ' A False from SavePrompt keeps the current deck.
        If ChangesMade AndAlso Not SavePrompt() Then Exit Sub

        'Make a new deck
        CurrentDeck = New Deck
        General.CurrentFileName = ""

        ' Cancelling gives an empty name, which UpdateDisplay treats as no deck loaded, so the add
        ' group stays disabled.
        CurrentDeck.Name = InputBox("What would you like the name of this new deck to be?", "Deck Lister", "New Deck").Trim

        'Reset the add and flush the queue, I suppose we should.
        txtName.Text = ""
        numQTY.Value = 0
        ReloadData = True
        ReloadImages = True
        ' Flushed so pending lookups for the old deck stop being processed.
        CardDataQueue.Flush()
        txtName.Focus()
        'Update the image icons.
        ShowLoadingImage = False
        ChangesMade = False
    End Sub

    ''' <summary>
    ''' Replaces each character that Windows does not allow in file names with a space, then trims.
    ''' "R/G Aggro: v2" becomes "R G Aggro  v2". Used only for the file name suggested by Save As.
    ''' </summary>
    Private Function CleanBadCharacters(ByVal FileName As String) As String
        Dim strFile As String = FileName

        strFile = strFile.Replace("/", " ")
        strFile = strFile.Replace("\", " ")
        strFile = strFile.Replace("*", " ")
        strFile = strFile.Replace("?", " ")
        strFile = strFile.Replace(">", " ")
        strFile = strFile.Replace("<", " ")
        strFile = strFile.Replace(":", " ")
        strFile = strFile.Replace("""", " ")
        strFile = strFile.Replace("|", " ")


        Return strFile.Trim

    End Function

    ''' <summary>
    ''' SavePrompt is called every time and returns True at once when there are no changes.
    ''' Main-list queue items carry the entry's list position and sideboard items carry 0. Only
    ''' grdMain is cleared here; the sideboard grid is rebuilt on the next tick through ReloadData.
    ''' </summary>
    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        Dim i As Integer = 0
        If SavePrompt() Then
            ofd.Filter = "XML Files|*.xml"
            ofd.InitialDirectory = General.InitialDirectory & "\Decks"
            ofd.FileName = ""
            If ofd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                'Open the file first, so a file that is not a deck leaves the open deck as it was
                CurrentDeck = IO.IO.OpenDeck(ofd.FileName)
                'Stop all processing
                CardDataQueue.Flush()
                'Wipe the display
                grdMain.Rows.Clear()
                'Set Filename 
                General.CurrentFileName = ofd.FileName
                ChangesMade = False
                ''Now that we got that, add every card to the Image queue
                For Each c As DeckCard In CurrentDeck.CardList
                    If CollectionDataAccess.GetOneByName(c.Name) Is Nothing Then
                        CardDataQueue.Add(New Web.WorkqueueItem(c.Name, i))
                    End If
                    i += 1
                Next
                For Each c As DeckCard In CurrentDeck.Sideboard
                    If CollectionDataAccess.GetOneByName(c.Name) Is Nothing Then
                        CardDataQueue.Add(New Web.WorkqueueItem(c.Name, 0))
                    End If
                Next
            End If
            ' Focus moves to txtName even when the file dialog was cancelled.
            txtName.Focus()
        End If

        'Update the image icons.
        ShowLoadingImage = False
        ' Set after a cancelled dialog too. In this file only ImageQueueWorkStarted sets
        ' ShowLoadingImage back to True.
        ReloadData = True
        ReloadImages = True

    End Sub


    ''' <summary>
    ''' Nothing is saved while the main grid is empty, even when the sideboard has cards, and
    ''' ChangesMade then stays set. Without a current file name, the save goes through Save As.
    ''' </summary>
    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        If Me.grdMain.Rows.Count > 0 Then
            If General.CurrentFileName.Length > 0 Then
                IO.IO.SaveDeck(General.CurrentFileName, CurrentDeck)
                ChangesMade = False
            Else
                mnuSaveAs.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancelling the dialog keeps the previous file name and leaves ChangesMade set, which is how
    ''' SavePrompt detects an abandoned save.
    ''' </summary>
    Private Sub mnuSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveAs.Click
        If Me.grdMain.Rows.Count > 0 Then
            sfd.Filter = "XML Files|*.xml"
            sfd.FileName = CleanBadCharacters(CurrentDeck.Name)
            sfd.InitialDirectory = General.InitialDirectory & "\Decks"
            If sfd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                General.CurrentFileName = sfd.FileName
                IO.IO.SaveDeck(General.CurrentFileName, CurrentDeck)
                ChangesMade = False
            End If
        End If
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

#End Region

#Region "Export"

    ''' <summary>
    ''' True only when the main list has at least one entry and every entry has status Success; the
    ''' sideboard is not checked. The timer uses this on each tick to enable export, print and
    ''' analysis.
    ''' </summary>
    Private Function CanExport() As Boolean
        Dim res As Boolean = True
        If CurrentDeck.CardList.Count > 0 Then
            For Each dc As DeckCard In CurrentDeck.CardList
                If dc.Status <> DeckCard.WorkStatus.Success Then
                    'If we have any cards that were not loaded successfully we can not export
                    res = False
                    Exit For
                End If
            Next
        Else
            res = False
        End If
        Return res
    End Function

    ''' <summary>
    ''' Each Show handler passes the generated text for the chosen grouping to a modal fmHTML and
    ''' disposes it afterwards. Nothing is exported while the deck has no name.
    ''' </summary>
    Private Sub mnuExportHTMLByTypeShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportHTMLByTypeShow.Click
        If CurrentDeck.Name.Length > 0 Then
            Dim f As New fmHTML(Export.HTML.Generate(CurrentDeck, DeckType.Type))
            f.ShowDialog(Me)
            f.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Each Save handler names the file from the raw deck name plus an extension;
    ''' CleanBadCharacters is not applied here.
    ''' </summary>
    Private Sub mnuExportHTMLByTypeSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportHTMLByTypeSave.Click
        If CurrentDeck.Name.Length > 0 Then
            IO.IO.SaveFile(CurrentDeck.Name & ".html", Export.HTML.Generate(CurrentDeck, DeckType.Type))
        End If
    End Sub

    Private Sub mnuExportHTMLByColorShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportHTMLByColorShow.Click
        If CurrentDeck.Name.Length > 0 Then
            Dim f As New fmHTML(Export.HTML.Generate(CurrentDeck, DeckType.Color))
            f.ShowDialog(Me)
            f.Dispose()
        End If
    End Sub

    Private Sub mnuExportHTMLByColorSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportHTMLByColorSave.Click
        If CurrentDeck.Name.Length > 0 Then
            IO.IO.SaveFile(CurrentDeck.Name & ".html", Export.HTML.Generate(CurrentDeck, DeckType.Color))
        End If
    End Sub

    ''' <summary>
    ''' Text exports appear in the same fmHTML form as the HTML exports.
    ''' </summary>
    Private Sub mnuExportTextByTypeShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportTextByTypeShow.Click
        If CurrentDeck.Name.Length > 0 Then
            Dim f As New fmHTML(Export.Text.Generate(CurrentDeck, DeckType.Type))
            f.ShowDialog(Me)
            f.Dispose()
        End If
    End Sub

    Private Sub mnuExportTextByTypeSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportTextByTypeSave.Click
        If CurrentDeck.Name.Length > 0 Then
            IO.IO.SaveFile(CurrentDeck.Name & ".txt", Export.Text.Generate(CurrentDeck, DeckType.Type))
        End If
    End Sub

    Private Sub mnuExportTextByColorShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportTextByColorShow.Click
        If CurrentDeck.Name.Length > 0 Then
            Dim f As New fmHTML(Export.Text.Generate(CurrentDeck, DeckType.Color))
            f.ShowDialog(Me)
            f.Dispose()
        End If
    End Sub

    Private Sub mnuExportTextByColorSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportTextByColorSave.Click
        If CurrentDeck.Name.Length > 0 Then
            IO.IO.SaveFile(CurrentDeck.Name & ".txt", Export.Text.Generate(CurrentDeck, DeckType.Color))
        End If
    End Sub

#End Region

#Region "Analysis"
    ''' <summary>
    ''' The form is built before showing so its NotEnoughCards check can run; the message states a
    ''' minimum of 10 cards. It is disposed whether or not it was shown.
    ''' </summary>
    Private Sub mnuAnalizeOpeningHand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAnalizeOpeningHand.Click
        Dim f As New fmOpeningHand(CurrentDeck, True)
        If f.NotEnoughCards Then
            MessageBox.Show("You must have at least 10 cards in your deck.", "Deck Lister", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            f.ShowDialog(Me)
        End If
        f.Dispose()
    End Sub

#End Region

#Region "Links"
    Private Sub GathererToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GathererToolStripMenuItem.Click
        ' The site is chosen by the menu text that LoadPrefs set, and Process.Start opens it with
        ' the default browser.
        If String.Equals(Me.GathererToolStripMenuItem.Text, "Gatherer") Then
            Process.Start("http://gatherer.wizards.com/Pages/Default.aspx")
        Else
            Process.Start("http://magiccards.info")
        End If
    End Sub
#End Region


End Class
