<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives Form1 in this process as a user would: finds its controls by name, pumps its messages
''' and answers the message boxes it shows.
''' </summary>
Module FormDriver

    Public ReadOnly Home As String = Path.Combine(Path.GetTempPath(), "upload-tests", "home")

    ''' <summary>The folder that Form1 builds from UserProfile, as the program writes it.</summary>
    Public ReadOnly NCAPT As String = Home & "\AppData\local" & "\NCAPT"

    Public ReadOnly Messages As New List(Of String)

    Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Opens a Form1 and gives it the picture, once its own load of the command line's last
    ''' argument (the test host's) has ended.
    ''' </summary>
    Function StartForm(ByVal picture As Image) As Form1
        ' The program's temporary c:\windows\temp\dratelor.jpg goes to the working folder.
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.GetDirectoryName(Home)).FullName
        Environment.SetEnvironmentVariable("UserProfile", Home)
        Dim form As New Form1()
        Dim box = Find(Of PictureBox)(form, "PictureBox1")
        Dim loaded As Boolean
        AddHandler box.LoadCompleted, Sub() loaded = True
        form.Show()
        PumpUntil(Function() loaded)
        box.Image = picture
        Return form
    End Function

    Sub PumpUntil(ByVal condition As Func(Of Boolean))
        Dim limit = Date.Now.AddSeconds(60)
        Do Until condition()
            If Date.Now > limit Then Throw New TimeoutException()
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Starts a timer that closes every message box that opens while the test runs and keeps its
    ''' text in Messages.
    ''' </summary>
    Function AnswerMessages() As Timer
        Messages.Clear()
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If open.Modal Then
                        Messages.Add(MessageText(open))
                        open.Close()
                    End If
                Next
            End Sub
        timer.Start()
        Return timer
    End Function

    ''' <summary>Mono's message box keeps its text in a private field.</summary>
    Function MessageText(ByVal box As Form) As String
        Dim field = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(field Is Nothing, box.Text, CStr(field.GetValue(box)))
    End Function

End Module
