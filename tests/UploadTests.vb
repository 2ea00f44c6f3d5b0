''' <summary>
''' These tests upload through Form1 to the Sites program that SitesFixture starts, created once and
''' shared by the tests of this class. A test chooses a site box, clicks Button3 and waits until the
''' button is enabled again and Sites has printed a new line. It then checks the stored file against
''' the links the form wrote in NCAPT and against the clipboard. Two tests swap
''' WebRequest.DefaultWebProxy for a dead port or their own listener, restoring it in Finally. The
''' last test checks the bytes from MultipartFormDataBodyCreator directly.
''' </summary>
Public Class UploadTests
    Implements IClassFixture(Of SitesFixture)

    Private ReadOnly Sites As SitesFixture

    Public Sub New(ByVal sites As SitesFixture)
        Me.Sites = sites
    End Sub

    ''' <summary>
    ''' A missing file reads as "", so the list.txt before/after comparisons also hold on a first
    ''' run.
    ''' </summary>
    Private Shared Function Link(ByVal name As String) As String
        Dim written = NCAPT & "\" & name
        Return If(File.Exists(written), File.ReadAllText(written), "")
    End Function

    ''' <summary>
    ''' Clicks "Lancer l'upload" and pumps until the button is back; returns the stand-in's line
    ''' for the upload: site, stored file and byte count.
    ''' </summary>
    Private Function Upload(ByVal form As Form1) As String()
        ' Counting lines before the click and waiting for one more makes Last this upload's line.
        ' Split on spaces then gives site, stored path and byte count.
        Dim count = Sites.Lines.Count
        Dim launch = Find(Of Button)(form, "Button3")
        launch.PerformClick()
        PumpUntil(Function() launch.Enabled AndAlso Sites.Lines.Count > count)
        Return Sites.Lines.Last().Split(" "c)
    End Function

    <Fact>
    Sub ImgurSendsTheOriginalAndWritesItsLink()
        ' list.txt is read before the upload because the form is expected to append the new link
        ' plus "|" to whatever it held.
        Dim list = Link("list.txt")
        Using form = StartForm(New Bitmap(1024, 768)), timer = AnswerMessages()
            Find(Of CheckBox)(form, "CheckBox1").Checked = True
            Dim upload = Me.Upload(form)
            Dim answered = "http://i.imgur.com/" & Path.GetFileName(upload(1))
            Assert.Equal("imgur", upload(0))
            Assert.Equal(answered, Link("lien.txt"))
            Assert.Equal(list & answered & "|", Link("list.txt"))
            Assert.Equal(answered, Clipboard.GetText())
            ' The form stays open, enlarged to show the links and their copy buttons.
            Assert.False(form.IsDisposed)
            Assert.Equal(270, form.Height)
            Using stored = Image.FromFile(upload(1))
                ' With CheckBox6, the default original size, still set, imgur must receive a JPEG
                ' of the full 1024x768.
                Assert.Equal(Imaging.ImageFormat.Jpeg, stored.RawFormat)
                Assert.Equal(New Size(1024, 768), stored.Size)
            End Using
        End Using
    End Sub

    <Fact>
    Sub ImageshackByDefaultWritesTheAnsweredLink()
        Dim list = Link("list.txt")
        Using form = StartForm(New Bitmap(1024, 768)), timer = AnswerMessages()
            ' No box is changed here, so the upload goes to imageshack, the site CheckBox2 selects
            ' at start.
            Dim upload = Me.Upload(form)
            Dim answered = "http://imageshack.us/img/" & Path.GetFileName(upload(1))
            Assert.Equal("imageshack", upload(0))
            Assert.Equal(answered, Link("lien.txt"))
            Assert.Equal(list & answered & "|", Link("list.txt"))
        End Using
    End Sub

    <Fact>
    Sub UpYourPicsWritesTheLinkOfTheStoredImage()
        Using form = StartForm(New Bitmap(1024, 768)), timer = AnswerMessages()
            ' Each TextChanged records its thread. They must all match the test thread, which is
            ' the one pumping the form's messages.
            Dim threads As New List(Of Integer)
            For Each name In {"TextBox3", "TextBox4", "LinkLabel1"}
                AddHandler Find(Of Control)(form, name).TextChanged, Sub() threads.Add(Threading.Thread.CurrentThread.ManagedThreadId)
            Next
            Find(Of CheckBox)(form, "CheckBox3").Checked = True
            Dim upload = Me.Upload(form)
            Assert.Equal("up-pics", upload(0))
            Assert.Equal("http://www.team-aaz.com/up-pics/images/" & Path.GetFileName(upload(1)), Link("lien.txt"))
            ' The worker's answer reaches the controls on the form's own thread.
            Assert.All(threads, Sub(id) Assert.Equal(Threading.Thread.CurrentThread.ManagedThreadId, id))
        End Using
    End Sub

    <Fact>
    Sub CustomSizeKeepingProportionsSendsTheSmallerImage()
        Using form = StartForm(New Bitmap(1024, 768)), timer = AnswerMessages()
            Find(Of CheckBox)(form, "CheckBox1").Checked = True
            Find(Of CheckBox)(form, "CheckBox5").Checked = True
            ' With proportions kept, a width of 320 gives 320 × 768 / 1024 = 240, so the stored
            ' image must be 320x240.
            Find(Of NumericUpDown)(form, "DimL").Value = 320
            Using stored = Image.FromFile(Me.Upload(form)(1))
                Assert.Equal(New Size(320, 240), stored.Size)
            End Using
        End Using
    End Sub

    <Fact>
    Sub ImgurOutOfReachSaysEchecAndGivesTheButtonsBack()
        Dim sites = WebRequest.DefaultWebProxy
        Using form = StartForm(New Bitmap(64, 48)), timer = AnswerMessages()
            ' FreePort returns a released port where nothing listens, so the request through this
            ' proxy fails. The test waits for a message starting with "Echec" and then checks that
            ' Button3 and Button6 are enabled again.
            WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & SitesFixture.FreePort())
            Try
                Find(Of CheckBox)(form, "CheckBox1").Checked = True
                Find(Of Button)(form, "Button3").PerformClick()
                PumpUntil(Function() Messages.Any(Function(text) text.StartsWith("Echec")))
            Finally
                WebRequest.DefaultWebProxy = sites
            End Try
            Assert.True(Find(Of Button)(form, "Button3").Enabled)
            Assert.True(Find(Of Button)(form, "Button6").Enabled)
        End Using
    End Sub

    <Fact>
    Sub UpYourPicsWithNoLinkAfterALinkSaysEchecAndKeepsNoOldLink()
        ' This listener replaces Sites and answers exactly two requests in order: first a page
        ' with an [img] link, then one without.
        Dim port = SitesFixture.FreePort()
        Dim sites = WebRequest.DefaultWebProxy
        Using site As New HttpListener(), form = StartForm(New Bitmap(1024, 768)), timer = AnswerMessages()
            site.Prefixes.Add("http://*:" & port & "/")
            site.Start()
            Dim answered = Task.Run(Sub()
                                        For Each answer In {"[img]www.team-aaz.com/up-pics/images/a.jpg[/img]", "<html><body>Erreur</body></html>"}
                                            ' GetContext blocks until the next request arrives,
                                            ' and disposing the response sends it.
                                            Using response = site.GetContext().Response
                                                Dim page = Encoding.UTF8.GetBytes(answer)
                                                response.OutputStream.Write(page, 0, page.Length)
                                            End Using
                                        Next
                                    End Sub)
            WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & port)
            Dim list As String
            Try
                Find(Of CheckBox)(form, "CheckBox3").Checked = True
                Dim launch = Find(Of Button)(form, "Button3")
                launch.PerformClick()
                PumpUntil(Function() launch.Enabled)
                list = Link("list.txt")
                launch.PerformClick()
                PumpUntil(Function() launch.Enabled)
            Finally
                WebRequest.DefaultWebProxy = sites
            End Try
            Assert.Equal(TaskStatus.RanToCompletion, answered.Status)
            ' One message per upload is expected, the last one starting with "Echec".
            Assert.Equal(2, Messages.Count)
            Assert.StartsWith("Echec", Messages.Last())
            ' After the failed upload, list.txt must be unchanged and lien.txt empty rather than
            ' still holding the a.jpg link.
            Assert.Equal(list, Link("list.txt"))
            Assert.Equal("", Link("lien.txt"))
        End Using
    End Sub

    <Fact>
    Sub MultipartBodyHoldsAFilePartATextPartAndTheClosingBoundary()
        Dim source = Path.GetTempFileName()
        ' The file bytes include CR, LF and a zero, so the body must copy the file raw.
        File.WriteAllBytes(source, {255, 216, 13, 10, 0})
        Dim creator As New Form1.MultipartFormDataBodyCreator With {.Boundary = "XyZ"}
        creator.Fields.Add("fichier", source, True)
        creator.Fields.Add("brand", "on")
        ' StringBuilder.AppendLine ends its lines with the system's new line, vbNewLine with CRLF.
        Dim nl = Environment.NewLine
        ' Expected layout: the boundary line, the file part's headers and a blank line, the raw
        ' bytes, then CRLF. Next come the text part, its value and the closing "--XyZ--" with
        ' CRLF.
        Dim expected = Encoding.ASCII.GetBytes("--XyZ" & nl & "Content-Disposition: form-data; name=""fichier""; filename=""" & Path.GetFileName(source) & """" & nl & "Content-Type: image/jpg" & vbCrLf & nl).
            Concat({255, 216, 13, 10, 0}).
            Concat(Encoding.ASCII.GetBytes(vbCrLf & "--XyZ" & nl & "Content-Disposition: form-data; name=""brand""" & nl & vbCrLf & "on" & nl & "--XyZ--" & vbCrLf))
        Assert.Equal(expected.ToArray(), creator.Create())
    End Sub

End Class
