Imports System.Collections.Concurrent
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Runs every step that touches a form on one thread, as the program has one user interface thread.
''' </summary>
Module TestHelpers
    Private ReadOnly mSteps As New BlockingCollection(Of Action)
    Private ReadOnly mThread As Thread = StartThread()

    Public ReadOnly ProgramFolder As String = AppDomain.CurrentDomain.BaseDirectory

    Private Function StartThread() As Thread
        Dim oThread As New Thread(Sub()
                                      For Each oStep As Action In mSteps.GetConsumingEnumerable()
                                          oStep()
                                      Next
                                  End Sub)
        oThread.IsBackground = True
        oThread.SetApartmentState(ApartmentState.STA)
        oThread.Start()
        Return oThread
    End Function

    Public Sub OnUi(ByVal oStep As Action)
        Dim oError As Exception = Nothing
        Using oDone As New ManualResetEventSlim
            mSteps.Add(Sub()
                           Try
                               oStep()
                           Catch ex As Exception
                               oError = ex
                           End Try
                           oDone.Set()
                       End Sub)
            oDone.Wait()
        End Using
        If oError IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(oError).Throw()
    End Sub

    Public Function Forms() As Global.ProcessLogger.My.MyProject.MyForms
        Return Global.ProcessLogger.My.MyProject.Forms
    End Function

    ''' <summary>
    ''' Opens a new main window as the program's start does: its Load connects to the database and
    ''' loads the list.
    ''' </summary>
    Public Function ShowNewMainWindow() As Global.ProcessLogger.frmMain
        Forms.frmMain = Nothing
        Forms.frmMain.Show()
        Return Forms.frmMain
    End Function

    ''' <summary>
    ''' Handles window messages for a while, as the program's message loop does.
    ''' </summary>
    Public Sub Pump(ByVal iMilliseconds As Integer)
        Dim oWatch As Stopwatch = Stopwatch.StartNew()
        Do While oWatch.ElapsedMilliseconds < iMilliseconds
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Raises a user's event, such as a double-click, through the control's own On method.
    ''' </summary>
    Public Sub Raise(ByVal oControl As Object, ByVal sMethod As String, ByVal oArgs As Object)
        oControl.GetType().GetMethod(sMethod, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(oControl, {oArgs})
    End Sub

    ''' <summary>
    ''' Runs SQL straight on the data.db beside the program.
    ''' </summary>
    Public Function Scalar(ByVal sSQL As String) As Object
        Using oConnection As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(ProgramFolder, "data.db"))
            oConnection.Open()
            Return New Mono.Data.Sqlite.SqliteCommand(sSQL, oConnection).ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Empties the saved snapshots, so that each test sees only its own.
    ''' </summary>
    Public Sub EmptyTheDatabase()
        Scalar("DELETE FROM tblLog; DELETE FROM tblDateAndTime")
    End Sub

    Public Function ErrorLogText() As String
        Dim sFile As String = Path.Combine(ProgramFolder, "ProcessLogger_ErrorLog.txt")
        Return If(File.Exists(sFile), File.ReadAllText(sFile), "")
    End Function

    ''' <summary>
    ''' Watches, from before the step that starts it, for a new process whose command line holds the
    ''' text. Only processes that were not there at the start are read, so that a short one is seen.
    ''' </summary>
    Public Function WatchForProcess(ByVal sCommandLinePart As String) As Task(Of Boolean)
        Dim oOld As New HashSet(Of String)(Directory.GetDirectories("/proc"))
        Return Task.Run(Function()
                            Dim oWatch As Stopwatch = Stopwatch.StartNew()
                            Do While oWatch.ElapsedMilliseconds < 20000
                                For Each sDir As String In Directory.GetDirectories("/proc").Where(Function(d) Not oOld.Contains(d))
                                    Try
                                        If File.ReadAllText(sDir & "/cmdline").Contains(sCommandLinePart) Then Return True
                                    Catch ex As IOException
                                    End Try
                                Next
                            Loop
                            Return False
                        End Function)
    End Function
End Module
