<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Corredicas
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
        Me.Label13 = New System.Windows.Forms.Label()
        Me.pM = New System.Windows.Forms.PictureBox()
        Me.txtM = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pL = New System.Windows.Forms.PictureBox()
        Me.txtL = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pK = New System.Windows.Forms.PictureBox()
        Me.txtK = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pJ = New System.Windows.Forms.PictureBox()
        Me.txtJ = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pI = New System.Windows.Forms.PictureBox()
        Me.txtI = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pH = New System.Windows.Forms.PictureBox()
        Me.txtH = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pG = New System.Windows.Forms.PictureBox()
        Me.txtG = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pF = New System.Windows.Forms.PictureBox()
        Me.txtF = New System.Windows.Forms.TextBox()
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
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ChkCentralizar = New System.Windows.Forms.CheckBox()
        Me.txtT = New System.Windows.Forms.TextBox()
        Me.txtS = New System.Windows.Forms.TextBox()
        Me.txtR = New System.Windows.Forms.TextBox()
        Me.txtQ = New System.Windows.Forms.TextBox()
        Me.txtP = New System.Windows.Forms.TextBox()
        Me.txtO = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        CType(Me.pM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(292, 394)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(85, 13)
        Me.Label13.TabIndex = 94
        Me.Label13.Text = "Prof. furo auxiliar"
        '
        'pM
        '
        Me.pM.Location = New System.Drawing.Point(264, 387)
        Me.pM.Name = "pM"
        Me.pM.Size = New System.Drawing.Size(22, 22)
        Me.pM.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pM.TabIndex = 93
        Me.pM.TabStop = False
        '
        'txtM
        '
        Me.txtM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtM.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtM.Location = New System.Drawing.Point(397, 387)
        Me.txtM.Name = "txtM"
        Me.txtM.Size = New System.Drawing.Size(51, 22)
        Me.txtM.TabIndex = 92
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(292, 366)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 13)
        Me.Label12.TabIndex = 91
        Me.Label12.Text = "Diam. furo auxiliar"
        '
        'pL
        '
        Me.pL.Location = New System.Drawing.Point(264, 359)
        Me.pL.Name = "pL"
        Me.pL.Size = New System.Drawing.Size(22, 22)
        Me.pL.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pL.TabIndex = 90
        Me.pL.TabStop = False
        '
        'txtL
        '
        Me.txtL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtL.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtL.Location = New System.Drawing.Point(397, 359)
        Me.txtL.Name = "txtL"
        Me.txtL.Size = New System.Drawing.Size(51, 22)
        Me.txtL.TabIndex = 89
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(292, 338)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 13)
        Me.Label11.TabIndex = 88
        Me.Label11.Text = "Prof. dos furos"
        '
        'pK
        '
        Me.pK.Location = New System.Drawing.Point(264, 331)
        Me.pK.Name = "pK"
        Me.pK.Size = New System.Drawing.Size(22, 22)
        Me.pK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pK.TabIndex = 87
        Me.pK.TabStop = False
        '
        'txtK
        '
        Me.txtK.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtK.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtK.Location = New System.Drawing.Point(397, 331)
        Me.txtK.Name = "txtK"
        Me.txtK.Size = New System.Drawing.Size(51, 22)
        Me.txtK.TabIndex = 86
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(292, 310)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 13)
        Me.Label10.TabIndex = 85
        Me.Label10.Text = "Diametro dos furos"
        '
        'pJ
        '
        Me.pJ.Location = New System.Drawing.Point(264, 303)
        Me.pJ.Name = "pJ"
        Me.pJ.Size = New System.Drawing.Size(22, 22)
        Me.pJ.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pJ.TabIndex = 84
        Me.pJ.TabStop = False
        '
        'txtJ
        '
        Me.txtJ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtJ.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtJ.Location = New System.Drawing.Point(397, 303)
        Me.txtJ.Name = "txtJ"
        Me.txtJ.Size = New System.Drawing.Size(51, 22)
        Me.txtJ.TabIndex = 83
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(292, 282)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 13)
        Me.Label9.TabIndex = 82
        Me.Label9.Text = "Altura furo aux."
        '
        'pI
        '
        Me.pI.Location = New System.Drawing.Point(264, 275)
        Me.pI.Name = "pI"
        Me.pI.Size = New System.Drawing.Size(22, 22)
        Me.pI.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pI.TabIndex = 81
        Me.pI.TabStop = False
        '
        'txtI
        '
        Me.txtI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtI.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtI.Location = New System.Drawing.Point(397, 275)
        Me.txtI.Name = "txtI"
        Me.txtI.Size = New System.Drawing.Size(51, 22)
        Me.txtI.TabIndex = 80
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(292, 254)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 13)
        Me.Label8.TabIndex = 79
        Me.Label8.Text = "Dist. furo auxiliar"
        '
        'pH
        '
        Me.pH.Location = New System.Drawing.Point(264, 247)
        Me.pH.Name = "pH"
        Me.pH.Size = New System.Drawing.Size(22, 22)
        Me.pH.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pH.TabIndex = 78
        Me.pH.TabStop = False
        '
        'txtH
        '
        Me.txtH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtH.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtH.Location = New System.Drawing.Point(397, 247)
        Me.txtH.Name = "txtH"
        Me.txtH.Size = New System.Drawing.Size(51, 22)
        Me.txtH.TabIndex = 77
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(292, 195)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 13)
        Me.Label7.TabIndex = 76
        Me.Label7.Text = "Altura dos furos"
        '
        'pG
        '
        Me.pG.Location = New System.Drawing.Point(264, 188)
        Me.pG.Name = "pG"
        Me.pG.Size = New System.Drawing.Size(22, 22)
        Me.pG.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pG.TabIndex = 75
        Me.pG.TabStop = False
        '
        'txtG
        '
        Me.txtG.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtG.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtG.Location = New System.Drawing.Point(397, 188)
        Me.txtG.Name = "txtG"
        Me.txtG.Size = New System.Drawing.Size(51, 22)
        Me.txtG.TabIndex = 74
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(292, 167)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 13)
        Me.Label6.TabIndex = 73
        Me.Label6.Text = "Dist. 6"
        '
        'pF
        '
        Me.pF.Location = New System.Drawing.Point(264, 160)
        Me.pF.Name = "pF"
        Me.pF.Size = New System.Drawing.Size(22, 22)
        Me.pF.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pF.TabIndex = 72
        Me.pF.TabStop = False
        '
        'txtF
        '
        Me.txtF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtF.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtF.Location = New System.Drawing.Point(397, 160)
        Me.txtF.Name = "txtF"
        Me.txtF.Size = New System.Drawing.Size(51, 22)
        Me.txtF.TabIndex = 71
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(292, 139)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 70
        Me.Label5.Text = "Dist. 5"
        '
        'pE
        '
        Me.pE.Location = New System.Drawing.Point(264, 132)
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
        Me.txtE.Location = New System.Drawing.Point(397, 132)
        Me.txtE.Name = "txtE"
        Me.txtE.Size = New System.Drawing.Size(51, 22)
        Me.txtE.TabIndex = 68
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(292, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 67
        Me.Label4.Text = "Dist. 4"
        '
        'pD
        '
        Me.pD.Location = New System.Drawing.Point(264, 104)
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
        Me.txtD.Location = New System.Drawing.Point(397, 104)
        Me.txtD.Name = "txtD"
        Me.txtD.Size = New System.Drawing.Size(51, 22)
        Me.txtD.TabIndex = 65
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(292, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 64
        Me.Label3.Text = "Dist. 3"
        '
        'pC
        '
        Me.pC.Location = New System.Drawing.Point(264, 76)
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
        Me.txtC.Location = New System.Drawing.Point(397, 76)
        Me.txtC.Name = "txtC"
        Me.txtC.Size = New System.Drawing.Size(51, 22)
        Me.txtC.TabIndex = 62
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(292, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "Dist. 2"
        '
        'pB
        '
        Me.pB.Location = New System.Drawing.Point(264, 48)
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
        Me.txtB.Location = New System.Drawing.Point(397, 48)
        Me.txtB.Name = "txtB"
        Me.txtB.Size = New System.Drawing.Size(51, 22)
        Me.txtB.TabIndex = 59
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(292, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "Dist. 1"
        '
        'pA
        '
        Me.pA.Location = New System.Drawing.Point(264, 20)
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
        Me.txtA.Location = New System.Drawing.Point(397, 20)
        Me.txtA.Name = "txtA"
        Me.txtA.Size = New System.Drawing.Size(51, 22)
        Me.txtA.TabIndex = 56
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(12, 186)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(237, 237)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 55
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(12, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(237, 171)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 54
        Me.PictureBox1.TabStop = False
        '
        'ChkCentralizar
        '
        Me.ChkCentralizar.AutoSize = True
        Me.ChkCentralizar.Location = New System.Drawing.Point(264, 224)
        Me.ChkCentralizar.Name = "ChkCentralizar"
        Me.ChkCentralizar.Size = New System.Drawing.Size(198, 17)
        Me.ChkCentralizar.TabIndex = 95
        Me.ChkCentralizar.Text = "Centralizar furos na lateral da gaveta"
        Me.ChkCentralizar.UseVisualStyleBackColor = True
        '
        'txtT
        '
        Me.txtT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtT.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT.Location = New System.Drawing.Point(530, 160)
        Me.txtT.Name = "txtT"
        Me.txtT.Size = New System.Drawing.Size(51, 22)
        Me.txtT.TabIndex = 101
        '
        'txtS
        '
        Me.txtS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtS.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS.Location = New System.Drawing.Point(530, 132)
        Me.txtS.Name = "txtS"
        Me.txtS.Size = New System.Drawing.Size(51, 22)
        Me.txtS.TabIndex = 100
        '
        'txtR
        '
        Me.txtR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtR.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtR.Location = New System.Drawing.Point(530, 104)
        Me.txtR.Name = "txtR"
        Me.txtR.Size = New System.Drawing.Size(51, 22)
        Me.txtR.TabIndex = 99
        '
        'txtQ
        '
        Me.txtQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtQ.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQ.Location = New System.Drawing.Point(530, 76)
        Me.txtQ.Name = "txtQ"
        Me.txtQ.Size = New System.Drawing.Size(51, 22)
        Me.txtQ.TabIndex = 98
        '
        'txtP
        '
        Me.txtP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtP.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtP.Location = New System.Drawing.Point(530, 48)
        Me.txtP.Name = "txtP"
        Me.txtP.Size = New System.Drawing.Size(51, 22)
        Me.txtP.TabIndex = 97
        '
        'txtO
        '
        Me.txtO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtO.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtO.Location = New System.Drawing.Point(530, 20)
        Me.txtO.Name = "txtO"
        Me.txtO.Size = New System.Drawing.Size(51, 22)
        Me.txtO.TabIndex = 96
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(454, 27)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(68, 13)
        Me.Label14.TabIndex = 102
        Me.Label14.Text = "Dist. lateral 1"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(454, 54)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(68, 13)
        Me.Label15.TabIndex = 103
        Me.Label15.Text = "Dist. lateral 2"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(454, 80)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(68, 13)
        Me.Label16.TabIndex = 104
        Me.Label16.Text = "Dist. lateral 3"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(454, 108)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(68, 13)
        Me.Label17.TabIndex = 105
        Me.Label17.Text = "Dist. lateral 4"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(454, 136)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(68, 13)
        Me.Label18.TabIndex = 106
        Me.Label18.Text = "Dist. lateral 5"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(454, 166)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(68, 13)
        Me.Label19.TabIndex = 107
        Me.Label19.Text = "Dist. lateral 6"
        '
        'Corredicas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtT)
        Me.Controls.Add(Me.txtS)
        Me.Controls.Add(Me.txtR)
        Me.Controls.Add(Me.txtQ)
        Me.Controls.Add(Me.txtP)
        Me.Controls.Add(Me.txtO)
        Me.Controls.Add(Me.ChkCentralizar)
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
        Me.Name = "Corredicas"
        Me.Size = New System.Drawing.Size(620, 436)
        CType(Me.pM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label13 As Label
    Friend WithEvents pM As PictureBox
    Friend WithEvents txtM As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents pL As PictureBox
    Friend WithEvents txtL As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents pK As PictureBox
    Friend WithEvents txtK As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents pJ As PictureBox
    Friend WithEvents txtJ As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents pI As PictureBox
    Friend WithEvents txtI As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents pH As PictureBox
    Friend WithEvents txtH As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents pG As PictureBox
    Friend WithEvents txtG As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents pF As PictureBox
    Friend WithEvents txtF As TextBox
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
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ChkCentralizar As CheckBox
    Friend WithEvents txtT As TextBox
    Friend WithEvents txtS As TextBox
    Friend WithEvents txtR As TextBox
    Friend WithEvents txtQ As TextBox
    Friend WithEvents txtP As TextBox
    Friend WithEvents txtO As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
End Class
