Partial Public Class frmNew
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rbMono As System.Windows.Forms.RadioButton
    Friend WithEvents rbGrayscale As System.Windows.Forms.RadioButton
    Friend WithEvents rb24 As System.Windows.Forms.RadioButton
    Friend WithEvents bttnOK As System.Windows.Forms.Button
    Friend WithEvents bttnCancel As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtWidth = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtHeight = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbMono = New System.Windows.Forms.RadioButton()
        Me.rbGrayscale = New System.Windows.Forms.RadioButton()
        Me.rb24 = New System.Windows.Forms.RadioButton()
        Me.bttnOK = New System.Windows.Forms.Button()
        Me.bttnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Width (8-800):"
        '
        'txtWidth
        '
        Me.txtWidth.Location = New System.Drawing.Point(88, 14)
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(88, 20)
        Me.txtWidth.TabIndex = 1
        Me.txtWidth.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Height (8-600):"
        '
        'txtHeight
        '
        Me.txtHeight.Location = New System.Drawing.Point(88, 38)
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Size = New System.Drawing.Size(88, 20)
        Me.txtHeight.TabIndex = 3
        Me.txtHeight.Text = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Color Depth:"
        '
        'rbMono
        '
        Me.rbMono.Checked = True
        Me.rbMono.Location = New System.Drawing.Point(24, 80)
        Me.rbMono.Name = "rbMono"
        Me.rbMono.Size = New System.Drawing.Size(104, 16)
        Me.rbMono.TabIndex = 5
        Me.rbMono.TabStop = True
        Me.rbMono.Text = "Black and white"
        '
        'rbGrayscale
        '
        Me.rbGrayscale.Location = New System.Drawing.Point(24, 96)
        Me.rbGrayscale.Name = "rbGrayscale"
        Me.rbGrayscale.Size = New System.Drawing.Size(96, 16)
        Me.rbGrayscale.TabIndex = 6
        Me.rbGrayscale.Text = "Grayscale"
        '
        'rb24
        '
        Me.rb24.Location = New System.Drawing.Point(24, 112)
        Me.rb24.Name = "rb24"
        Me.rb24.Size = New System.Drawing.Size(80, 16)
        Me.rb24.TabIndex = 7
        Me.rb24.Text = "24-bit"
        '
        'bttnOK
        '
        Me.bttnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.bttnOK.Location = New System.Drawing.Point(16, 152)
        Me.bttnOK.Name = "bttnOK"
        Me.bttnOK.TabIndex = 8
        Me.bttnOK.Text = "OK"
        '
        'bttnCancel
        '
        Me.bttnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bttnCancel.Location = New System.Drawing.Point(96, 152)
        Me.bttnCancel.Name = "bttnCancel"
        Me.bttnCancel.TabIndex = 9
        Me.bttnCancel.Text = "Cancel"
        '
        'frmNew
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(186, 181)
        Me.Controls.Add(Me.bttnCancel)
        Me.Controls.Add(Me.bttnOK)
        Me.Controls.Add(Me.rb24)
        Me.Controls.Add(Me.rbGrayscale)
        Me.Controls.Add(Me.rbMono)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtHeight)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtWidth)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNew"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Picture"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
