' File-system helpers built on System.IO: they check whether folders and files exist, create
' folders, read file sizes, and clear attributes. CreateFolder and FilesAtt first test for
' existence, while FileDelete acts directly on the path it is given.
Namespace CLS
Public Class Files
    'Verifica Esistenza Directory
    Function FolderExist(ByVal folder As String) As Boolean
        Dim FLD As New System.IO.DirectoryInfo(folder)
        FolderExist = FLD.Exists
    End Function

    'Crea Directory
    Sub CreateFolder(ByVal Folder As String)
        ' Returning early when the folder exists leaves an existing directory untouched.
        If FolderExist(Folder) Then Exit Sub
        Dim FLD As New System.IO.DirectoryInfo(Folder)
        FLD.Create()
    End Sub

    'Verifica Esistenza File
    Function FileExist(ByVal File As String) As Boolean
        Dim FLE As New System.IO.FileInfo(File)
        FileExist = FLE.Exists
    End Function

    'Verifica Lughezza File
    Function FileLength(ByVal File As String) As Long
        Dim FLE As New System.IO.FileInfo(File)
        FileLength = FLE.Length
    End Function

    'Cancella File
    Sub FileDelete(ByVal file As String)
        ' Read-only or other attributes are reset to Normal first, because File.Delete refuses to
        ' remove a read-only file.
        System.IO.File.SetAttributes(file, System.IO.FileAttributes.Normal)
        System.IO.File.Delete(file)
    End Sub

    'Cancella File Attributo
    Sub FilesAtt(ByVal file As String)
        If FileExist(file) Then
            System.IO.File.SetAttributes(file, System.IO.FileAttributes.Normal)
        End If


    End Sub

End Class
End namespace
