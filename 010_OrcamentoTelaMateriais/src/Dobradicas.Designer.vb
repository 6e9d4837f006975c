<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dobradicas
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtI = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtH = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtG = New System.Windows.Forms.TextBox()
        Me.txtL = New System.Windows.Forms.TextBox()
        Me.txtK = New System.Windows.Forms.TextBox()
        Me.txtJ = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        CType(Me.pE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(327, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(123, 13)
        Me.Label5.TabIndex = 70
        Me.Label5.Text = "Distancia furos da lateral"
        '
        'pE
        '
        Me.pE.Location = New System.Drawing.Point(299, 123)
        Me.pE.Name = "pE"
        Me.pE.Size = New System.Drawing.Size(22, 22)
        Me.pE.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pE.TabIndex = 69
        Me.pE.TabStop = False
        '
        'txtE
        '
        Me.txtE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtE.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtE.Location = New System.Drawing.Point(495, 123)
        Me.txtE.Name = "txtE"
        Me.txtE.Size = New System.Drawing.Size(51, 22)
        Me.txtE.TabIndex = 68
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(327, 102)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 13)
        Me.Label4.TabIndex = 67
        Me.Label4.Text = "local furos lateral"
        '
        'pD
        '
        Me.pD.Location = New System.Drawing.Point(299, 95)
        Me.pD.Name = "pD"
        Me.pD.Size = New System.Drawing.Size(22, 22)
        Me.pD.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pD.TabIndex = 66
        Me.pD.TabStop = False
        '
        'txtD
        '
        Me.txtD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtD.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD.Location = New System.Drawing.Point(495, 95)
        Me.txtD.Name = "txtD"
        Me.txtD.Size = New System.Drawing.Size(51, 22)
        Me.txtD.TabIndex = 65
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(327, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 13)
        Me.Label3.TabIndex = 64
        Me.Label3.Text = "local furo grande porta"
        '
        'pC
        '
        Me.pC.Location = New System.Drawing.Point(299, 67)
        Me.pC.Name = "pC"
        Me.pC.Size = New System.Drawing.Size(22, 22)
        Me.pC.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pC.TabIndex = 63
        Me.pC.TabStop = False
        '
        'txtC
        '
        Me.txtC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtC.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC.Location = New System.Drawing.Point(495, 67)
        Me.txtC.Name = "txtC"
        Me.txtC.Size = New System.Drawing.Size(51, 22)
        Me.txtC.TabIndex = 62
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(327, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 13)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "local furos da porta"
        '
        'pB
        '
        Me.pB.Location = New System.Drawing.Point(299, 39)
        Me.pB.Name = "pB"
        Me.pB.Size = New System.Drawing.Size(22, 22)
        Me.pB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pB.TabIndex = 60
        Me.pB.TabStop = False
        '
        'txtB
        '
        Me.txtB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtB.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtB.Location = New System.Drawing.Point(495, 39)
        Me.txtB.Name = "txtB"
        Me.txtB.Size = New System.Drawing.Size(51, 22)
        Me.txtB.TabIndex = 59
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(327, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 13)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "Distancia furos da porta"
        '
        'pA
        '
        Me.pA.Location = New System.Drawing.Point(299, 11)
        Me.pA.Name = "pA"
        Me.pA.Size = New System.Drawing.Size(22, 22)
        Me.pA.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pA.TabIndex = 57
        Me.pA.TabStop = False
        '
        'txtA
        '
        Me.txtA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtA.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtA.Location = New System.Drawing.Point(495, 11)
        Me.txtA.Name = "txtA"
        Me.txtA.Size = New System.Drawing.Size(51, 22)
        Me.txtA.TabIndex = 56
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(11, 11)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(282, 218)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 54
        Me.PictureBox1.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(296, 236)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(121, 13)
        Me.Label9.TabIndex = 82
        Me.Label9.Text = "Diametro furos da lateral"
        '
        'txtI
        '
        Me.txtI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtI.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtI.Location = New System.Drawing.Point(464, 229)
        Me.txtI.Name = "txtI"
        Me.txtI.Size = New System.Drawing.Size(51, 22)
        Me.txtI.TabIndex = 80
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(296, 208)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(148, 13)
        Me.Label8.TabIndex = 79
        Me.Label8.Text = "Diametro furo grande da porta"
        '
        'txtH
        '
        Me.txtH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtH.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtH.Location = New System.Drawing.Point(464, 201)
        Me.txtH.Name = "txtH"
        Me.txtH.Size = New System.Drawing.Size(51, 22)
        Me.txtH.TabIndex = 77
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(296, 180)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(117, 13)
        Me.Label7.TabIndex = 76
        Me.Label7.Text = "Diametro furos da porta"
        '
        'txtG
        '
        Me.txtG.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtG.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtG.Location = New System.Drawing.Point(464, 173)
        Me.txtG.Name = "txtG"
        Me.txtG.Size = New System.Drawing.Size(51, 22)
        Me.txtG.TabIndex = 74
        '
        'txtL
        '
        Me.txtL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtL.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtL.Location = New System.Drawing.Point(521, 229)
        Me.txtL.Name = "txtL"
        Me.txtL.Size = New System.Drawing.Size(51, 22)
        Me.txtL.TabIndex = 87
        '
        'txtK
        '
        Me.txtK.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtK.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtK.Location = New System.Drawing.Point(521, 201)
        Me.txtK.Name = "txtK"
        Me.txtK.Size = New System.Drawing.Size(51, 22)
        Me.txtK.TabIndex = 85
        '
        'txtJ
        '
        Me.txtJ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtJ.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtJ.Location = New System.Drawing.Point(521, 173)
        Me.txtJ.Name = "txtJ"
        Me.txtJ.Size = New System.Drawing.Size(51, 22)
        Me.txtJ.TabIndex = 83
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(518, 157)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(29, 13)
        Me.Label13.TabIndex = 89
        Me.Label13.Text = "Prof."
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(29, 242)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(66, 17)
        Me.RadioButton1.TabIndex = 90
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Opção 1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(144, 242)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(66, 17)
        Me.RadioButton2.TabIndex = 91
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Opção 2"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'Dobradicas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtL)
        Me.Controls.Add(Me.txtK)
        Me.Controls.Add(Me.txtJ)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtI)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtH)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtG)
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
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "Dobradicas"
        Me.Size = New System.Drawing.Size(620, 436)
        CType(Me.pE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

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
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtI As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtH As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtG As TextBox
    Friend WithEvents txtL As TextBox
    Friend WithEvents txtK As TextBox
    Friend WithEvents txtJ As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
End Class
