' Validates serial keys made of four dash-separated segments: each segment scores the summed
' positions of its first four characters in Key, and each score must equal the format entry for
' its slot.
Imports System

Public Class Serial

    Public Enum AppType
        DeckLister = 0
    End Enum

    Private Const Key As String = "Z9S3QAX1DWC8FE5VGR6BH4TN2JYM7KUL0IOP"
    Private Const KeyString As String = "{0}-{1}-{2}-{3}"

    Private Shared Rand As System.Random = New System.Random

    Private Shared DeckListerKeyFormat As Integer() = {125, 100, 136, 101}

    ''' <summary>
    ''' Each character adds its Key index plus one, so a character not in Key adds zero; a Nothing
    ''' or shorter-than-four segment scores zero, and characters past the fourth are ignored.
    ''' Example: indexes 0, 9, 2, 4 give 1+10+3+5 = 19.
    ''' </summary>
    Private Shared Function GetSize(ByVal Segment As String) As Integer

        Dim Size As Integer = 0

        If (Segment IsNot Nothing AndAlso Segment.Length >= 4) Then

            Size += Key.IndexOf(Segment.Substring(0, 1)) + 1
            Size += Key.IndexOf(Segment.Substring(1, 1)) + 1
            Size += Key.IndexOf(Segment.Substring(2, 1)) + 1
            Size += Key.IndexOf(Segment.Substring(3, 1)) + 1

        End If

        Return Size

    End Function

    Private Shared Function GetFormat(ByVal Application As AppType) As Integer()

        Dim Format As Integer() = Nothing

        Select Case Application

            Case AppType.DeckLister

                Format = DeckListerKeyFormat

        End Select

        Return Format

    End Function

    Public Shared Function VerifyKey(ByVal Application As AppType, ByVal SerialKey As String) As Boolean

        Dim SerialKeys As List(Of String) = New List(Of String)
        Dim Format As Integer() = GetFormat(Application)
        Dim Valid As Boolean = True

        SerialKeys.AddRange(SerialKey.Split("-"c))

        ' Any other part count fails, including an empty key, which splits into one part.
        If (SerialKeys.Count = 4) Then

            For i As Integer = 0 To 3

                If (GetSize(SerialKeys(i)) <> Format(i)) Then

                    Valid = False
                    Exit For

                End If

            Next

        Else

            Valid = False

        End If

        Return Valid

    End Function

    Private Shared Function GetRandomCharacter() As String

        Return Key.Substring(Rand.Next(0, 35), 1)

    End Function

End Class
