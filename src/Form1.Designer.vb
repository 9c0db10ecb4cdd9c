<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.timerPopulateMenu = New System.Windows.Forms.Timer(Me.components)
        Me.timerLoad = New System.Windows.Forms.Timer(Me.components)
        Me.linkRENVIREN = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblCountdown = New System.Windows.Forms.Label()
        Me.txtInfo = New System.Windows.Forms.TextBox()
        Me.lblminimizenow = New System.Windows.Forms.LinkLabel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'timerPopulateMenu
        '
        Me.timerPopulateMenu.Enabled = True
        Me.timerPopulateMenu.Interval = 1500
        '
        'timerLoad
        '
        Me.timerLoad.Enabled = True
        Me.timerLoad.Interval = 1000
        '
        'linkRENVIREN
        '
        Me.linkRENVIREN.AutoSize = True
        Me.linkRENVIREN.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkRENVIREN.Location = New System.Drawing.Point(9, 250)
        Me.linkRENVIREN.Name = "linkRENVIREN"
        Me.linkRENVIREN.Size = New System.Drawing.Size(76, 16)
        Me.linkRENVIREN.TabIndex = 0
        Me.linkRENVIREN.TabStop = True
        Me.linkRENVIREN.Text = "gamehub.example"
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(258, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(275, 237)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'lblCountdown
        '
        Me.lblCountdown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCountdown.Location = New System.Drawing.Point(248, 250)
        Me.lblCountdown.Name = "lblCountdown"
        Me.lblCountdown.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblCountdown.Size = New System.Drawing.Size(194, 21)
        Me.lblCountdown.TabIndex = 2
        Me.lblCountdown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtInfo
        '
        Me.txtInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInfo.Location = New System.Drawing.Point(12, 10)
        Me.txtInfo.Multiline = True
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.Size = New System.Drawing.Size(240, 237)
        Me.txtInfo.TabIndex = 3
        '
        'lblminimizenow
        '
        Me.lblminimizenow.AutoSize = True
        Me.lblminimizenow.Location = New System.Drawing.Point(461, 252)
        Me.lblminimizenow.Name = "lblminimizenow"
        Me.lblminimizenow.Size = New System.Drawing.Size(72, 13)
        Me.lblminimizenow.TabIndex = 4
        Me.lblminimizenow.TabStop = True
        Me.lblminimizenow.Text = "Minimize Now"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(545, 275)
        Me.Controls.Add(Me.lblminimizenow)
        Me.Controls.Add(Me.txtInfo)
        Me.Controls.Add(Me.lblCountdown)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.linkRENVIREN)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fullscreen It"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents timerPopulateMenu As System.Windows.Forms.Timer
    Friend WithEvents timerLoad As System.Windows.Forms.Timer
    Friend WithEvents linkRENVIREN As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblCountdown As System.Windows.Forms.Label
    Friend WithEvents txtInfo As System.Windows.Forms.TextBox
    Friend WithEvents lblminimizenow As System.Windows.Forms.LinkLabel

End Class
