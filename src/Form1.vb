''' <summary>
''' A round desktop clock. The form is clipped to a 300-pixel circle, and each Timer1 tick writes
''' the date and time into Label1 and refreshes the form. Each refresh repaints PictureBox1 with a
''' turning ring of five randomly coloured arcs and three hands read from TimeString. Mouse actions
''' on the picture drag the window, change its opacity with Ctrl held, swap the picture with Shift
''' held, or save and quit on a double-click. hozon writes opacity and location to tomaclock.ini,
''' yomikomi reads them back at load, and gazouhenko picks a random picture from the tomaclockimages
''' folder.
''' </summary>
Public Class Form1
    Public Sub New()
        InitializeComponent()
        ' MouseDown is wired here rather than by Handles; it records the press point that
        ' MouseMove needs for both dragging and the opacity change.
        AddHandler PictureBox1.MouseDown, AddressOf PictureBox1_MouseDown
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'イメージフォルダのチェック
        If System.IO.Directory.Exists("tomaclockimages") = True Then
            '指定ディレクトリが存在する場合
            gazouhenko()
        Else
            '指定ディレクトリが存在しない場合
            System.IO.Directory.CreateDirectory("tomaclockimages")
            ' The folder is left empty, so the later gazouhenko call in this method finds no files
            ' and shows the built-in image.
            MsgBox("トマ時計のバッグイメージがありません。マニュアルの通りファイルを追加してください", MsgBoxStyle.Critical)
        End If

        ' Starting with Ctrl held forces full opacity and skips yomikomi, so the saved opacity and
        ' position are ignored for this run.
        If My.Computer.Keyboard.CtrlKeyDown = True Then
            With Me
                .Opacity = 1

                Dim newgpath As New System.Drawing.Drawing2D.GraphicsPath

                newgpath.AddArc(0, 0, 300, 300, 0, 360)

                ' A full 0–360 arc in a 300×300 box is a circle, so the region cuts the form down
                ' to that circle.
                Me.Region = New Region(newgpath)
            End With

            Dim g1 As Graphics
            Dim tPen As Pen

            ' This ring is drawn straight onto the control rather than in Paint, so a later
            ' repaint draws over it.
            g1 = PictureBox1.CreateGraphics
            tPen = New Pen(Color.Blue)
            tPen.Color = Color.DeepPink
            tPen.Width = 13
            g1.DrawArc(tPen, 0, 0, 300, 300, 0, 360)
            tPen.Dispose()
            g1.Dispose()

            ' Making Label1 a child of PictureBox1 lets it sit on top of the picture, with its
            ' location measured inside the picture box.
            PictureBox1.Controls.Add(Label1)

            gazouhenko()
        Else
            With Me
                Dim newgpath As New System.Drawing.Drawing2D.GraphicsPath

                newgpath.AddArc(0, 0, 300, 300, 0, 360)

                Me.Region = New Region(newgpath)
            End With

            Dim g1 As Graphics
            Dim tPen As Pen

            g1 = PictureBox1.CreateGraphics
            tPen = New Pen(Color.Blue)
            tPen.Color = Color.DeepPink
            tPen.Width = 13
            g1.DrawArc(tPen, 0, 0, 300, 300, 0, 360)
            tPen.Dispose()
            g1.Dispose()

            PictureBox1.Controls.Add(Label1)
            ' yomikomi runs before gazouhenko; if the ini file is missing or unreadable, it writes
            ' the current values so the next start finds one.
            yomikomi()
            gazouhenko()

        End If
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' vbLf & vbCr puts the date and time on separate lines, and Refresh makes
        ' PictureBox1_Paint run once per tick.
        Label1.Text = DateString & vbLf & vbCr & TimeString

        Me.Refresh()
    End Sub

    Private Sub PictureBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDoubleClick

        ' A Shift+double-click does nothing here. Otherwise hozon saves the settings before End
        ' stops the program.
        If My.Computer.Keyboard.ShiftKeyDown = True Then
        Else
            hozon()
            End
        End If
    End Sub

    ''' <summary>
    ''' Start angle of the coloured ring, kept across paints. It grows 6 degrees per paint and wraps
    ''' when above 360, so 354 goes to 360 and then to 0, the same angle twice.
    ''' </summary>
    Dim hazimari = 0
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        ' With Ctrl held, nothing is drawn over the picture, for example while opacity is being
        ' dragged.
        If My.Computer.Keyboard.CtrlKeyDown = True Then

        Else

            Dim g As Graphics = e.Graphics

            Dim Red As Integer
            Dim Green As Integer
            Dim Blue As Integer
            Dim Hour As Integer
            Dim Minutes As Integer
            Dim Second As Integer

            Dim Hourstr
            Dim Minutesstr
            Dim Secondstr


            Dim myPen As Pen

            '外側の背景
            myPen = New Pen(Color.Blue)
            myPen.Width = 13

            Randomize()

            hazimari = hazimari + 6
            If hazimari > 360 Then
                hazimari = 0
            End If
            '内側の背景
            myPen.Color = Color.Black
            myPen.Width = 20
            ' A 20-wide black circle goes under the 13-wide coloured arcs, leaving a thin black
            ' edge on each side.
            g.DrawArc(myPen, 0, 0, 300, 300, 0, 360)
            myPen.Width = 13
            Randomize()
            ' Int(Rnd() * 255) gives 0 to 254 for each channel.
            Red = Int(Rnd() * 255)
            Green = Int(Rnd() * 255)
            Blue = Int(Rnd() * 255)
            myPen.Color = Color.FromArgb(255, Red, Green, Blue)
            g.DrawArc(myPen, 0, 0, 300, 300, 0 + hazimari, 72)
            Randomize()
            Red = Int(Rnd() * 255)
            Green = Int(Rnd() * 255)
            Blue = Int(Rnd() * 255)
            myPen.Color = Color.FromArgb(255, Red, Green, Blue)
            g.DrawArc(myPen, 0, 0, 300, 300, 73 + hazimari, 72)
            Randomize()
            Red = Int(Rnd() * 255)
            Green = Int(Rnd() * 255)
            Blue = Int(Rnd() * 255)
            myPen.Color = Color.FromArgb(255, Red, Green, Blue)
            g.DrawArc(myPen, 0, 0, 300, 300, 146 + hazimari, 72)
            Randomize()
            Red = Int(Rnd() * 255)
            Green = Int(Rnd() * 255)
            Blue = Int(Rnd() * 255)
            myPen.Color = Color.FromArgb(255, Red, Green, Blue)
            g.DrawArc(myPen, 0, 0, 300, 300, 219 + hazimari, 72)
            Randomize()
            Red = Int(Rnd() * 255)
            Green = Int(Rnd() * 255)
            Blue = Int(Rnd() * 255)
            myPen.Color = Color.FromArgb(255, Red, Green, Blue)
            ' The arcs start 73 degrees apart and each spans 72. The last one ends at 364 +
            ' hazimari, so it overlaps the first by 4 degrees.
            g.DrawArc(myPen, 0, 0, 300, 300, 292 + hazimari, 72)

            myPen.Color = Color.Black
            myPen.Width = 4
            g.DrawArc(myPen, 0, 0, 300, 300, 0, 360)

            Dim Penhour As New Pen(Color.Red)

            ' TimeString is in 24-hour "HH:mm:ss" form. Hours above 12 are cut by 12, and each
            ' hour is 30 degrees. Only the hour is used, so this hand moves once an hour.
            Hourstr = Mid(TimeString, 1, 2)
            Hour = Int(Hourstr)
            If Hour > 12 Then Hour = Hour - 12
            Hour = Hour * 30
            Penhour.Width = 6
            Penhour.Color = Color.Blue
            ' A 1-degree pie draws two radii that look like one hand. In DrawPie, 270 points up,
            ' so at 15:00 the hour is 3, the angle is 90, and the hand starts at 359, pointing
            ' right.
            g.DrawPie(Penhour, 80, 80, 140, 140, 270 + Hour - 1, 1)

            Minutesstr = Mid(TimeString, 4, 2)
            ' Six degrees per minute. At 20 minutes this gives 120, which draws at 389, the 4
            ' o'clock direction.
            Minutes = Int(Minutesstr) * 6
            Penhour.Width = 4
            Penhour.Color = Color.Green
            g.DrawPie(Penhour, 30, 30, 240, 240, 270 + Minutes - 1, 1)

            Penhour.Width = 2
            Penhour.Color = Color.Red

            Secondstr = Mid(TimeString, 7, 2)
            Second = Int(Secondstr) * 6
            g.DrawPie(Penhour, 20, 20, 260, 260, 270 + Second - 1, 1)
            myPen.Dispose()
            Penhour.Dispose()

        End If
    End Sub


    ''' <summary>
    ''' Press point inside PictureBox1, set by PictureBox1_MouseDown.
    ''' </summary>
    Dim pressOffset As System.Drawing.Size

    Dim pressY

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        '押した位置を覚える（移動とCtrl+ドラッグの起点）
        pressOffset = New System.Drawing.Size(e.X, e.Y)
        ' Screen Y at the press, which MouseMove compares with the current cursor Y for the
        ' opacity drag.
        pressY = System.Windows.Forms.Cursor.Position.Y
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        '新しい位置を計算する

        If My.Computer.Keyboard.CtrlKeyDown = True Then
            If e.Button = Windows.Forms.MouseButtons.Left Then

                ' The change is measured from the fixed Y in pressY, so it is added again on
                ' every move event while the button is held; dragging upward raises opacity. With
                ' opacity 0.6, pressY 500 and cursor Y 450: Int(60 + 50/25) / 100 = 0.62.
                Me.Opacity = Int(Me.Opacity * 100 + (pressY - System.Windows.Forms.Cursor.Position.Y) / 25) / 100

                ' Opacity is kept between 0.2 and 1, and anything above 0.99 snaps to 1. Label1
                ' then shows the percent until the next tick rewrites it.
                If Me.Opacity < 0.2 Then Me.Opacity = 0.2
                If Me.Opacity > 0.99 Then Me.Opacity = 1
                Label1.Text = "不透明度" + Str(Int(Me.Opacity * 100)) + "%"

            End If
        Else
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' The press point is subtracted from the screen cursor position to place the form
                ' while the left button drags.
                Me.Location = System.Windows.Forms.Cursor.Position - pressOffset
            End If

        End If
    End Sub
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Shift+click changes the picture. Both clicks of a Shift+double-click also arrive here.
        If My.Computer.Keyboard.ShiftKeyDown = True Then
            gazouhenko()
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Clicking the time label opens the context menu at the cursor.
        ContextMenuStrip1.Show(System.Windows.Forms.Cursor.Position)

    End Sub

    Private Sub 使用方法ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 使用方法ToolStripMenuItem.Click
        MsgBox("使用方法" & vbLf & vbCr & "　終了：ダブルクリック" & vbLf & vbCr & "　画像：ShiftKey+クリック" & vbLf & vbCr & "　移動：ドラッグ" & vbLf & vbCr & "　透明：CtrlKey+上下にドラッグ" & vbLf & vbCr, MsgBoxStyle.MsgBoxSetForeground)
    End Sub

    Private Sub 終了ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了ToolStripMenuItem.Click
        hozon()
        End
    End Sub

    Private Sub 画像変更ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 画像変更ToolStripMenuItem.Click
        gazouhenko()
    End Sub
    Private Sub hozon()
        ' File number 1 is shared with yomikomi. Output mode replaces the file, and Write stores
        ' the three values in the order yomikomi reads them.
        FileOpen(1, "tomaclock.ini", OpenMode.Output)
        Write(1, Me.Opacity)
        Write(1, Me.Location.X)
        Write(1, Me.Location.Y)
        FileClose(1)
    End Sub

    Private Sub yomikomi()
        Dim savedOpacity
        Dim Locationxy As System.Drawing.Point
        Dim savedX
        Dim savedY
        ' Any error while opening or reading jumps to errr.
        On Error GoTo errr

        FileOpen(1, "tomaclock.ini", OpenMode.Input)
        Input(1, savedOpacity)
        ' Opacity is applied before the position is read, so a file with a good opacity but a bad
        ' position still restores the opacity.
        Me.Opacity = savedOpacity
        Input(1, savedX)
        Input(1, savedY)


        Locationxy.X = savedX
        Locationxy.Y = savedY
        Me.Location = Locationxy
        FileClose(1)

        Exit Sub
errr:
        FileClose(1)
        ' Rewrites the ini with the current values.
        hozon()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        yomikomi()
    End Sub

    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' A normal close saves the settings too.
        hozon()
    End Sub

    Private Sub gazouhenko()
        Dim i
        ' The count is taken once, and index 0 is removed that many times, which empties the list.
        For i = 0 To ListBox1.Items.Count - 1 Step 1

            ListBox1.Items.RemoveAt(0)
        Next
        Dim files() As String
        ' Files are listed jpg first, then gif, then bmp.
        files = System.IO.Directory.GetFiles("tomaclockimages", "*.jpg")
        For Each file As String In files
            ListBox1.Items.Add(file)
        Next file
        files = System.IO.Directory.GetFiles("tomaclockimages", "*.gif")
        For Each file As String In files
            ListBox1.Items.Add(file)
        Next file
        files = System.IO.Directory.GetFiles("tomaclockimages", "*.bmp")
        For Each file As String In files
            ListBox1.Items.Add(file)
        Next file

        Dim gazouhassei As Integer
        Dim gazoufile As String
        Dim gazou As Image
        ' The picture shown until now is released once the new one is set.
        Dim furuigazou As Image = PictureBox1.Image

        If ListBox1.Items.Count = 0 Then
            PictureBox1.Image = My.Resources.shima2
        Else
            Randomize()
            ' Int(Rnd() * Count) picks an index from 0 to Count − 1. With 3 files and Rnd 0.7,
            ' that is Int(2.1) = 2.
            gazouhassei = Int(Rnd() * ListBox1.Items.Count)
            gazoufile = ListBox1.Items.Item(gazouhassei)

            Try
                gazou = Image.FromFile(gazoufile)
            Catch ex As OutOfMemoryException
                ' A file that is not a readable picture shows the built-in image instead.
                gazou = My.Resources.shima2
            End Try
            PictureBox1.Image = gazou
        End If
        ' The old image is disposed only after the new one is set, so PictureBox1 never holds a
        ' disposed image.
        furuigazou.Dispose()

    End Sub

End Class
