Module General
    ''' <summary>
    ''' Reads a deck whose sideboard lines start with "SB:". Each line, past that mark, goes through
    ''' Card to become "quantity name". Lines starting with // are comments.
    ''' </summary>
    Public Function ReadMarkedDeck(ByVal FileName As String, ByVal Card As Func(Of String, String)) As Dal.Deck
        Dim NewDeck As New Dal.Deck

        For Each Line As String In ReadLines(FileName)
            If Line.StartsWith("//") Then
                Continue For
            ElseIf Line.StartsWith("SB:") Then
                AddLine(Card(Line.Substring(3).Trim), NewDeck.Sideboard)
            Else
                AddLine(Card(Line), NewDeck.CardList)
            End If
        Next

        Return NewDeck
    End Function

    ''' <summary>
    ''' The file's lines, trimmed, with blank lines left out.
    ''' </summary>
    Public Function ReadLines(ByVal FileName As String) As List(Of String)
        Dim Lines As New List(Of String)
        For Each Line As String In DeckLister.IO.IO.OpenFile(FileName).Split(ControlChars.Lf)
            If Line.Trim.Length > 0 Then
                Lines.Add(Line.Trim)
            End If
        Next
        Return Lines
    End Function

    ''' <summary>
    ''' Reads a "quantity name" line into the list. A line without a quantity of 1 to 255 and a
    ''' name throws.
    ''' </summary>
    Public Sub AddLine(ByVal Line As String, ByVal CardList As List(Of Dal.DeckCard))
        Dim Space As Integer = Line.IndexOf(" ")
        If Space < 1 OrElse Line.Substring(Space).Trim.Length = 0 Then
            Throw New FormatException("Not a card line: " & Line)
        End If
        AddCard(Line.Substring(Space).Trim, Byte.Parse(Line.Substring(0, Space)), CardList)
    End Sub

    ''' <summary>
    ''' A name already in the list, case ignored, adds its quantity to that entry.
    ''' </summary>
    Public Sub AddCard(ByVal Name As String, ByVal Quantity As Byte, ByVal CardList As List(Of Dal.DeckCard))
        If Quantity = 0 Then
            Throw New FormatException("No copies of " & Name)
        End If
        For Each Card As Dal.DeckCard In CardList
            If String.Equals(Card.Name, Name, StringComparison.OrdinalIgnoreCase) Then
                Card.Quantity += Quantity
                Return
            End If
        Next
        CardList.Add(New Dal.DeckCard(Name, Quantity))
    End Sub
End Module
