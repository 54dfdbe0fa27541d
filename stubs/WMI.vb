' Stand-in for WMI, reached by GetObject("WinMgmts:...") in frmProductActivation (SystemSerialNumber,
' CpuId) and License.MachineCode. Mono can't create that ActiveX component here. This module member in
' the root namespace is found before Microsoft.VisualBasic's GetObject, so the calls stay unchanged.
' Only what they use: InstancesOf / ExecQuery giving Win32_BaseBoard items (SerialNumber: the board
' serial when readable, else /etc/machine-id) and Win32_Processor items (ProcessorId: the first
' processor's identity fields in /proc/cpuinfo).
Imports System.IO

Public Module WMI

    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        Return New WmiService()
    End Function

    Public Class WmiService
        Public Function InstancesOf(ByVal name As String) As Object
            Return ExecQuery("Select * from " & name)
        End Function

        Public Function ExecQuery(ByVal query As String) As Object
            If query.EndsWith("Win32_BaseBoard", StringComparison.OrdinalIgnoreCase) Then
                Return New WmiItem() {New WmiItem With {.SerialNumber = If(Read("/sys/class/dmi/id/board_serial"), If(Read("/etc/machine-id"), ""))}}
            End If
            Dim fields = {"vendor_id", "cpu family", "model", "stepping", "CPU implementer", "CPU variant", "CPU part", "CPU revision"}
            Dim first = If(Read("/proc/cpuinfo"), "").Split({vbLf & vbLf}, StringSplitOptions.None)(0).Split(ChrW(10))
            Dim id = String.Join("", first.Select(Function(l) l.Split(":"c)).Where(Function(p) p.Length = 2 AndAlso fields.Contains(p(0).Trim())).Select(Function(p) p(1).Trim()))
            Return New WmiItem() {New WmiItem With {.ProcessorId = id}}
        End Function

        Private Shared Function Read(ByVal file As String) As String
            Try
                Dim text As String = IO.File.ReadAllText(file).Trim()
                Return If(text = "", Nothing, text)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
    End Class

    Public Class WmiItem
        Public Property SerialNumber As String
        Public Property ProcessorId As String
    End Class

End Module
