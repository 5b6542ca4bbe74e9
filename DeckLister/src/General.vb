''' <summary>
''' Holds application-wide shared state and constants: two search URL templates whose {0} slot takes
''' a search term, the current credentials, file name, starting directory and deck mode, plus
''' ComboItem for list controls.
''' </summary>
Public Class General

    Public Const MAGICURL As String = "http://ww2.wizards.com/gatherer/index.aspx?term={0}&Field_Name=on&setfilter=All%20sets"
    Public Const WOWURL As String = "http://www.wowtcgdb.com/search-results.aspx?x={0}"

    ''' <summary>
    ''' These start as empty strings rather than Nothing.
    ''' </summary>
    Public Shared CurrentUsername As String = ""
    Public Shared CurrentPassword As String = ""
    Public Shared CurrentFileName As String = ""

    Public Shared InitialDirectory As String
    Public Shared Mode As Dal.DeckType

    ''' <summary>
    ''' Pairs a display name with a sort order; ToString returns Name, so a list control showing the
    ''' item displays the name while SortOrder travels with it.
    ''' </summary>
    Public Class ComboItem

#Region "Member Variables"

        Private m_Name As String
        Private m_SortOrder As Integer

#End Region

#Region "Constructors"

        Public Sub New(ByVal Name As String, ByVal SortOrder As Integer)

            Me.m_Name = Name
            Me.m_SortOrder = SortOrder

        End Sub

#End Region

#Region "Public Properties"

        Public Property Name() As String
            Get
                Return Me.m_Name
            End Get
            Set(ByVal value As String)
                Me.m_Name = value
            End Set
        End Property

        Public Property SortOrder() As Integer
            Get
                Return Me.m_SortOrder
            End Get
            Set(ByVal value As Integer)
                Me.m_SortOrder = value
            End Set
        End Property

#End Region

#Region "Public Methods"

        Public Overrides Function ToString() As String
            Return Me.Name
        End Function

#End Region

    End Class

End Class
