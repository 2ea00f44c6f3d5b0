' Stand-in for the image sites that the program uploads to, which can't be reached here. The
' program reaches it through its proxy setting (http_proxy, or WebRequest.DefaultWebProxy), so the
' sites' own addresses stay in the program. Usage: Sites PORT FOLDER. Each uploaded image is
' stored in FOLDER under a name derived from its bytes, one line is printed for it (site, stored
' file, byte count), and each caller gets the answer that its code reads.

Module Sites

    Private Folder As String

    Sub Main(ByVal args() As String)
        Folder = args(1)
        Directory.CreateDirectory(Folder)
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://*:" & args(0) & "/")
        listener.Start()
        Do
            Dim context = listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                Console.Error.WriteLine(ex)
                context.Response.StatusCode = 500
            End Try
            context.Response.Close()
        Loop
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim request = context.Request
        Dim body As Byte()
        Using buffer As New MemoryStream()
            request.InputStream.CopyTo(buffer)
            body = buffer.ToArray()
        End Using
        Dim reply As String
        Select Case request.Url.Host & request.Url.AbsolutePath
            Case "imgur.com/api/upload"
                Dim image = HttpUtility.ParseQueryString(Encoding.ASCII.GetString(body))("image")
                reply = "<rsp stat=""ok""><original_image>http://i.imgur.com/" & Store("imgur", Convert.FromBase64String(image)) & ".jpg</original_image></rsp>"
            Case "www.team-aaz.com/up-pics/"
                Dim file = Part(body, request.ContentType, "fichier")
                If file Is Nothing Then
                    reply = "<html><body>Aucun fichier.</body></html>"
                Else
                    reply = "<html><body>Forum : [img]www.team-aaz.com/up-pics/images/" & Store("up-pics", file) & ".jpg[/img]</body></html>"
                End If
            Case "www.imageshack.us/upload_api.php"
                Dim file = Part(body, request.ContentType, "file")
                reply = "<imginfo><links><image_link>http://imageshack.us/img/" & Store("imageshack", file) & ".jpg</image_link></links></imginfo>"
            Case Else
                context.Response.StatusCode = 404
                reply = ""
        End Select
        Dim bytes = Encoding.UTF8.GetBytes(reply)
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
    End Sub

    ''' <summary>Stores the image as NAME.jpg, NAME taken from its SHA-1, and returns NAME.</summary>
    Private Function Store(ByVal site As String, ByVal image As Byte()) As String
        Dim name As String
        Using sha1 = Security.Cryptography.SHA1.Create()
            name = BitConverter.ToString(sha1.ComputeHash(image), 0, 6).Replace("-", "").ToLowerInvariant()
        End Using
        Dim stored = Path.Combine(Folder, name & ".jpg")
        File.WriteAllBytes(stored, image)
        Console.WriteLine(site & " " & stored & " " & image.Length)
        Return name
    End Function

    ''' <summary>
    ''' The content of the multipart/form-data part with that name, or Nothing. Header lines may
    ''' end in CRLF or in LF alone: under Mono, StringBuilder.AppendLine writes LF.
    ''' </summary>
    Private Function Part(ByVal body As Byte(), ByVal contentType As String, ByVal name As String) As Byte()
        Dim latin1 = Encoding.GetEncoding(28591)
        Dim boundary = "--" & contentType.Substring(contentType.IndexOf("boundary=") + "boundary=".Length)
        For Each piece In latin1.GetString(body).Split({boundary}, StringSplitOptions.None)
            Dim headersEnd = Regex.Match(piece, "\r?\n\r?\n")
            If headersEnd.Success AndAlso piece.Substring(0, headersEnd.Index).Contains("name=""" & name & """") Then
                Return latin1.GetBytes(Regex.Replace(piece.Substring(headersEnd.Index + headersEnd.Length), "\r?\n\z", ""))
            End If
        Next
        Return Nothing
    End Function

End Module
