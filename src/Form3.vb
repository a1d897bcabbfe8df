Imports Microsoft.Win32

Public Class Form3
    ''' <summary>
    ''' Returns one string holding a CRLF-ended line per matched process, or "" when none match.
    ''' KillBot False only reports, touching nothing.
    ''' </summary>
    Public Function Startup(Optional ByVal KillBot As Boolean = False)
        Dim Msg As Object = ""
        Dim Regedit As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run\")
        Dim values() As String = Regedit.GetValueNames()
        For Each Value As String In values
            If RunPath(Regedit.GetValue(Value).ToString).IndexOf(Environ("AppData"), StringComparison.OrdinalIgnoreCase) >= 0 Then
                For Each t As Object In GetObject("winmgmts:").ExecQuery("Select * from Win32_Process")
                    ' Run values often wrap the path in quotes and follow it with arguments, so only
                    ' the path is taken for the substring match against the running executable's path.
                    If t.ExecutablePath.ToString.IndexOf(RunPath(Regedit.GetValue(Value).ToString), StringComparison.OrdinalIgnoreCase) >= 0 Then
                        If KillBot = True Then
                            Process.GetProcessById(t.ProcessID).Kill()
                            ' Another instance of the same file may have had it deleted already.
                            If IO.File.Exists(t.ExecutablePath) Then
                                ' Attributes are reset to Normal so a read-only or hidden file can
                                ' still be deleted.
                                SetAttr(t.ExecutablePath, FileAttribute.Normal)
                                ' Kill returns before the process has exited; the pause gives it time
                                ' to release its executable so deletion does not fail on a locked
                                ' file.
                                System.Threading.Thread.Sleep(1000)
                                Kill(t.ExecutablePath)
                            End If
                        End If
                        Msg += "[" & t.ProcessID & "] " & t.Caption & ": " & t.ExecutablePath & "[Software\Microsoft\Windows\CurrentVersion\Run\" & Value & "]" & vbCrLf

                    End If
                Next
            End If
        Next
        Regedit.Close()
        Regedit = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run\")
        values = Regedit.GetValueNames()
        For Each Value As String In values
            If RunPath(Regedit.GetValue(Value).ToString).IndexOf(Environ("AppData"), StringComparison.OrdinalIgnoreCase) >= 0 Then
                For Each t As Object In GetObject("winmgmts:").ExecQuery("Select * from Win32_Process")
                    If t.ExecutablePath.ToString.IndexOf(RunPath(Regedit.GetValue(Value).ToString), StringComparison.OrdinalIgnoreCase) >= 0 Then
                        If KillBot = True Then
                            Process.GetProcessById(t.ProcessID).Kill()
                            ' Another instance of the same file may have had it deleted already.
                            If IO.File.Exists(t.ExecutablePath) Then
                                SetAttr(t.ExecutablePath, FileAttribute.Normal)
                                System.Threading.Thread.Sleep(1000)
                                Kill(t.ExecutablePath)
                            End If
                        End If
                        Msg += "[" & t.ProcessID & "] " & t.Caption & ": " & t.ExecutablePath & "[Software\Microsoft\Windows\CurrentVersion\Run\" & Value & "]" & vbCrLf

                    End If
                Next
            End If
        Next
        Regedit.Close()
        Return Msg
    End Function

    ''' <summary>
    ''' Returns the executable path of a Run value: the text inside its leading quotes, leaving out
    ''' any arguments after them, or else the whole value with its quotes stripped.
    ''' </summary>
    Private Function RunPath(ByVal Command As String) As String
        If Command.StartsWith("""") Then Return Command.Split(""""c)(1)
        Return Command.Replace("""", "")
    End Function

    ''' <summary>
    ''' Matches any running process whose executable path contains the AppData folder, whether or
    ''' not it is set to auto-start.
    ''' </summary>
    Public Function AppData(Optional ByVal KillBot As Boolean = False)
        Dim Msg As Object = ""
        For Each t As Object In GetObject("winmgmts:").ExecQuery("Select * from Win32_Process")

            ' Windows paths ignore case, so the match against the AppData value does too.
            If t.ExecutablePath.ToString.IndexOf(Environ("AppData"), StringComparison.OrdinalIgnoreCase) >= 0 Then
                If KillBot = True Then
                    Process.GetProcessById(t.ProcessID).Kill()
                    ' Another instance of the same file may have had it deleted already.
                    If IO.File.Exists(t.ExecutablePath) Then
                        SetAttr(t.ExecutablePath, FileAttribute.Normal)
                        System.Threading.Thread.Sleep(1000)
                        Kill(t.ExecutablePath)
                    End If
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
