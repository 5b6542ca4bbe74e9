' Brings the database file up to the current table layout and then marks the file Hidden. The
' assignment replaces any other attributes the file had.
Imports System.IO

Public Class Update

    Public Shared Sub UpdateDatabase()
        Collection_Table()
        Prefs_Table()

        Dim dbFile As New System.IO.FileInfo(SQLHelper.DatabaseFile)
        dbFile.Attributes = FileAttributes.Hidden
    End Sub

    Private Shared Sub Collection_Table()
        Dim SQL As String _
            = "CREATE TABLE [tblCollection] ([Name] VARCHAR(255)  NOT NULL,[ManaCost] varchar(25)  NULL,[ConvertedManaCost] INTEGER DEFAULT '''0''' NOT NULL,[Color] varchar(10)  NULL,[Type] varchar(100)  NULL,[Text] text  NULL,[Expansion] varchar(30)  NULL,[Rarity] varchar(15)  NULL,[Artist] varchar(100)  NULL,[Image] BLOB  NULL)"
        ' These statements only probe: an error means the table or column is missing. If NAME
        ' fails, tblCollection is absent and is created. If NAME and ID both work, the table is
        ' dropped, losing its rows, and rebuilt without ID. If ID fails, the inner catch keeps the
        ' table.
        Try
            SQLHelper.ExecuteSQL("SELECT NAME FROM tblCollection LIMIT 1", Nothing)
            Try
                SQLHelper.ExecuteSQL("SELECT ID FROM tblCollection LIMIT 1", Nothing)
                SQLHelper.ExecuteSQL("DROP TABLE tblCollection;", Nothing)
                SQLHelper.ExecuteSQL(SQL, Nothing)
            Catch ex As Exception

            End Try
        Catch ex As Exception
            SQLHelper.ExecuteSQL(SQL, Nothing)
        End Try
    End Sub

    Private Shared Sub Prefs_Table()
        Dim SQL As String = "CREATE TABLE [tblPrefs] ([ID] INTEGER  NOT NULL PRIMARY KEY AUTOINCREMENT,[Key] varchar(20)  NOT NULL,[Value] varchar(255)  NULL)"
        Try
            ' tblPrefs is created only when selecting its ID fails.
            SQLHelper.ExecuteSQL("SELECT ID FROM tblPrefs", Nothing)
        Catch ex As Exception
            SQLHelper.ExecuteSQL(SQL, Nothing)
        End Try
    End Sub
End Class
