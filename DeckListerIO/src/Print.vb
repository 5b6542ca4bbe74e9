' Prints three kinds of document through three shared PrintDocument objects: up to four copies of
' one proxy image, the deck list as text, and a deck of card images laid out nine to a page. Init
' must run once to attach the page handlers. Print refuses with a message until Init has run.
' Callers set the matching shared state before calling Print: ProxyImage and ProxyCount,
' DeckListText, or SetProxyDeck. Print then picks the document by mode, shows the dialog and
' prints only on OK.
Imports DeckLister.Dal
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Windows.Forms

Public Class Print
    Public Enum PrintMode
        Proxies
        DeckList
        ProxyDeck
        ' The names the program uses for the same three documents.
        Proxy = Proxies
        Normal = DeckList
        CardImageList = ProxyDeck
    End Enum
    ''' <summary>
    ''' Counts above four still draw only four copies. Zero or less prints a blank page.
    ''' </summary>
    Private Shared m_ProxyCount As Integer 'Setting To read Proxy Count Property
    Private Shared m_ProxyImage As Bitmap
    Private Shared m_DeckListText As String

    Private Shared ProxyPrintDoc As New PrintDocument
    Private Shared DeckListDoc As New PrintDocument
    Private Shared ProxyDeckDoc As New PrintDocument

    Private Shared m_Initalized As Boolean = False
    Private Shared m_ProxyDeck As New List(Of Bitmap)
    Public Shared Sub SetProxyDeck(ByVal cards As List(Of DeckCard))
        ' Clearing first means each call replaces the previous deck. A card with quantity 3 adds
        ' three bitmaps, and a quantity of zero or less adds none.
        m_ProxyDeck.Clear()
        For Each Card As DeckCard In cards
            ' A card with no stored image, such as one not yet found on the card site, is left out.
            Dim Stored As CollectionEntityBase = CollectionDataAccess.GetOneByName(Card.Name)
            If Stored Is Nothing OrElse Stored.Image Is Nothing Then Continue For
            For i As Integer = 1 To Card.Quantity
                ' Each copy is decoded again from the stored bytes, so copies are separate Bitmap
                ' objects.
                m_ProxyDeck.Add(CType(Image.FromStream(New System.IO.MemoryStream(Stored.Image)), Bitmap))

            Next
        Next

    End Sub
    Public Shared Property ProxyCount() As Integer 'Setting To read Proxy Count Property
        Get
            Return m_ProxyCount
        End Get
        Set(ByVal value As Integer)
            m_ProxyCount = value
        End Set
    End Property
    Public Shared Property ProxyImage() As Bitmap
        Get
            Return m_ProxyImage
        End Get
        Set(ByVal value As Bitmap)
            m_ProxyImage = value
        End Set
    End Property
    Public Shared Property DeckListText() As String
        Get
            Return m_DeckListText
        End Get
        Set(ByVal value As String)
            m_DeckListText = value
        End Set
    End Property


    Public Shared Sub Init()
        AddHandler ProxyPrintDoc.PrintPage, AddressOf ProxyPrintDoc_Print
        AddHandler DeckListDoc.PrintPage, AddressOf DeckListDoc_Print
        AddHandler ProxyDeckDoc.PrintPage, AddressOf ProxyDeckDoc_Print
        m_Initalized = True

    End Sub
    Public Shared Sub Print(ByVal pfd As PrintDialog, ByVal Mode As PrintMode)
        If m_Initalized Then

            ' A mode outside the three defined values gives Nothing, and no dialog is shown.
            pfd.Document = GetPrintDoc(Mode)
            If Not pfd.Document Is Nothing Then
                If pfd.ShowDialog() = DialogResult.OK Then
                    pfd.Document.Print()
                End If
            End If
        Else
            MessageBox.Show("Print Not Initalized")
        End If
    End Sub
    Private Shared Sub ProxyPrintDoc_Print(ByVal sender As Object, ByVal e As PrintPageEventArgs)

        If m_ProxyCount > 0 Then
            ' The copies fill a two-by-two grid of 245 by 345 cells at x 10 or 255 and y 10 or
            ' 355, all on one page.
            e.Graphics.DrawImage(m_ProxyImage, 10, 10, 245, 345)
            If m_ProxyCount > 1 Then
                e.Graphics.DrawImage(m_ProxyImage, 255, 10, 245, 345)
                If m_ProxyCount > 2 Then
                    e.Graphics.DrawImage(m_ProxyImage, 10, 355, 245, 345)
                    If m_ProxyCount > 3 Then
                        e.Graphics.DrawImage(m_ProxyImage, 255, 355, 245, 345)
                    End If
                End If
            End If
        End If

    End Sub
    Private Shared Sub DeckListDoc_Print(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim DeckListPrintFont As New Font(FontFamily.GenericSansSerif, 20, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim DeckListBrush As New SolidBrush(Color.Black)
        ' The text is drawn on a single page from (10, 20) in 20-pixel sans-serif.
        If m_DeckListText.Length > 0 Then
            e.Graphics.DrawString(m_DeckListText, DeckListPrintFont, DeckListBrush, 10, 20)
        End If
        DeckListPrintFont.Dispose()
        DeckListBrush.Dispose()

    End Sub
    Private Shared Sub ProxyDeckDoc_Print(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        ' Static locals keep their values between PrintPage calls, so the card position carries
        ' from one page to the next.
        Static CardRow As Integer = 0
        Static CardColumn As Integer = 0
        Static CardIndex As Integer = 0
        Do
            If CardIndex < m_ProxyDeck.Count Then
                ' The fifth card (CardIndex 4) lands in column 1, row 1, at x 10 + 245 = 255 and y
                ' 10 + 345 = 355.
                e.Graphics.DrawImage(m_ProxyDeck.Item(CardIndex), 10 + (245 * CardColumn), 10 + (345 * CardRow), 245, 345)
                CardIndex += 1
                CardColumn += 1
                If CardColumn = 3 Then
                    CardColumn = 0
                    CardRow += 1
                    ' Nine cards fill a page as three rows of three. Stop here and ask for another
                    ' page if cards are left, or else start the next job again at the first card.
                    If CardRow = 3 Then
                        CardRow = 0
                        ' With 20 cards, the first page ends at index 9 and the second at 18. The
                        ' third page draws two cards and then takes the Else branch.
                        e.HasMorePages = CardIndex < m_ProxyDeck.Count
                        If Not e.HasMorePages Then CardIndex = 0
                        Exit Do
                    End If
                End If

            Else
                ' Running out of cards ends the job and resets all three counters for the next
                ' job. An empty deck prints one blank page.
                e.HasMorePages = False
                CardIndex = 0
                CardRow = 0
                CardColumn = 0
                Exit Do
            End If
        Loop

    End Sub
    ''' <summary>
    ''' Each mode is mapped to its own shared document, so the handler attached in Init decides what
    ''' is drawn.
    ''' </summary>
    Private Shared Function GetPrintDoc(ByVal Mode As PrintMode) As PrintDocument

        Select Case Mode
            Case PrintMode.Proxies
                Return ProxyPrintDoc
            Case PrintMode.DeckList
                Return DeckListDoc
            Case PrintMode.ProxyDeck
                Return ProxyDeckDoc
            Case Else
                Return Nothing
        End Select
    End Function
End Class
