' Stand-in for the Access database engine (System.Data.OleDb with "Microsoft.ACE.OLEDB.12.0"),
' which is Windows-only. Compiled into the program off Windows only. It holds just the members
' that the program calls and hands the work on to SQLite through Mono.Data.Sqlite, on the file
' named by "Data Source=" in the connection string.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb
    Public Enum OleDbType
        [Date] = 7
    End Enum

    Public Class OleDbConnection
        Public ConnectionString As String = ""
        Friend Sqlite As SqliteConnection

        Public ReadOnly Property State As ConnectionState
            Get
                If Sqlite Is Nothing Then Return ConnectionState.Closed
                Return Sqlite.State
            End Get
        End Property

        Public Sub Open()
            ' The program names the file the Windows way, with backslashes.
            Dim sPath As String = Regex.Match(ConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            Sqlite = New SqliteConnection("Data Source=" & sPath.Replace("\", IO.Path.DirectorySeparatorChar))
            Sqlite.Open()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Value As Object
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Overloads Function Add(ByVal sName As String, ByVal oType As OleDbType) As OleDbParameter
            Dim oParameter As New OleDbParameter
            Add(oParameter)
            Return oParameter
        End Function

        Public Function AddWithValue(ByVal sName As String, ByVal oValue As Object) As OleDbParameter
            Dim oParameter As New OleDbParameter With {.Value = oValue}
            Add(oParameter)
            Return oParameter
        End Function
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public CommandText As String = ""
        Public Connection As OleDbConnection
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal sSQL As String, ByVal oConnection As OleDbConnection)
            CommandText = sSQL
            Connection = oConnection
        End Sub

        ''' <summary>
        ''' Turns the Access dialect into SQLite's and binds the parameters by position to the ? and
        ''' @name markers, as the real provider does. Parameters beyond the markers are ignored.
        ''' </summary>
        Private Function ToSqlite() As SqliteCommand
            If Connection Is Nothing OrElse Connection.Sqlite Is Nothing Then
                Throw New InvalidOperationException("The connection is not open.")
            End If

            Dim sSQL As String = Regex.Replace(CommandText, "@@Identity", "last_insert_rowid()", RegexOptions.IgnoreCase)
            Dim oTop As Match = Regex.Match(sSQL, "^\s*SELECT\s+TOP\s+(\d+)", RegexOptions.IgnoreCase)
            If oTop.Success Then
                sSQL = "SELECT " & sSQL.Substring(oTop.Length) & " LIMIT " & oTop.Groups(1).Value
            End If
            sSQL = Regex.Replace(sSQL, "@\w+", "?")

            Dim oCommand As New SqliteCommand(sSQL, Connection.Sqlite)
            For i As Integer = 0 To Math.Min(sSQL.Split("?"c).Length - 1, Parameters.Count) - 1
                oCommand.Parameters.Add(New SqliteParameter With {.Value = Parameters(i).Value})
            Next
            Return oCommand
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using oCommand As SqliteCommand = ToSqlite()
                Return oCommand.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using oCommand As SqliteCommand = ToSqlite()
                Return oCommand.ExecuteScalar()
            End Using
        End Function

        ''' <summary>
        ''' Reads all rows at once, so no statement stays open on the shared connection.
        ''' </summary>
        Public Function ExecuteReader() As OleDbDataReader
            Dim oTable As New DataTable
            Using oCommand As SqliteCommand = ToSqlite(), oReader As SqliteDataReader = oCommand.ExecuteReader()
                oTable.Load(oReader)
            End Using
            Return New OleDbDataReader(oTable)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly mTable As DataTable
        Private miRow As Integer = -1

        Friend Sub New(ByVal oTable As DataTable)
            mTable = oTable
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return mTable.Rows.Count > 0
            End Get
        End Property

        Public Function Read() As Boolean
            miRow += 1
            Return miRow < mTable.Rows.Count
        End Function

        Default Public ReadOnly Property Item(ByVal sName As String) As Object
            Get
                Return mTable.Rows(miRow)(sName)
            End Get
        End Property

        ''' <summary>
        ''' The rows were read at once, so no statement is left to release.
        ''' </summary>
        Public Sub Close()
        End Sub
    End Class
End Namespace
