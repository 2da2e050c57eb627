''' <summary>
''' Stand-in for the Windows Scripting Runtime's FileSystemObject, which has no COM class here.
''' CreateObject("Scripting.FileSystemObject") finds it by its ProgId. It holds only the members
''' that the dialogs call, doing the file work with System.IO.
''' </summary>
<System.Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject

    Public Sub DeleteFile(ByVal FileSpec As String)
        System.IO.File.Delete(FileSpec)
    End Sub

    Public Sub MoveFile(ByVal Source As String, ByVal Destination As String)
        System.IO.File.Move(Source, Destination)
    End Sub

End Class
