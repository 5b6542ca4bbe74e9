' Holds one tblPrefs row and builds the SQL that PrefsDataAccess.Save runs for it, with single
' quotes doubled in both key and value.
Imports System.Data.SQLite

<CLSCompliant(True)> _
Public Class PrefsEntitiyBase

#Region " Properties "
    Dim m_ID As Integer
    Dim m_Key As String
    Dim m_Value As String

    Public Property ID() As Integer
        Get
            Return m_ID
        End Get
        Set(ByVal Value As Integer)
            m_ID = Value
        End Set
    End Property
    Public Property Key() As String
        Get
            Return m_Key
        End Get
        Set(ByVal Value As String)
            m_Key = Value
        End Set
    End Property
    Public Property Value() As String
        Get
            Return m_Value
        End Get
        Set(ByVal Value As String)
            m_Value = Value
        End Set
    End Property
#End Region

#Region " Enums "
    ''' <summary>
    ''' Fill reads columns by these members' names, so they must match tblPrefs's ID, Key and Value
    ''' columns.
    ''' </summary>
    Private Enum Cols
        ID = 0
        [Key]
        [Value]
    End Enum

    ''' <summary>
    ''' Empty strings keep the Replace calls in the Generate methods from failing on a new entity.
    ''' </summary>
    Sub New()
        m_ID = 0
        m_Key = String.Empty
        m_Value = String.Empty
    End Sub

#End Region

#Region " Methods "

    Public Sub Fill(ByVal dr As SQLiteDataReader)
        ID = SQLHelper.ConvertData(Of Integer)(dr(Cols.ID.ToString))
        Key = SQLHelper.ConvertData(Of String)(dr(Cols.Key.ToString))
        Value = SQLHelper.ConvertData(Of String)(dr(Cols.Value.ToString))
    End Sub

    Public Function GenerateInsertSQL() As String
        ' ID is left out so that the table's AUTOINCREMENT primary key assigns it.
        Dim SQL As String = "INSERT INTO tblPrefs ([Key], [Value]) Values('{0}','{1}');"
        SQL = String.Format(SQL, Key.Replace("'", "''"), Value.Replace("'", "''"))
        Return SQL
    End Function

    Public Function GenerateUpdateSQL() As String
        ' Placeholders are ordered Value then Key to match the arguments passed below. For
        ' example, Key "theme" and Value "dark" give SET [Value] = 'dark' WHERE [Key] = 'theme'.
        Dim SQL As String = "UPDATE tblPrefs SET" & _
         " [Value] = '{0}'" & _
         " WHERE [Key] = '{1}';"

        SQL = String.Format(SQL, Value.Replace("'", "''"), Key.Replace("'", "''"))
        Return SQL
    End Function

#End Region

End Class
