Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' xUnit creates a new instance for each test, so every test gets its own AppData and Outside
''' folders and its own list of started processes, and Dispose cleans them up.
''' </summary>
Public Class Form3Tests
    Implements IDisposable

    Private Const Run As String = "Software\Microsoft\Windows\CurrentVersion\Run"
    ''' <summary>
    ''' The constructor points the AppData environment variable here, so only processes started from
    ''' this folder count as bots in the tests' expectations.
    ''' </summary>
    Private ReadOnly AppData As String = NewFolder()
    ''' <summary>
    ''' Copies started from this folder are the controls that every scan must leave running.
    ''' </summary>
    Private ReadOnly Outside As String = NewFolder()
    Private ReadOnly Started As New List(Of Process)

    Public Sub New()
        Environment.SetEnvironmentVariable("AppData", AppData)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Bots that a test expected to survive are still running here and must be ended before
        ' their folders can be deleted.
        For Each bot As Process In Started
            If Not bot.HasExited Then bot.Kill()
        Next
        Directory.Delete(AppData, True)
        Directory.Delete(Outside, True)
    End Sub

    <Fact>
    Public Sub StartLoadsPlaceholderImagesAndIcon()
        Using form As New pcbtkill.Form3()
            Dim picture As PictureBox = form.Controls.Find("PictureBox1", True)(0)
            Assert.Equal(1, picture.Image.Width)
            Assert.Equal(1, form.BackgroundImage.Width)
            Assert.Equal(1, form.Icon.Width)
        End Using
    End Sub

    <Fact>
    Public Sub AboutOpensForm4()
        Using form As New pcbtkill.Form3()
            form.Show()
            Click(form, "Button4")
            Dim about As Form = Application.OpenForms.OfType(Of pcbtkill.Form4)().Single()
            Assert.Equal("About", about.Text)
            about.Close()
        End Using
    End Sub

    <Theory>
    <InlineData("Button1")>
    <InlineData("Button3")>
    Public Sub FullAndQuickScanEndAndDeleteBotsUnderAppData(ByVal button As String)
        Dim bot As Process = Start(AppData, "bot")
        Dim twin As Process = Start(AppData, "bot")
        Dim other As Process = Start(Outside, "other")
        ' The results box holds one item: each bot adds a line "[pid] name: path" ending in
        ' vbCrLf, so two bots give two joined lines.
        Assert.Equal(Line(bot) & Line(twin), Scan(button))
        Assert.True(bot.HasExited AndAlso twin.WaitForExit(5000))
        ' Both bots run the same copied file, so one check covers both.
        Assert.False(File.Exists(bot.StartInfo.FileName))
        Assert.False(other.HasExited)
    End Sub

    <Fact>
    Public Sub FlashScanEndsAndDeletesBotsNamedByRunEntries()
        Dim userBot As Process = Start(AppData, "userbot")
        Dim userTwin As Process = Start(AppData, "userbot")
        Dim machineBot As Process = Start(AppData, "machinebot")
        Dim unlisted As Process = Start(AppData, "unlisted")
        Dim other As Process = Start(Outside, "other")
        SetRun(Registry.CurrentUser, "UserBot", """" & userBot.StartInfo.FileName & """")
        ' This entry names a file outside AppData and only passes AppData as an argument, and it
        ' must not be flagged.
        SetRun(Registry.CurrentUser, "Other", """" & other.StartInfo.FileName & """ " & AppData)
        ' A quoted path followed by arguments is still matched by its executable.
        SetRun(Registry.LocalMachine, "MachineBot", """" & machineBot.StartInfo.FileName & """ 600")
        ' In the flash scan, each line gets "[Run\Name]" before its line break, and both userbot
        ' processes carry the UserBot entry. For example: "[41] userbot:
        ' /tmp/x/userbot[Software\...\Run\UserBot]".
        Assert.Equal((Line(userBot) & Line(userTwin)).Replace(vbCrLf, "[" & Run & "\UserBot]" & vbCrLf) &
                     Line(machineBot).Replace(vbCrLf, "[" & Run & "\MachineBot]" & vbCrLf), Scan("Button2"))
        Assert.True(userBot.HasExited AndAlso userTwin.WaitForExit(5000) AndAlso machineBot.HasExited)
        Assert.False(File.Exists(userBot.StartInfo.FileName) OrElse File.Exists(machineBot.StartInfo.FileName))
        ' The unlisted bot sits under AppData but has no Run entry, so the flash scan leaves it
        ' running.
        Assert.False(unlisted.HasExited OrElse other.HasExited)
    End Sub

    <Fact>
    Public Sub ReportOnlyListsBotsAndLeavesThem()
        Dim bot As Process = Start(AppData, "bot")
        SetRun(Registry.CurrentUser, "Bot", bot.StartInfo.FileName)
        ' The value is a folder outside AppData, so it adds no line.
        SetRun(Registry.LocalMachine, "Nothing", Outside)
        Using form As New pcbtkill.Form3()
            ' With False, both methods only return the report; the process and file checks after
            ' the block show nothing was ended or deleted.
            Assert.Equal(Line(bot), form.AppData(False))
            Assert.Equal(Line(bot).Replace(vbCrLf, "[" & Run & "\Bot]" & vbCrLf), form.Startup(False))
        End Using
        Assert.False(bot.HasExited)
        Assert.True(File.Exists(bot.StartInfo.FileName))
    End Sub

    <Fact>
    Public Sub ScanWithNoBotLeavesTheBoxClear()
        ' Even with no bot, the box must hold exactly one item, an empty string, or Single throws.
        Assert.Equal("", Scan("Button1"))
    End Sub

    Private Function Start(ByVal folder As String, ByVal name As String) As Process
        Dim path As String = IO.Path.Combine(folder, name)
        ' A second start with the same name reuses the existing copy, so twins share one
        ' executable path.
        If Not File.Exists(path) Then File.Copy("/bin/sleep", path)
        ' With UseShellExecute off, StartInfo.FileName stays the full path that Line and the scans
        ' compare; the 600 argument keeps sleep alive throughout the test.
        Dim bot As Process = Process.Start(New ProcessStartInfo(path, "600") With {.UseShellExecute = False})
        Started.Add(bot)
        Return bot
    End Function

    Private Shared Function Line(ByVal bot As Process) As String
        Return "[" & bot.Id & "] " & IO.Path.GetFileName(bot.StartInfo.FileName) & ": " & bot.StartInfo.FileName & vbCrLf
    End Function

    Private Shared Sub SetRun(ByVal root As RegistryKey, ByVal name As String, ByVal value As String)
        Using key As RegistryKey = root.CreateSubKey(Run & "\")
            key.SetValue(name, value)
            ' Flush writes the value to the store before the form reads it.
            key.Flush()
        End Using
    End Sub

    Private Shared Function Scan(ByVal button As String) As String
        Using form As New pcbtkill.Form3()
            form.Show()
            Click(form, button)
            Dim results As ListBox = form.Controls.Find("Results", True)(0)
            Return results.Items.Cast(Of String)().Single()
        End Using
    End Function

    Private Shared Sub Click(ByVal form As Form, ByVal name As String)
        Dim button As Button = form.Controls.Find(name, True)(0)
        button.PerformClick()
    End Sub

    Private Shared Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function
End Class
