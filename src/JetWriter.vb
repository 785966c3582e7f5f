''' <summary>
''' Writes lines of text to a file: call OpenFile first, then WriteFile for each line, then
''' CloseFile to flush and release the shared writer.
''' </summary>
Public Class JetWriter
    Dim sw As System.IO.StreamWriter
    Public Function OpenFile(ByVal FileName As String) As Boolean
        sw = New System.IO.StreamWriter(FileName)
        Return True
    End Function
    Public Function WriteFile(ByVal FileData As String) As Boolean
        sw.WriteLine(FileData)
        Return True
    End Function
    Public Function CloseFile() As Boolean
        sw.Close()
        Return True
    End Function
End Class
