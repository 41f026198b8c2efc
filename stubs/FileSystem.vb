' Stand-in for a part of Visual Basic's runtime, built only off Windows: under Mono,
' My.Computer.FileSystem.DeleteFile throws DirectoryNotFoundException for an existing file.
' This gives My.Computer a FileSystem with the members the program calls, each handed on to
' Microsoft.VisualBasic.FileIO.FileSystem, which works there.
Namespace My

    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property FileSystem As New MonoFileSystem
    End Class

    Friend Class MonoFileSystem
        Public Function FileExists(ByVal file As String) As Boolean
            Return Microsoft.VisualBasic.FileIO.FileSystem.FileExists(file)
        End Function

        Public Sub WriteAllText(ByVal file As String, ByVal text As String, ByVal append As Boolean)
            Microsoft.VisualBasic.FileIO.FileSystem.WriteAllText(file, text, append)
        End Sub

        Public Sub DeleteFile(ByVal file As String, Optional ByVal showUI As FileIO.UIOption = FileIO.UIOption.OnlyErrorDialogs, Optional ByVal recycle As FileIO.RecycleOption = FileIO.RecycleOption.DeletePermanently)
            Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(file, showUI, recycle)
        End Sub
    End Class
End Namespace
