' Stand-in for the outside ImageShack client that Form1 calls, which no package registry serves.
' It holds only the members that Form1 uses: the file goes as multipart/form-data to ImageShack's
' upload API, and each element of the XML reply is kept under its name in ResultList.

Public Class ImageShackUploader

    Public Enum ResizingOptions
        resample
    End Enum

    Private ReadOnly Key As String

    Public Sub New(ByVal Key As String)
        Me.Key = Key
    End Sub

    Public Function UploadFileToImageShack(ByVal Path As String, ByVal Resizing As ResizingOptions) As UploadResult
        Using client As New System.Net.WebClient()
            client.QueryString.Add("key", Key)
            client.QueryString.Add("optimage", Resizing.ToString())
            ' UploadFile sends the file as the "file" part of a multipart/form-data body.
            Dim reply As Byte() = client.UploadFile("http://www.imageshack.us/upload_api.php", Path)
            Dim result As New UploadResult
            For Each element In XDocument.Parse(System.Text.Encoding.UTF8.GetString(reply)).Descendants()
                If Not element.HasElements Then result.ResultList(element.Name.LocalName) = element.Value
            Next
            Return result
        End Using
    End Function

End Class

Public Class UploadResult
    Public ReadOnly Property ResultList As New Dictionary(Of String, String)
End Class
