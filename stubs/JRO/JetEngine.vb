' Stand-in for JRO (Jet and Replication Objects), the COM library whose JetEngine compacted the
' program's Access (Jet) database. The database is a SQLite file here (see TORVAVIK.OleDb), so
' the compaction is SQLite's VACUUM INTO, through Debian's Mono.Data.Sqlite.
Option Explicit On

Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.JRO

    ''' <summary>The Jet engine's database services that the program calls.</summary>
    Public Interface JetEngine
        ''' <summary>
        ''' Writes a compacted copy of the database named by the Data Source of sourceConnection to the
        ''' Data Source of destConnection, which must not exist yet.
        ''' </summary>
        Sub CompactDatabase(ByVal sourceConnection As String, ByVal destConnection As String)
    End Interface

    ''' <summary>The creatable engine object (the COM coclass).</summary>
    Public Class JetEngineClass
        Implements JetEngine

        Public Sub CompactDatabase(ByVal sourceConnection As String, ByVal destConnection As String) Implements JetEngine.CompactDatabase
            Dim strSource As String = DataSourceOf(sourceConnection)
            Dim strDest As String = DataSourceOf(destConnection)
            If IO.File.Exists(strDest) Then
                Throw New IO.IOException("圧縮先のファイルが既に存在します：" & strDest)
            End If
            Using objConnection As New SqliteConnection("Data Source=" & strSource & ";Version=3;FailIfMissing=True")
                objConnection.Open()
                Using objCommand As SqliteCommand = objConnection.CreateCommand()
                    objCommand.CommandText = "VACUUM INTO '" & strDest.Replace("'", "''") & "'"
                    objCommand.ExecuteNonQuery()
                End Using
            End Using
        End Sub

        ' The Data Source of an OLE DB connection string such as
        ' "Provider=…;Jet OLEDB:Database Password=…;Data Source=file".
        Private Shared Function DataSourceOf(ByVal connection As String) As String
            Dim objBuilder As New DbConnectionStringBuilder()
            objBuilder.ConnectionString = connection
            Dim objValue As Object = Nothing
            If Not objBuilder.TryGetValue("Data Source", objValue) OrElse CStr(objValue) = "" Then
                Throw New ArgumentException("Data Source がありません：" & connection)
            End If
            Return CStr(objValue)
        End Function

    End Class

End Namespace
