' Defines card records for export that carry a deck count and can sort themselves. The two
' subclasses override a setter, Color or Type, to derive an integer rank as the value is assigned,
' and their CompareTo orders by that rank and then by name. The rank is computed only in the
' setter, so the property must be set, as CopyCardForExport does, before a list of these is
' sorted.
Imports DeckLister.Dal

Public Class CollectionEntityExport
    Inherits CollectionEntityBase

#Region "Variables"
    ''' <summary>
    ''' Held as a Byte, so an assigned count must lie between 0 and 255.
    ''' </summary>
    Private m_Count As Byte
#End Region

#Region "Properties"
    Public Property Count() As Byte
        Get
            Return m_Count
        End Get
        Set(ByVal value As Byte)
            m_Count = value
        End Set
    End Property
#End Region
End Class

Public Class CollectionEntityExport_ByColor
    Inherits CollectionEntityExport
    Implements IComparable(Of CollectionEntityExport_ByColor)

#Region "Variables"
    Private m_ColorSort As Integer
#End Region

#Region "Properties"
    Public Overrides Property Color() As String
        Get
            Return MyBase.Color
        End Get
        Set(ByVal value As String)
            ' An empty color is stored and ranked as "Colorless", so it sorts with the other
            ' colorless cards at 17.
            If value.Length = 0 Then
                value = "Colorless"
            End If

            MyBase.Color = value

            ' The match is case-insensitive but on the whole string, so "blue/black" ranks 9 while
            ' "Black/Blue" falls to Else and ranks 99, after every listed group.
            Select Case value.ToUpper
                Case "WHITE"
                    m_ColorSort = 1
                Case "BLUE"
                    m_ColorSort = 2
                Case "BLACK"
                    m_ColorSort = 3
                Case "RED"
                    m_ColorSort = 4
                Case "GREEN"
                    m_ColorSort = 5
                Case "WHITE/BLUE"
                    m_ColorSort = 6
                Case "BLACK/RED"
                    m_ColorSort = 7
                Case "RED/GREEN"
                    m_ColorSort = 8
                Case "BLUE/BLACK"
                    m_ColorSort = 9
                Case "GREEN/WHITE"
                    m_ColorSort = 10
                Case "RED/WHITE"
                    m_ColorSort = 11
                Case "WHITE/BLACK"
                    m_ColorSort = 12
                Case "BLUE/RED"
                    m_ColorSort = 13
                Case "BLACK/GREEN"
                    m_ColorSort = 14
                Case "GREEN/BLUE"
                    m_ColorSort = 15
                Case "GOLD"
                    m_ColorSort = 16
                Case "COLORLESS"
                    m_ColorSort = 17
                Case Else
                    m_ColorSort = 99
            End Select
        End Set
    End Property
    Public ReadOnly Property ColorSort() As Integer
        Get
            Return m_ColorSort
        End Get
    End Property
#End Region

    ''' <summary>
    ''' For example, a blue card at rank 2 precedes a gold card at rank 16, and two red cards fall
    ''' back to String.Compare on Name.
    ''' </summary>
    Public Function CompareTo(ByVal other As CollectionEntityExport_ByColor) As Integer Implements System.IComparable(Of CollectionEntityExport_ByColor).CompareTo
        If Me.ColorSort > other.ColorSort Then
            Return 1
        ElseIf Me.ColorSort < other.ColorSort Then
            Return -1
        Else
            Return String.Compare(Me.Name, other.Name)
        End If
    End Function
End Class

Public Class CollectionEntityExport_ByType
    Inherits CollectionEntityExport
    Implements IComparable(Of CollectionEntityExport_ByType)

#Region "Variables"
    ''' <summary>
    ''' Rank of the type group: 1 creature, 2 instant, 3 sorcery, 4 enchantment, 5 artifact, 99
    ''' land; it stays 0 on a fresh object whose type matches none of these.
    ''' </summary>
    Private m_TypeSort As Integer

#End Region

#Region "Properties"
    Public Overrides Property Type() As String
        Get
            Return MyBase.Type
        End Get
        Set(ByVal value As String)
            ' Land is tested before Creature, so "Artifact Land" becomes "Land" at 99 and
            ' "Artifact Creature - Golem" becomes "Creature" at 1, dropping the rest of the line.
            If value.ToUpper.IndexOf("LAND") >= 0 Then
                MyBase.Type = "Land"
                m_TypeSort = 99
            ElseIf value.ToUpper.IndexOf("CREATURE") >= 0 Then
                MyBase.Type = "Creature"
                m_TypeSort = 1
            Else
                ' Other types keep only the trimmed text before the first hyphen, so "Tribal
                ' Instant - Goblin" is stored as "Tribal Instant".
                If value.IndexOf("-") >= 0 Then
                    MyBase.Type = value.Substring(0, value.IndexOf("-")).Trim
                Else
                    MyBase.Type = value
                End If

                ' These tests run in turn with no Else, so a later match overwrites an earlier
                ' one: "Enchantment Artifact" ranks 5, not 4, and when nothing matches the rank is
                ' left unchanged.
                If value.ToUpper.IndexOf("INSTANT") >= 0 Then
                    m_TypeSort = 2
                End If

                If value.ToUpper.IndexOf("SORCERY") >= 0 Then
                    m_TypeSort = 3
                End If

                If value.ToUpper.IndexOf("ENCHANTMENT") >= 0 Then
                    m_TypeSort = 4
                End If

                If value.ToUpper.IndexOf("ARTIFACT") >= 0 Then
                    m_TypeSort = 5
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property TypeSort() As Integer
        Get
            Return m_TypeSort
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Lower rank comes first. Different types of one rank, such as "Artifact" and "Legendary
    ''' Artifact", are kept apart by type, and then the cards sort by name.
    ''' </summary>
    Public Function CompareTo(ByVal other As CollectionEntityExport_ByType) As Integer Implements System.IComparable(Of CollectionEntityExport_ByType).CompareTo
        If Me.TypeSort > other.TypeSort Then
            Return 1
        ElseIf Me.TypeSort < other.TypeSort Then
            Return -1
        ElseIf Me.Type <> other.Type Then
            Return String.Compare(Me.Type, other.Type)
        Else
            Return String.Compare(Me.Name, other.Name)
        End If
    End Function
End Class
