' Shows an image whose path comes from the command line, can shrink it to a chosen width and
' height, and saves a JPEG copy to a fixed temp path. It then uploads an image file to one of
' three image hosts on BackgroundWorker1, picked by the mutually exclusive CheckBox1–3. DoWork
' appends the returned link to two files in a per-user NCAPT folder: list.txt keeps a history with
' "|" after each link, and lien.txt gets the bare link. Button3 deletes lien.txt before it starts
' the worker, so RunWorkerCompleted reads back only the new link and shows it in the labels and on
' the clipboard. The nested MultipartFormDataBodyCreator, FieldList and Field types build the
' multipart body for the third host. The uploads read the path in TextBox1, not the JPEG that
' Button3 writes.
Imports System.Media
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Net
Imports System.Web

Public Class Form1

    Private Monimage As Image
    ''' <summary>
    ''' Holds either the thumbnail made by Button3 or the image currently shown, and is the object
    ''' that gets saved as the temp JPEG.
    ''' </summary>
    Private Monimage_mini As image
    Private fichier_image As String
    Private pbL As Integer 'Largeur de la picturebox originelle 
    Private pbH As Integer 'Hauteur de la picturebox originelle
    Private pbTop As Integer 'Position supporieure de la picturebox originelle
    Private pbLeft As Integer 'Position latérale de la picturebox originelle
    Private WithEvents OFD As Object
    Private WithEvents FSo As Object


    ''' <summary>
    ''' Height follows width only while the proportion box is checked; otherwise the two values are
    ''' set independently.
    ''' </summary>
    Private Sub DimL_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DimL.ValueChanged
        If CBprop.Checked Then proportion_mini()
    End Sub

    Private Sub CBprop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBprop.CheckedChanged
        ' sender is CBprop here, read late-bound; locking disables DimH so that only DimL drives
        ' the size.
        If sender.checked = True Then
            DimH.Enabled = False
            proportion_mini()
        Else
            DimH.Enabled = True
        End If
    End Sub

    Private Sub proportion_mini()
        ' Garder les proportions
        Try
            ' Example: for an 800x600 image with DimL at 400, the height becomes 400/800*600 =
            ' 300. The empty Catch covers a missing image and a result outside DimH's allowed
            ' range, and DimH then keeps its old value.
            DimH.Value = (DimL.Value / PictureBox1.Image.Width) * PictureBox1.Image.Height
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RedimPB(L As Integer, H As Integer)
        ' Comme son nom l'indique, va redimesionner la picturebox.
        'Ici: en conservant les proportions.
        If L > H Then
            PictureBox1.Width = pbL
            PictureBox1.Height = (pbL / L) * H
            PictureBox1.Left = pbLeft
            PictureBox1.Top = pbTop + (pbH - PictureBox1.Height) / 2
        Else
            PictureBox1.Width = (pbH / H) * L
            PictureBox1.Height = pbH
            PictureBox1.Left = pbLeft + (pbL - PictureBox1.Width) / 2
            PictureBox1.Top = pbTop
        End If
    End Sub


    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing this form by any route other than Application.Exit ends the whole application,
        ' and the tray icon is hidden so that it does not linger after exit.
        If e.CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
        niMain.Visible = False
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Visible = True
        Dim folder As String

        ' If several arguments are given, the last one wins; with none, TextBox2 keeps its
        ' designer text.
        For Each argument In My.Application.CommandLineArgs
            TextBox2.Text = argument

        Next
        PictureBox1.ImageLocation = TextBox2.Text
        ' The same folder holds list.txt and lien.txt, which the upload and completion handlers
        ' build from the same path pieces; CreateDirectory does nothing if the folder already
        ' exists.
        folder = My.Application.GetEnvironmentVariable("UserProfile") & "\AppData\local" & "\NCAPT"
        My.Computer.FileSystem.CreateDirectory(folder)
        ' Setting these fires the CheckedChanged handlers, which clear the partner boxes, so the
        ' defaults are the full-size image and the second upload target.
        CheckBox6.Checked = True
        CheckBox2.Checked = True
        Me.Width = 530
        Me.Height = 161
        If CheckBox1.Checked Then CheckBox1.Checked = True
        If CheckBox2.Checked Then CheckBox2.Checked = True
    End Sub

    Public Function ToBase64Image(ByVal path As String) As String
        ' Using disposes the loaded Image after encoding, which releases its hold on the file.
        Using source As Image = Image.FromFile(path)
            Return ToBase64Image(source)
        End Using
    End Function

    Public Function ToBase64Image(ByVal image As Image) As String
        Using ms As New IO.MemoryStream() 'using will dispose (and free) the object 
            ' The image is re-encoded as JPEG whatever its source format, and the bytes become a
            ' base64 string for the form-encoded post in DoWork.
            image.Save(ms, Drawing.Imaging.ImageFormat.Jpeg)
            Dim theImage As String = Convert.ToBase64String(ms.ToArray())
            ms.Close()
            Return theImage
        End Using
    End Function

    Public Class MultipartFormDataBodyCreator
        ''' <summary>
        ''' The same value is sent in the Content-Type header when the request is built, so the body
        ''' and header stay matched only if this property is read after Create, as DoWork does.
        ''' </summary>
        Public Property Boundary As String = "-----------------768299458641184676334"
        Public Property Fields As New FieldList

        ''' <summary>
        ''' Each field becomes "--boundary", a Content-Disposition line, a blank line and the value.
        ''' A text field named x with value v gives "--B CRLF Content-Disposition: form-data;
        ''' name="x" CRLF CRLF v CRLF". The body ends with "--B--" and a CRLF.
        ''' </summary>
        Public Function Create() As Byte()
            Dim ascii As New ASCIIEncoding

            Dim BodyBuffer() As Byte = New Byte() {} 'Buffer for our new body, without the last boundary

            For Each element As Field In Fields 'Loops through each Field

                Dim sb As New StringBuilder()
                Dim StringToAppendBuffer() As Byte

                'Appends the Boundary
                sb.AppendLine("--" & Boundary)

                'Appends the Content Disposition and the Name
                sb.Append("Content-Disposition: form-data; name=""" & element.Name & """")

                ' A file field also gets a filename (the last path segment) and a fixed image/jpg
                ' content type, whatever the file really is, and its raw bytes follow the header.
                If element.IsFileField Then 'Does element contains a file

                    'Appends the FileName
                    sb.AppendLine("; filename=""" & Path.GetFileName(element.Value) & """")
                    'Appends the Content Type
                    sb.AppendLine("Content-Type: image/jpg" & vbNewLine)

                    ' ASCII encoding gives one byte for each ordinary character, so sb.Length is
                    ' the byte offset where the file bytes are copied in.
                    StringToAppendBuffer = ascii.GetBytes(sb.ToString())

                    'Reads the byte array of the file we want to append
                    Dim FileBuffer() As Byte = System.IO.File.ReadAllBytes(element.Value)

                    'Resizes the body buffer so it can countain the file we want to append
                    Array.Resize(StringToAppendBuffer, StringToAppendBuffer.Length + FileBuffer.Length)
                    'Copys the File Byte array to our StringToAppendBuffer, appending the file at its end
                    Array.Copy(FileBuffer, 0, StringToAppendBuffer, sb.Length, FileBuffer.Length)
                    'Resizes the body again for countaining a newline at the end of the new buffer (WebKitFormBoundary doesent recognize the file ending without it
                    Array.Resize(StringToAppendBuffer, StringToAppendBuffer.Length + 2)
                    'Copys the newline in a string to our StringToAppendBuffer, appending it at its uncounted end
                    Array.Copy(ascii.GetBytes(vbNewLine), 0, StringToAppendBuffer, StringToAppendBuffer.Length - 2, 2)
                Else
                    'No file to append, so we end this line
                    sb.AppendLine("")

                    'Appends the value to our StringBuilder
                    sb.AppendLine(vbNewLine & element.Value)

                    'Saves the StringBuiler Bytes into our AppendingBuffer
                    'Now we have our complete body field as bytes
                    StringToAppendBuffer = ascii.GetBytes(sb.ToString())
                End If

                'Resizes our body buffer for countaining our new field
                Array.Resize(BodyBuffer, BodyBuffer.Length + StringToAppendBuffer.Length)

                'Append our AppendingBuffer to our body buffer
                Array.Copy(StringToAppendBuffer, 0, BodyBuffer, BodyBuffer.Length - StringToAppendBuffer.Length, StringToAppendBuffer.Length)
            Next
            'Resizes the body buffer for our LastBoundary
            Dim LastBoundary() As Byte = ascii.GetBytes("--" & Boundary & "--" & vbNewLine)
            Array.Resize(BodyBuffer, BodyBuffer.Length + LastBoundary.Length)

            'Adds the Last Boundary and we are done
            Array.Copy(LastBoundary, 0, BodyBuffer, BodyBuffer.Length - LastBoundary.Length, LastBoundary.Length)

            ' The caller sets ContentLength to this array's Length, so no bytes may be added after
            ' this point.
            Return BodyBuffer

        End Function

    End Class
    Public Class FieldList
        Inherits List(Of Field)

        ''' <summary>
        ''' Wraps name and value in a Field; IsFileField true means Value is a file path read only
        ''' when Create runs.
        ''' </summary>
        Public Overloads Sub Add(ByVal Name As String, ByVal Value As String, Optional ByVal IsFileField As Boolean = False)
            MyBase.Add(New Field(Name, Value, IsFileField))
        End Sub

        Public Overloads Sub Insert(ByVal Index As Integer, ByVal Name As String, ByVal Value As String, Optional ByVal IsFileField As Boolean = False)
            MyBase.Insert(Index, New Field(Name, Value, IsFileField))
        End Sub

    End Class
    ''' <summary>
    ''' Plain holder: Name is the form field name, and Value is either literal text or, when
    ''' IsFileField is set, a path to read.
    ''' </summary>
    Public Class Field
        Public Sub New()
        End Sub

        Public Sub New(ByVal Name As String, ByVal Value As String, Optional ByVal IsFileField As Boolean = False)
            Me.Name = Name
            Me.Value = Value
            Me.IsFileField = IsFileField
        End Sub
        Public Name As String = ""
        Public Value As String = ""
        Public IsFileField As Boolean = False
    End Class

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' The controls disabled here are re-enabled only in RunWorkerCompleted, when a link line
        ' is found there or the upload failed.
        PictureBox2.Visible = True
        Button6.Enabled = False
        Button3.Enabled = False
        DimL.Enabled = False
        DimH.Enabled = False

        ' Deleting first means that if neither save below runs or succeeds, no older copy of the
        ' JPEG is left at this path.
        Try
            If My.Computer.FileSystem.FileExists("c:\windows\temp\dratelor.jpg") Then
                File.Delete("c:\windows\temp\dratelor.jpg")
            End If
        Catch
        End Try
        Try
            If CheckBox5.Checked = True Then
                ' CInt rounds the dimension values. Any failure is swallowed, and Save comes last,
                ' so a failure leaves no new file.
                Monimage_mini = PictureBox1.Image.GetThumbnailImage(CInt(DimL.Value), CInt(DimH.Value), Nothing, IntPtr.Zero)
                ' The box now shows the thumbnail, so a later click works from the reduced image.
                PictureBox1.Image = Monimage_mini
                Monimage_mini.Save("c:\windows\temp\dratelor.jpg", System.Drawing.Imaging.ImageFormat.Jpeg)
            End If
        Catch

        End Try
        If CheckBox6.Checked = True Then
            ' In full-size mode the displayed image is saved unchanged; CheckBox5 and CheckBox6
            ' clear each other, so normally only one of the two saves runs.
            Monimage_mini = PictureBox1.Image
            Monimage_mini.Save("c:\windows\temp\dratelor.jpg", System.Drawing.Imaging.ImageFormat.Jpeg)
        End If
        ' DoWork appends to lien.txt rather than overwriting it, so the file is removed before
        ' each start; otherwise the completion handler would also read links from earlier uploads.
        If CheckBox1.Checked Then
            If My.Computer.FileSystem.FileExists(My.Application.GetEnvironmentVariable("UserProfile") & "\AppData\local" & "\NCAPT\" & "lien.txt") Then
                Kill(My.Application.GetEnvironmentVariable("UserProfile") & "\AppData\local" & "\NCAPT\" & "lien.txt")
            End If
            PictureBox1.Visible = True
            BackgroundWorker1.RunWorkerAsync()
        End If
        If CheckBox2.Checked Then
            If My.Computer.FileSystem.FileExists(My.Application.GetEnvironmentVariable("UserProfile") & "\AppData\local" & "\NCAPT\" & "lien.txt") Then
                Kill(My.Application.GetEnvironmentVariable("UserProfile") & "\AppData\local" & "\NCAPT\" & "lien.txt")
            End If
            PictureBox1.Visible = True
            BackgroundWorker1.RunWorkerAsync()
        End If
        If CheckBox3.Checked Then
            If My.Computer.FileSystem.FileExists(My.Application.GetEnvironmentVariable("UserProfile") & "\AppData\local" & "\NCAPT\" & "lien.txt") Then
                Kill(My.Application.GetEnvironmentVariable("UserProfile") & "\AppData\local" & "\NCAPT\" & "lien.txt")
            End If
            PictureBox1.Visible = True
            BackgroundWorker1.RunWorkerAsync()
        End If

    End Sub


    Private Sub DimH_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DimH.ValueChanged


    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        ' Unchecking one mode does not check the other, so both can end up off, and then no temp
        ' JPEG is written.
        If CheckBox5.Checked = True Then CheckBox6.Checked = False
    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
        If CheckBox6.Checked = True Then CheckBox5.Checked = False
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Copies whatever the label holds, which is the plain link after a successful upload.
        Clipboard.SetText(Me.LinkLabel1.Text)
        MsgBox("le lien a été copié dans le presse papier")
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Clipboard.SetText(Me.LinkLabel2.Text)
        MsgBox("le lien a été copié dans le presse papier")
    End Sub

    Private Sub GBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GBox1.Enter

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Failures in the cleanup are ignored so that the application still exits.
        Try
            TextBox1.Dispose()

            If My.Computer.FileSystem.FileExists("c:\windows\temp\dratelor.jpg") Then
                File.Delete("c:\windows\temp\dratelor.jpg")
            End If
        Catch
        End Try
        Application.Exit()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' These three handlers make the upload targets act like radio buttons whenever one is
        ' checked.
        If CheckBox1.Checked = True Then
            CheckBox2.Checked = False
            CheckBox3.Checked = False
        End If
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            CheckBox1.Checked = False
            CheckBox3.Checked = False
        End If
    End Sub

    Private Sub GroupBox3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Enter

    End Sub


    ''' <summary>
    ''' Runs on the worker thread, and only the branch for the checked target does work. Exceptions
    ''' not caught here reach RunWorkerCompleted as e.Error, which is how a failed upload is
    ''' reported.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        If CheckBox1.Checked Then
            Dim key As String
            Dim imageData As String
            Dim postString As String
            Dim listEntry As String
            Dim post As Byte()
            Dim pathImage As String = Me.TextBox1.Text
            imageData = Me.ToBase64Image(pathImage)
            'cle api imgur
            key = "YOUR_IMGUR_API_KEY"
            ' The base64 text is URL-encoded because its '+', '/' and '=' characters would
            ' otherwise be misread in form encoding.
            postString = String.Concat("image=", HttpUtility.UrlEncode(imageData), "&key=", HttpUtility.UrlEncode(key))
            post = Encoding.UTF8.GetBytes(postString)
            Dim request As HttpWebRequest = HttpWebRequest.Create("http://imgur.com/api/upload")
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            request.UserAgent = "Mozilla/5.0 (Windows; U; MSIE 7.0; Windows NT 6.0; en-US)"
            ' After URL-encoding, the string is pure ASCII, so the UTF-8 byte count equals the
            ' character count.
            request.ContentLength = post.Length

            niMain.Icon = Icon
            niMain.Visible = True
            niMain.ShowBalloonTip(0, "DrateLor-Upload", "Upload en cours , veuillez patienter...", ToolTipIcon.Info)

            Dim requestStream As Stream = request.GetRequestStream()
            requestStream.Write(post, 0, post.Length)
            requestStream.Close()

            Dim response As HttpWebResponse = request.GetResponse()
            Dim reader As New StreamReader(response.GetResponseStream())
            Dim xmlResponse As String = reader.ReadToEnd()
            reader.Close()
            requestStream.Close()
            response.Close()
            Dim listPath As String
            listPath = My.Application.GetEnvironmentVariable("UserProfile") & "\AppData\local" & "\NCAPT\" & "list.txt"
            ' The greedy pattern without Singleline takes text from the first opening tag to the
            ' last closing tag on the same line. If the tag is absent, Value is empty, so list.txt
            ' gets a lone "|" and lien.txt gets nothing to show.
            listEntry = Regex.Match(xmlResponse, "<original_image>.*</original_image>").Value.Replace("</original_image>", "").Replace("<original_image>", "") + "|"
            File.AppendAllText(listPath, listEntry)
            Dim linkPath As String
            linkPath = My.Application.GetEnvironmentVariable("UserProfile") & "\AppData\local" & "\NCAPT\" & "lien.txt"
            Dim imagelink As String
            imagelink = Regex.Match(xmlResponse, "<original_image>.*</original_image>").Value.Replace("</original_image>", "").Replace("<original_image>", "")
            File.AppendAllText(linkPath, imagelink)


            niMain.ShowBalloonTip(1, "DrateLor-Upload", "Upload de l'image terminé......", ToolTipIcon.Info)

        End If

        If CheckBox2.Checked Then
            niMain.Icon = Icon
            niMain.Visible = True
            niMain.ShowBalloonTip(0, "Lorvotia-Upload", "Upload en cours , veuillez patienter...", ToolTipIcon.Info)

            Dim uploader As ImageShackUploader = New ImageShackUploader("")
            Dim res As UploadResult = uploader.UploadFileToImageShack(Me.TextBox1.Text, ImageShackUploader.ResizingOptions.resample)

            ' The beep signals that the uploader call has returned.
            My.Computer.Audio.PlaySystemSound(SystemSounds.Beep)

            Dim listPath As String
            listPath = My.Application.GetEnvironmentVariable("UserProfile") & "\AppData\local" & "\NCAPT\" & "list.txt"
            Dim listEntry As String
            ' This branch does the same two-file write as the first one, using the link the
            ' uploader returns.
            listEntry = res.ResultList("image_link") & "|"
            File.AppendAllText(listPath, listEntry)
            Dim linkPath As String
            linkPath = My.Application.GetEnvironmentVariable("UserProfile") & "\AppData\local" & "\NCAPT\" & "lien.txt"
            Dim imagelink As String
            imagelink = res.ResultList("image_link")
            File.AppendAllText(linkPath, imagelink)

            niMain.ShowBalloonTip(0, "Lorvotia-Upload", "Upload de l'image terminé...", ToolTipIcon.Info)
        End If

        If CheckBox3.Checked Then
            Try
                niMain.Icon = Icon
                niMain.Visible = True
                niMain.ShowBalloonTip(0, "DrateLor-Upload", "Upload sur UP YOUR PICS en cours , veuillez patienter...", ToolTipIcon.Info)

                Dim formDataCreator As New MultipartFormDataBodyCreator
                Dim dataBuffer() As Byte
                Dim boundary As String

                Dim pathImage As String = TextBox1.Text

                ' Fields are written into the body in this order, with the file as the second
                ' part.
                formDataCreator.Fields.Add(Name:="uploadtype", Value:="on")
                formDataCreator.Fields.Add(Name:="fichier", Value:=pathImage, IsFileField:=True)
                formDataCreator.Fields.Add(Name:="MAX_FILE_SIZE", Value:="5100000")
                formDataCreator.Fields.Add(Name:="refer", Value:="http://www.team-aaz.com/up-pics/")
                formDataCreator.Fields.Add(Name:="brand", Value:="")

                dataBuffer = formDataCreator.Create 'Appends the file into the body with POST method.

                ' The boundary must be the one used inside the body, or the server cannot split
                ' the parts.
                boundary = formDataCreator.Boundary 'Saves the boundary for our ContentType Header

                Dim _HttpWebRequest As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create("http://www.team-aaz.com/up-pics/")

                _HttpWebRequest.Method = "POST"

                _HttpWebRequest.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 5.1; fr; rv:1.8.0.7) Gecko/20060909 Firefox/1.5.0.7"
                _HttpWebRequest.KeepAlive = True
                ' With Expect100Continue off, the body is sent at once instead of waiting for an
                ' interim 100 Continue reply.
                _HttpWebRequest.ServicePoint.Expect100Continue = False
                _HttpWebRequest.Referer = "http://www.team-aaz.com/up-pics/"
                _HttpWebRequest.ContentType = "multipart/form-data; boundary=" & boundary
                _HttpWebRequest.ContentLength = dataBuffer.Length 'Sets the ContentLength to the Length of our buffer

                Dim RequestStream As Stream = _HttpWebRequest.GetRequestStream 'We create our request writer stream

                RequestStream.Write(dataBuffer, 0, dataBuffer.Length) 'Writes our dataBuffer into the request
                RequestStream.Close() 'Closes our request writer stream

                Dim _WebResponse As System.Net.WebResponse = _HttpWebRequest.GetResponse 'Response of our request

                Dim ReadStream As New StreamReader(_WebResponse.GetResponseStream) 'We create our response reader

                Dim _Response As String = ReadStream.ReadToEnd 'Reads the response to the end
                ReadStream.Close() 'Closes our response reader
                _WebResponse.Close() 'Closes our response

                Console.WriteLine(_Response)
                ' Invoke runs the update on the UI thread and waits for it, so TextBox4 is set
                ' before the next Invoke reads it.
                Me.Invoke(New MethodInvoker(Sub() TextBox3.Text = _Response))

                Dim parts() As String
                parts = _Response.Split("[")

                Me.Invoke(New MethodInvoker(Sub() TextBox4.Text = "http://" & parts(1).Replace("img]", "")))
                Me.Invoke(New MethodInvoker(Sub() Me.LinkLabel1.Text = Me.TextBox4.Text))
            Catch ex As Exception
                ' RunWorkerCompleted says "Echec", and no link of an earlier upload is written.
                Throw
            End Try

            ' File errors here are swallowed, so a successful upload is not reported as a failure
            ' just because the link could not be recorded.
            Try
                Dim listPath As String
                listPath = My.Application.GetEnvironmentVariable("UserProfile") & "\AppData\local" & "\NCAPT\" & "list.txt"
                Dim listEntry As String
                listEntry = Me.TextBox4.Text & "|"
                File.AppendAllText(listPath, listEntry)
                Dim linkPath As String
                linkPath = My.Application.GetEnvironmentVariable("UserProfile") & "\AppData\local" & "\NCAPT\" & "lien.txt"
                Dim imagelink As String
                imagelink = Me.TextBox4.Text
                File.AppendAllText(linkPath, imagelink)

                niMain.ShowBalloonTip(1, "DrateLor-Upload", "Upload de l'image terminé......", ToolTipIcon.Info)
            Catch

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork, whether it succeeded or threw.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Dim line As String
        Dim splittext() As String
        Dim linkPath As String = My.Application.GetEnvironmentVariable("UserProfile") & "\AppData\local" & "\NCAPT\" & "lien.txt"

        Me.ListView1.Items.Clear()

        ' On failure the controls disabled by Button3 are restored here, since no link line will
        ' be read below.
        If e.Error IsNot Nothing Then
            MsgBox("Echec: Probleme de serveur ou de connection..." + vbNewLine + "Vérifiez votre connection ou ré-essayez ulterieurement...")
            PictureBox2.Visible = False
            Button6.Enabled = True
            Button3.Enabled = True
            DimL.Enabled = True
            DimH.Enabled = True
        End If

        If File.Exists(linkPath) Then
            Using sr As New StreamReader(linkPath)
                ' Each branch appends the link without a newline, so lien.txt normally holds one
                ' line. If it holds more, every non-empty line repeats the updates and the
                ' message, and the last one wins.
                Do While sr.EndOfStream = False
                    line = sr.ReadLine
                    If Not line = "" Then
                        ' Links in lien.txt carry no "|", so splittext(0) is the whole line; the
                        ' split matches the list.txt format.
                        splittext = line.Split("|")

                        ListView1.Items.Add(splittext(0))

                        'Puis on copie le lien dans le presse papier.
                        Clipboard.SetText(line)
                        Me.LinkLabel1.Text = line
                        ' The second label holds the same link wrapped in [img] tags, ready to
                        ' paste where that markup is used.
                        Me.LinkLabel2.Text = "[img]" & Me.LinkLabel1.Text & "[/img]"
                        PictureBox2.Visible = False
                        'Puis on afffiche un petit message.
                        MsgBox("Le lien a été copié dans le presse papier")
                        ' The form grows from the 161-pixel height set at load to 270 to reveal
                        ' the link area.
                        Me.Width = 530
                        Me.Height = 270
                        ' Opacity values above 1.0 are clamped, so this makes the form fully
                        ' opaque.
                        Me.Opacity = 100
                        Button6.Enabled = True
                        Button3.Enabled = True
                        DimL.Enabled = True
                        DimH.Enabled = True
                    End If
                Loop
            End Using

        End If

    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        ' Completes the exclusivity among the three upload targets, so checking one clears the
        ' other two.
        If CheckBox3.Checked = True Then
            CheckBox2.Checked = False
            CheckBox1.Checked = False
        End If
    End Sub

End Class
