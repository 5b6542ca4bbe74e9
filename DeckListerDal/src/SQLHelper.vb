' Runs SQL against one SQLite file through a single shared connection, which the first call
' creates and opens and later calls reuse. GetReader returns an open reader that the caller must
' close. ExecuteSQL runs statements with optional parameters, and ConvertData turns reader values
' into typed properties.
Imports System.Data.SQLite
Imports System.Collections.Generic

Public Class SQLHelper
    Const ConnectionString As String = "Data Source={0}"
    Dim Shared conn As SQLiteConnection
    ''' <summary>
    ''' Changing this only has an effect before the first query, because the connection string is
    ''' built once, while conn is still Nothing.
    ''' </summary>
    Public Shared DatabaseFile As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & _
                                            "\Deck Lister\" & _
                                            "DeckLister.s3db"


    Public Shared Function GetReader(ByVal SQL As String) As SQLiteDataReader
        If conn Is Nothing Then
            conn = New SQLiteConnection(String.Format(ConnectionString, DatabaseFile.Replace("\", "\\")))
        End If

        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If

        Try
            Using cmd As SQLiteCommand = conn.CreateCommand
                cmd.CommandText = SQL
                Return cmd.ExecuteReader
            End Using
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
    End Function

    Public Shared Sub ExecuteSQL(ByVal SQL As String, ByVal Params As List(Of SQLiteParameter))
        If conn Is Nothing Then
            conn = New SQLiteConnection(String.Format(ConnectionString, DatabaseFile.Replace("\", "\\")))
        End If

        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If

        Try
            Using cmd As SQLiteCommand = conn.CreateCommand
                cmd.CommandText = SQL
                If Not Params Is Nothing Then
                    For Each CurrentParam As SQLiteParameter In Params
                        cmd.Parameters.Add(CurrentParam)
                    Next
                End If

                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Nothing and DBNull both give T's default, so a NULL column becomes Nothing for String or
    ''' Byte() and 0 for Integer.
    ''' </summary>
    Public Shared Function ConvertData(Of T)(ByVal Data As Object) As T
        If Not Data Is Nothing AndAlso Not IsDBNull(Data) Then
            Return CType(Data, T)
        Else
            Return Nothing
        End If
    End Function
End Class
