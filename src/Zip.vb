Imports System.IO
Imports System.IO.Compression
Public Module Zip
    Public Sub UnZip(ByVal zipFileName As String, ByVal folder As String)
        Using archive As ZipArchive = ZipFile.OpenRead(zipFileName)
            For Each entry As ZipArchiveEntry In archive.Entries
                Dim target As String = Path.GetFullPath(Path.Combine(folder, entry.FullName))
                If Not target.StartsWith(Path.GetFullPath(folder & "/")) Then Continue For
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                If entry.Name <> String.Empty Then entry.ExtractToFile(target, True)
            Next
        End Using
    End Sub
End Module
