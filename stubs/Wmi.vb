' Stand-in for WMI, which this machine does not have (there is no COM, so the run-time library's
' GetObject cannot reach it). Frm_Import's calls to GetObject bind to the one below, which returns a
' service that reports this machine: Win32_Processor from /proc/cpuinfo and Win32_BaseBoard from
' /sys/class/dmi/id/board_serial.
Module Wmi
    Public Function GetObject(pathName As String) As Object
        Return New WmiService
    End Function
End Module

Public Class WmiService
    ''' <summary>
    ''' Answers "Select * from Class" with the instances of that class.
    ''' </summary>
    Public Function ExecQuery(query As String) As Object
        Return InstancesOf(query.Substring(query.LastIndexOf(" "c) + 1))
    End Function

    Public Function InstancesOf(className As String) As Object
        Select Case className
            Case "Win32_Processor"
                Return Win32_Processor.All()
            Case "Win32_BaseBoard"
                Return {New Win32_BaseBoard}
        End Select
        Throw New ArgumentException("Not found: " & className)
    End Function
End Class

''' <summary>
''' One processor package, that is one "physical id" of /proc/cpuinfo. Its ProcessorId is the one
''' CPUID gives: the feature bits of EDX, then the signature of EAX, both in hexadecimal.
''' </summary>
Public Class Win32_Processor
    Public Property ProcessorId As String

    ' The EDX feature bits of CPUID leaf 1, by the names /proc/cpuinfo gives them.
    Private Shared ReadOnly EdxFlags As String() = {"fpu", "vme", "de", "pse", "tsc", "msr", "pae", "mce", "cx8", "apic", "", "sep", "mtrr", "pge", "mca", "cmov", "pat", "pse36", "pn", "clflush", "", "dts", "acpi", "mmx", "fxsr", "sse", "sse2", "ss", "ht", "tm", "ia64", "pbe"}

    Public Shared Function All() As List(Of Win32_Processor)
        Dim packages As New Dictionary(Of String, Win32_Processor)
        For Each block As String In IO.File.ReadAllText("/proc/cpuinfo").Split({vbLf & vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim fields As New Dictionary(Of String, String)
            For Each line As String In block.Split(vbLf(0))
                If line.Contains(":") Then fields(line.Substring(0, line.IndexOf(":"c)).Trim) = line.Substring(line.IndexOf(":"c) + 1).Trim
            Next
            Dim package As String = If(fields.ContainsKey("physical id"), fields("physical id"), "0")
            If Not packages.ContainsKey(package) Then packages(package) = New Win32_Processor With {.ProcessorId = Id(fields)}
        Next
        Return packages.Values.ToList()
    End Function

    Private Shared Function Id(fields As Dictionary(Of String, String)) As String
        Dim family As Integer = Number(fields, "cpu family")
        Dim model As Integer = Number(fields, "model")
        Dim signature As Integer = Number(fields, "stepping") Or (model And &HF) << 4
        If family >= &HF Then signature = signature Or &HF << 8 Or (family - &HF) << 20 Else signature = signature Or family << 8
        If family = 6 OrElse family >= &HF Then signature = signature Or (model >> 4) << 16
        Dim features As Long = 0
        Dim flags As String() = If(fields.ContainsKey("flags"), fields("flags").Split(" "c), {})
        For bit As Integer = 0 To EdxFlags.Length - 1
            If EdxFlags(bit) <> "" AndAlso flags.Contains(EdxFlags(bit)) Then features = features Or 1L << bit
        Next
        Return features.ToString("X8") & signature.ToString("X8")
    End Function

    Private Shared Function Number(fields As Dictionary(Of String, String), name As String) As Integer
        Dim value As Integer = 0
        If fields.ContainsKey(name) Then Integer.TryParse(fields(name), value)
        Return value
    End Function
End Class

''' <summary>
''' The motherboard, whose serial the firmware gives; empty where it cannot be read.
''' </summary>
Public Class Win32_BaseBoard
    Public ReadOnly Property SerialNumber As String
        Get
            Try
                Return IO.File.ReadAllText("/sys/class/dmi/id/board_serial").Trim
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
End Class
