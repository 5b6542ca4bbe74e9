' Holds one card's fields and converts between them and tblCollection. Fill copies a reader row
' into the properties by column name. The two Generate methods turn the properties back into SQL
' text, which CollectionDataAccess.Add runs with a separate @Image parameter. Text fields are
' embedded as quoted literals with single quotes doubled, while the image bytes travel only
' through the parameter.
Imports System.Data.SQLite

<CLSCompliant(True)> _
Public Class CollectionEntityBase

#Region " Properties "
    Dim m_ID As Integer
    Dim m_Name As String
    Dim m_ManaCost As String
    Dim m_ConvertedManaCost As Integer
    Dim m_Color As String
    Dim m_Type As String
    Dim m_Text As String
    Dim m_Expansion As String
    Dim m_Rarity As String
    Dim m_Artist As String
    Dim m_Image As Byte()

    Public Property ID() As Integer
        Get
            Return m_ID
        End Get
        Set(ByVal Value As Integer)
            m_ID = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property
    Public Property ManaCost() As String
        Get
            Return m_ManaCost
        End Get
        Set(ByVal Value As String)
            m_ManaCost = Value
        End Set
    End Property
    Public Property ConvertedManaCost() As Integer
        Get
            Return m_ConvertedManaCost
        End Get
        Set(ByVal Value As Integer)
            m_ConvertedManaCost = Value
        End Set
    End Property
    ''' <summary>
    ''' Color and Type are Overridable, and both Generate methods read them through Me, so a derived
    ''' class's overrides decide what gets written.
    ''' </summary>
    Public Overridable Property Color() As String
        Get
            Return m_Color
        End Get
        Set(ByVal Value As String)
            m_Color = Value
        End Set
    End Property
    Public Overridable Property Type() As String
        Get
            Return m_Type
        End Get
        Set(ByVal Value As String)
            m_Type = Value
        End Set
    End Property
    Public Property Text() As String
        Get
            Return m_Text
        End Get
        Set(ByVal Value As String)
            m_Text = Value
        End Set
    End Property
    Public Property Expansion() As String
        Get
            Return m_Expansion
        End Get
        Set(ByVal Value As String)
            m_Expansion = Value
        End Set
    End Property
    Public Property Rarity() As String
        Get
            Return m_Rarity
        End Get
        Set(ByVal Value As String)
            m_Rarity = Value
        End Set
    End Property
    Public Property Artist() As String
        Get
            Return m_Artist
        End Get
        Set(ByVal Value As String)
            m_Artist = Value
        End Set
    End Property
    Public Property Image() As Byte()
        Get
            Return m_Image
        End Get
        Set(ByVal Value As Byte())
            m_Image = Value
        End Set
    End Property
#End Region

#Region " Enums "
    ''' <summary>
    ''' Fill looks columns up by each member's name; for example, Cols.ManaCost.ToString gives
    ''' "ManaCost". The names must therefore match the table's column names, and the numeric values
    ''' are not used there.
    ''' </summary>
    Private Enum Cols
        ID = 0
        Name
        ManaCost
        ConvertedManaCost
        Color
        Type
        Text
        Expansion
        Rarity
        Artist
        Image
    End Enum

    ''' <summary>
    ''' String fields start as String.Empty rather than Nothing because the Generate methods call
    ''' Replace on each of them. Image stays Nothing, which Add turns into a valueless parameter.
    ''' </summary>
    Sub New()
        m_ID = 0
        m_Name = String.Empty
        m_ManaCost = String.Empty
        m_ConvertedManaCost = 0
        m_Color = String.Empty
        m_Type = String.Empty
        m_Text = String.Empty
        m_Expansion = String.Empty
        m_Rarity = String.Empty
        m_Artist = String.Empty
        m_Image = Nothing
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' ID is not read, since the table built in Update has no ID column. A NULL column comes back
    ''' through ConvertData as Nothing for strings and the byte array, or 0 for ConvertedManaCost. A
    ''' filled entity with a NULL text column therefore needs that property set before either
    ''' Generate method is called.
    ''' </summary>
    Public Sub Fill(ByVal dr As SQLiteDataReader)
        Name = SQLHelper.ConvertData(Of String)(dr(Cols.Name.ToString))
        ManaCost = SQLHelper.ConvertData(Of String)(dr(Cols.ManaCost.ToString))
        ConvertedManaCost = SQLHelper.ConvertData(Of Integer)(dr(Cols.ConvertedManaCost.ToString))
        Color = SQLHelper.ConvertData(Of String)(dr(Cols.Color.ToString))
        Type = SQLHelper.ConvertData(Of String)(dr(Cols.Type.ToString))
        Text = SQLHelper.ConvertData(Of String)(dr(Cols.Text.ToString))
        Expansion = SQLHelper.ConvertData(Of String)(dr(Cols.Expansion.ToString))
        Rarity = SQLHelper.ConvertData(Of String)(dr(Cols.Rarity.ToString))
        Artist = SQLHelper.ConvertData(Of String)(dr(Cols.Artist.ToString))
        Image = SQLHelper.ConvertData(Of Byte())(dr(Cols.Image.ToString))
    End Sub

    Public Function GenerateInsertSQL() As String
        ' VALUES has no column list, so the ten values must follow the table's column order from
        ' Update: Name through Artist, then Image. ConvertedManaCost is left unquoted as a number;
        ' for example, Name "Serra's Angel" with cost 5 gives 'Serra''s Angel',…,5,….
        Dim SQL As String = "INSERT INTO tblCollection Values('{0}','{1}',{2},'{3}','{4}','{5}','{6}','{7}','{8}',@Image);"
        SQL = String.Format(SQL, Name.Replace("'", "''"), _
                                 ManaCost.Replace("'", "''"), _
                                 ConvertedManaCost, _
                                 Me.Color.Replace("'", "''"), _
                                 Me.Type.Replace("'", "''"), _
                                 Text.Replace("'", "''"), _
                                 Expansion.Replace("'", "''"), _
                                 Rarity.Replace("'", "''"), _
                                 Artist.Replace("'", "''"))

        Return SQL
    End Function

    Public Function GenerateUpdateSQL() As String
        ' The arguments are passed in the same order as for the insert, so {0} is Name. It appears
        ' only in the WHERE clause, so the name itself is never changed, and every row whose Name
        ' matches by LIKE receives the new values.
        Dim SQL As String = "UPDATE tblCollection SET" & _
                            " [ManaCost] = '{1}'," & _
                            "[ConvertedManaCost] = {2}," & _
                            "[Color] = '{3}'," & _
                            "[Type] = '{4}'," & _
                            "[Text] = '{5}'," & _
                            "[Expansion] = '{6}'," & _
                            "[Rarity] = '{7}'," & _
                            "[Artist] = '{8}', " & _
                            "[Image] = @Image " & _
                            "WHERE Name LIKE '{0}';"

        SQL = String.Format(SQL, Name.Replace("'", "''"), _
                                 ManaCost.Replace("'", "''"), _
                                 ConvertedManaCost, _
                                 Me.Color.Replace("'", "''"), _
                                 Me.Type.Replace("'", "''"), _
                                 Text.Replace("'", "''"), _
                                 Expansion.Replace("'", "''"), _
                                 Rarity.Replace("'", "''"), _
                                 Artist.Replace("'", "''"))
        Return SQL
    End Function

#End Region

End Class
