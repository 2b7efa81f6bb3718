' Stand-in for WMI, which Mono does not have (GetObject("winmgmts:...") fails there): a GetObject
' in LorlaVex's root namespace that the form's unqualified calls reach. It answers the two
' questions the form asks, from this machine: the board serial from /etc/machine-id and the
' processor ID from the first processor in /proc/cpuinfo.
' Compiled into LorlaVex only when the build is not on Windows, where the real WMI is used.
Module Wmi
    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        Return New WmiServices
    End Function
End Module

Public Class WmiServices
    Public Function InstancesOf(ByVal className As String) As Object
        If Not className.Equals("Win32_BaseBoard", StringComparison.OrdinalIgnoreCase) Then Throw New NotSupportedException(className)
        Return {New Win32_BaseBoard}
    End Function

    Public Function ExecQuery(ByVal query As String) As Object
        If Not query.EndsWith("From Win32_Processor", StringComparison.OrdinalIgnoreCase) Then Throw New NotSupportedException(query)
        Return {New Win32_Processor}
    End Function
End Class

Public Class Win32_BaseBoard
    Public ReadOnly Property SerialNumber As String = IO.File.ReadAllText("/etc/machine-id").Trim()
End Class

Public Class Win32_Processor
    ''' <summary>The first processor's family, model and stepping (x86), or its implementer, variant,
    ''' part and revision (Arm), as hex digits.</summary>
    Public ReadOnly Property ProcessorId As String
        Get
            Dim info As String() = IO.File.ReadAllText("/proc/cpuinfo").Split({vbLf & vbLf}, StringSplitOptions.None)(0).Split(ChrW(10))
            Dim field = Function(name As String) info.First(Function(line) line.Split(":"c)(0).Trim() = name).Split(":"c)(1).Trim()
            If info.Any(Function(line) line.StartsWith("CPU implementer")) Then
                Return String.Concat({"CPU implementer", "CPU variant", "CPU part", "CPU revision"}.Select(Function(name) field(name).Replace("0x", ""))).ToUpper()
            End If
            Return String.Format("{0:X2}{1:X2}{2:X2}", CInt(field("cpu family")), CInt(field("model")), CInt(field("stepping")))
        End Get
    End Property
End Class
