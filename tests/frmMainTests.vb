''' <summary>
''' Drives frmMain as the program shows it: its buttons are pressed with PerformClick, and its modal
''' dialogs are answered from a timer that ticks inside their modal loop.
''' </summary>
Public Class frmMainTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test starts from a fresh
    ''' frmMain with an 800 by 600 white picture in 24-bit mode.
    ''' </summary>
    Private Frm As New frmMain

    Public Sub New()
        ' Showing the form creates its window, so its buttons run their handlers under
        ' PerformClick and the dialogs they open have a running main form to sit over.
        Frm.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Frm.Dispose()
    End Sub

    ' Hands the next modal form that is not frmMain to Reply, until the timer is disposed.
    Private Shared Function Answer(ByVal Reply As Action(Of Form)) As Timer
        ' This is a Windows Forms timer, so Tick runs on the UI thread, and a modal dialog's
        ' message loop keeps pumping it while ShowDialog blocks the button handler.
        Dim Tmr As New Timer
        Tmr.Interval = 50
        AddHandler Tmr.Tick, Sub()
                                 For Each Dlg As Form In Application.OpenForms
                                     If Not TypeOf Dlg Is frmMain Then
                                         ' Disposing before calling Reply stops further ticks, so
                                         ' a dialog is answered once even if Reply takes longer
                                         ' than the 50 ms interval.
                                         Tmr.Dispose()
                                         Reply(Dlg)
                                         Return
                                     End If
                                 Next
                             End Sub
        Tmr.Start()
        Return Tmr
    End Function

    ' Presses Bttn and returns the text of the message box it shows, or Nothing. Mono's message
    ' box keeps its text in msgbox_text.
    Private Function MessageAfter(ByVal Bttn As Button) As String
        Dim Message As String = Nothing
        ' The Using disposes the timer once the click returns, so if no message box opened it
        ' never fires into a later dialog, and Message stays Nothing.
        Using Answer(Sub(Dlg)
                         Message = Dlg.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Dlg)
                         Dlg.Close()
                     End Sub)
            Bttn.PerformClick()
        End Using
        Return Message
    End Function

    Private Sub AnswerNew(ByVal Width As String, ByVal Height As String, ByVal Depth As Func(Of frmNew, RadioButton))
        Using Answer(Sub(Dlg)
                         Dim NewDlg As frmNew = Dlg
                         NewDlg.txtWidth.Text = Width
                         NewDlg.txtHeight.Text = Height
                         Depth(NewDlg).Checked = True
                         NewDlg.bttnOK.PerformClick()
                         ' A refused entry leaves the dialog open without an OK result; Cancel
                         ' then closes it so ShowDialog returns and the test does not hang.
                         If NewDlg.DialogResult <> DialogResult.OK Then NewDlg.bttnCancel.PerformClick()
                     End Sub)
            Frm.bttnNew.PerformClick()
        End Using
    End Sub

    Private Shared Function AllWhite(ByVal Bmp As Bitmap) As Boolean
        For Y As Integer = 0 To Bmp.Height - 1
            For X As Integer = 0 To Bmp.Width - 1
                ' ToArgb compares only the colour values, since Color equality also compares
                ' whether a colour is named, and Color.White would not equal an unnamed 255, 255,
                ' 255.
                If Bmp.GetPixel(X, Y).ToArgb() <> Color.White.ToArgb() Then Return False
            Next
        Next
        Return True
    End Function

    <Fact>
    Public Sub StartShowsTheFirstPicture()
        Assert.Same(Frm.MyBitmap, Frm.pcbMain.Image)
        Assert.Equal(New Size(800, 600), Frm.MyBitmap.Size)
        Assert.Equal(frmMain.Mode24Bit, Frm.Mode)
        Assert.True(AllWhite(Frm.MyBitmap))
    End Sub

    <Fact>
    Public Sub NextStepsTheLowestDigitAndCarries()
        Frm.bttnNext.PerformClick()
        ' Counting goes downward from 255: Next takes the lowest digit, the red channel of pixel
        ' (0, 0), from 255 to 254.
        Assert.Equal(Color.FromArgb(254, 255, 255).ToArgb(), Frm.MyBitmap.GetPixel(0, 0).ToArgb())

        ' Black is the highest digit on every channel, so Next wraps pixel (0, 0) to white and
        ' carries one into pixel (1, 0).
        Frm.MyBitmap.SetPixel(0, 0, Color.FromArgb(0, 0, 0))
        Frm.bttnNext.PerformClick()
        Assert.Equal(Color.White.ToArgb(), Frm.MyBitmap.GetPixel(0, 0).ToArgb())
        Assert.Equal(Color.FromArgb(254, 255, 255).ToArgb(), Frm.MyBitmap.GetPixel(1, 0).ToArgb())

        ' In mono mode a pixel is a single digit, so one Next turns white into black.
        Frm.Mode = frmMain.ModeMono
        Frm.bttnNext.PerformClick()
        Assert.Equal(Color.Black.ToArgb(), Frm.MyBitmap.GetPixel(0, 0).ToArgb())

        ' The last picture is all black, and Next leaves it as it is.
        AnswerNew("8", "8", Function(Dlg) Dlg.rbMono)
        Graphics.FromImage(Frm.MyBitmap).Clear(Color.Black)
        Assert.Equal("It's the last one.", MessageAfter(Frm.bttnNext))
        Assert.Equal(Color.Black.ToArgb(), Frm.MyBitmap.GetPixel(0, 0).ToArgb())
        Assert.Equal(Color.Black.ToArgb(), Frm.MyBitmap.GetPixel(7, 7).ToArgb())
    End Sub

    <Fact>
    Public Sub PrevStepsBackAndStopsAtTheFirstPicture()
        ' Red is already 255, its lowest value, so Prev wraps it to 0 and takes one from green, 4
        ' becoming 5, while blue stays 9.
        Frm.MyBitmap.SetPixel(0, 0, Color.FromArgb(255, 4, 9))
        Assert.Null(MessageAfter(Frm.bttnPrev))
        Assert.Equal(Color.FromArgb(0, 5, 9).ToArgb(), Frm.MyBitmap.GetPixel(0, 0).ToArgb())

        ' A white digit borrows from the next pixel, the inverse of Next's carry.
        Frm.MyBitmap.SetPixel(0, 0, Color.White)
        Frm.MyBitmap.SetPixel(1, 0, Color.FromArgb(254, 255, 255))
        Assert.Null(MessageAfter(Frm.bttnPrev))
        Assert.Equal(Color.Black.ToArgb(), Frm.MyBitmap.GetPixel(0, 0).ToArgb())
        Assert.Equal(Color.White.ToArgb(), Frm.MyBitmap.GetPixel(1, 0).ToArgb())

        ' With every pixel white the picture is the first one, so Prev reports that and changes
        ' nothing.
        Frm.MyBitmap.SetPixel(0, 0, Color.White)
        Assert.Equal("It's the first one.", MessageAfter(Frm.bttnPrev))
        Assert.True(AllWhite(Frm.MyBitmap))

        Frm.Mode = frmMain.ModeMono
        Assert.Equal("It's the first one.", MessageAfter(Frm.bttnPrev))
        Assert.True(AllWhite(Frm.MyBitmap))

        ' A white digit borrows from the next pixel.
        Frm.MyBitmap.SetPixel(1, 0, Color.Black)
        Assert.Null(MessageAfter(Frm.bttnPrev))
        Assert.Equal(Color.Black.ToArgb(), Frm.MyBitmap.GetPixel(0, 0).ToArgb())
        Assert.Equal(Color.White.ToArgb(), Frm.MyBitmap.GetPixel(1, 0).ToArgb())
    End Sub

    <Fact>
    Public Sub RandomKeepsToTheDepth()
        Frm.Mode = frmMain.ModeMono
        Frm.bttnRandom.PerformClick()
        Dim Levels As New HashSet(Of Integer)
        ' The loop bounds match the 800 by 600 size the form starts with.
        For Y As Integer = 0 To 599
            For X As Integer = 0 To 799
                Levels.Add(Frm.MyBitmap.GetPixel(X, Y).ToArgb())
            Next
        Next
        ' Both levels must appear, and nothing else, so the random mono picture uses exactly black
        ' and white.
        Assert.Equal({Color.White.ToArgb(), Color.Black.ToArgb()}.OrderBy(Function(C) C), Levels.OrderBy(Function(C) C))

        Frm.Mode = frmMain.ModeGrayscale
        Frm.bttnRandom.PerformClick()
        Levels.Clear()
        For Y As Integer = 0 To 599
            For X As Integer = 0 To 799
                Dim Pix As Color = Frm.MyBitmap.GetPixel(X, Y)
                ' A grayscale pixel has equal red, green and blue, and more than two distinct
                ' levels shows it uses more than mono's two.
                Assert.True(Pix.R = Pix.G And Pix.G = Pix.B)
                Levels.Add(Pix.R)
            Next
        Next
        Assert.True(Levels.Count > 2)
    End Sub

    <Fact>
    Public Sub NewAppliesGoodEntriesAndRefusesBadOnes()
        AnswerNew("16", "8", Function(Dlg) Dlg.rbMono)
        Assert.Equal(New Size(16, 8), Frm.MyBitmap.Size)
        Assert.Equal(frmMain.ModeMono, Frm.Mode)
        Assert.Same(Frm.MyBitmap, Frm.pcbMain.Image)

        ' The entries are an empty width, 900 and a non-integer, all of which must be refused.
        For Each Bad As String In {"", "900", "12.5"}
            ' After a refused entry the asserts expect size and mode unchanged but the picture
            ' white, so Next first makes it non-white to show the white comes from New.
            Frm.bttnNext.PerformClick()
            AnswerNew(Bad, "8", Function(Dlg) Dlg.rbGrayscale)
            Assert.Equal(New Size(16, 8), Frm.MyBitmap.Size)
            Assert.Equal(frmMain.ModeMono, Frm.Mode)
            Assert.True(AllWhite(Frm.MyBitmap))
        Next
    End Sub

    <Fact>
    Public Sub ExportWritesBmpOrPng()
        ' A random picture makes the pixel-by-pixel comparison below catch any lossy or shifted
        ' save.
        Frm.bttnRandom.PerformClick()
        ' The dialog opens in an empty folder: Mono's dialog reads the pictures in the folder it
        ' shows on a thread of its own, and Save can deadlock with that thread.
        Frm.svd.InitialDirectory = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
        For Each Kind As Imaging.ImageFormat In {Imaging.ImageFormat.Bmp, Imaging.ImageFormat.Png}
            Dim Path As String = IO.Path.Combine(Frm.svd.InitialDirectory, "picture." & Kind.ToString().ToLower())
            ' FilterIndex counts from 1, so this picks the first or second filter of the save
            ' dialog.
            Frm.svd.FilterIndex = If(Kind Is Imaging.ImageFormat.Bmp, 1, 2)
            Using Answer(Sub(Dlg)
                             ' The editable drop-down box is the file name field; typing the full
                             ' path there sets where the file is saved.
                             Dlg.Controls.OfType(Of ComboBox)().Single(Function(Box) Box.DropDownStyle = ComboBoxStyle.DropDown).Text = Path
                             Dlg.Controls.OfType(Of Button)().Single(Function(Bttn) Bttn.Text = "Save").PerformClick()
                         End Sub)
                Frm.bttnExp.PerformClick()
            End Using
            ' The Using releases the saved bitmap before the file is deleted, because a Bitmap
            ' opened from a path keeps its file locked.
            Using Saved As New Bitmap(Path)
                Assert.Equal(Kind.Guid, Saved.RawFormat.Guid)
                Assert.Equal(Frm.MyBitmap.Size, Saved.Size)
                For Y As Integer = 0 To Saved.Height - 1
                    For X As Integer = 0 To Saved.Width - 1
                        Assert.Equal(Frm.MyBitmap.GetPixel(X, Y).ToArgb(), Saved.GetPixel(X, Y).ToArgb())
                    Next
                Next
            End Using
            IO.File.Delete(Path)
        Next
        ' The folder can be removed only once both files are gone, since Directory.Delete fails on
        ' a folder that is not empty.
        IO.Directory.Delete(Frm.svd.InitialDirectory)
    End Sub
End Class
