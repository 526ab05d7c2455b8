' Stand-in for TORVAVIK.OleDb.OleDbClient of the outside TORVAVIK library, which wrapped one OLE DB
' connection to the program's Access (Jet) database. The Jet engine can't be had, so this client
' opens a SQLite file through Debian's Mono.Data.Sqlite and speaks the Jet SQL that the program writes.
Option Explicit On

Imports System.Data
Imports System.Data.Common
Imports System.Globalization
Imports System.Text
Imports Mono.Data.Sqlite
Imports TORVAVIK.Common.Utility

Namespace Global.TORVAVIK.OleDb

    ''' <summary>
    ''' One open connection to the database file. Every command enlists the pending transaction, and
    ''' readers may be nested (a second one opened while the first is still being read).
    ''' Given SQL is run as written, with the Jet forms SQLite lacks put in its terms: NOW() is a
    ''' registered function, IsNull(x) becomes ((x) IS NULL) and the concatenation &amp; becomes ||
    ''' outside string literals.
    ''' </summary>
    Public Class OleDbClient
        Implements IDisposable

        ' SQLite files have no password; it is kept as given.
        Private ReadOnly m_strPassword As String
        Private m_objConnection As SqliteConnection
        Private m_objTransaction As SqliteTransaction

        Private Shared m_blnFunctionRegistered As Boolean = False

        ''' <summary>Opens the database file (made empty if it is absent).</summary>
        Public Sub New(ByVal dataSource As String, ByVal password As String)
            m_strPassword = password
            SyncLock GetType(OleDbClient)
                If Not m_blnFunctionRegistered Then
                    SqliteFunction.RegisterFunction(GetType(JetNowFunction))
                    m_blnFunctionRegistered = True
                End If
            End SyncLock
            m_objConnection = New SqliteConnection("Data Source=" & dataSource & ";Version=3")
            m_objConnection.Open()
        End Sub

        ''' <summary>True while the connection is open.</summary>
        Public ReadOnly Property IsConnect() As Boolean
            Get
                Return m_objConnection IsNot Nothing AndAlso m_objConnection.State = ConnectionState.Open
            End Get
        End Property

        ''' <summary>The date and time of the database (NOW()), to the second.</summary>
        Public ReadOnly Property Sysdate() As Date
            Get
                Return UtilDate.ToDate(ExecuteScalar("SELECT NOW()"))
            End Get
        End Property

        ''' <summary>Runs a query and returns its reader; the caller disposes it.</summary>
        Public Function ExecuteReader(ByVal sql As String) As DbDataReader
            Dim objCommand As SqliteCommand = CreateCommand(sql)
            Dim objReader As SqliteDataReader = objCommand.ExecuteReader()
            ' With a reader open, Mono.Data.Sqlite leaves the command to it: the reader's Dispose
            ' frees the statement, so Close can release the file.
            objCommand.Dispose()
            Return objReader
        End Function

        ''' <summary>Runs a statement and returns the number of rows it changed.</summary>
        Public Function ExecuteNonQuery(ByVal sql As String) As Integer
            Using objCommand As SqliteCommand = CreateCommand(sql)
                Return objCommand.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>Runs a query and returns the first column of its first row (Nothing if none).</summary>
        Public Function ExecuteScalar(ByVal sql As String) As Object
            Using objCommand As SqliteCommand = CreateCommand(sql)
                Return objCommand.ExecuteScalar()
            End Using
        End Function

        ''' <summary>A data adapter whose Fill(DataSet, tableName) runs the query; the caller disposes it.</summary>
        Public Function DataAdapter(ByVal sql As String) As OleDbDataAdapter
            Return New OleDbDataAdapter(CreateCommand(sql))
        End Function

        ''' <summary>Starts the transaction that every following command joins until Commit or Rollback.</summary>
        Public Sub BeginTransaction()
            If m_objTransaction IsNot Nothing Then
                Throw New InvalidOperationException("トランザクションは既に開始されています。")
            End If
            m_objTransaction = m_objConnection.BeginTransaction()
        End Sub

        ''' <summary>Commits the pending transaction.</summary>
        Public Sub Commit()
            If m_objTransaction Is Nothing Then
                Throw New InvalidOperationException("トランザクションが開始されていません。")
            End If
            Dim objTransaction As SqliteTransaction = m_objTransaction
            m_objTransaction = Nothing
            objTransaction.Commit()
        End Sub

        ''' <summary>Rolls back the pending transaction; with none pending it does nothing.</summary>
        Public Sub Rollback()
            If m_objTransaction Is Nothing Then
                Return
            End If
            Dim objTransaction As SqliteTransaction = m_objTransaction
            m_objTransaction = Nothing
            objTransaction.Rollback()
        End Sub

        ''' <summary>Closes the connection; a pending transaction is rolled back.</summary>
        Public Sub Close()
            If m_objConnection Is Nothing Then
                Return
            End If
            Rollback()
            m_objConnection.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
            If m_objConnection IsNot Nothing Then
                m_objConnection.Dispose()
                m_objConnection = Nothing
            End If
        End Sub

        Private Function CreateCommand(ByVal sql As String) As SqliteCommand
            Dim objCommand As SqliteCommand = m_objConnection.CreateCommand()
            objCommand.CommandText = ToSqlite(sql)
            objCommand.Transaction = m_objTransaction
            Return objCommand
        End Function

        ''' <summary>
        ''' Puts the Jet forms of the text into SQLite's: IsNull(x) → ((x) IS NULL) and &amp; → ||.
        ''' String literals ('…', "…"), bracketed names ([…]) and -- comments are copied untouched.
        ''' </summary>
        Friend Shared Function ToSqlite(ByVal sql As String) As String
            Dim sb As New StringBuilder(sql.Length + 16)
            Dim intPos As Integer = 0
            While intPos < sql.Length
                Dim chr As Char = sql(intPos)
                Select Case chr
                    Case "'"c, """"c, "["c
                        Dim intEnd As Integer = QuotedEnd(sql, intPos)
                        sb.Append(sql, intPos, intEnd - intPos)
                        intPos = intEnd
                    Case "&"c
                        sb.Append("||")
                        intPos += 1
                    Case "-"c
                        ' A -- comment runs to the end of the line and is copied as it is.
                        Dim intEnd As Integer = intPos + 1
                        If intEnd < sql.Length AndAlso sql(intEnd) = "-"c Then
                            intEnd = sql.IndexOf(ControlChars.Lf, intEnd)
                            If intEnd < 0 Then intEnd = sql.Length
                        End If
                        sb.Append(sql, intPos, intEnd - intPos)
                        intPos = intEnd
                    Case Else
                        If IsWordStart(sql, intPos) Then
                            Dim intWordEnd As Integer = intPos
                            While intWordEnd < sql.Length AndAlso IsWordChar(sql(intWordEnd))
                                intWordEnd += 1
                            End While
                            Dim intOpen As Integer = intWordEnd
                            While intOpen < sql.Length AndAlso Char.IsWhiteSpace(sql(intOpen))
                                intOpen += 1
                            End While
                            If String.Compare(sql.Substring(intPos, intWordEnd - intPos), "IsNull", StringComparison.OrdinalIgnoreCase) = 0 _
                                AndAlso intOpen < sql.Length AndAlso sql(intOpen) = "("c Then
                                Dim intClose As Integer = ClosingParen(sql, intOpen)
                                sb.Append("((").Append(ToSqlite(sql.Substring(intOpen + 1, intClose - intOpen - 1))).Append(") IS NULL)")
                                intPos = intClose + 1
                            Else
                                sb.Append(sql, intPos, intWordEnd - intPos)
                                intPos = intWordEnd
                            End If
                        Else
                            sb.Append(chr)
                            intPos += 1
                        End If
                End Select
            End While
            Return sb.ToString()
        End Function

        ' The index just past the quoted text that starts at intStart ('' and "" are doubled quotes).
        Private Shared Function QuotedEnd(ByVal sql As String, ByVal intStart As Integer) As Integer
            Dim chrClose As Char = If(sql(intStart) = "["c, "]"c, sql(intStart))
            Dim intPos As Integer = intStart + 1
            While intPos < sql.Length
                If sql(intPos) = chrClose Then
                    If chrClose <> "]"c AndAlso intPos + 1 < sql.Length AndAlso sql(intPos + 1) = chrClose Then
                        intPos += 2
                        Continue While
                    End If
                    Return intPos + 1
                End If
                intPos += 1
            End While
            Return sql.Length
        End Function

        ' The index of the ")" that closes the "(" at intOpen, passing over quoted text.
        Private Shared Function ClosingParen(ByVal sql As String, ByVal intOpen As Integer) As Integer
            Dim intDepth As Integer = 0
            Dim intPos As Integer = intOpen
            While intPos < sql.Length
                Select Case sql(intPos)
                    Case "'"c, """"c, "["c
                        intPos = QuotedEnd(sql, intPos)
                        Continue While
                    Case "("c
                        intDepth += 1
                    Case ")"c
                        intDepth -= 1
                        If intDepth = 0 Then
                            Return intPos
                        End If
                End Select
                intPos += 1
            End While
            Throw New ArgumentException("括弧が閉じられていません：" & sql)
        End Function

        Private Shared Function IsWordChar(ByVal chr As Char) As Boolean
            Return Char.IsLetterOrDigit(chr) OrElse chr = "_"c
        End Function

        Private Shared Function IsWordStart(ByVal sql As String, ByVal intPos As Integer) As Boolean
            Return Char.IsLetter(sql(intPos)) AndAlso (intPos = 0 OrElse Not (IsWordChar(sql(intPos - 1)) OrElse sql(intPos - 1) = "."c))
        End Function

    End Class

    ''' <summary>The adapter that OleDbClient.DataAdapter gives: Fill runs its query into a DataSet table.</summary>
    Public Class OleDbDataAdapter
        Implements IDisposable

        Private m_objCommand As SqliteCommand

        Friend Sub New(ByVal command As SqliteCommand)
            m_objCommand = command
        End Sub

        ''' <summary>Fills (or adds to) the table srcTable of dataSet with the rows of the query.</summary>
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Using objAdapter As New SqliteDataAdapter(m_objCommand)
                Return objAdapter.Fill(dataSet, srcTable)
            End Using
        End Function

        ' The command is freed here: Mono.Data.Sqlite's adapter leaves it, and an unfreed statement
        ' keeps the file open after Close.
        Public Sub Dispose() Implements IDisposable.Dispose
            If m_objCommand IsNot Nothing Then
                m_objCommand.Dispose()
                m_objCommand = Nothing
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Jet's NOW(): the local date and time, as text in the one date form of the database
    ''' (UtilDate.SQL_DATE_FORMAT).
    ''' </summary>
    <SqliteFunction(Name:="NOW", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Friend Class JetNowFunction
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return DateTime.Now.ToString(UtilDate.SQL_DATE_FORMAT, CultureInfo.InvariantCulture)
        End Function
    End Class

End Namespace
