Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Xunit

' A copy of this assembly (version 3.2.1.0) stands in for the main program: started, it leaves a mark in its folder.
Public Module Program
    Public Sub Main()
        File.WriteAllText("HandedOver.txt", String.Empty)
    End Sub
End Module

' One class: xunit runs its tests one after another, as the shared current directory and the UI thread need.
Public Class UpdateTests
    Const MainProgram As String = "ValtaTec.ResourceManager.exe"
    Shared ReadOnly Served As String = StartServer()

    ' The update server's stand-in serves a temporary folder, reached through the proxy setting.
    Shared Function StartServer() As String
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "ResourceCenter")).FullName
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        UpdateServer.UpdateServer.Start(Path.GetDirectoryName(folder), port)
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", port)
        Return folder
    End Function

    ' A new empty program folder as the current directory, and a served manifest of the version listing the files.
    Shared Sub Prepare(ByVal version As String, ByVal withMainProgram As Boolean, ByVal ParamArray files As String())
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        If withMainProgram Then File.Copy(GetType(UpdateTests).Assembly.Location, MainProgram)
        Dim listed As String = String.Empty
        For Each name As String In files
            listed &= "<UpdateFile><FileName>" & name & "</FileName><Size>2</Size></UpdateFile>"
        Next
        File.WriteAllText(Path.Combine(Served, "VersionUpdateForGlobal.xml"), "<?xml version=""1.0""?><VersionUpdateForGlobal><NewVersion>" &
            version & "</NewVersion><NewVersionFileCollection>" & listed & "</NewVersionFileCollection></VersionUpdateForGlobal>")
    End Sub

    Shared Function ShowUpdate() As frmUpdateVersion
        Dim form As New frmUpdateVersion()
        Dim offUIThread As Boolean
        Dim check As EventHandler = Sub() offUIThread = offUIThread OrElse form.InvokeRequired
        AddHandler form.Controls("lblFileName").TextChanged, check
        AddHandler form.FormClosing, Sub() check(Nothing, Nothing)
        Assert.Equal(DialogResult.OK, form.ShowDialog())
        Assert.False(offUIThread)
        Return form
    End Function

    ' Runs the UI thread's messages until the condition holds, for 20 seconds at most.
    Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(20)
        While Not condition() AndAlso Now < until
            Application.DoEvents()
            Thread.Sleep(50)
        End While
    End Sub

    <Fact>
    Sub ShowsInstalledVersion()
        Prepare("3.2.1.0", False)
        Assert.Equal("First Using", ShowUpdate().Controls("lblCurrentVersion").Text)
        Prepare("3.2.1.0", True)
        Assert.Equal("3.2.1.0", ShowUpdate().Controls("lblCurrentVersion").Text)
    End Sub

    <Fact>
    Sub DownloadsMissingFilesOnlyWhenVersionIsNewer()
        File.WriteAllText(Path.Combine(Served, "New.txt"), "new")
        File.WriteAllText(Path.Combine(Served, "Kept.txt"), "new")
        Dim outside As String = Path.Combine("..", Path.GetRandomFileName())
        File.WriteAllText(Path.Combine(Served, outside), "new")
        Prepare("3.2.1.1", True, "New.txt", "Kept.txt", outside)
        File.WriteAllText("Kept.txt", "old")
        Dim form As frmUpdateVersion = ShowUpdate()
        Assert.Equal("new", File.ReadAllText("New.txt"))
        Assert.Equal("old", File.ReadAllText("Kept.txt"))
        Assert.Equal("3.2.1.1", form.Controls("lblNewVersion").Text)
        Assert.Equal("New.txt", form.Controls("lblFileName").Text)
        Assert.Equal("2 KB", form.Controls("lblFileSize").Text)
        Assert.False(File.Exists(outside))

        Prepare("3.2.1.0", True, "New.txt")
        ShowUpdate()
        Assert.False(File.Exists("New.txt"))

        Prepare("10.0.0.0", True, "New.txt")
        ShowUpdate()
        Assert.True(File.Exists("New.txt"))
    End Sub

    <Fact>
    Sub UnpacksZipOverOlderFilesAndDeletesBrokenZip()
        Dim outside As String = "../" & Path.GetRandomFileName()
        Using archive As ZipArchive = ZipFile.Open(Path.Combine(Served, "Package.zip"), ZipArchiveMode.Create)
            For Each name As String In {"Old.txt", "Docs/Notes.txt", outside}
                Using writer As New StreamWriter(archive.CreateEntry(name).Open())
                    writer.Write("new")
                End Using
            Next
        End Using
        File.WriteAllText(Path.Combine(Served, "Broken.zip"), "not a zip")
        Prepare("3.2.1.1", False, "Package.zip", "Broken.zip")
        File.WriteAllText("Old.txt", "old")
        ShowUpdate()
        Assert.Equal("new", File.ReadAllText("Old.txt"))
        Assert.Equal("new", File.ReadAllText(Path.Combine("Docs", "Notes.txt")))
        Assert.False(File.Exists(outside))
        Assert.False(File.Exists("Broken.zip"))
    End Sub

    <Fact>
    Sub ShowsDownloadedSize()
        File.WriteAllBytes(Path.Combine(Served, "Big.bin"), New Byte(5 * 1024 - 1) {})
        Prepare("3.2.1.1", False, "Big.bin")
        Dim form As frmUpdateVersion = ShowUpdate()
        WaitFor(Function() form.Controls("lblDownLoadSize").Text = "5 KB")
        Assert.Equal("5 KB", form.Controls("lblDownLoadSize").Text)
    End Sub

    <Fact>
    Sub SplashRunsUpdateThenHandsOverToMainProgram()
        Prepare("3.2.1.0", True)
        Application.Run(New SplashScreen())
        WaitFor(Function() File.Exists("HandedOver.txt"))
        Assert.True(File.Exists("HandedOver.txt"))
    End Sub
End Class
