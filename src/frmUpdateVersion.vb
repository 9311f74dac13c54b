Imports System.IO
Imports System.Net
Imports System.Threading
Imports System.Xml.Serialization
Public Class frmUpdateVersion
    ''' <summary>
    ''' Name of the file being downloaded. The background thread sets it and Timer1_Tick reads it,
    ''' so it holds a file name relative to the working directory.
    ''' </summary>
    Public CurrentDownLoadFile As String
    ''' <summary>
    ''' Version of the installed executable. Empty means no installed copy, which makes
    ''' UpdateVersion fetch every listed file that is not yet present.
    ''' </summary>
    Dim mCurrentVersion As String = String.Empty
    Dim Resources As System.Resources.ResourceManager

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Resources = New System.Resources.ResourceManager(Me.GetType())
        ' Every 500 ms Timer1 shows how large the file being downloaded has grown.
        Timer1.Interval = 500
        Timer1.Enabled = True
        If Not File.Exists("ValtaTec.ResourceManager.exe") Then
            lblCurrentVersion.Text = "First Using"
            mCurrentVersion = String.Empty
        Else
            If File.Exists("ValtaTec.ResourceManager1.exe") Then
                File.SetAttributes("ValtaTec.ResourceManager1.exe", FileAttributes.Normal)
            End If
            ' The executable is copied and only the copy is loaded, so the original file is not
            ' the one held by the load while the update may replace it.
            File.Copy("ValtaTec.ResourceManager.exe", "ValtaTec.ResourceManager1.exe", True)
            Dim ass As Reflection.Assembly = Reflection.Assembly.LoadFrom("ValtaTec.ResourceManager1.exe")
            Dim assemblyNameParts() As String = ass.FullName.Split(","c)
            Dim currentVersion() As String = assemblyNameParts(1).Split("="c)
            lblCurrentVersion.Text = currentVersion(1)
            ass = Nothing
            mCurrentVersion = currentVersion(1)
        End If
        ' The download runs on its own thread so the form keeps painting, which is why the labels
        ' and DialogResult are changed through Invoke.
        Dim BackgroundThread As New Thread(New ThreadStart(AddressOf UpdateVersion))
        BackgroundThread.Start()
    End Sub
    Public Sub UpdateVersion()

        Dim myWebClient As New WebClient()
        Dim LocalDirectory As String = Environment.CurrentDirectory

        ' Deleting the old manifest first means the File.Exists check after DownloadFile can only
        ' find the freshly downloaded copy.
        If File.Exists(LocalDirectory & "/VersionUpdateForGlobal.xml") Then _
            File.Delete(LocalDirectory & "/VersionUpdateForGlobal.xml")

        Try
            myWebClient.DownloadFile("Http://updates.example/ResourceCenter/VersionUpdateForGlobal.xml", LocalDirectory & "/VersionUpdateForGlobal.xml")
            If File.Exists(LocalDirectory & "/VersionUpdateForGlobal.xml") Then
                Dim xs As New XmlSerializer(GetType(VersionUpdateForGlobal))
                Dim fs As New FileStream(LocalDirectory & "/VersionUpdateForGlobal.xml", FileMode.Open)
                Dim version As VersionUpdateForGlobal = CType(xs.Deserialize(fs), VersionUpdateForGlobal)
                fs.Close()
                ' Version compares part by part, so "1.10.0" counts as newer than "1.9.0", where a
                ' string comparison would disagree. A NewVersion that cannot be parsed throws into
                ' the Catch below.
                If mCurrentVersion = String.Empty OrElse New Version(version.NewVersion) > New Version(mCurrentVersion) Then
                    For Each newFile As VersionUpdateForGlobal.UpdateFile In version.NewVersionFileCollection
                        ' Files that already exist are skipped. So is any name whose full path
                        ' lands outside the working directory, such as "../x.dll".
                        If Not File.Exists(LocalDirectory & "/" & newFile.FileName) AndAlso Path.GetFullPath(LocalDirectory & "/" & newFile.FileName).StartsWith(Path.GetFullPath(LocalDirectory & "/")) Then
                            Me.Invoke(Sub()
                                          lblNewVersion.Text = version.NewVersion
                                          lblFileName.Text = newFile.FileName
                                          lblFileSize.Text = newFile.Size.ToString("d") & " KB"
                                      End Sub)
                            ' Set before the download starts so Timer1_Tick can report the file's
                            ' size while it grows.
                            CurrentDownLoadFile = newFile.FileName
                            myWebClient.DownloadFile("http://updates.example/ResourceCenter/" & newFile.FileName, LocalDirectory & "/" & newFile.FileName)
                            ' A downloaded .zip is extracted into the working directory. If
                            ' extraction throws, the archive is deleted.
                            If newFile.FileName.EndsWith(".zip") Then
                                Try
                                    Zip.UnZip(LocalDirectory & "\" & newFile.FileName, LocalDirectory)
                                Catch ex As Exception
                                    File.Delete(LocalDirectory & "\" & newFile.FileName)
                                End Try
                            End If
                        End If
                    Next
                End If
            End If
            ' Setting DialogResult closes the modal form and reports success to whoever showed it.
            Me.Invoke(Sub() Me.DialogResult = DialogResult.OK)
        Catch ex As Exception
            ' Any failure in the download or parsing shows the error text, and End then stops the
            ' whole application.
            MsgBox(Resources.GetString("Message_Sorry_error_happened_when_updating_version__77_1") & ex.Message)
            End
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Not File.Exists(CurrentDownLoadFile) Then
            lblDownLoadSize.Text = String.Empty
        Else
            Dim downLoadFileInfo As New FileInfo(CurrentDownLoadFile)
            ' Bytes divided by 1024 give KB. CType to Int32 rounds to even, so 1536 bytes (1.5)
            ' shows as "2 KB".
            lblDownLoadSize.Text = CType(downLoadFileInfo.Length / 1024, Int32).ToString() & " KB"
        End If
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Me.Enabled = False
        If Me.Enabled = False Then
            Exit Sub
        End If
        UpdateVersion()
    End Sub
End Class
