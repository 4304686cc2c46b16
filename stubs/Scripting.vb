' Stand-in for the COM class Scripting.FileSystemObject (Microsoft Scripting Runtime), which
' CreateObject finds by its ProgId. It does the file work with System.IO on Windows-style paths.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.Scripting
    <ProgId("Scripting.FileSystemObject")> Public Class FileSystemObject
        Public Function FileExists(ByVal FileSpec As String) As Boolean
            Return File.Exists(PelveRia.WinPath.ToLocal(FileSpec))
        End Function

        Public Sub CopyFile(ByVal Source As String, ByVal Destination As String, Optional ByVal OverWriteFiles As Boolean = True)
            File.Copy(PelveRia.WinPath.ToLocal(Source), PelveRia.WinPath.ToLocal(Destination), OverWriteFiles)
        End Sub

        Public Sub DeleteFile(ByVal FileSpec As String)
            File.Delete(PelveRia.WinPath.ToLocal(FileSpec))
        End Sub

        Public Function GetAbsolutePathName(ByVal Path As String) As String
            Return IO.Path.GetFullPath(PelveRia.WinPath.ToLocal(Path))
        End Function

        ''' <summary>The root of an absolute path.</summary>
        Public Function GetDriveName(ByVal Path As String) As String
            Return IO.Path.GetPathRoot(Path)
        End Function

        Public Function GetDrive(ByVal DriveSpec As String) As DriveInfo
            Return New DriveInfo(DriveSpec)
        End Function
    End Class
End Namespace
