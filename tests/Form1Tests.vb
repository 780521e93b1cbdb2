' Drives Form1 as the program starts it, in a fresh working directory per test.
' Needs a display (DISPLAY pointing at an Xvfb); End and the modal boxes are tried by hand.
Public Class Form1Tests

    ''' <summary>
    ''' Each test gets a new temp directory as the current directory, because the settings file and
    ''' the image folder are opened by relative path. Each picture's side is 10 plus its index.
    ''' </summary>
    Private Function Open(ini As String, ParamArray pictures() As String) As tomatokei.Form1
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(IO.Path.Combine(dir, "tomaclockimages"))
        Environment.CurrentDirectory = dir
        IO.File.WriteAllText("tomaclock.ini", ini)
        ' Each picture is a plain square whose side tells which file is shown.
        For i = 0 To pictures.Length - 1
            ' The format follows the extension: .jpg and .gif are saved as such, and anything else
            ' is saved as a bitmap.
            Dim format = If(pictures(i).EndsWith(".jpg"), Imaging.ImageFormat.Jpeg, If(pictures(i).EndsWith(".gif"), Imaging.ImageFormat.Gif, Imaging.ImageFormat.Bmp))
            Using b As New Bitmap(10 + i, 10 + i)
                b.Save(IO.Path.Combine("tomaclockimages", pictures(i)), format)
            End Using
        Next
        Dim form As New tomatokei.Form1()
        form.Show()
        ' Pumps pending window messages once, so the shown form has handled them before tests
        ' inspect it.
        Application.DoEvents()
        Return form
    End Function

    Private Shared Sub Raise(control As Control, method As String, e As EventArgs)
        ' The protected On* handlers are called through reflection, which runs the picture box's
        ' mouse handling without real input.
        control.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(control, New Object() {e})
    End Sub

    <Fact>
    Public Sub StartShowsDateAndTimeOnTick()
        Using form = Open("0.8,100,120,")
            ' Polls every 20 ms for up to two seconds, until the label leaves its designer text
            ' "Label1".
            Dim until = Date.Now.AddSeconds(2)
            Do While form.Label1.Text = "Label1" AndAlso Date.Now < until
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            ' Expects the date, then an LF CR pair, then the time.
            Assert.Matches("^\d\d-\d\d-\d{4}\n\r\d\d:\d\d:\d\d$", form.Label1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsAreLoadedAtStartAndSavedOnClose()
        Dim form = Open("0.8,100,120,")
        Assert.Equal(0.8, form.Opacity, 3)
        Assert.Equal(New Point(100, 120), form.Location)
        form.Location = New Point(200, 150)
        ' The form is closed without Using, so the settings file can be read after the close.
        form.Close()
        ' The settings format is opacity, X and Y, each followed by a comma.
        Assert.Equal("0.8,200,150,", IO.File.ReadAllText("tomaclock.ini"))
    End Sub

    <Fact>
    Public Sub UnreadableSettingsAreRewrittenFromCurrentValues()
        Using form = Open("not settings")
            ' Unparseable settings are replaced with opacity 0.6 and the current location.
            Assert.Equal("0.6," & form.Location.X & "," & form.Location.Y & ",", IO.File.ReadAllText("tomaclock.ini"))
        End Using
    End Sub

    <Fact>
    Public Sub DraggingThePictureMovesTheWindow()
        Using form = Open("0.8,100,120,")
            Cursor.Position = New Point(150, 170)
            Raise(form.PictureBox1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 50, 50, 0))
            ' The cursor moves from (150,170) to (250,230), and the press was at (50,50) in the
            ' picture. The expected window position is the cursor minus that offset: (250-50,
            ' 230-50) = (200,180).
            Cursor.Position = New Point(250, 230)
            Raise(form.PictureBox1, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 150, 110, 0))
            Assert.Equal(New Point(200, 180), form.Location)
        End Using
    End Sub

    <Fact>
    Public Sub PictureChangePicksAmongTheFolderImages()
        Using form = Open("0.8,100,120,", "a.bmp", "b.jpg", "c.gif")
            Assert.Equal(3, form.ListBox1.Items.Count)
            Dim seen As New Collections.Generic.HashSet(Of Integer)
            For i = 1 To 60
                form.画像変更ToolStripMenuItem.PerformClick()
                ' The widths 10, 11 and 12 stand for a.bmp, b.jpg and c.gif, so the set records
                ' which files were shown over sixty clicks.
                seen.Add(form.PictureBox1.Image.Width)
            Next
            Assert.Equal(New Integer() {10, 11, 12}, seen.OrderBy(Function(w) w).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub EmptyFolderShowsTheBuiltInPicture()
        Using form = Open("0.8,100,120,", "a.bmp")
            Assert.Equal(10, form.PictureBox1.Image.Width)
            ' Deleting the only file leaves the folder empty for the next picture change.
            IO.File.Delete(IO.Path.Combine("tomaclockimages", "a.bmp"))
            form.画像変更ToolStripMenuItem.PerformClick()
            Assert.Equal(0, form.ListBox1.Items.Count)
            Assert.Equal(tomatokei.My.Resources.shima2.Size, form.PictureBox1.Image.Size)
        End Using
    End Sub

End Class
