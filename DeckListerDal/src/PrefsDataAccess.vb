' Reads and writes key/value preferences in tblPrefs, matching keys exactly with = rather than
' LIKE.
Imports System.Data.SQLite

Public NotInheritable Class PrefsDataAccess
    ''' <summary>
    ''' With no matching row, this returns a fresh entity with an empty Key instead of Nothing, and
    ''' Save relies on that.
    ''' </summary>
    Public Shared Function GetOneByKey(ByVal Key As String) As PrefsEntitiyBase
        Dim ret As New PrefsEntitiyBase
        Dim SQL As String
        SQL = "SELECT * FROM tblPrefs WHERE Key = '" & Key.Replace("'", "''") & "'"
        Dim dr As SQLiteDataReader = SQLHelper.GetReader(SQL)
        If dr.Read Then
            ret.Fill(dr)
        End If
        dr.Close()

        Return ret
    End Function

    Public Shared Sub Save(ByVal Key As String, ByVal Value As String)
        Dim PrefsEntity As New PrefsEntitiyBase
        PrefsEntity.Key = Key
        PrefsEntity.Value = Value

        ' An empty Key means no stored row, so a new row is inserted. Saving under the key ""
        ' therefore inserts every time.
        If GetOneByKey(Key).Key.Length = 0 Then
            SQLHelper.ExecuteSQL(PrefsEntity.GenerateInsertSQL, Nothing)
        Else
            SQLHelper.ExecuteSQL(PrefsEntity.GenerateUpdateSQL, Nothing)
        End If
    End Sub
End Class
