' Stand-in for WMI (System.Management), which is Windows only: Mono's System.Management throws
' NotImplementedException. It answers "select * from win32_processor" for each processor listed in
' /proc/cpuinfo, its "processorid" made of what the kernel says of it, formatted as hex.
Imports System.Collections.Generic
Imports System.IO

Namespace System.Management

    Public Class ManagementObject
        Private ReadOnly Props As Dictionary(Of String, Object)

        Friend Sub New(ByVal Values As Dictionary(Of String, Object))
            Props = Values
        End Sub

        Default Public ReadOnly Property Item(ByVal PropertyName As String) As Object
            Get
                Dim Value As Object = Nothing
                If Props.TryGetValue(PropertyName, Value) Then Return Value
                Throw New ManagementException("Not found: " & PropertyName)
            End Get
        End Property
    End Class

    Public Class ManagementException
        Inherits Exception
        Public Sub New(ByVal Message As String)
            MyBase.New(Message)
        End Sub
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable(Of ManagementObject)
        Private ReadOnly Objects As List(Of ManagementObject)

        Friend Sub New(ByVal Items As List(Of ManagementObject))
            Objects = Items
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Objects.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of ManagementObject) Implements IEnumerable(Of ManagementObject).GetEnumerator
            Return Objects.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
            Return Objects.GetEnumerator()
        End Function
    End Class

    Public Class ManagementObjectSearcher
        Implements IDisposable
        Private ReadOnly QueryText As String

        Public Sub New(ByVal Query As String)
            QueryText = Query
        End Sub

        ''' <summary>Only the processor class is known; any other query finds nothing.</summary>
        Public Function [Get]() As ManagementObjectCollection
            Dim Found As New List(Of ManagementObject)
            ' WMI runs any WQL query, but this Get only searches the query text for
            ' "win32_processor", ignoring case. A match gives one object per /proc/cpuinfo block
            ' that holds a "processor" line. Any other query, or a system without that file, gives
            ' an empty collection.
            If QueryText.ToLowerInvariant().Contains("win32_processor") AndAlso File.Exists("/proc/cpuinfo") Then
                For Each Block As String In File.ReadAllText("/proc/cpuinfo").Split(New String() {vbLf & vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    Dim Fields As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    For Each Line As String In Block.Split(ChrW(10))
                        Dim Pos As Integer = Line.IndexOf(":"c)
                        If Pos > 0 Then Fields(Line.Substring(0, Pos).Trim()) = Line.Substring(Pos + 1).Trim()
                    Next
                    If Not Fields.ContainsKey("processor") Then Continue For
                    ' Each object holds only processorid and deviceid. Asking for any other
                    ' Win32_Processor property that WMI supplies, such as Name, throws
                    ' ManagementException from the indexer. Here processorid is built from
                    ' /proc/cpuinfo text, whereas WMI takes it from CPUID.
                    Dim Values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                    Values("processorid") = ProcessorId(Fields)
                    Values("deviceid") = "CPU" & Fields("processor")
                    Found.Add(New ManagementObject(Values))
                Next
            End If
            Return New ManagementObjectCollection(Found)
        End Function

        ''' <summary>
        ''' x86: the vendor's first four letters, then family, model and stepping; Arm: implementer,
        ''' part, variant and revision. Each part is written as hex, 16 digits in all.
        ''' </summary>
        Private Shared Function ProcessorId(ByVal Fields As Dictionary(Of String, String)) As String
            Dim Parts As String()
            Dim Head As String = ""
            If Fields.ContainsKey("vendor_id") Then
                For Each Ch As Char In (Fields("vendor_id") & "    ").Substring(0, 4)
                    Head &= AscW(Ch).ToString("X2")
                Next
                Parts = {"cpu family", "model", "stepping"}
            Else
                Parts = {"CPU implementer", "CPU part", "CPU variant", "CPU revision"}
            End If
            Dim Body As String = ""
            For Each Name As String In Parts
                Body &= ToNumber(If(Fields.ContainsKey(Name), Fields(Name), "0")).ToString("X" & If(Parts.Length = 3, 2, 4).ToString())
            Next
            Return (Head & Body).PadLeft(16, "0"c)
        End Function

        Private Shared Function ToNumber(ByVal Text As String) As Long
            If Text.StartsWith("0x", StringComparison.OrdinalIgnoreCase) Then Return Convert.ToInt64(Text.Substring(2), 16)
            Dim Value As Long = 0
            Long.TryParse(Text, Value)
            Return Value
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
