Imports Microsoft.WIN32

Public Class Form3
    ''' <summary>
    ''' Returns one string holding a CRLF-ended line per matched process, or "" when none match.
    ''' KillBot False only reports, touching nothing.
    ''' </summary>
    Public Function Startup(Optional ByVal KillBot As Boolean = False)
        Dim Msg As Object = ""
        Dim Regedit As RegistryKey = Microsoft.WIN32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run\")
        Dim values() As String = Regedit.GetValueNames()
        For Each Value As String In values
            If Regedit.GetValue(Value).ToString.Contains(Environ("AppData")) Then
                For Each t As Object In GetObject("winmgmts:").ExecQuery("Select * from Win32_Process")
                    ' Run values often wrap the path in quotes, so those are stripped before the
                    ' substring match against the running executable's path.
                    If t.ExecutablePath.ToString.Contains(Regedit.GetValue(Value).ToString.Replace("""", "")) Then
                        If KillBot = True Then
                            Process.GetProcessById(t.ProcessID).Kill()
                            ' Attributes are reset to Normal so a read-only or hidden file can
                            ' still be deleted.
                            SetAttr(t.ExecutablePath, FileAttribute.Normal)
                            ' Kill returns before the process has exited; the pause gives it time
                            ' to release its executable so deletion does not fail on a locked
                            ' file.
                            System.Threading.Thread.Sleep(1000)
                            Kill(t.ExecutablePath)
                        End If
                        Msg += "[" & t.ProcessID & "] " & t.Caption & ": " & t.ExecutablePath & "[Software\Microsoft\Windows\CurrentVersion\Run\" & Value & "]" & vbCrLf

                    End If
                Next
            End If
        Next
        Regedit = Microsoft.WIN32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run\")
        values = Regedit.GetValueNames()
        For Each Value As String In values
            If Regedit.GetValue(Value).ToString.Contains(Environ("AppData")) Then
                For Each t As Object In GetObject("winmgmts:").ExecQuery("Select * from Win32_Process")
                    If t.ExecutablePath.ToString.Contains(Regedit.GetValue(Value).ToString.Replace("""", "")) Then
                        If KillBot = True Then
                            Process.GetProcessById(t.ProcessID).Kill()
                            SetAttr(t.ExecutablePath, FileAttribute.Normal)
                            System.Threading.Thread.Sleep(1000)
                            Kill(t.ExecutablePath)
                        End If
                        Msg += "[" & t.ProcessID & "] " & t.Caption & ": " & t.ExecutablePath & "[Software\Microsoft\Windows\CurrentVersion\Run\" & Value & "]" & vbCrLf

                    End If
                Next
            End If
        Next
        Return Msg
    End Function

    ''' <summary>
    ''' Matches any running process whose executable path contains the AppData folder, whether or
    ''' not it is set to auto-start.
    ''' </summary>
    Public Function AppData(Optional ByVal KillBot As Boolean = False)
        Dim Msg As Object = ""
        For Each t As Object In GetObject("winmgmts:").ExecQuery("Select * from Win32_Process")

            ' String.Contains is case-sensitive, so the path must match the AppData value's
            ' casing.
            If t.ExecutablePath.ToString.Contains(Environ("AppData")) Then
                If KillBot = True Then
                    Process.GetProcessById(t.ProcessID).Kill()
                    SetAttr(t.ExecutablePath, FileAttribute.Normal)
                    System.Threading.Thread.Sleep(1000)
                    Kill(t.ExecutablePath)
                End If
                Msg += "[" & t.ProcessID & "] " & t.Caption & ": " & t.ExecutablePath & vbCrLf
            End If
        Next
        Return Msg
    End Function
    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Results.Items.Add(AppData(True))
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Results.Items.Add(Startup(True))
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Results.Items.Add(AppData(True))
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Form4.Show()
    End Sub
End Class
