' Lets the user step through every possible picture of a fixed size and colour mode by treating
' the bitmap as one large number whose digits are pixels. NextImage counts down and PrevImage
' counts up: each changes the pixel at a row-major index and, when that pixel wraps around, calls
' itself on the next index as a carry or borrow. All handlers share MyBitmap, which pcbMain
' displays directly, and Mode, which sets how many values one digit can take. The New button
' replaces both, Random fills the bitmap with noise, and Export writes it to disk.
Imports System.Drawing.Imaging

Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Mode values set from the New dialog; they give a pixel 2, 256 or 256 cubed possible values.
    ''' </summary>
    Public Const ModeMono As Integer = 1
    Public Const ModeGrayscale As Integer = 2
    Public Const Mode24Bit As Integer = 3
    ''' <summary>
    ''' The 24bpp format has no alpha channel, so GetPixel returns opaque colours and ToArgb
    ''' comparisons with Color.White and Color.Black match exactly.
    ''' </summary>
    Public MyBitmap As New Bitmap(800, 600, PixelFormat.Format24bppRgb)
    Public Mode As Integer = Mode24Bit

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ImgGraph As Graphics = Graphics.FromImage(MyBitmap)
        ' Starting all white puts the counter at the first picture, the one PrevImage refuses to
        ' go below.
        ImgGraph.FillRectangle(Brushes.White, 0, 0, MyBitmap.Width, MyBitmap.Height)
        ImgGraph.Dispose()
        ' The picture box shows this same Bitmap object, so later SetPixel calls appear after
        ' pcbMain.Refresh without reassigning Image.
        pcbMain.Image = MyBitmap
    End Sub

    Private Sub bttnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnNext.Click
        ' Counting always starts at pixel 0, the top-left, which acts as the lowest digit.
        NextImage(0)
    End Sub

    Private Sub bttnPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnPrev.Click
        PrevImage(0)
    End Sub

    ' Go to the next image
    Private Sub NextImage(ByVal Pixel As Integer)
        Dim ShowX As Integer
        Dim ShowY As Integer
        Dim CurColor As Color
        ' Converts the row-major index to coordinates; with width 800, Pixel 1601 gives ShowY 2
        ' and ShowX 1.
        ShowY = (Pixel \ MyBitmap.Width)
        ' Both clamps pull a Pixel of Width * Height, one past the end, back to the last pixel.
        ' With 800 x 600 and Pixel 480000, ShowY becomes 599 and ShowX becomes 799.
        If ShowY = MyBitmap.Height Then
            ShowY -= 1
        End If
        ShowX = Pixel - ShowY * MyBitmap.Width
        If ShowX = MyBitmap.Width Then
            ShowX -= 1
        End If
        CurColor = MyBitmap.GetPixel(ShowX, ShowY)
        If Pixel = 0 AndAlso AllPixels(Color.Black) Then
            ' The last picture is all black in every mode, so no carry runs past the last pixel.
            MsgBox("It's the last one.")
            Return
        End If
        ' Moving forward lowers the current pixel by one step; a pixel already at its lowest
        ' becomes white again and the carry goes to Pixel + 1. In mono on a 2 x 1 bitmap the order
        ' is white-white, black-white, white-black, black-black.
        Select Case Mode
            Case ModeMono
                If CurColor.ToArgb() = Color.White.ToArgb() Then
                    MyBitmap.SetPixel(ShowX, ShowY, Color.Black)
                Else
                    If Pixel < (MyBitmap.Width * MyBitmap.Height) Then
                        MyBitmap.SetPixel(ShowX, ShowY, Color.White)
                        NextImage(Pixel + 1)
                    Else
                        MsgBox("It's the last one.")
                    End If
                End If
            Case ModeGrayscale
                If CurColor.ToArgb() <> Color.Black.ToArgb() Then
                    ' Only the red channel is read, so the pixel is taken to be gray; for example
                    ' 128,128,128 becomes 127,127,127.
                    MyBitmap.SetPixel(ShowX, ShowY, Color.FromArgb(CurColor.R - 1, CurColor.R - 1, CurColor.R - 1))
                Else
                    If Pixel < (MyBitmap.Width * MyBitmap.Height) Then
                        MyBitmap.SetPixel(ShowX, ShowY, Color.White)
                        NextImage(Pixel + 1)
                    Else
                        MsgBox("It's the last one.")
                    End If
                End If
            Case Mode24Bit
                ' The channels form a three-digit number with red lowest: 0,5,7 becomes 255,4,7,
                ' and 0,0,7 becomes 255,255,6.
                If CurColor.R > 0 Then
                    MyBitmap.SetPixel(ShowX, ShowY, Color.FromArgb(CurColor.R - 1, CurColor.G, CurColor.B))
                Else
                    If CurColor.G > 0 Then
                        MyBitmap.SetPixel(ShowX, ShowY, Color.FromArgb(255, CurColor.G - 1, CurColor.B))
                    Else
                        If CurColor.B > 0 Then
                            MyBitmap.SetPixel(ShowX, ShowY, Color.FromArgb(255, 255, CurColor.B - 1))
                        Else
                            If Pixel = (MyBitmap.Height * MyBitmap.Width) Then
                                MsgBox("It's the last one.")
                                Return
                            Else
                                ' Here the carry runs before this pixel is reset to white, the
                                ' reverse of the other two modes; the two calls touch different
                                ' pixels, so the result is the same.
                                NextImage(Pixel + 1)
                                MyBitmap.SetPixel(ShowX, ShowY, Color.White)
                            End If
                        End If
                    End If
                End If
        End Select
        ' Every recursion level refreshes, so a carry across many pixels redraws once per level.
        pcbMain.Refresh()
    End Sub

    ' Go to the previous image
    Private Sub PrevImage(ByVal Pixel As Integer)
        Dim ShowX As Integer
        Dim ShowY As Integer
        Dim CurColor As Color
        ShowY = (Pixel \ MyBitmap.Width)
        If ShowY = MyBitmap.Height Then
            ShowY -= 1
        End If
        ShowX = Pixel - ShowY * MyBitmap.Width
        If ShowX = MyBitmap.Width Then
            ShowX -= 1
        End If
        CurColor = MyBitmap.GetPixel(ShowX, ShowY)
        ' Mirrors NextImage: each step raises the pixel toward white, and a pixel already white
        ' turns black and borrows from Pixel + 1.
        If Pixel = 0 AndAlso AllPixels(Color.White) Then
            ' The first picture is all white in every mode, so no borrow runs past the last pixel.
            MsgBox("It's the first one.")
            Return
        End If
        Select Case Mode
            Case ModeMono
                If CurColor.ToArgb() = Color.Black.ToArgb() Then
                    MyBitmap.SetPixel(ShowX, ShowY, Color.White)
                Else
                    If Pixel < (MyBitmap.Width * MyBitmap.Height) Then
                        MyBitmap.SetPixel(ShowX, ShowY, Color.Black)
                        PrevImage(Pixel + 1)
                    Else
                        MsgBox("It's the first one.")
                    End If
                End If
            Case ModeGrayscale
                If CurColor.ToArgb() <> Color.White.ToArgb() Then
                    MyBitmap.SetPixel(ShowX, ShowY, Color.FromArgb(CurColor.R + 1, CurColor.R + 1, CurColor.R + 1))
                Else
                    If Pixel < (MyBitmap.Width * MyBitmap.Height) Then
                        MyBitmap.SetPixel(ShowX, ShowY, Color.Black)
                        PrevImage(Pixel + 1)
                    Else
                        MsgBox("It's the first one.")
                    End If
                End If
            Case Mode24Bit
                ' Reverses the 24-bit countdown: 255,4,7 becomes 0,5,7, undoing the NextImage
                ' step.
                If CurColor.R < 255 Then
                    MyBitmap.SetPixel(ShowX, ShowY, Color.FromArgb(CurColor.R + 1, CurColor.G, CurColor.B))
                Else
                    If CurColor.G < 255 Then
                        MyBitmap.SetPixel(ShowX, ShowY, Color.FromArgb(0, CurColor.G + 1, CurColor.B))
                    Else
                        If CurColor.B < 255 Then
                            MyBitmap.SetPixel(ShowX, ShowY, Color.FromArgb(0, 0, CurColor.B + 1))
                        Else
                            If Pixel = (MyBitmap.Height * MyBitmap.Width) Then
                                MsgBox("It's the first one.")
                                Return
                            Else
                                PrevImage(Pixel + 1)
                                MyBitmap.SetPixel(ShowX, ShowY, Color.Black)
                            End If
                        End If
                    End If
                End If
        End Select
        pcbMain.Refresh()
    End Sub

    ' Whether every pixel is Col.
    Private Function AllPixels(ByVal Col As Color) As Boolean
        Dim Check As Integer = 0
        ' Scans in the same row-major order and stops at the first pixel that differs, so Check
        ' equals the pixel count only when every pixel matched.
        While Check < MyBitmap.Width * MyBitmap.Height AndAlso MyBitmap.GetPixel(Check Mod MyBitmap.Width, Check \ MyBitmap.Width).ToArgb() = Col.ToArgb()
            Check += 1
        End While
        Return Check = MyBitmap.Width * MyBitmap.Height
    End Function

    Private Sub bttnRandom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnRandom.Click
        Dim i As Integer
        Dim j As Integer
        Dim Col As Integer
        ' Seeds Rnd from the system timer so each click gives a different picture.
        Randomize()
        ' The bar is shown only for images taller than 100 rows; each case hides it again when
        ' done.
        If MyBitmap.Height > 100 Then PBar.Visible = True
        Select Case Mode
            Case ModeMono
                ' PBar.Value = i stays at most Height - 1, below Maximum.
                PBar.Maximum = MyBitmap.Height
                For i = 0 To MyBitmap.Height - 1
                    For j = 0 To MyBitmap.Width - 1
                        ' Rnd is below 1, so this yields 0 or 1, an even chance of white or black.
                        Col = Int(Rnd() * 2)
                        If Col = 0 Then
                            MyBitmap.SetPixel(j, i, Color.White)
                        Else
                            MyBitmap.SetPixel(j, i, Color.Black)
                        End If
                    Next j
                    PBar.Value = i
                Next i
                pcbMain.Refresh()
                PBar.Visible = False
            Case ModeGrayscale
                PBar.Maximum = MyBitmap.Height
                For i = 0 To MyBitmap.Height - 1
                    For j = 0 To MyBitmap.Width - 1
                        ' Gives 0 to 255 with equal chance, copied into all three channels so the
                        ' pixel stays gray.
                        Col = Int(Rnd() * 256)
                        MyBitmap.SetPixel(j, i, Color.FromArgb(Col, Col, Col))
                    Next j
                    PBar.Value = i
                Next i
                pcbMain.Refresh()
                PBar.Visible = False
            Case Mode24Bit
                PBar.Maximum = MyBitmap.Height
                For i = 0 To MyBitmap.Height - 1
                    For j = 0 To MyBitmap.Width - 1
                        MyBitmap.SetPixel(j, i, Color.FromArgb(Int(Rnd() * 256), Int(Rnd() * 256), Int(Rnd() * 256)))
                    Next j
                    PBar.Value = i
                Next i
                pcbMain.Refresh()
                PBar.Visible = False
        End Select
    End Sub

    Private Sub bttnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnNew.Click
        Dim newscr As New frmNew
        ' The old bitmap is kept so it can be released only after the picture box has been pointed
        ' at its replacement.
        Dim OldBitmap As Bitmap = MyBitmap
        If newscr.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' CInt raises an exception for text that is not a number, before MyBitmap or Mode
            ' change. If no radio button is checked, Mode keeps its previous value.
            MyBitmap = New Bitmap(CInt(newscr.txtWidth.Text), CInt(newscr.txtHeight.Text), PixelFormat.Format24bppRgb)
            If newscr.rbMono.Checked Then Mode = ModeMono
            If newscr.rbGrayscale.Checked Then Mode = ModeGrayscale
            If newscr.rb24.Checked Then Mode = Mode24Bit
        End If
        newscr.Dispose()

        ' This runs even when the dialog is cancelled, so cancelling still clears the current
        ' bitmap back to the first, all-white picture.
        Dim ImgGraph As Graphics = Graphics.FromImage(MyBitmap)
        ImgGraph.FillRectangle(Brushes.White, 0, 0, MyBitmap.Width, MyBitmap.Height)
        ImgGraph.Dispose()
        pcbMain.Image = MyBitmap
        ' After a cancel MyBitmap is still the old object, so nothing is disposed.
        If OldBitmap IsNot MyBitmap Then OldBitmap.Dispose()
    End Sub

    Private Sub bttnExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnExp.Click
        If svd.ShowDialog = DialogResult.OK Then
            ' FilterIndex counts from 1; the first filter saves BMP and every other choice saves
            ' PNG.
            If svd.FilterIndex = 1 Then
                MyBitmap.Save(svd.FileName, Imaging.ImageFormat.Bmp)
            Else
                MyBitmap.Save(svd.FileName, Imaging.ImageFormat.Png)
            End If
        End If
    End Sub

End Class
