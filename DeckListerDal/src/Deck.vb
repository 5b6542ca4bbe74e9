' Groups a named deck's main list and sideboard of DeckCard entries and totals the copies in each
' by summing quantities. The class is marked Serializable.
Imports System.Collections.Generic

<Serializable(), CLSCompliant(True)> _
Public Class Deck
    Private m_Name As String
    ''' <summary>
    ''' Both lists are created with the object, so they are empty rather than Nothing until a setter
    ''' replaces them. Creator has no initial value and stays Nothing.
    ''' </summary>
    Private m_CardList As New List(Of DeckCard)
    Private m_Sideboard As New List(Of DeckCard)
    Private m_Creator As String

#Region " Properties "
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property
    Public Property CardList() As List(Of DeckCard)
        Get
            Return m_CardList
        End Get
        Set(ByVal Value As List(Of DeckCard))
            m_CardList = Value
        End Set
    End Property
    Public Property Sideboard() As List(Of DeckCard)
        Get
            Return m_Sideboard
        End Get
        Set(ByVal Value As List(Of DeckCard))
            m_Sideboard = Value
        End Set
    End Property
    Public Property Creator() As String
        Get
            Return m_Creator
        End Get
        Set(ByVal Value As String)
            m_Creator = Value
        End Set
    End Property
#End Region

    Sub New()
        m_Name = ""
    End Sub

    ''' <summary>
    ''' Sums Quantity over the entries rather than counting entries: quantities of 4, 4 and 24 give
    ''' 32. Each Byte quantity widens into the Integer total, so totals past 255 are fine.
    ''' </summary>
    Public Function MainDeckCardCount() As Integer
        Dim CardCount As Integer = 0
        Dim CurrentCard As DeckCard

        For Each CurrentCard In m_CardList
            CardCount += CurrentCard.Quantity
        Next

        Return CardCount
    End Function

    Public Function SideboardCardCount() As Integer
        Dim CardCount As Integer = 0
        Dim CurrentCard As DeckCard

        For Each CurrentCard In m_Sideboard
            CardCount += CurrentCard.Quantity
        Next

        Return CardCount
    End Function
End Class
