' Reads and writes deck files as XML through XmlSerializer, and plain text files whole. OpenDeck
' deserializes a deck, then marks every card in the main list and sideboard by whether the
' collection store holds an entry of that name. OpenXML keeps its reader in a module field that
' CloseXML closes, so the two must be called as a pair with OpenXML first.
Imports DeckLister.Dal
Imports System.Xml.Serialization
Imports System.IO


Public Module IO
    Private m_XMLREADER As StreamReader
    Public Function OpenDeck(ByVal FileName As String) As Deck
        Dim Dck As Deck
        ' Opened for reading only, and closed even when the file is not a deck.
        Using xml As Stream = System.IO.File.Open(FileName, FileMode.Open, FileAccess.Read, FileShare.Read)

            Dim x As New XmlSerializer(GetType(Deck))

            Dck = CType(x.Deserialize(xml), Deck)
        End Using

        ' A name with no stored entry becomes NotImage; any match becomes Image. The sideboard
        ' loop below applies the same rule.
        For Each Card As DeckCard In Dck.CardList
            If CollectionDataAccess.GetOneByName(Card.Name) Is Nothing Then
                Card.Status = DeckCard.WorkStatus.NotImage
            Else
                Card.Status = DeckCard.WorkStatus.Image
            End If
        Next
        For Each Card As DeckCard In Dck.Sideboard
            If CollectionDataAccess.GetOneByName(Card.Name) Is Nothing Then
                Card.Status = DeckCard.WorkStatus.NotImage
            Else
                Card.Status = DeckCard.WorkStatus.Image
            End If
        Next

        Return Dck
    End Function
    Public Function OpenFile(ByVal FileName As String) As String
        Dim ioFile As New StreamReader(File.Open(FileName, FileMode.Open, FileAccess.Read))
        Dim Data As String = ioFile.ReadToEnd
        ioFile.Close()
        Return Data
    End Function
    Public Function OpenXML(ByVal FileName As String) As StreamReader
        ' Only one reader is held, so a second OpenXML call replaces the field and CloseXML then
        ' closes only the latest reader.
        m_XMLREADER = New StreamReader(File.Open(FileName, FileMode.Open, FileAccess.Read))
        Return m_XMLREADER
    End Function
    Public Sub CloseXML()
        m_XMLREADER.Close()
    End Sub
    Public Sub SaveFile(ByVal FileName As String, ByVal FileData As String)
        ' FileMode.Create empties an existing file before the new text is written.
        Dim ioFile As New StreamWriter(File.Open(FileName, FileMode.Create))
        ioFile.Write(FileData)
        ioFile.Flush()
        ioFile.Close()
    End Sub
    Public Sub SaveDeck(ByVal Filename As String, ByVal CurrentDeck As Deck)
        Dim ioFile As Stream = System.IO.File.Open(Filename, FileMode.Create)
        Dim xs As New XmlSerializer(CurrentDeck.GetType)
        Dim ms As New MemoryStream

        ' The whole deck is serialized to memory first, then written to the file as one byte array
        ' of the stream's full length.
        xs.Serialize(ms, CurrentDeck)

        ioFile.Write(ms.ToArray, 0, CInt(ms.Length))
        ioFile.Flush()
        ioFile.Close()


    End Sub


End Module
