Namespace Orcamento.Quarovia
Partial Class FrmAplicaMat
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnAplicarMat As System.Windows.Forms.Button
    Friend WithEvents btnSair As System.Windows.Forms.Button
    Friend WithEvents btnUpdate2 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents DtvEstrutura As System.Windows.Forms.DataGridView
    Friend WithEvents DtvFrentes As System.Windows.Forms.DataGridView
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.PictureBox
    Friend WithEvents lbPorta As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents DtvModulos As System.Windows.Forms.DataGridView
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents DtvPecas As System.Windows.Forms.DataGridView
    Friend WithEvents GrFerragens As System.Windows.Forms.GroupBox
    Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridViewImageColumn2 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn3 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents ChkBordas As System.Windows.Forms.CheckBox
    Friend WithEvents lbLoading3 As System.Windows.Forms.Label
    Friend WithEvents pctLoading3 As System.Windows.Forms.Panel
    Friend WithEvents chkPreview As System.Windows.Forms.CheckBox
    Friend WithEvents ChkBorda2 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelBorda As System.Windows.Forms.PictureBox
    Friend WithEvents btnBorda As System.Windows.Forms.Panel
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelChapa As System.Windows.Forms.PictureBox
    Friend WithEvents btnPlaca As System.Windows.Forms.Panel
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelRevin As System.Windows.Forms.PictureBox
    Friend WithEvents btnRevInt As System.Windows.Forms.Panel
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelRevex As System.Windows.Forms.PictureBox
    Friend WithEvents btnRevExt As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelBordaPta As System.Windows.Forms.PictureBox
    Friend WithEvents btnBordaPta As System.Windows.Forms.Panel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelPlacaPta As System.Windows.Forms.PictureBox
    Friend WithEvents btnPlacaPta As System.Windows.Forms.Panel
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelRevinPta As System.Windows.Forms.PictureBox
End Class
End Namespace
