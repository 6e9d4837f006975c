<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParafusosCavilhas
   Inherits System.Windows.Forms.UserControl

   'UserControl overrides dispose to clean up the component list.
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
      Me.PictureBox2 = New System.Windows.Forms.PictureBox()
      Me.PictureBox1 = New System.Windows.Forms.PictureBox()
      Me.PictureBox3 = New System.Windows.Forms.PictureBox()
      Me.Label5 = New System.Windows.Forms.Label()
      Me.pE = New System.Windows.Forms.PictureBox()
      Me.txtE = New System.Windows.Forms.TextBox()
      Me.Label4 = New System.Windows.Forms.Label()
      Me.pD = New System.Windows.Forms.PictureBox()
      Me.txtD = New System.Windows.Forms.TextBox()
      Me.Label3 = New System.Windows.Forms.Label()
      Me.pC = New System.Windows.Forms.PictureBox()
      Me.txtC = New System.Windows.Forms.TextBox()
      Me.Label2 = New System.Windows.Forms.Label()
      Me.pB = New System.Windows.Forms.PictureBox()
      Me.txtB = New System.Windows.Forms.TextBox()
      Me.Label1 = New System.Windows.Forms.Label()
      Me.pA = New System.Windows.Forms.PictureBox()
      Me.txtA = New System.Windows.Forms.TextBox()
      CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.pE, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.pD, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.pC, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.pB, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.pA, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'PictureBox2
      '
      Me.PictureBox2.Location = New System.Drawing.Point(212, 23)
      Me.PictureBox2.Name = "PictureBox2"
      Me.PictureBox2.Size = New System.Drawing.Size(197, 170)
      Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
      Me.PictureBox2.TabIndex = 7
      Me.PictureBox2.TabStop = False
      '
      'PictureBox1
      '
      Me.PictureBox1.Location = New System.Drawing.Point(13, 23)
      Me.PictureBox1.Name = "PictureBox1"
      Me.PictureBox1.Size = New System.Drawing.Size(193, 170)
      Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
      Me.PictureBox1.TabIndex = 6
      Me.PictureBox1.TabStop = False
      '
      'PictureBox3
      '
      Me.PictureBox3.Location = New System.Drawing.Point(415, 23)
      Me.PictureBox3.Name = "PictureBox3"
      Me.PictureBox3.Size = New System.Drawing.Size(197, 170)
      Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
      Me.PictureBox3.TabIndex = 12
      Me.PictureBox3.TabStop = False
      '
      'Label5
      '
      Me.Label5.AutoSize = True
      Me.Label5.Location = New System.Drawing.Point(41, 329)
      Me.Label5.Name = "Label5"
      Me.Label5.Size = New System.Drawing.Size(137, 13)
      Me.Label5.TabIndex = 44
      Me.Label5.Text = "Profundidade do furo lateral"
      '
      'pE
      '
      Me.pE.Location = New System.Drawing.Point(13, 322)
      Me.pE.Name = "pE"
      Me.pE.Size = New System.Drawing.Size(22, 22)
      Me.pE.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
      Me.pE.TabIndex = 43
      Me.pE.TabStop = False
      '
      'txtE
      '
      Me.txtE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.txtE.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.txtE.Location = New System.Drawing.Point(184, 322)
      Me.txtE.Name = "txtE"
      Me.txtE.Size = New System.Drawing.Size(51, 22)
      Me.txtE.TabIndex = 42
      '
      'Label4
      '
      Me.Label4.AutoSize = True
      Me.Label4.Location = New System.Drawing.Point(41, 301)
      Me.Label4.Name = "Label4"
      Me.Label4.Size = New System.Drawing.Size(116, 13)
      Me.Label4.TabIndex = 41
      Me.Label4.Text = "Diametro do furo lateral"
      '
      'pD
      '
      Me.pD.Location = New System.Drawing.Point(13, 294)
      Me.pD.Name = "pD"
      Me.pD.Size = New System.Drawing.Size(22, 22)
      Me.pD.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
      Me.pD.TabIndex = 40
      Me.pD.TabStop = False
      '
      'txtD
      '
      Me.txtD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.txtD.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.txtD.Location = New System.Drawing.Point(184, 294)
      Me.txtD.Name = "txtD"
      Me.txtD.Size = New System.Drawing.Size(51, 22)
      Me.txtD.TabIndex = 39
      '
      'Label3
      '
      Me.Label3.AutoSize = True
      Me.Label3.Location = New System.Drawing.Point(41, 273)
      Me.Label3.Name = "Label3"
      Me.Label3.Size = New System.Drawing.Size(104, 13)
      Me.Label3.TabIndex = 38
      Me.Label3.Text = "Prof. do furo de topo"
      '
      'pC
      '
      Me.pC.Location = New System.Drawing.Point(13, 266)
      Me.pC.Name = "pC"
      Me.pC.Size = New System.Drawing.Size(22, 22)
      Me.pC.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
      Me.pC.TabIndex = 37
      Me.pC.TabStop = False
      '
      'txtC
      '
      Me.txtC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.txtC.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.txtC.Location = New System.Drawing.Point(184, 266)
      Me.txtC.Name = "txtC"
      Me.txtC.Size = New System.Drawing.Size(51, 22)
      Me.txtC.TabIndex = 36
      '
      'Label2
      '
      Me.Label2.AutoSize = True
      Me.Label2.Location = New System.Drawing.Point(41, 245)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(111, 13)
      Me.Label2.TabIndex = 35
      Me.Label2.Text = "Deslocamento do furo"
      '
      'pB
      '
      Me.pB.Location = New System.Drawing.Point(13, 238)
      Me.pB.Name = "pB"
      Me.pB.Size = New System.Drawing.Size(22, 22)
      Me.pB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
      Me.pB.TabIndex = 34
      Me.pB.TabStop = False
      '
      'txtB
      '
      Me.txtB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.txtB.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.txtB.Location = New System.Drawing.Point(184, 238)
      Me.txtB.Name = "txtB"
      Me.txtB.Size = New System.Drawing.Size(51, 22)
      Me.txtB.TabIndex = 33
      '
      'Label1
      '
      Me.Label1.AutoSize = True
      Me.Label1.Location = New System.Drawing.Point(41, 217)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(124, 13)
      Me.Label1.TabIndex = 32
      Me.Label1.Text = "Diamtero do furo de topo"
      '
      'pA
      '
      Me.pA.Location = New System.Drawing.Point(13, 210)
      Me.pA.Name = "pA"
      Me.pA.Size = New System.Drawing.Size(22, 22)
      Me.pA.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
      Me.pA.TabIndex = 31
      Me.pA.TabStop = False
      '
      'txtA
      '
      Me.txtA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.txtA.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.txtA.Location = New System.Drawing.Point(184, 210)
      Me.txtA.Name = "txtA"
      Me.txtA.Size = New System.Drawing.Size(51, 22)
      Me.txtA.TabIndex = 30
      '
      'ParafusosCavilhas
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.Controls.Add(Me.Label5)
      Me.Controls.Add(Me.pE)
      Me.Controls.Add(Me.txtE)
      Me.Controls.Add(Me.Label4)
      Me.Controls.Add(Me.pD)
      Me.Controls.Add(Me.txtD)
      Me.Controls.Add(Me.Label3)
      Me.Controls.Add(Me.pC)
      Me.Controls.Add(Me.txtC)
      Me.Controls.Add(Me.Label2)
      Me.Controls.Add(Me.pB)
      Me.Controls.Add(Me.txtB)
      Me.Controls.Add(Me.Label1)
      Me.Controls.Add(Me.pA)
      Me.Controls.Add(Me.txtA)
      Me.Controls.Add(Me.PictureBox3)
      Me.Controls.Add(Me.PictureBox2)
      Me.Controls.Add(Me.PictureBox1)
      Me.Name = "ParafusosCavilhas"
      Me.Size = New System.Drawing.Size(631, 436)
      CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.pE, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.pD, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.pC, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.pB, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.pA, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents PictureBox2 As PictureBox
   Friend WithEvents PictureBox1 As PictureBox
   Friend WithEvents PictureBox3 As PictureBox
   Friend WithEvents Label5 As Label
   Friend WithEvents pE As PictureBox
   Friend WithEvents txtE As TextBox
   Friend WithEvents Label4 As Label
   Friend WithEvents pD As PictureBox
   Friend WithEvents txtD As TextBox
   Friend WithEvents Label3 As Label
   Friend WithEvents pC As PictureBox
   Friend WithEvents txtC As TextBox
   Friend WithEvents Label2 As Label
   Friend WithEvents pB As PictureBox
   Friend WithEvents txtB As TextBox
   Friend WithEvents Label1 As Label
   Friend WithEvents pA As PictureBox
   Friend WithEvents txtA As TextBox
End Class
