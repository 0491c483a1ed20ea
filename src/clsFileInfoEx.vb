' Wraps a FileInfo for a path, retrying with the path cut to its first 259 characters if
' construction fails, and shows the file name as its text.
Imports System.IO

Public Class clsFileInfoEx
    Public FileInfo As System.IO.FileInfo = Nothing
    Public Sub New(ByVal Path As String)
        Try
            FileInfo = New System.IO.FileInfo(Path)
        Catch ex As Exception
            FileInfo = New System.IO.FileInfo(Path.Substring(0, 259))
        End Try
    End Sub
    Public Overrides Function ToString() As String
        Return FileInfo.Name
    End Function
End Class
