<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ContasPagar_DDA
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Executar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents ProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents fdb_DestinoArquivo As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Panel As System.Windows.Forms.Panel
    Friend WithEvents btn_PesqArquivo As System.Windows.Forms.Button
    Friend WithEvents txt_Caminho_Arquivo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_DtInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtFinal As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lab_Filial As System.Windows.Forms.Label
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents btn_Empresa As System.Windows.Forms.Button
    Friend WithEvents lab_Empresa As System.Windows.Forms.Label
    Friend WithEvents txt_Empresa As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TreeView As System.Windows.Forms.TreeView
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cmb_Ind_FormaPagamento As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    Friend WithEvents txt_Carteira_LiquidacaoEletronica As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btn_CarteiraLiquidacaoEletronica As System.Windows.Forms.Button
    Friend WithEvents lbl_Carteira_LiquidacaoEletronica As System.Windows.Forms.Label
    Friend WithEvents txt_Carteira_Boleto As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btn_Carteira_Boleto As System.Windows.Forms.Button
    Friend WithEvents lbl_Carteira_Boleto As System.Windows.Forms.Label
    Friend WithEvents lbl_Conta_Corrente As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Corrente As System.Windows.Forms.TextBox
    Friend WithEvents gb_ArquivoRemessaDDA As System.Windows.Forms.GroupBox
End Class
