' Stand-in for the Windows Scripting Runtime (Scripting.FileSystemObject, a COM library that this
' machine cannot have). It holds only the members that Mimeria calls and does their work through
' System.IO. Paths are written with "\"; they are turned into this system's separator first,
' since Mono's existence checks and listings do not do that themselves.
Public Class FileSystemObject

    Private Shared Function LocalPath(ByVal strPath As String) As String
        Return strPath.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function

    Public Function FileExists(ByVal FileSpec As String) As Boolean
        Return IO.File.Exists(LocalPath(FileSpec))
    End Function

    Public Function FolderExists(ByVal FolderSpec As String) As Boolean
        Return IO.Directory.Exists(LocalPath(FolderSpec))
    End Function

    Public Function GetFolder(ByVal FolderPath As String) As Folder
        If Not FolderExists(FolderPath) Then
            Throw New IO.DirectoryNotFoundException(FolderPath)
        End If
        Return New Folder(LocalPath(FolderPath))
    End Function

    Public Sub CopyFile(ByVal Source As String, ByVal Destination As String, Optional ByVal OverWriteFiles As Boolean = True)
        IO.File.Copy(LocalPath(Source), LocalPath(Destination), OverWriteFiles)
    End Sub

    ''' <summary>
    ''' Force also deletes a read-only file. A missing file raises, as the COM library does.
    ''' </summary>
    Public Sub DeleteFile(ByVal FileSpec As String, Optional ByVal Force As Boolean = False)
        Dim strFile As String = LocalPath(FileSpec)
        If Not IO.File.Exists(strFile) Then
            Throw New IO.FileNotFoundException(FileSpec)
        End If
        If Force Then
            IO.File.SetAttributes(strFile, IO.FileAttributes.Normal)
        End If
        IO.File.Delete(strFile)
    End Sub
End Class

Public Class Folder
    Private ReadOnly mPath As String

    Friend Sub New(ByVal strPath As String)
        mPath = strPath
    End Sub

    Public ReadOnly Property Files() As List(Of File)
        Get
            Dim colFiles As New List(Of File)
            For Each strFile As String In IO.Directory.GetFiles(mPath)
                colFiles.Add(New File(IO.Path.GetFileName(strFile)))
            Next
            Return colFiles
        End Get
    End Property
End Class

Public Class File
    Private ReadOnly mName As String

    Friend Sub New(ByVal strName As String)
        mName = strName
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return mName
        End Get
    End Property
End Class
