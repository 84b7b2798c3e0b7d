' Stand-in for WMI (System.Management), a Windows service. Compiled into the program off Windows
' only. It holds just the members that the program calls and answers the two queries it sends
' from Linux's /proc.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace Global.System.Management
    Public Class ManagementObject
        Private ReadOnly mProperties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public Property Item(ByVal sName As String) As Object
            Get
                Dim oValue As Object = Nothing
                mProperties.TryGetValue(sName, oValue)
                Return oValue
            End Get
            Set(ByVal value As Object)
                mProperties(sName) = value
            End Set
        End Property
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly msClass As String
        Private ReadOnly msWhereName As String
        Private ReadOnly msWhereValue As String

        ''' <summary>
        ''' Reads "SELECT * FROM Class" with an optional "WHERE Property = value".
        ''' </summary>
        Public Sub New(ByVal sScope As String, ByVal sQuery As String)
            Dim oQuery As Match = Regex.Match(sQuery, "FROM\s+(\w+)(?:\s+WHERE\s+(\w+)\s*=\s*'?([^']*?)'?\s*$)?", RegexOptions.IgnoreCase)
            msClass = oQuery.Groups(1).Value
            msWhereName = oQuery.Groups(2).Value
            msWhereValue = oQuery.Groups(3).Value
        End Sub

        Public Function [Get]() As List(Of ManagementObject)
            Dim oObjects As List(Of ManagementObject)
            Select Case msClass.ToLowerInvariant
                Case "win32_perfformatteddata_perfproc_process"
                    oObjects = GetPerfProcesses()
                Case "win32_process"
                    oObjects = GetProcesses()
                Case Else
                    Throw New ArgumentException("Invalid class " & msClass)
            End Select

            If msWhereName <> "" Then
                oObjects.RemoveAll(Function(o) Convert.ToString(o(msWhereName)) <> msWhereValue)
            End If
            Return oObjects
        End Function

        Private Shared Function GetProcesses() As List(Of ManagementObject)
            Dim oObjects As New List(Of ManagementObject)
            For Each sPid As String In ProcessIds()
                Try
                    Dim oObject As New ManagementObject
                    oObject("ProcessId") = CUInt(sPid)
                    oObject("CommandLine") = File.ReadAllText("/proc/" & sPid & "/cmdline").TrimEnd(ChrW(0)).Replace(ChrW(0), " ")
                    oObjects.Add(oObject)
                Catch ex As IOException
                    ' The process ended while it was read.
                End Try
            Next
            Return oObjects
        End Function

        ''' <summary>
        ''' Percent of one processor that each process used over a short interval, with Idle and
        ''' _Total as WMI gives them.
        ''' </summary>
        Private Shared Function GetPerfProcesses() As List(Of ManagementObject)
            Dim oBefore As Dictionary(Of String, Long) = ProcessTicks()
            Dim lCpuBefore As Long() = CpuTicks()
            Threading.Thread.Sleep(500)
            Dim oAfter As Dictionary(Of String, Long) = ProcessTicks()
            Dim lCpuAfter As Long() = CpuTicks()

            ' Ticks that one processor had over the interval.
            Dim dTicksPerProcessor As Double = Math.Max(1, (lCpuAfter(0) - lCpuBefore(0)) / Environment.ProcessorCount)
            Dim oObjects As New List(Of ManagementObject)
            Dim lTotal As ULong = 0

            For Each oEntry As KeyValuePair(Of String, Long) In oAfter
                Dim lStartTicks As Long = 0
                oBefore.TryGetValue(oEntry.Key, lStartTicks)
                Dim sName As String = oEntry.Key.Substring(oEntry.Key.IndexOf(" "c) + 1)
                Dim lPercent As ULong = CULng(Math.Max(0, Math.Round((oEntry.Value - lStartTicks) / dTicksPerProcessor * 100)))
                oObjects.Add(PerfObject(CUInt(oEntry.Key.Substring(0, oEntry.Key.IndexOf(" "c))), sName, lPercent))
                lTotal += lPercent
            Next

            Dim lIdle As ULong = CULng(Math.Round((lCpuAfter(1) - lCpuBefore(1)) / dTicksPerProcessor * 100))
            oObjects.Add(PerfObject(0, "Idle", lIdle))
            oObjects.Add(PerfObject(0, "_Total", lTotal + lIdle))
            Return oObjects
        End Function

        Private Shared Function PerfObject(ByVal iPid As UInteger, ByVal sName As String, ByVal lPercent As ULong) As ManagementObject
            Dim oObject As New ManagementObject
            oObject("IDProcess") = iPid
            oObject("Name") = sName
            oObject("PercentProcessorTime") = lPercent
            Return oObject
        End Function

        Private Shared Function ProcessIds() As IEnumerable(Of String)
            Return From sDir In Directory.GetDirectories("/proc") Select sName = Path.GetFileName(sDir) Where sName.All(AddressOf Char.IsDigit)
        End Function

        ''' <summary>
        ''' User and system ticks of each process, keyed by "pid name", from /proc/N/stat.
        ''' </summary>
        Private Shared Function ProcessTicks() As Dictionary(Of String, Long)
            Dim oTicks As New Dictionary(Of String, Long)
            For Each sPid As String In ProcessIds()
                Try
                    Dim sStat As String = File.ReadAllText("/proc/" & sPid & "/stat")
                    Dim iClose As Integer = sStat.LastIndexOf(")"c)
                    Dim sName As String = sStat.Substring(sStat.IndexOf("("c) + 1, iClose - sStat.IndexOf("("c) - 1)
                    ' After the name: state is field 3, utime field 14 and stime field 15.
                    Dim sFields As String() = sStat.Substring(iClose + 2).Split(" "c)
                    oTicks(sPid & " " & sName) = CLng(sFields(11)) + CLng(sFields(12))
                Catch ex As IOException
                End Try
            Next
            Return oTicks
        End Function

        ''' <summary>
        ''' All ticks of all processors, and their idle ticks, from the first line of /proc/stat.
        ''' </summary>
        Private Shared Function CpuTicks() As Long()
            Dim sFields As String() = File.ReadAllLines("/proc/stat")(0).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim lAll As Long = 0
            ' user nice system idle iowait irq softirq steal; guest time is already in user.
            For i As Integer = 1 To Math.Min(8, sFields.Length - 1)
                lAll += CLng(sFields(i))
            Next
            Return New Long() {lAll, CLng(sFields(4)) + CLng(sFields(5))}
        End Function
    End Class
End Namespace
