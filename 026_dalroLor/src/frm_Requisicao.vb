' Declares, for one partial piece of the frm_Requisicao Windows Forms form, the controls and
' private state that the rest of the class shares. The partial declarations merge into one type,
' so every field here is visible to all of the form's members. Controls are declared WithEvents so
' that handlers with Handles clauses can bind to them. Several controls come in sets of a text
' box, a button and one or two labels.
Imports Mivorio.Empresarial

Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Configuracao
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios.Configuracoes
Imports Mivorio.Empresarial.Negocios.Estoque

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Requisicao
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Being Friend, these controls can be reached from any code in the same assembly, not only
    ''' from the form itself.
    ''' </summary>
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents Label441 As System.Windows.Forms.Label
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents Label442 As System.Windows.Forms.Label
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lbl_Obra As System.Windows.Forms.Label
    Friend WithEvents txt_Obra As System.Windows.Forms.TextBox
    Friend WithEvents btn_Obra As System.Windows.Forms.Button
    Friend WithEvents cmb_Operacao As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txt_OBS_Interna As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lbl_TabelaContabil As System.Windows.Forms.Label
    Friend WithEvents txt_TabelaContabil As System.Windows.Forms.TextBox
    Friend WithEvents btn_TabelaContabil As System.Windows.Forms.Button
    Friend WithEvents lbl_Conta_Contabil As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Contabil As System.Windows.Forms.Button
    Friend WithEvents txt_Conta_Contabil As System.Windows.Forms.TextBox
    Friend WithEvents txt_Nr_Controle As System.Windows.Forms.TextBox
    Friend WithEvents txt_Ordem_Trabalho As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txt_Pedido As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btn_Pedido As System.Windows.Forms.Button
    Friend WithEvents lbl_Pedido As System.Windows.Forms.Label
    ''' <summary>
    ''' Reassigning a WithEvents field moves any Handles bindings to the new object.
    ''' </summary>
    Friend WithEvents btnCopiar As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Despite its name, this field is typed as a ToolStripSeparator, not a menu item.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Importar_Doc As System.Windows.Forms.ToolStripButton

#Region " Variaveis "

    ''' <summary>
    ''' Boolean and Integer fields start as False and 0 until some member assigns them.
    ''' </summary>
    Private X_Alterou_Valores As Boolean

    Private X_Valida_Estoque As Boolean
    Private Nr_Regime_Apuracao_Custo As Integer

    ''' <summary>
    ''' Reference fields here start as Nothing, so any member that uses them must run after they are
    ''' assigned.
    ''' </summary>
    Private Repositorio As Mivorio.Empresarial.Repositorio.RepositorioBase

#End Region

    Private _estoqueRepositorio As Mivorio.Empresarial.Repositorio.Estoque.EstoqueRepositorio
    Private _contexto As Mivorio.Empresarial.BD.BancoContexto
    ''' <summary>
    ''' These constants are compile-time values, 0 and 1, substituted wherever they are used.
    ''' </summary>
    Private Const OPERACAOSAIDA As Integer = 0
    Private Const OPERACAOENTRADA As Integer = 1

End Class
