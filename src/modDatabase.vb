' Provides helpers for an Access-format database file opened through the ACE OLE DB provider. The
' shared connection db is created and opened by ConnectToDatabase. DeleteMyRow and GetIDOfEntry
' use db as it stands, so it must already be open. AddRelationshipToDatabase and AddIndexToTable
' open a connection themselves. StringToDB, DateToDB and FormToDatabase turn form values into
' DBNull or SQL literal text, and GetIdFromCommand reads the last autonumber on a command's
' connection. Most failures are logged or printed and give False or 0; GetIDOfEntry and
' GetIdFromCommand rethrow instead.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO

Public Module modDatabase
    ''' <summary>
    ''' Default database file in the application directory, used when ConnectToDatabase gets no
    ''' path.
    ''' </summary>
    Public gsDatabasePath As String = My.Application.Info.DirectoryPath & "\data.db"
    ''' <summary>
    ''' Shared connection; it is Nothing until ConnectToDatabase(db) creates it.
    ''' </summary>
    Public db As OleDb.OleDbConnection
    Private msModuleName As String = "modDatabase"

    ''' <summary>
    ''' Blank text or "NULL" (after trimming, case-sensitive) becomes DBNull. Anything else is
    ''' returned untrimmed. A Nothing argument makes Trim throw, which is caught, so DBNull is
    ''' returned.
    ''' </summary>
    Public Function StringToDB(ByVal sString As String) As Object
        Dim oReturnValue As Object = DBNull.Value

        Try
            If sString.Trim = "" Or sString.Trim = "NULL" Then
                oReturnValue = DBNull.Value
            Else
                oReturnValue = sString
            End If
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try

        Return oReturnValue
    End Function

    ''' <summary>
    ''' Anything IsDate accepts, whether a Date or a parsable string, becomes a Date. Everything
    ''' else becomes DBNull.
    ''' </summary>
    Public Function DateToDB(ByVal oDate As Object) As Object
        Dim oReturn As Object = DBNull.Value

        Try
            If IsDate(oDate) Then
                oReturn = CDate(oDate)
            Else
                oReturn = DBNull.Value
            End If
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try

        Return oReturn
    End Function

    ''' <summary>
    ''' MyDB is ByRef, so a caller passing Nothing gets back the connection created here. Returns
    ''' True if the connection was already open or opens now. Returns False if the file is missing
    ''' (not logged) or Open fails (logged).
    ''' </summary>
    Public Function ConnectToDatabase(ByRef MyDB As OleDbConnection, Optional ByVal MyDatabasePath As String = "") As Boolean
        Dim bReturnValue As Boolean = False

        Try
            '------------------------------------------------
            ' If a database path was not included assume use
            ' the path to the input directory.
            '------------------------------------------------
            If MyDatabasePath = "" Then
                MyDatabasePath = gsDatabasePath
            End If

            '------------------------------------------------
            ' Instantiate the database object.
            '------------------------------------------------
            If MyDB Is Nothing Then
                MyDB = New OleDbConnection
            End If

            '------------------------------------------------
            ' Make sure the database is closed before trying
            ' to re-open it.
            '------------------------------------------------
            If Not MyDB.State = ConnectionState.Open Then
                ' The connection string is set only while the connection is closed, because
                ' changing it on an open connection is not allowed.
                If File.Exists(MyDatabasePath) Then
                    ' Use the newer style ACE driver for newer versions.
                    MyDB.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & MyDatabasePath

                    MyDB.Open()

                    bReturnValue = True
                End If
            Else
                bReturnValue = True
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ConnectToDatabase", ex.Message, Erl)
        End Try

        Return bReturnValue
    End Function

    ''' <summary>
    ''' Builds literal text for concatenation into SQL. Blank input becomes a bare NULL keyword.
    ''' Other input is trimmed and its single quotes are doubled, so O'Neil becomes 'O''Neil' when
    ''' quoted. A Nothing argument is logged and DBNull is returned.
    ''' </summary>
    Public Function FormToDatabase(ByVal oValueToPass As Object, Optional ByVal bEncloseInSingleQuotes As Boolean = True) As Object
        Dim oReturnValue As Object = DBNull.Value

        Try
            '------------------------------------------------
            ' Get the value of the input.
            '------------------------------------------------
            If oValueToPass.ToString.Trim = "" Then
                oReturnValue = "NULL"
            Else
                oReturnValue = oValueToPass.ToString.Replace("'", "''").Trim
            End If

            '------------------------------------------------
            ' If the value was determined to be a null, exit.
            '------------------------------------------------
            If oReturnValue = "NULL" Then
                ' The check is on the value, so the input text "NULL" is also returned unquoted as
                ' the keyword.
                Return oReturnValue
            End If

            '------------------------------------------------
            ' If the value should be enclosed in single quotes
            ' do so.
            '------------------------------------------------
            If bEncloseInSingleQuotes Then
                oReturnValue = "'" & oReturnValue & "'"
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "FormToDatabase", ex.Message, Erl)
        End Try

        Return oReturnValue
    End Function

    ''' <summary>
    ''' Needs db open. The table and field names are concatenated as given. Returns True whenever
    ''' the statement runs, even if no row matched, because the affected count is ignored.
    ''' </summary>
    Public Function DeleteMyRow(ByVal sTableName As String, ByVal ID As Long, Optional ByVal IdFieldName As String = "ID") As Boolean
        Dim cmdSql As New OleDbCommand
        Dim bReturnValue As Boolean = False

        Try
            Dim sSql As String = ""

            '------------------------------------------------
            ' Delete the row.
            '------------------------------------------------
            sSql = ""

            sSql = sSql & " Delete * From " & sTableName & "  "
            sSql = sSql & " WHERE " & IdFieldName & " = " & ID & "  "

            cmdSql = New OleDbCommand(sSql, db)
            cmdSql.ExecuteNonQuery()

            bReturnValue = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "DeleteMyRow", ex.Message, Erl)
        Finally
            ' cmdSql starts as a New command, so it is never Nothing here even if building the SQL
            ' fails.
            cmdSql.Dispose()
            cmdSql = Nothing
        End Try

        Return bReturnValue
    End Function

    ''' <summary>
    ''' The date goes in as a parameter while CompanyID is concatenated. OLE DB binds ? placeholders
    ''' by position, so the parameter name is not used. With several matches the loop keeps the last
    ''' row's ID, and with none the result is 0. Errors are rethrown after cleanup.
    ''' </summary>
    Public Function GetIDOfEntry(ByVal CompanyID As Long, ByVal dDate As DateTime) As Long
        Dim lReturnValue As Long = 0
        Dim MyCommand As New OleDbCommand
        Dim dr As OleDbDataReader

        Try
            Dim strSQL As String = ""

            '------------------------------------------------
            ' Get the matching rows of the accounting summary
            ' table.
            '------------------------------------------------
            strSQL = ""
            strSQL = strSQL & " SELECT * "
            strSQL = strSQL & " FROM tblAccountingSummary  "
            strSQL = strSQL & " WHERE (((tblAccountingSummary.tblCompanies_ID) = " & CompanyID & ") AND ((tblAccountingSummary.Entry_Date) = ?)) "

            MyCommand = New OleDbCommand(strSQL, db)
            MyCommand.Parameters.Add("@EntryDate", OleDbType.Date).Value = dDate

            dr = MyCommand.ExecuteReader

            If dr.HasRows Then
                Do While dr.Read
                    ' MakeZeroIfNull returns a Double, which is converted to Long on assignment.
                    lReturnValue = MakeZeroIfNull(dr("ID").ToString, "")
                Loop
            End If
        Catch ex As Exception
            Debug.Print(ex.Message)
            Throw
        Finally
            MyCommand.Dispose()
            MyCommand = Nothing
            ' dr stays Nothing if the failure happens before ExecuteReader, hence the check.
            If dr IsNot Nothing Then dr.Close()
            dr = Nothing
        End Try

        Return lReturnValue
    End Function

    Public Function GetIdFromCommand(ByRef MyCommand As Object) As Long
        Dim lReturnValue As Long = 0

        Try
            Dim strSQL As String = "Select @@Identity"

            MyCommand.CommandText = strSQL

            ' A null result becomes 0.
            lReturnValue = MakeZeroIfNull(MyCommand.ExecuteScalar, "")
        Catch ex As Exception
            Debug.Print(ex.Message)
            Throw
        End Try

        Return lReturnValue
    End Function

    ''' <summary>
    ''' Builds ALTER TABLE ... ADD CONSTRAINT ... FOREIGN KEY ... REFERENCES, then appends the
    ''' delete and update cascade clauses in that order. Runs it on the shared db and returns True
    ''' on success; errors are printed and give False.
    ''' </summary>
    Public Function AddRelationshipToDatabase(ByVal ForeignTable As String, ByVal ReferenceTable As String, _
                                               ByVal sRelationshipName As String, ByVal ForeignKeyField As String, ByVal ReferenceField As String, _
                                               Optional ByVal CascadeDelete As Boolean = False, Optional ByVal CascadeUpdate As Boolean = False, Optional ByVal MyDatabase As OleDbConnection = Nothing) As Boolean
        '------------------------------------------------
        ' This routine adds a foreign key and constraint
        ' to a database table.  The subroutine determines
        ' the key field within the foreign table and
        ' builds a command text to add the foreign key.
        '------------------------------------------------        

        Dim bReturnValue As Boolean = False

        Try
            '------------------------------------------------
            ' Connect to the database.
            '------------------------------------------------
            If ConnectToDatabase(db) Then

                '------------------------------------------------
                ' Create the command
                '------------------------------------------------
                Using cmd As New OleDbCommand
                    cmd.Connection = db

                    '------------------------------------------------
                    ' Add the relationship
                    '------------------------------------------------      
                    Dim sSql As String = ""

                    sSql = sSql & " ALTER TABLE " & ForeignTable & " "
                    sSql = sSql & " ADD CONSTRAINT " & sRelationshipName & " "
                    sSql = sSql & " FOREIGN KEY (" & ForeignKeyField & ") REFERENCES " & ReferenceTable & " (" & ReferenceField & ") "

                    If CascadeDelete Then
                        sSql = sSql & " ON DELETE CASCADE "
                    End If

                    If CascadeUpdate Then
                        sSql = sSql & " ON UPDATE CASCADE "
                    End If

                    sSql = sSql & ";"
                    cmd.CommandText = sSql

                    cmd.ExecuteNonQuery()
                    bReturnValue = True
                End Using
            End If
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try

        Return bReturnValue
    End Function

    ''' <summary>
    ''' Uses MyDatabase if given, else db. If db is Nothing, ConnectToDatabase creates a connection
    ''' only in the local MyDatabase, and the shared db stays Nothing.
    ''' </summary>
    Private Function AddIndexToTable(ByVal sTable As String, ByVal sFieldName As String, ByVal bUnique As Boolean, ByVal sIndexName As String, _
                                     Optional ByVal MyDatabase As OleDbConnection = Nothing) As Boolean
        '------------------------------------------------
        ' This routine adds an index to a database field.
        '------------------------------------------------      
        Dim bReturnValue As Boolean = False

        Try

            '------------------------------------------------
            ' If a reference to the desired database was not
            ' passed, assign one.
            '------------------------------------------------
            If MyDatabase Is Nothing Then
                MyDatabase = db
            End If

            '------------------------------------------------
            ' Connect to the database.
            '------------------------------------------------
            If ConnectToDatabase(MyDatabase) Then

                '------------------------------------------------
                ' Create the command
                '------------------------------------------------
                Using cmd As New OleDbCommand
                    cmd.Connection = MyDatabase

                    '------------------------------------------------
                    ' Add the index
                    '------------------------------------------------    
                    Dim sSql As String = ""

                    ' For example, bUnique True, idxA, tblX and ColY produce " CREATE UNIQUE INDEX
                    ' idxA ON tblX (ColY) ". With bUnique False, an extra space appears where
                    ' UNIQUE would be.
                    sSql = sSql & " CREATE " & IIf(bUnique, "UNIQUE", "") & " INDEX " & sIndexName & " ON " & sTable & " (" & sFieldName & ") "
                    sSql = sSql & "  "
                    cmd.CommandText = sSql

                    cmd.ExecuteNonQuery()
                    bReturnValue = True
                End Using
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "AddIndexToTable", ex.Message, Erl)
        End Try

        Return bReturnValue
    End Function
End Module
