Namespace Relatorios
Partial Class FrmRelatorios
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridViewTextBoxColumn25 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn26 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn30 As DataGridViewTextBoxColumn
    Friend WithEvents TabServicos As TabPage
    Friend WithEvents Label2 As Label
    Friend WithEvents lbValorServicos As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents DtvServicos As DataGridView
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolBtnImprimir As ToolStripButton
    Friend WithEvents ToolBtnPlanos As ToolStripButton
    Friend WithEvents ToolBtnUsinagens As ToolStripButton
    Friend WithEvents ToolBtnExportar As ToolStripButton
    Friend WithEvents ToolBtnSair As ToolStripButton
    Friend WithEvents ToolBtnOrcamento As ToolStripButton
    Friend WithEvents LbDescontoProjeto As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents LbFrete As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents DataGridViewTextBoxColumn10 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn17 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn18 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn19 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As DataGridViewTextBoxColumn
    Friend WithEvents cMat As DataGridViewTextBoxColumn
    Friend WithEvents cDescr As DataGridViewTextBoxColumn
    Friend WithEvents cQtd As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn38 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn39 As DataGridViewTextBoxColumn
    Friend WithEvents ctipoM As DataGridViewTextBoxColumn
    Friend WithEvents cDife As DataGridViewTextBoxColumn
End Class
End Namespace
