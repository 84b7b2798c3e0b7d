' Formats an error record, prints it to debug output and appends it to a text log in the
' application directory. Modules call WriteToErrorLog from their Catch blocks, passing module
' name, routine, message and Erl. Logging failures are swallowed, so a Catch block calling it
' cannot throw from here.
Imports System.IO
Imports System.IO.StreamWriter

Module modErrorHandling
    ''' <summary>
    ''' Named after the assembly: an assembly named App logs to App_ErrorLog.txt.
    ''' </summary>
    Public gsErrorLogFile As String = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & "_ErrorLog.txt"

    ''' <summary>
    ''' Returns True once the record is written and closed. Any failure, such as a locked or
    ''' unwritable file, returns False with nothing reported.
    ''' </summary>
    Public Function WriteToErrorLog(ByVal sModuleName As String, ByVal sRoutine As String, ByVal sText As String, Optional ByVal ERL As Long = 0) As Boolean
        Dim bReturnValue As Boolean = False

        Try
            '-----------------------------------------------
            ' Create the text to write to the file
            '-----------------------------------------------
            Dim sWriteText As String = ""

            ' Each record is five labelled lines followed by a dashed separator and blank lines.
            sWriteText = sWriteText & "Date/Time: " & Format(Now, "yyyy-MM-dd HH:mm:ss") & vbNewLine
            sWriteText = sWriteText & "Module Name: " & sModuleName & vbNewLine
            sWriteText = sWriteText & "Routine: " & sRoutine & vbNewLine
            sWriteText = sWriteText & "Line Number: " & ERL & vbNewLine
            sWriteText = sWriteText & "Message: " & sText & vbNewLine
            sWriteText = sWriteText & "----------------------------------------------" & vbNewLine & vbNewLine

            Debug.Print(sWriteText)

            '-----------------------------------------------
            ' Open the file to which we will write the
            ' error text.
            '-----------------------------------------------
            Dim oStreamWriter As IO.StreamWriter
            Dim fiErrorLog As New IO.FileInfo(gsErrorLogFile)

            ' An existing log is appended to, and a missing one is created.
            If fiErrorLog.Exists Then
                ' append to the file
                oStreamWriter = File.AppendText(gsErrorLogFile)
            Else
                oStreamWriter = File.CreateText(gsErrorLogFile)
            End If

            '-----------------------------------------------
            ' Write the error text to the file
            '-----------------------------------------------
            oStreamWriter.Write(sWriteText & ControlChars.NewLine)
            oStreamWriter.Flush()

            ' Closing releases the file so the next call can open it again.
            oStreamWriter.Close()
            oStreamWriter = Nothing

            bReturnValue = True

        Catch ex As Exception
            bReturnValue = False
        End Try

        Return bReturnValue
    End Function
End Module
