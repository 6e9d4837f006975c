<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DispositivosMontagem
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
        Me.txtA = New System.Windows.Forms.TextBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pA = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pB = New System.Windows.Forms.PictureBox()
        Me.txtB = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pC = New System.Windows.Forms.PictureBox()
        Me.txtC = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pD = New System.Windows.Forms.PictureBox()
        Me.txtD = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pE = New System.Windows.Forms.PictureBox()
        Me.txtE = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pF = New System.Windows.Forms.PictureBox()
        Me.txtF = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pG = New System.Windows.Forms.PictureBox()
        Me.txtG = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pH = New System.Windows.Forms.PictureBox()
        Me.txtH = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pI = New System.Windows.Forms.PictureBox()
        Me.txtI = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pJ = New System.Windows.Forms.PictureBox()
        Me.txtJ = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pK = New System.Windows.Forms.PictureBox()
        Me.txtK = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pL = New System.Windows.Forms.PictureBox()
        Me.txtL = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.pM = New System.Windows.Forms.PictureBox()
        Me.txtM = New System.Windows.Forms.TextBox()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtA
        '
        Me.txtA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtA.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtA.Location = New System.Drawing.Point(463, 14)
        Me.txtA.Name = "txtA"
        Me.txtA.Size = New System.Drawing.Size(51, 22)
        Me.txtA.TabIndex = 14
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(15, 197)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(237, 175)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 13
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(15, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(237, 188)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 12
        Me.PictureBox1.TabStop = False
        '
        'pA
        '
        Me.pA.Location = New System.Drawing.Point(267, 14)
        Me.pA.Name = "pA"
        Me.pA.Size = New System.Drawing.Size(22, 22)
        Me.pA.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pA.TabIndex = 16
        Me.pA.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(295, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Distancia da borda"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(295, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Diamtetro do furo grande"
        '
        'pB
        '
        Me.pB.Location = New System.Drawing.Point(267, 42)
        Me.pB.Name = "pB"
        Me.pB.Size = New System.Drawing.Size(22, 22)
        Me.pB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pB.TabIndex = 19
        Me.pB.TabStop = False
        '
        'txtB
        '
        Me.txtB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtB.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtB.Location = New System.Drawing.Point(463, 42)
        Me.txtB.Name = "txtB"
        Me.txtB.Size = New System.Drawing.Size(51, 22)
        Me.txtB.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(295, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(101, 13)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Prof. do furo grande"
        '
        'pC
        '
        Me.pC.Location = New System.Drawing.Point(267, 70)
        Me.pC.Name = "pC"
        Me.pC.Size = New System.Drawing.Size(22, 22)
        Me.pC.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pC.TabIndex = 22
        Me.pC.TabStop = False
        '
        'txtC
        '
        Me.txtC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtC.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtC.Location = New System.Drawing.Point(463, 70)
        Me.txtC.Name = "txtC"
        Me.txtC.Size = New System.Drawing.Size(51, 22)
        Me.txtC.TabIndex = 21
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(295, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(124, 13)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Diamtero do furo de topo"
        '
        'pD
        '
        Me.pD.Location = New System.Drawing.Point(267, 98)
        Me.pD.Name = "pD"
        Me.pD.Size = New System.Drawing.Size(22, 22)
        Me.pD.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pD.TabIndex = 25
        Me.pD.TabStop = False
        '
        'txtD
        '
        Me.txtD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtD.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD.Location = New System.Drawing.Point(463, 98)
        Me.txtD.Name = "txtD"
        Me.txtD.Size = New System.Drawing.Size(51, 22)
        Me.txtD.TabIndex = 24
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(295, 133)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(116, 13)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "Diametro do furo lateral"
        '
        'pE
        '
        Me.pE.Location = New System.Drawing.Point(267, 126)
        Me.pE.Name = "pE"
        Me.pE.Size = New System.Drawing.Size(22, 22)
        Me.pE.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pE.TabIndex = 28
        Me.pE.TabStop = False
        '
        'txtE
        '
        Me.txtE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtE.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtE.Location = New System.Drawing.Point(463, 126)
        Me.txtE.Name = "txtE"
        Me.txtE.Size = New System.Drawing.Size(51, 22)
        Me.txtE.TabIndex = 27
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(295, 161)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(99, 13)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "Prof. do furo  lateral"
        '
        'pF
        '
        Me.pF.Location = New System.Drawing.Point(267, 154)
        Me.pF.Name = "pF"
        Me.pF.Size = New System.Drawing.Size(22, 22)
        Me.pF.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pF.TabIndex = 31
        Me.pF.TabStop = False
        '
        'txtF
        '
        Me.txtF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtF.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtF.Location = New System.Drawing.Point(463, 154)
        Me.txtF.Name = "txtF"
        Me.txtF.Size = New System.Drawing.Size(51, 22)
        Me.txtF.TabIndex = 30
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(295, 189)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(150, 13)
        Me.Label7.TabIndex = 35
        Me.Label7.Text = "Deslocamento do furo de topo"
        '
        'pG
        '
        Me.pG.Location = New System.Drawing.Point(267, 182)
        Me.pG.Name = "pG"
        Me.pG.Size = New System.Drawing.Size(22, 22)
        Me.pG.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pG.TabIndex = 34
        Me.pG.TabStop = False
        '
        'txtG
        '
        Me.txtG.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtG.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtG.Location = New System.Drawing.Point(463, 182)
        Me.txtG.Name = "txtG"
        Me.txtG.Size = New System.Drawing.Size(51, 22)
        Me.txtG.TabIndex = 33
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(295, 217)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 13)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "Prof. do furo de topo"
        '
        'pH
        '
        Me.pH.Location = New System.Drawing.Point(267, 210)
        Me.pH.Name = "pH"
        Me.pH.Size = New System.Drawing.Size(22, 22)
        Me.pH.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pH.TabIndex = 37
        Me.pH.TabStop = False
        '
        'txtH
        '
        Me.txtH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtH.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtH.Location = New System.Drawing.Point(463, 210)
        Me.txtH.Name = "txtH"
        Me.txtH.Size = New System.Drawing.Size(51, 22)
        Me.txtH.TabIndex = 36
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(295, 245)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 13)
        Me.Label9.TabIndex = 41
        Me.Label9.Text = "Prof. furo auxiliar"
        '
        'pI
        '
        Me.pI.Location = New System.Drawing.Point(267, 238)
        Me.pI.Name = "pI"
        Me.pI.Size = New System.Drawing.Size(22, 22)
        Me.pI.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pI.TabIndex = 40
        Me.pI.TabStop = False
        '
        'txtI
        '
        Me.txtI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtI.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtI.Location = New System.Drawing.Point(463, 238)
        Me.txtI.Name = "txtI"
        Me.txtI.Size = New System.Drawing.Size(51, 22)
        Me.txtI.TabIndex = 39
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(295, 273)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(105, 13)
        Me.Label10.TabIndex = 44
        Me.Label10.Text = "Diametro furo auxiliar"
        '
        'pJ
        '
        Me.pJ.Location = New System.Drawing.Point(267, 266)
        Me.pJ.Name = "pJ"
        Me.pJ.Size = New System.Drawing.Size(22, 22)
        Me.pJ.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pJ.TabIndex = 43
        Me.pJ.TabStop = False
        '
        'txtJ
        '
        Me.txtJ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtJ.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtJ.Location = New System.Drawing.Point(463, 266)
        Me.txtJ.Name = "txtJ"
        Me.txtJ.Size = New System.Drawing.Size(51, 22)
        Me.txtJ.TabIndex = 42
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(295, 301)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(156, 13)
        Me.Label11.TabIndex = 47
        Me.Label11.Text = "Dist. entre furo grande e auxiliar"
        '
        'pK
        '
        Me.pK.Location = New System.Drawing.Point(267, 294)
        Me.pK.Name = "pK"
        Me.pK.Size = New System.Drawing.Size(22, 22)
        Me.pK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pK.TabIndex = 46
        Me.pK.TabStop = False
        '
        'txtK
        '
        Me.txtK.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtK.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtK.Location = New System.Drawing.Point(463, 294)
        Me.txtK.Name = "txtK"
        Me.txtK.Size = New System.Drawing.Size(51, 22)
        Me.txtK.TabIndex = 45
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(295, 329)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(124, 13)
        Me.Label12.TabIndex = 50
        Me.Label12.Text = "Diam. furo auxiliar abaixo"
        '
        'pL
        '
        Me.pL.Location = New System.Drawing.Point(267, 322)
        Me.pL.Name = "pL"
        Me.pL.Size = New System.Drawing.Size(22, 22)
        Me.pL.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pL.TabIndex = 49
        Me.pL.TabStop = False
        '
        'txtL
        '
        Me.txtL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtL.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtL.Location = New System.Drawing.Point(463, 322)
        Me.txtL.Name = "txtL"
        Me.txtL.Size = New System.Drawing.Size(51, 22)
        Me.txtL.TabIndex = 48
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(295, 357)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(149, 13)
        Me.Label13.TabIndex = 53
        Me.Label13.Text = "Deslocamento do furo auxiliar "
        '
        'pM
        '
        Me.pM.Location = New System.Drawing.Point(267, 350)
        Me.pM.Name = "pM"
        Me.pM.Size = New System.Drawing.Size(22, 22)
        Me.pM.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pM.TabIndex = 52
        Me.pM.TabStop = False
        '
        'txtM
        '
        Me.txtM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtM.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtM.Location = New System.Drawing.Point(463, 350)
        Me.txtM.Name = "txtM"
        Me.txtM.Size = New System.Drawing.Size(51, 22)
        Me.txtM.TabIndex = 51
        '
        'DispositivosMontagem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.pM)
        Me.Controls.Add(Me.txtM)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.pL)
        Me.Controls.Add(Me.txtL)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.pK)
        Me.Controls.Add(Me.txtK)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.pJ)
        Me.Controls.Add(Me.txtJ)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.pI)
        Me.Controls.Add(Me.txtI)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.pH)
        Me.Controls.Add(Me.txtH)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.pG)
        Me.Controls.Add(Me.txtG)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.pF)
        Me.Controls.Add(Me.txtF)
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
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "DispositivosMontagem"
        Me.Size = New System.Drawing.Size(620, 436)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtA As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pA As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pB As System.Windows.Forms.PictureBox
    Friend WithEvents txtB As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pC As System.Windows.Forms.PictureBox
    Friend WithEvents txtC As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pD As System.Windows.Forms.PictureBox
    Friend WithEvents txtD As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pE As System.Windows.Forms.PictureBox
    Friend WithEvents txtE As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pF As System.Windows.Forms.PictureBox
    Friend WithEvents txtF As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pG As System.Windows.Forms.PictureBox
    Friend WithEvents txtG As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pH As System.Windows.Forms.PictureBox
    Friend WithEvents txtH As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pI As System.Windows.Forms.PictureBox
    Friend WithEvents txtI As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pJ As System.Windows.Forms.PictureBox
    Friend WithEvents txtJ As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents pK As System.Windows.Forms.PictureBox
    Friend WithEvents txtK As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents pL As System.Windows.Forms.PictureBox
    Friend WithEvents txtL As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents pM As System.Windows.Forms.PictureBox
    Friend WithEvents txtM As System.Windows.Forms.TextBox

End Class
