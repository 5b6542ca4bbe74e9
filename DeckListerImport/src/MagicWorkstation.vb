Public Class MagicWorkstation
    Implements I_Importer

    ''' <summary>
    ''' Reads "quantity [set] name" lines into the main deck and "SB: quantity [set] name" lines
    ''' into the sideboard. Lines starting with // are comments.
    ''' </summary>
    Public Function GenerateDeck(ByVal FileName As String) As Dal.Deck Implements I_Importer.GenerateDeck
        Return ReadMarkedDeck(FileName, AddressOf RemoveSet)
    End Function

    ''' <summary>
    ''' "4 [] Forest" gives "4 Forest". A line with no bracketed field after the quantity throws.
    ''' </summary>
    Private Shared Function RemoveSet(ByVal Line As String) As String
        Dim Open As Integer = Line.IndexOf(" [")
        Dim Close As Integer = Line.IndexOf("]")
        If Open < 1 OrElse Close < Open OrElse Line.Substring(0, Open).Contains(" ") Then
            Throw New FormatException("Not a Magic Workstation line: " & Line)
        End If
        Return Line.Substring(0, Open) & " " & Line.Substring(Close + 1).Trim
    End Function
End Class
