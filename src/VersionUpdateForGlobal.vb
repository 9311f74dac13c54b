Public Class VersionUpdateForGlobal
    Public NewVersion As String
    Public NewVersionFileCollection As New List(Of UpdateFile)

    Public Class UpdateFile
        Public FileName As String
        Public Size As Integer
    End Class
End Class
