''' <summary>
''' Each test opens a Form1 through StartForm with a blank 1024x768 picture and drives it only by
''' control names. It sets check boxes and numeric fields or clicks buttons, then reads back control
''' state, files, the clipboard or the form list. Closing the Using block disposes the form before
''' the next test starts.
''' </summary>
Public Class FormTests

    <Fact>
    Sub StartChecksImageshackAndOriginalSizeAndMakesTheFolder()
        ' The expected start state has CheckBox2 and CheckBox6 set and the other three clear.
        ' NCAPT must exist already, built under the UserProfile folder that StartForm points at
        ' Home.
        Using form = StartForm(New Bitmap(1024, 768))
            Assert.True(Find(Of CheckBox)(form, "CheckBox2").Checked)
            Assert.True(Find(Of CheckBox)(form, "CheckBox6").Checked)
            Assert.False(Find(Of CheckBox)(form, "CheckBox1").Checked)
            Assert.False(Find(Of CheckBox)(form, "CheckBox3").Checked)
            Assert.False(Find(Of CheckBox)(form, "CheckBox5").Checked)
            Assert.True(Directory.Exists(NCAPT))
        End Using
    End Sub

    <Fact>
    Sub CheckingOneChoiceClearsTheOthers()
        Using form = StartForm(New Bitmap(1024, 768))
            ' CheckBox1 to CheckBox3 choose the site. The assertion inside the loop needs exactly
            ' the box just checked to remain checked, so the three act as one choice.
            Dim sites = {"CheckBox1", "CheckBox2", "CheckBox3"}.Select(Function(name) Find(Of CheckBox)(form, name)).ToArray()
            For Each site In sites
                site.Checked = True
                Assert.Equal({site}, sites.Where(Function(box) box.Checked))
            Next
            ' CheckBox5 and CheckBox6 form a second exclusive pair: checking either must clear the
            ' other.
            Find(Of CheckBox)(form, "CheckBox5").Checked = True
            Assert.False(Find(Of CheckBox)(form, "CheckBox6").Checked)
            Find(Of CheckBox)(form, "CheckBox6").Checked = True
            Assert.False(Find(Of CheckBox)(form, "CheckBox5").Checked)
        End Using
    End Sub

    <Fact>
    Sub KeepingProportionsSetsTheHeightFromTheWidth()
        Using form = StartForm(New Bitmap(1024, 768))
            Dim height = Find(Of NumericUpDown)(form, "DimH")
            ' The picture is 1024x768, so with CBprop set a width of 640 gives 640 × 768 / 1024 =
            ' 480. DimH stays disabled until CBprop is cleared.
            Find(Of NumericUpDown)(form, "DimL").Value = 640
            Assert.Equal(480D, height.Value)
            Assert.False(height.Enabled)
            Find(Of CheckBox)(form, "CBprop").Checked = False
            Assert.True(height.Enabled)
        End Using
    End Sub

    <Fact>
    Sub FermerDeletesTheTemporaryFileAndEndsTheProgram()
        Using form = StartForm(New Bitmap(1024, 768))
            ' The empty file exists only so the test can see Button6 delete it. After the click
            ' the form must also be gone from Application.OpenForms.
            File.WriteAllText("c:\windows\temp\dratelor.jpg", "")
            Find(Of Button)(form, "Button6").PerformClick()
            Assert.False(File.Exists("c:\windows\temp\dratelor.jpg"))
            Assert.DoesNotContain(form, Application.OpenForms.Cast(Of Form))
        End Using
    End Sub

    <Fact>
    Sub CopyButtonsPutTheirLinkOnTheClipboard()
        ' Each copy click is expected to show one message box. The timer from AnswerMessages
        ' closes it and records its text, so two clicks give a count of 2.
        Using form = StartForm(New Bitmap(1024, 768)), timer = AnswerMessages()
            For Each pair In {({"Button5", "LinkLabel1"}), ({"Button2", "LinkLabel2"})}
                Find(Of LinkLabel)(form, pair(1)).Text = "http://example.com/" & pair(0)
                Find(Of Button)(form, pair(0)).PerformClick()
                Assert.Equal("http://example.com/" & pair(0), Clipboard.GetText())
            Next
            Assert.Equal(2, Messages.Count)
        End Using
    End Sub

End Class
