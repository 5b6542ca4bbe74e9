' Manages the main form's card-image display and the menu, context-menu and button actions that
' edit, print, import, export and share the current deck. Entering a row in either grid looks up
' that card's stored image and puts it either in the floating popup form or in the embedded
' picture box, depending on Pref_CardImage. A timer then shows, fades or hides that image
' according to ShowCard. The editing handlers change CurrentDeck's main list or sideboard and
' raise the ChangesMade, ReloadData and ReloadImages flags instead of redrawing the grids here.
' Cards missing from the local collection are queued on CardDataQueue to be fetched.
Imports DeckLister.Dal
Imports DeckLister.Web
Imports DeckLister.IO
Imports System.IO


Partial Public Class fmMain
    Inherits System.Windows.Forms.Form

#Region "Fields"
    ''' <summary>
    ''' Set by every handler here that edits the deck, and cleared after a successful import.
    ''' </summary>
    Private ChangesMade As Boolean
    Private EnableFeatures As Boolean
    ''' <summary>
    ''' Floating form that shows the card image when Pref_CardImage is True; its Image is set to
    ''' Nothing to hide it.
    ''' </summary>
    Private frmPopup As New fmPopup
    ''' <summary>
    ''' The deck being edited; its CardList and Sideboard back the main and sideboard grids.
    ''' </summary>
    Private CurrentDeck As New Deck
    ''' <summary>
    ''' Holds card names to fetch from the selected card-data site; flushed on import so only the
    ''' new deck's cards are queued.
    ''' </summary>
    Private CardDataQueue As New Workqueue
    ''' <summary>
    ''' True shows images in frmPopup, False in picCardImage. It is saved as the "CardImage"
    ''' preference and forced to False while the form is maximized.
    ''' </summary>
    Private Pref_CardImage As Boolean
    ''' <summary>
    ''' While InitialLoad is True, the "CardImage" preference is neither written nor re-read.
    ''' MaindeckFirst is set again after each move into the main deck.
    ''' </summary>
    Private InitialLoad As Boolean = True, MaindeckFirst As Boolean = True
    ''' <summary>
    ''' ShowCard is the request the fade timer acts on: True shows the image and False fades or
    ''' hides it.
    ''' </summary>
    Private ShowLoadingImage, ReloadImages, ReloadData, ShowCard As Boolean
    ''' <summary>
    ''' Last row entered in each grid. A value of -1 means no row, and the handlers below check for
    ''' it before indexing.
    ''' </summary>
    Private CurrentGridRowIndex, CurrentGridRowIndex_Sideboard As Integer

    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GathererToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grdMain As System.Windows.Forms.DataGridView
    Friend WithEvents mnuPrintProxies As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pfd As System.Windows.Forms.PrintDialog
    Friend WithEvents grdSideboard As System.Windows.Forms.DataGridView
#End Region

#Region "Context Menu - Shared"

    ''' <summary>
    ''' Opens a store search for the card in the given row. URL is a format string whose {0}
    ''' receives the name with spaces as plus signs, so "Lightning Bolt" becomes "Lightning+Bolt".
    ''' </summary>
    Private Sub NavToPriceSite(ByVal URL As String, ByVal grd As DataGridView, ByVal GrdIndex As Integer)

        Dim CardName As String = ""

        ' An index of -1 means no row is selected, so nothing is opened.
        If GrdIndex > -1 Then
            CardName = grd.Rows(GrdIndex).Cells(colCardName.Index).Value.ToString()
            If CardName.Length > 0 Then
                ' Process.Start on a web address opens it in the default browser.
                Process.Start(String.Format(URL, CardName.Replace(" ", "+")))
                ' Clears the popup image so it is not left floating over the browser.
                frmPopup.Image = Nothing ' Hide the image popup if present
            End If
        End If

    End Sub

#End Region

#Region "Card Image Display"
    ''' <summary>
    ''' Turns ShowCard back on after MouseLeave or LostFocus cleared it, so the next row entered
    ''' loads an image again.
    ''' </summary>
    Private Sub grdMain_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdMain.MouseEnter
        ShowCard = True
    End Sub

    Private Sub grdMain_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdMain.RowEnter
        ' The row is recorded first, because the proxy, move and store handlers read it later.
        CurrentGridRowIndex = e.RowIndex
        PopulateCardImage(e, Me.grdMain)
        ' Set after PopulateCardImage, so the timer shows the image on its next tick even when
        ' PopulateCardImage cleared the flag.
        ShowCard = True
    End Sub

    ''' <summary>
    ''' Loads the image of the card in the entered row from the local collection by name, then
    ''' decodes the stored bytes into whichever display Pref_CardImage selects. It does nothing
    ''' while ShowCard is False, so rows entered after the pointer left the form load no image.
    ''' </summary>
    Private Sub PopulateCardImage(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs, ByVal grd As DataGridView)
        Dim Temp As CollectionEntityBase

        If ShowCard Then
            If e.RowIndex > -1 Then
                Temp = CollectionDataAccess.GetOneByName(grd.Rows(e.RowIndex).Cells(colCardName.Index).Value.ToString)
                ' Only cards that are both in the collection and have image bytes get an image.
                ' Everything else disables proxy printing.
                If Not Temp Is Nothing AndAlso Not Temp.Image Is Nothing Then
                    If Pref_CardImage Then
                        Try
                            frmPopup.Image = Bitmap.FromStream(New MemoryStream(Temp.Image))
                        Catch
                            ' Unreadable image bytes show the placeholder here too.
                            frmPopup.Image = My.Resources.NoCardImage
                        End Try
                    Else
                        Try
                            ' A decode failure falls back to the placeholder instead of leaving
                            ' the previous card's image.
                            picCardImage.Image = Bitmap.FromStream(New MemoryStream(Temp.Image))
                        Catch
                            picCardImage.Image = My.Resources.NoCardImage
                        End Try
                    End If
                    ' The proxy menu needs an image, so it is enabled only here. This guards the
                    ' single-card proxy handlers, which decode the image without checking it.
                    mnuPrintProxies.Enabled = True
                    ShowCard = True
                Else
                    mnuPrintProxies.Enabled = False
                    ShowCard = False
                End If
            Else
                mnuPrintProxies.Enabled = False
                ShowCard = False
            End If
        End If
    End Sub

    Private Sub fmMain_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ' Losing focus starts the fade. The timer reads this flag on its next tick.
        ShowCard = False
    End Sub

    Private Sub fmMain_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        ShowCard = False
    End Sub
#End Region

#Region "Card Image Fade Out"
    ''' <summary>
    ''' Runs on each timer tick and moves the current display toward what ShowCard asks for. The
    ''' popup fades and the picture box is hidden at once.
    ''' </summary>
    Private Sub tmrPopupFade_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPopupFade.Tick
        ' Static, so the fading opacity persists between ticks. Starting from 1 and falling by
        ' 0.075 a tick, it reaches 0.025 after 13 ticks and is clamped from -0.05 to 0 on the
        ' 14th.
        Static PopupOpacity As Double = 0

        If ShowCard Then
            If Pref_CardImage Then
                ' Showing is immediate: the popup jumps to full opacity and follows the cursor or
                ' grid through UpdatePopupLocation.
                PopupOpacity = 1
                UpdatePopupLocation()
            Else
                ' The picture box is shown only once it holds an image, so an empty box does not
                ' appear.
                If picCardImage.Image IsNot Nothing Then
                    picCardImage.Visible = True
                End If
            End If
        Else
            If Pref_CardImage Then

                ' Compares against the form's actual opacity. Once the popup has reached 0, the
                ' static value is not lowered any further.
                If frmPopup.Opacity > 0 Then
                    PopupOpacity -= 0.075
                End If

                If PopupOpacity < 0 Then
                    PopupOpacity = 0
                End If

            Else
                ' The embedded display does not fade. It is hidden and emptied on the first tick
                ' after ShowCard turns off.
                picCardImage.Visible = False
                picCardImage.Image = Nothing
            End If
        End If

        ' This runs after both branches, so the popup's opacity always matches PopupOpacity.
        ' Its image is dropped only once it is fully transparent.
        If Pref_CardImage Then
            frmPopup.Opacity = PopupOpacity
            If PopupOpacity <= 0 Then
                frmPopup.Image = Nothing
            End If
        End If

    End Sub
#End Region

#Region "Context Menu - Maindeck"

    ''' <summary>
    ''' Prints one proxy copy of the selected main-deck card. The card is found through the
    ''' deck-index column, which is an index into CardList rather than a name lookup, and its stored
    ''' image is decoded for printing.
    ''' </summary>
    Private Sub mnuPrintProxies_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintProxies_1.Click
        Print.ProxyCount = 1
        Print.ProxyImage = Bitmap.FromStream(New MemoryStream(CollectionDataAccess.GetOneByName(CurrentDeck.CardList(grdMain.Rows(CurrentGridRowIndex).Cells(colDeckIndex.Index).Value).Name).Image))
        Print.Print(pfd, Print.PrintMode.Proxy)
    End Sub

    ''' <summary>
    ''' Same as the one-copy handler, with two copies.
    ''' </summary>
    Private Sub mnuPrintProxies_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintProxies_2.Click
        Print.ProxyCount = 2
        Print.ProxyImage = Bitmap.FromStream(New MemoryStream(CollectionDataAccess.GetOneByName(CurrentDeck.CardList(grdMain.Rows(CurrentGridRowIndex).Cells(colDeckIndex.Index).Value).Name).Image))
        Print.Print(pfd, Print.PrintMode.Proxy)
    End Sub

    ''' <summary>
    ''' Same as the one-copy handler, with three copies.
    ''' </summary>
    Private Sub mnuPrintProxies_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintProxies_3.Click
        Print.ProxyCount = 3
        Print.ProxyImage = Bitmap.FromStream(New MemoryStream(CollectionDataAccess.GetOneByName(CurrentDeck.CardList(grdMain.Rows(CurrentGridRowIndex).Cells(colDeckIndex.Index).Value).Name).Image))
        Print.Print(pfd, Print.PrintMode.Proxy)
    End Sub

    ''' <summary>
    ''' Same as the one-copy handler, with four copies.
    ''' </summary>
    Private Sub mnuPrintProxies_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintProxies_4.Click
        Print.ProxyCount = 4
        Print.ProxyImage = Bitmap.FromStream(New MemoryStream(CollectionDataAccess.GetOneByName(CurrentDeck.CardList(grdMain.Rows(CurrentGridRowIndex).Cells(colDeckIndex.Index).Value).Name).Image))
        Print.Print(pfd, Print.PrintMode.Proxy)
    End Sub

    Private Sub mnuPrintByType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintByType.Click
        ' Prints the deck list as text grouped by card type.
        Print.DeckListText = Export.Text.Generate(CurrentDeck, DeckType.ByType)
        Print.Print(pfd, Print.PrintMode.Normal)
    End Sub

    Private Sub mnuPrintByColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintByColor.Click
        ' Prints the deck list as text grouped by color.
        Print.DeckListText = Export.Text.Generate(CurrentDeck, DeckType.ByColor)
        Print.Print(pfd, Print.PrintMode.Normal)
    End Sub
#End Region

#Region "Context Menu - Sideboard"
    Private Sub rbSideboard_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSideboard.CheckedChanged
        ' Only raises the reload flags; switching views redraws nothing here.
        ReloadData = True
        ReloadImages = True
    End Sub

    Private Sub ShuffleAndCutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShuffleAndCutToolStripMenuItem.Click
        ' Opens this store's search for the card selected in the main grid.
        NavToPriceSite("http://www.shuffleandcut.com/content/page/game/game/1/edition/dig:{0}", Me.grdMain, CurrentGridRowIndex)
    End Sub

    Private Sub SmedlockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmedlockToolStripMenuItem.Click
        ' Same as the handler above, with a different store's search address.
        NavToPriceSite("http://smedlock.com/Merchant2/merchant.mvc?search={0}&store_code=S&screen=SRCH", Me.grdMain, CurrentGridRowIndex)
    End Sub

    Private Sub MTGFanaticToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MTGFanaticToolStripMenuItem.Click
        ' Same as the handler above, with a different store's search address.
        NavToPriceSite("http://www.mtgfanatic.com/store/viewproducts.aspx?Search={0}", Me.grdMain, CurrentGridRowIndex)
    End Sub

    Private Sub TrollAndToadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrollAndToadToolStripMenuItem.Click
        ' Same as the handler above, with a different store's search address.
        NavToPriceSite("http://www.trollandtoad.com/products/search.php?searchmode=basic&search_words={0}&search_category=1041&Image1.x=0&Image1.y=0", Me.grdMain, CurrentGridRowIndex)
    End Sub

#End Region

#Region "Context Menu - Other"

    Private Sub mnuEditRenameDeck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditRenameDeck.Click
        Dim NewDeckName As String

        ' The prompt starts with the current name. InputBox returns an empty string on Cancel, so
        ' cancelling leaves the name unchanged.
        NewDeckName = InputBox("Enter the new name of your deck.", "Deck Lister", CurrentDeck.Name)

        If NewDeckName.Length > 0 Then
            CurrentDeck.Name = NewDeckName
            ChangesMade = True
            ReloadData = True
            ReloadImages = True
        End If

    End Sub

    Private Sub mnuCommunityLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommunityLogin.Click
        ' Credentials are stored only when the dialog closes with OK. The dialog is disposed
        ' either way.
        Using f As New fmLogin
            If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                CurrentUsername = f.Username
                CurrentPassword = f.Password
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Sends the deck's saved file to the deck host and shows its reply.
    ''' </summary>
    Private Sub mnuCommunityUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommunityUpload.Click
        ' Upload works from the deck's saved file, so a deck that has never been saved cannot be
        ' sent. Upload.Send's returned text is shown as-is.
        If CurrentFileName.Length > 0 Then
            MessageBox.Show(Upload.Send(CurrentFileName), "Deck Lister")
        Else
            MessageBox.Show("Save the deck before uploading it.", "Deck Lister")
        End If
    End Sub

    ''' <summary>
    ''' Saves the named deck from the deck host into the Decks folder.
    ''' </summary>
    Private Sub mnuCommunityDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommunityDownload.Click
        ' The typed name passes through CleanBadCharacters because it also becomes the file name
        ' under the Decks folder. An empty name or Cancel does nothing.
        Dim DeckName As String = CleanBadCharacters(InputBox("Enter the name of the deck to download.", "Deck Lister"))
        If DeckName.Length > 0 Then
            Try
                Upload.Recieve(DeckName, InitialDirectory & "\Decks\" & DeckName)
                MessageBox.Show("The deck was saved in " & InitialDirectory & "\Decks.", "Deck Lister")
            Catch ex As Net.WebException
                MessageBox.Show("The deck could not be downloaded: " & ex.Message, "Deck Lister", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    Private Sub mnuCommunityLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommunityLogout.Click
        ' Clearing both values ends the session without any call to the host.
        CurrentUsername = String.Empty
        CurrentPassword = String.Empty
    End Sub

#End Region

#Region "Menu - File - Save Card Image Outside of Form"

    Private Sub CardImageOutsideFormToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCardImageOutsideFormToolStripMenuItem.Click

        ' The menu item's Checked state is the source of the preference.
        Pref_CardImage = Me.mnuCardImageOutsideFormToolStripMenuItem.Checked

        ' During initial load the preference is applied but not written back.
        If Not InitialLoad Then
            PrefsDataAccess.Save("CardImage", Pref_CardImage.ToString)
        End If

        ' The display that is no longer used is emptied, so an image never shows in both places.
        If Pref_CardImage Then
            picCardImage.Image = Nothing
            picCardImage.Visible = False
        Else
            frmPopup.Image = Nothing
            frmPopup.Opacity = 0
        End If

    End Sub

#End Region

#Region "Table_Click"

    Private Sub picCardImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCardImage.Click
        ' Clicking the embedded image dismisses it. The timer hides it on its next tick.
        ShowCard = False
    End Sub

#End Region

#Region "Tab - Sideboard"

    Private Sub grdSideboard_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSideboard.RowEnter
        ' Same as the main-grid RowEnter, but it tracks the sideboard row.
        CurrentGridRowIndex_Sideboard = e.RowIndex
        PopulateCardImage(e, Me.grdSideboard)
        ShowCard = True
    End Sub

#End Region

#Region "Card Image Handling on Resize"

    ''' <summary>
    ''' While the form is maximized, images always go to the embedded picture box and the image on
    ''' screen moves there. When the form leaves that state, popup mode returns only if the saved
    ''' "CardImage" preference is True.
    ''' </summary>
    Private Sub fmMain_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        If WindowState = FormWindowState.Maximized Then
            Pref_CardImage = False
            ' Setting Checked in code does not raise Click, so the saved preference is not
            ' overwritten. This lets the user's choice be restored later.
            Me.mnuCardImageOutsideFormToolStripMenuItem.Checked = False

            picCardImage.Image = frmPopup.Image
            frmPopup.Image = Nothing
            frmPopup.Opacity = 0
        Else
            If Not InitialLoad Then
                ' The preference was saved with Boolean.ToString, so CBool reads back "True" or
                ' "False". An empty value is treated as False.
                If PrefsDataAccess.GetOneByKey("CardImage").Value.Length > 0 AndAlso CBool(PrefsDataAccess.GetOneByKey("CardImage").Value) Then
                    Pref_CardImage = True
                    Me.mnuCardImageOutsideFormToolStripMenuItem.Checked = True

                    ' Moves the current image back to the popup and hides the now-empty picture
                    ' box.
                    frmPopup.Image = picCardImage.Image()
                    picCardImage.Image = Nothing
                    picCardImage.Visible = False
                End If
            End If
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Queues the selected sideboard card to have its data fetched again, and marks its deck entry
    ''' as Added.
    ''' </summary>
    Private Sub mnuSideboardReloadCardData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSideboardReloadCardData.Click
        Dim WI As New WorkqueueItem

        If CurrentGridRowIndex_Sideboard > -1 Then
            If grdSideboard.Rows.Count > 0 Then
                ' Convert.ToString turns an empty cell into an empty string rather than failing.
                WI.Name = Convert.ToString(grdSideboard.Rows(CurrentGridRowIndex_Sideboard).Cells(colCardName.Index).Value)

                If WI.Index > -1 Then
                    CurrentDeck.Sideboard.Item(GetCardIndex(WI.Name, CurrentDeck.Sideboard)).Status = DeckCard.WorkStatus.Added

                    CardDataQueue.Add(WI)
                    ReloadImages = True
                    ChangesMade = True
                End If


            End If
        End If
    End Sub

    Private Sub mnuSideboardQuantity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSideboardQuantity.Click
        Dim NewQuantity As String = ""

        If CurrentGridRowIndex_Sideboard > -1 Then
            If grdSideboard.Rows.Count > 0 Then

                ' The prompt is pre-filled with the card's current quantity, found by name in the
                ' sideboard.
                NewQuantity = InputBox("Enter New Quantity.", "Decklister", CurrentDeck.Sideboard.Item(GetCardIndex(grdSideboard.Rows(CurrentGridRowIndex_Sideboard).Cells(colCardName.Index).Value.ToString, CurrentDeck.Sideboard)).Quantity.ToString)

                If IsNumeric(NewQuantity) Then
                    ' Zero, negative, above 255 and non-numeric input leave the quantity
                    ' unchanged. The grid is reloaded either way.
                    If CInt(NewQuantity) > 0 AndAlso CInt(NewQuantity) <= Byte.MaxValue Then
                        CurrentDeck.Sideboard.Item(GetCardIndex(grdSideboard.Rows(CurrentGridRowIndex_Sideboard).Cells(colCardName.Index).Value.ToString, CurrentDeck.Sideboard)).Quantity = NewQuantity
                        ChangesMade = True
                    End If
                End If
            End If
        End If
        ReloadData = True
        ReloadImages = True
    End Sub

    ''' <summary>
    ''' Moves every copy of the selected sideboard card into the main deck. If the card is already
    ''' in the main deck, the quantities are added, for example 3 in the sideboard and 2 in the main
    ''' deck give 5 in the main deck. Either way the sideboard row is removed.
    ''' </summary>
    Private Sub btnMoveAllToMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveAllToMain.Click
        Dim Index_SB, Index_MD As Integer
        Dim CardName As String

        If CurrentGridRowIndex_Sideboard > -1 Then
            CardName = grdSideboard.Rows(CurrentGridRowIndex_Sideboard).Cells(colCardName.Index).Value.ToString
            Index_SB = GetCardIndex(CardName, CurrentDeck.Sideboard)
            Index_MD = GetCardIndex(CardName, CurrentDeck.CardList)

            ' Any index outside the list is treated as "not present", so a name that is not found
            ' changes nothing.
            If Index_SB >= 0 And Index_SB < CurrentDeck.Sideboard.Count Then
                If Index_MD >= 0 And Index_MD < CurrentDeck.CardList.Count Then ' Update quantity
                    CurrentDeck.CardList(Index_MD).Quantity += CurrentDeck.Sideboard(Index_SB).Quantity
                Else    ' Add new row to maindeck
                    ' The sideboard entry itself, with its quantity and status, is appended to the
                    ' main deck.
                    CurrentDeck.CardList.Add(CurrentDeck.Sideboard(Index_SB))
                End If

                CurrentDeck.Sideboard.RemoveAt(Index_SB)
            End If

            ChangesMade = True
            ReloadData = True
            ReloadImages = True
            ' Set only by the moves into the main deck.
            MaindeckFirst = True
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the move-all to main: every copy of the selected main-deck card goes to the
    ''' sideboard, merging quantities when the card is already there. MaindeckFirst is left
    ''' unchanged.
    ''' </summary>
    Private Sub btnMoveAllToSide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveAllToSide.Click   'Main
        Dim Index_SB, Index_MD As Integer
        Dim CardName As String

        If CurrentGridRowIndex > -1 Then
            CardName = grdMain.Rows(CurrentGridRowIndex).Cells(colCardName.Index).Value.ToString
            Index_SB = GetCardIndex(CardName, CurrentDeck.Sideboard)
            Index_MD = GetCardIndex(CardName, CurrentDeck.CardList)

            If Index_MD >= 0 And Index_MD < CurrentDeck.CardList.Count Then
                If Index_SB >= 0 And Index_SB < CurrentDeck.Sideboard.Count Then ' Update quantity
                    CurrentDeck.Sideboard(Index_SB).Quantity += CurrentDeck.CardList(Index_MD).Quantity
                Else    ' Add new row to sideboard
                    CurrentDeck.Sideboard.Add(CurrentDeck.CardList(Index_MD))
                End If

                CurrentDeck.CardList.RemoveAt(Index_MD)
            End If

            ChangesMade = True
            ReloadData = True
            ReloadImages = True
        End If
    End Sub

    ''' <summary>
    ''' Moves a single copy from the sideboard to the main deck. For example, with 1 in the
    ''' sideboard and none in the main deck, the main deck gains a new entry of 1 and the sideboard
    ''' row is removed.
    ''' </summary>
    Private Sub btnMove1ToMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMove1ToMain.Click   'Sideboard
        Dim Index_SB, Index_MD As Integer
        Dim CardName As String

        If CurrentGridRowIndex_Sideboard > -1 Then
            CardName = grdSideboard.Rows(CurrentGridRowIndex_Sideboard).Cells(colCardName.Index).Value.ToString
            Index_SB = GetCardIndex(CardName, CurrentDeck.Sideboard)
            Index_MD = GetCardIndex(CardName, CurrentDeck.CardList)

            If Index_SB >= 0 And Index_SB < CurrentDeck.Sideboard.Count Then
                If Index_MD >= 0 And Index_MD < CurrentDeck.CardList.Count Then ' Update quantity
                    CurrentDeck.CardList(Index_MD).Quantity += 1
                Else    ' Add new row to maindeck
                    ' The new main-deck entry keeps the sideboard entry's status, so cards already
                    ' fetched are not re-queued.
                    CurrentDeck.CardList.Add(New DeckCard(CurrentDeck.Sideboard(GetCardIndex(CardName, CurrentDeck.Sideboard)).Status, CardName, 1))
                End If

                CurrentDeck.Sideboard(Index_SB).Quantity -= 1

                ' A row is dropped only when its count reaches exactly 0.
                If CurrentDeck.Sideboard(Index_SB).Quantity = 0 Then
                    CurrentDeck.Sideboard.RemoveAt(Index_SB)
                End If
            End If

            ChangesMade = True
            ReloadData = True
            ReloadImages = True
            MaindeckFirst = True
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the single-copy move to the main deck: one copy goes from the main deck to the
    ''' sideboard.
    ''' </summary>
    Private Sub btnMove1ToSide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMove1ToSide.Click
        Dim Index_SB, Index_MD As Integer
        Dim CardName As String

        If CurrentGridRowIndex > -1 Then
            CardName = grdMain.Rows(CurrentGridRowIndex).Cells(colCardName.Index).Value.ToString
            Index_SB = GetCardIndex(CardName, CurrentDeck.Sideboard)
            Index_MD = GetCardIndex(CardName, CurrentDeck.CardList)

            If Index_MD >= 0 And Index_MD < CurrentDeck.CardList.Count Then
                If Index_SB >= 0 And Index_SB < CurrentDeck.Sideboard.Count Then ' Update quantity
                    CurrentDeck.Sideboard(Index_SB).Quantity += 1
                Else    ' Add new row to sideboard
                    ' The new sideboard entry keeps the main-deck entry's status.
                    CurrentDeck.Sideboard.Add(New DeckCard(CurrentDeck.CardList(GetCardIndex(CardName, CurrentDeck.CardList)).Status, CardName, 1))
                End If

                CurrentDeck.CardList(Index_MD).Quantity -= 1

                If CurrentDeck.CardList(Index_MD).Quantity = 0 Then
                    CurrentDeck.CardList.RemoveAt(Index_MD)
                End If
            End If

            ChangesMade = True
            ReloadData = True
            ReloadImages = True
        End If
    End Sub

    ''' <summary>
    ''' Renames the selected sideboard card by removing its entry and adding a new one through
    ''' AddItemToList with the same quantity.
    ''' </summary>
    Private Sub mnuSideboardRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSideboardRename.Click
        Dim CardName As String = ""
        Dim dc As New DeckCard
        Dim index As Integer

        If CurrentGridRowIndex_Sideboard > -1 Then
            If grdSideboard.Rows.Count > 0 Then

                ' Surrounding spaces are trimmed, so a blank or cancelled prompt leaves the card
                ' unchanged.
                CardName = InputBox("Enter the new name", "Deck Lister", grdSideboard.Rows(CurrentGridRowIndex_Sideboard).Cells(colCardName.Index).Value.ToString).Trim

                If CardName.Length > 0 Then
                    index = GetCardIndex(grdSideboard.Rows(CurrentGridRowIndex_Sideboard).Cells(colCardName.Index).Value.ToString, CurrentDeck.Sideboard)
                    dc = CurrentDeck.Sideboard(index)
                    CurrentDeck.Sideboard.RemoveAt(index)
                    ' Replace is case-sensitive, so only lowercase "aether" becomes "Æther".
                    AddItemToList(CardName.Replace("aether", "Æther"), dc.Quantity, CurrentDeck.Sideboard)
                End If
            End If
        End If

    End Sub

    Private Sub mnuSideboardDeleteCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSideboardDeleteCard.Click

        If CurrentGridRowIndex_Sideboard > -1 Then
            If grdSideboard.Rows.Count > 0 Then
                ' The card is found by the name shown in the grid, not by the deck-index column.
                CurrentDeck.Sideboard.RemoveAt(GetCardIndex(grdSideboard.Rows(CurrentGridRowIndex_Sideboard).Cells(colCardName.Index).Value.ToString, CurrentDeck.Sideboard))
                ChangesMade = True
            End If
        End If
        ReloadData = True
        ReloadImages = True
    End Sub

    ''' <summary>
    ''' Prints one proxy copy of the selected sideboard card. The card is found through the
    ''' deck-index column, which indexes into Sideboard.
    ''' </summary>
    Private Sub mnuSideboardPrintProxies_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSideboardPrintProxies_1.Click
        Print.ProxyCount = 1
        Print.ProxyImage = Bitmap.FromStream(New MemoryStream(CollectionDataAccess.GetOneByName(CurrentDeck.Sideboard(grdSideboard.Rows(CurrentGridRowIndex_Sideboard).Cells(colDeckIndex.Index).Value).Name).Image))
        Print.Print(pfd, Print.PrintMode.Proxy)
    End Sub

    ''' <summary>
    ''' Same as the one-copy sideboard handler, with two copies.
    ''' </summary>
    Private Sub mnuSideboardPrintProxies_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSideboardPrintProxies_2.Click
        Print.ProxyCount = 2
        Print.ProxyImage = Bitmap.FromStream(New MemoryStream(CollectionDataAccess.GetOneByName(CurrentDeck.Sideboard(grdSideboard.Rows(CurrentGridRowIndex_Sideboard).Cells(colDeckIndex.Index).Value).Name).Image))
        Print.Print(pfd, Print.PrintMode.Proxy)
    End Sub

    ''' <summary>
    ''' Same as the one-copy sideboard handler, with three copies.
    ''' </summary>
    Private Sub mnuSideboardPrintProxies_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSideboardPrintProxies_3.Click
        Print.ProxyCount = 3
        Print.ProxyImage = Bitmap.FromStream(New MemoryStream(CollectionDataAccess.GetOneByName(CurrentDeck.Sideboard(grdSideboard.Rows(CurrentGridRowIndex_Sideboard).Cells(colDeckIndex.Index).Value).Name).Image))
        Print.Print(pfd, Print.PrintMode.Proxy)
    End Sub

    ''' <summary>
    ''' Same as the one-copy sideboard handler, with four copies.
    ''' </summary>
    Private Sub mnuSideboardPrintProxies_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSideboardPrintProxies_4.Click
        Print.ProxyCount = 4
        Print.ProxyImage = Bitmap.FromStream(New MemoryStream(CollectionDataAccess.GetOneByName(CurrentDeck.Sideboard(grdSideboard.Rows(CurrentGridRowIndex_Sideboard).Cells(colDeckIndex.Index).Value).Name).Image))
        Print.Print(pfd, Print.PrintMode.Proxy)
    End Sub

    Private Sub mnuSideboardShuffleAndCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSideboardShuffleAndCut.Click
        ' Same store searches as the main-grid handlers, using the selected sideboard row.
        NavToPriceSite("http://www.shuffleandcut.com/content/page/game/game/1/edition/dig:{0}", Me.grdSideboard, CurrentGridRowIndex_Sideboard)
    End Sub

    Private Sub mnuSideboardSmedlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSideboardSmedlock.Click
        NavToPriceSite("http://smedlock.com/Merchant2/merchant.mvc?search={0}&store_code=S&screen=SRCH", Me.grdSideboard, CurrentGridRowIndex_Sideboard)
    End Sub

    Private Sub mnuSideboardMTGFanatic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSideboardMTGFanatic.Click
        NavToPriceSite("http://www.mtgfanatic.com/store/viewproducts.aspx?Search={0}", Me.grdSideboard, CurrentGridRowIndex_Sideboard)
    End Sub

    Private Sub mnuSideboardTrollAndToad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSideboardTrollAndToad.Click
        NavToPriceSite("http://www.trollandtoad.com/products/search.php?searchmode=basic&search_words={0}&search_category=1041&Image1.x=0&Image1.y=0", Me.grdSideboard, CurrentGridRowIndex_Sideboard)
    End Sub

    ''' <summary>
    ''' The dialog receives the whole deck. Only on OK does the card list it returns become the
    ''' proxy deck to print as images.
    ''' </summary>
    Private Sub PrintEntireDeckAsProxiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintEntireDeckAsProxiesToolStripMenuItem.Click
        Using PrintDeckAsProxies As New fmPrintDeckAsProxies(CurrentDeck)
            If PrintDeckAsProxies.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Print.SetProxyDeck(PrintDeckAsProxies.CardList)
                Print.Print(pfd, Print.PrintMode.CardImageList)
            End If
        End Using
    End Sub

    Private Sub ActivateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuActivate.Click
        Using fmReg As New fmRegister
            fmReg.ShowDialog(Me)
            ' Registration is re-checked and the display updated however the dialog was closed.
            ValidateRegistration()
            UpdateDisplay()
        End Using
    End Sub

    Private Sub mnuAboutDecklister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAboutDecklister.Click
        Using fm As New fmAboutDecklister
            fm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' The popup image is cleared first so it does not stay over the dialog.
    ''' </summary>
    Private Sub DeckCompisitionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeckCompisitionToolStripMenuItem.Click
        frmPopup.Image = Nothing ' Hide card image
        Dim NewFM As New fmDeckComposition(CurrentDeck)

        ' The dialog reports whether the deck has enough cards. If not, only the message is shown
        ' and the dialog is still disposed.
        If NewFM.NotEnoughCards Then
            MessageBox.Show("You must have at least 10 cards in your deck.", "Deck Lister", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            NewFM.ShowDialog(Me)
        End If
        NewFM.Dispose()

    End Sub

#Region "Menu - Tools - Cards - Data Source"
    ''' <summary>
    ''' Switches the card-data site for later fetches and unchecks the other site's menu item, so
    ''' only one stays checked. The parent menu shows the chosen site, and the choice is saved as
    ''' the enum's integer under "CardDataSite".
    ''' </summary>
    Private Sub MagicCardsinfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MagicCardsinfoToolStripMenuItem.Click
        CardDataQueue.SetDataSite(Workqueue.Site.MagicCardsInfo)
        Me.GathererToolStripMenuItem1.Checked = False
        Me.GathererToolStripMenuItem.Text = "MagicCards.Info"
        PrefsDataAccess.Save("CardDataSite", CInt(Workqueue.Site.MagicCardsInfo).ToString)
    End Sub

    ''' <summary>
    ''' Same as the handler above, for the other card-data site.
    ''' </summary>
    Private Sub GathererToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GathererToolStripMenuItem1.Click
        CardDataQueue.SetDataSite(Workqueue.Site.Gatherer)
        Me.MagicCardsinfoToolStripMenuItem.Checked = False
        Me.GathererToolStripMenuItem.Text = "Gatherer"
        PrefsDataAccess.Save("CardDataSite", CInt(Workqueue.Site.Gatherer).ToString)

    End Sub
#End Region

    ''' <summary>
    ''' Any exception during the import, from the importer or from ImportDeck itself, is reported as
    ''' an invalid deck of this format.
    ''' </summary>
    Private Sub MagicWorkstationDeckToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MagicWorkstationDeckToolStripMenuItem.Click
        Try
            ImportDeck("Magic Workstation Decks|*.mwDeck", New Import.MagicWorkstation)
        Catch
            MessageBox.Show("The selected deck is not a valid Magic Workstation Deck", "DeckLister", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Same as the handler above, for a different deck format.
    ''' </summary>
    Private Sub ApprentaceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApprentaceToolStripMenuItem.Click
        Try
            ImportDeck("Apprentice Decks|*.dec", New Import.Apprentice)
        Catch
            MessageBox.Show("The selected deck is not a valid Apprentice Deck", "DeckLister", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Same as the handler above, for a different deck format.
    ''' </summary>
    Private Sub OCTGNDeckToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OCTGNDeckToolStripMenuItem.Click
        Try
            ImportDeck("OCTGN Decks|*.xml", New Import.OCTGN)
        Catch
            MessageBox.Show("The selected deck is not a valid OCTGN Deck", "DeckLister", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Same as the handler above, for a different deck format.
    ''' </summary>
    Private Sub MagicTheGatheringOnlineDeckToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MagicTheGatheringOnlineDeckToolStripMenuItem.Click
        Try
            ImportDeck("Magic: The Gathering Online Text Decks|*.txt", New Import.MTGO)
        Catch
            MessageBox.Show("The selected deck is not a valid Magic: The Gathering Online Deck", "DeckLister", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the current deck with one read from a file by the given importer. This happens only
    ''' after SavePrompt returns True and the user picks a file. Cards not found in the local
    ''' collection are then queued for fetching.
    ''' </summary>
    Private Sub ImportDeck(ByVal Filter As String, ByVal Importer As Import.I_Importer)
        Dim CardIndex As Integer = 0

        If SavePrompt() Then
            ofd.Filter = Filter
            ' The file dialog opens in the application's Decks folder with no file name
            ' pre-filled.
            ofd.InitialDirectory = InitialDirectory & "\Decks"
            ofd.FileName = ""
            If ofd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                ' The deck is read first, so a file the importer rejects leaves the open deck, its
                ' file, grid and queue as they were. The queue is then flushed, so queued work
                ' starts from this deck's cards only.
                CurrentDeck = Importer.GenerateDeck(ofd.FileName)
                CardDataQueue.Flush()

                grdMain.Rows.Clear()

                ' The imported file becomes the current file and the deck counts as unchanged.
                CurrentFileName = ofd.FileName
                ChangesMade = False

                ' A deck whose file gives no name is named after the file. For
                ' "C:\Decks\Burn.v2.dec", everything through the last backslash is removed,
                ' leaving "Burn.v2.dec", which is then cut at the first dot to give "Burn".
                If CurrentDeck.Name.Length = 0 Then
                    CurrentDeck.Name = CurrentFileName.Remove(0, CurrentFileName.LastIndexOf("\") + 1)
                    CurrentDeck.Name = CurrentDeck.Name.Substring(0, CurrentDeck.Name.IndexOf("."))
                End If

                ' Main-deck cards are queued with their position in CardList, counted for every
                ' card including those already stored.
                For Each dc As DeckCard In CurrentDeck.CardList
                    If CollectionDataAccess.GetOneByName(dc.Name) Is Nothing Then
                        CardDataQueue.Add(New WorkqueueItem(dc.Name, CardIndex))
                    End If
                    CardIndex += 1
                Next

                For Each dc As DeckCard In CurrentDeck.Sideboard
                    If CollectionDataAccess.GetOneByName(dc.Name) Is Nothing Then
                        ' Sideboard cards are queued with index 0.
                        CardDataQueue.Add(New WorkqueueItem(dc.Name, 0))
                    End If
                Next

            End If
            ' Focus returns to the name box even when the file dialog was cancelled.
            txtName.Focus()
        End If


        ' The reload flags are raised even when SavePrompt declined and nothing was imported.
        ShowLoadingImage = False
        ReloadData = True
        ReloadImages = True
    End Sub

    Private Sub DeckCompositionToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeckCompositionToolStripMenuItem1.Click
        ' The HTML composition view opens only for a deck that has a name. Its text is generated
        ' for composition and the dialog is disposed after it closes.
        If CurrentDeck.Name.Length > 0 Then
            Dim fmExportHTML As New fmHTML(Export.Text.Generate(CurrentDeck, DeckType.ForComposition))
            fmExportHTML.ShowDialog(Me)
            fmExportHTML.Dispose()
        End If
    End Sub
    Private Sub ApprenticeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApprenticeToolStripMenuItem.Click
        ' Exports the deck through ExportDeck with this format's file filter and exporter.
        ExportDeck("Apprentice Decks|*.dec", New Export.Apprentice)
    End Sub
    Private Sub MagicWorkStationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MagicWorkStationToolStripMenuItem.Click
        ' Same as the handler above, for a different deck format.
        ExportDeck("Magic Workstation Decks|*.mwDeck", New Export.MagicWorkstation)
    End Sub
    Private Sub MagicTheGatheringOnlineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MagicTheGatheringOnlineToolStripMenuItem.Click
        ' Same as the handler above, for a different deck format.
        ExportDeck("Magic: The Gathering Online Text Decks|*.txt", New Export.MTGO)
    End Sub
    Private Sub OCTGNToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OCTGNToolStripMenuItem.Click
        ' Same as the handler above, for a different deck format.
        ExportDeck("OCTGN Decks|*.xml", New Export.OCTGN)
    End Sub

End Class
