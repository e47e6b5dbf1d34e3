Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents pcbMain As System.Windows.Forms.PictureBox
    Friend WithEvents bttnPrev As System.Windows.Forms.Button
    Friend WithEvents bttnNext As System.Windows.Forms.Button
    Friend WithEvents bttnRandom As System.Windows.Forms.Button
    Friend WithEvents PBar As System.Windows.Forms.ProgressBar
    Friend WithEvents bttnNew As System.Windows.Forms.Button
    Friend WithEvents svd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents bttnExp As System.Windows.Forms.Button
    Private Sub InitializeComponent()
        Me.pcbMain = New System.Windows.Forms.PictureBox()
        Me.bttnPrev = New System.Windows.Forms.Button()
        Me.bttnNext = New System.Windows.Forms.Button()
        Me.bttnRandom = New System.Windows.Forms.Button()
        Me.PBar = New System.Windows.Forms.ProgressBar()
        Me.bttnNew = New System.Windows.Forms.Button()
        Me.svd = New System.Windows.Forms.SaveFileDialog()
        Me.bttnExp = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'pcbMain
        '
        Me.pcbMain.Location = New System.Drawing.Point(8, 8)
        Me.pcbMain.Name = "pcbMain"
        Me.pcbMain.Size = New System.Drawing.Size(802, 602)
        Me.pcbMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pcbMain.TabIndex = 0
        Me.pcbMain.TabStop = False
        '
        'bttnPrev
        '
        Me.bttnPrev.Location = New System.Drawing.Point(349, 616)
        Me.bttnPrev.Name = "bttnPrev"
        Me.bttnPrev.Size = New System.Drawing.Size(56, 23)
        Me.bttnPrev.TabIndex = 1
        Me.bttnPrev.Text = "< Prev"
        '
        'bttnNext
        '
        Me.bttnNext.Location = New System.Drawing.Point(413, 616)
        Me.bttnNext.Name = "bttnNext"
        Me.bttnNext.Size = New System.Drawing.Size(56, 24)
        Me.bttnNext.TabIndex = 2
        Me.bttnNext.Text = "Next >"
        '
        'bttnRandom
        '
        Me.bttnRandom.Location = New System.Drawing.Point(752, 616)
        Me.bttnRandom.Name = "bttnRandom"
        Me.bttnRandom.Size = New System.Drawing.Size(56, 24)
        Me.bttnRandom.TabIndex = 3
        Me.bttnRandom.Text = "Random"
        '
        'PBar
        '
        Me.PBar.Location = New System.Drawing.Point(297, 301)
        Me.PBar.Name = "PBar"
        Me.PBar.Size = New System.Drawing.Size(224, 16)
        Me.PBar.TabIndex = 4
        Me.PBar.Visible = False
        '
        'bttnNew
        '
        Me.bttnNew.Location = New System.Drawing.Point(624, 616)
        Me.bttnNew.Name = "bttnNew"
        Me.bttnNew.Size = New System.Drawing.Size(56, 24)
        Me.bttnNew.TabIndex = 5
        Me.bttnNew.Text = "New..."
        '
        'svd
        '
        Me.svd.Filter = "Bitmap File|*.bmp|PNG File|*.png"
        Me.svd.Title = "Export Image"
        '
        'bttnExp
        '
        Me.bttnExp.Location = New System.Drawing.Point(688, 616)
        Me.bttnExp.Name = "bttnExp"
        Me.bttnExp.Size = New System.Drawing.Size(56, 24)
        Me.bttnExp.TabIndex = 6
        Me.bttnExp.Text = "Export..."
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(818, 653)
        Me.Controls.Add(Me.bttnExp)
        Me.Controls.Add(Me.bttnNew)
        Me.Controls.Add(Me.PBar)
        Me.Controls.Add(Me.bttnRandom)
        Me.Controls.Add(Me.bttnNext)
        Me.Controls.Add(Me.bttnPrev)
        Me.Controls.Add(Me.pcbMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "AllPictures"
        Me.ResumeLayout(False)

    End Sub

End Class
