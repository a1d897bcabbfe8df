' Stand-in for Windows Management Instrumentation, which this machine lacks. Compiled into the
' program only off Windows, it answers Form3's GetObject("winmgmts:") with a service whose
' ExecQuery("Select * from Win32_Process") lists the processes running now, read from /proc.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Module Wmi
    Public Function GetObject(ByVal PathName As String) As Object
        If PathName = "winmgmts:" Then Return New Service
        Return Interaction.GetObject(PathName)
    End Function

    <DllImport("libc")> _
    Private Function readlink(ByVal path As String, ByVal buffer As Byte(), ByVal size As IntPtr) As IntPtr
    End Function

    Public Class Service
        Public Function ExecQuery(ByVal query As String) As Object
            If query <> "Select * from Win32_Process" Then Throw New NotSupportedException(query)
            Dim processes As New List(Of Win32_Process)
            For Each folder As String In Directory.GetDirectories("/proc")
                Dim pid As Integer
                If Not Integer.TryParse(Path.GetFileName(folder), pid) Then Continue For
                Try
                    processes.Add(New Win32_Process(pid))
                Catch ex As IOException
                    ' The process ended while it was read.
                End Try
            Next
            Return processes
        End Function
    End Class

    Public Class Win32_Process
        Public ProcessID As Integer
        Public ExecutablePath As Object = DBNull.Value
        Public Caption As String

        Public Sub New(ByVal pid As Integer)
            ProcessID = pid
            Dim buffer(4095) As Byte
            Dim length As Integer = readlink("/proc/" & pid & "/exe", buffer, New IntPtr(buffer.Length)).ToInt32()
            If length >= 0 Then
                ExecutablePath = Encoding.UTF8.GetString(buffer, 0, length)
                Caption = Path.GetFileName(ExecutablePath)
            Else
                Caption = File.ReadAllText("/proc/" & pid & "/comm").TrimEnd()
            End If
        End Sub
    End Class
End Module
