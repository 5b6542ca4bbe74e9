' Stores and looks up card rows in tblCollection. Add picks the entity's insert or update SQL by
' first calling CardExists, which reads the row through GetOneByName. GetList reads every row.
' Each read fills a fresh CollectionEntityBase from an open reader and closes the reader before
' returning.
Imports System.Data.SQLite
Imports System.Collections.Generic

Public NotInheritable Class CollectionDataAccess
    Public Shared Sub Add(ByVal Item As CollectionEntityBase)
        Dim Params As New List(Of SQLiteParameter)
        ' Both generated statements reference @Image, so a parameter is added on either branch.
        ' With no image, it is a typed parameter that carries no value.
        If Not Item.Image Is Nothing Then
            Params.Add(New SQLiteParameter("@Image", Item.Image))
        Else
            Params.Add(New SQLiteParameter("@Image", System.Data.DbType.AnsiString))
        End If
        If CardExists(Item.Name) = False Then
            SQLHelper.ExecuteSQL(Item.GenerateInsertSQL, Params)
        Else
            SQLHelper.ExecuteSQL(Item.GenerateUpdateSQL, Params)
        End If
    End Sub

    Public Shared Function CardExists(ByVal Name As String) As Boolean
        If Not GetOneByName(Name) Is Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function GetOneByName(ByVal Name As String) As CollectionEntityBase
        Dim ret As New CollectionEntityBase
        Dim SQL As String

        ' Quotes are doubled, so O'Brien becomes 'O''Brien'. LIKE with no wildcards matches whole
        ' names, case-insensitively for ASCII letters under SQLite's defaults.
        SQL = "SELECT * FROM tblCollection WHERE Name LIKE '" & Name.Replace("'", "''") & "'"
        Dim dr As SQLiteDataReader = SQLHelper.GetReader(SQL)
        ' Only the first matching row is used, and no row yields Nothing.
        If dr.Read Then
            ret.Fill(dr)
        Else
            ret = Nothing
        End If
        dr.Close()

        Return ret
    End Function

    Public Shared Function GetList() As List(Of CollectionEntityBase)
        Dim ret As New List(Of CollectionEntityBase)
        Dim SQL As String

        SQL = "SELECT * FROM tblCollection"
        Dim dr As SQLiteDataReader = SQLHelper.GetReader(SQL)
        Do While dr.Read
            Dim CurrentItem As New CollectionEntityBase
            CurrentItem.Fill(dr)
            ret.Add(CurrentItem)
        Loop
        dr.Close()

        Return ret
    End Function
End Class
