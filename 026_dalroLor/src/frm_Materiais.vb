' Holds the designer-declared controls and the form-level state for the frm_Materiais window. The
' controls include many layout panels and the inputs for calibre, PIS/COFINS retention, NFC-e
' code, agronomic prescription, weight calculation, cut and packaging numbers, army control and
' the tax-reform group. The private fields beside them carry working state: earlier description
' strings, decimal-place counts, a company type code, duplicate-permission flags, and references
' to a database context, a product DTO, order and branch services and a tax-classification
' repository. Because the class is Partial, every part of frm_Materiais shares these fields.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports AutoMapper
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Interfaces
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.UI.Componentes
Imports Mivorio.Empresarial.UI.Converters.Materiais
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.MercosMobile

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Materiais
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is a Friend WithEvents field, so code in the same assembly can reach it. Any
    ''' Handles clause written against a field follows whatever instance is assigned to it:
    ''' replacing the control detaches the old handlers and attaches them to the new one. These
    ''' panels carry no data of their own and only arrange the inputs declared below.
    ''' </summary>
    Friend WithEvents Panel85 As System.Windows.Forms.Panel
    Friend WithEvents Panel84 As System.Windows.Forms.Panel
    Friend WithEvents Panel83 As System.Windows.Forms.Panel
    Friend WithEvents Panel82 As System.Windows.Forms.Panel
    Friend WithEvents Panel81 As System.Windows.Forms.Panel
    Friend WithEvents pnl_Configuracoes_Markup As System.Windows.Forms.Panel
    Friend WithEvents pnl_Dacon As System.Windows.Forms.Panel
    Friend WithEvents Panel78 As System.Windows.Forms.Panel
    Friend WithEvents Panel77 As System.Windows.Forms.Panel
    Friend WithEvents Panel76 As System.Windows.Forms.Panel
    Friend WithEvents Panel75 As System.Windows.Forms.Panel
    Friend WithEvents Panel74 As System.Windows.Forms.Panel
    Friend WithEvents Panel73 As System.Windows.Forms.Panel
    Friend WithEvents Panel72 As System.Windows.Forms.Panel
    Friend WithEvents Panel71 As System.Windows.Forms.Panel
    Friend WithEvents Panel70 As System.Windows.Forms.Panel
    Friend WithEvents Panel69 As System.Windows.Forms.Panel
    Friend WithEvents Panel68 As System.Windows.Forms.Panel
    Friend WithEvents Panel67 As System.Windows.Forms.Panel
    Friend WithEvents Panel66 As System.Windows.Forms.Panel
    Friend WithEvents Panel65 As System.Windows.Forms.Panel
    Friend WithEvents Panel64 As System.Windows.Forms.Panel
    Friend WithEvents Panel63 As System.Windows.Forms.Panel
    Friend WithEvents Panel62 As System.Windows.Forms.Panel
    Friend WithEvents Panel61 As System.Windows.Forms.Panel
    Friend WithEvents Panel60 As System.Windows.Forms.Panel
    Friend WithEvents Panel59 As System.Windows.Forms.Panel
    Friend WithEvents Panel58 As System.Windows.Forms.Panel
    Friend WithEvents Panel57 As System.Windows.Forms.Panel
    Friend WithEvents Panel56 As System.Windows.Forms.Panel
    Friend WithEvents Panel55 As System.Windows.Forms.Panel
    Friend WithEvents Panel54 As System.Windows.Forms.Panel
    Friend WithEvents Panel53 As System.Windows.Forms.Panel
    Friend WithEvents Panel52 As System.Windows.Forms.Panel
    Friend WithEvents Panel51 As System.Windows.Forms.Panel
    Friend WithEvents Panel50 As System.Windows.Forms.Panel
    Friend WithEvents Panel49 As System.Windows.Forms.Panel
    Friend WithEvents Panel48 As System.Windows.Forms.Panel
    Friend WithEvents Panel47 As System.Windows.Forms.Panel
    Friend WithEvents Panel46 As System.Windows.Forms.Panel
    Friend WithEvents Panel45 As System.Windows.Forms.Panel
    Friend WithEvents Panel44 As System.Windows.Forms.Panel
    Friend WithEvents Panel43 As System.Windows.Forms.Panel
    Friend WithEvents Panel42 As System.Windows.Forms.Panel
    Friend WithEvents Panel41 As System.Windows.Forms.Panel
    Friend WithEvents Panel40 As System.Windows.Forms.Panel
    Friend WithEvents Panel39 As System.Windows.Forms.Panel
    Friend WithEvents Panel38 As System.Windows.Forms.Panel
    Friend WithEvents Panel37 As System.Windows.Forms.Panel
    Friend WithEvents Panel36 As System.Windows.Forms.Panel
    Friend WithEvents Panel35 As System.Windows.Forms.Panel
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents Panel33 As System.Windows.Forms.Panel
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents Panel31 As System.Windows.Forms.Panel
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents pnl_VlCusto_Gerencial As System.Windows.Forms.Panel
    Friend WithEvents pnl_VlVendaDois As System.Windows.Forms.Panel
    Friend WithEvents pnl_VlVendaMinimo As System.Windows.Forms.Panel
    Friend WithEvents pnl_VlReposicao As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    ''' <summary>
    ''' From here on, controls are declared with short type names such as TextBox and Panel rather
    ''' than fully qualified ones. They are the same WithEvents fields as the panels above, and
    ''' their events can be handled the same way.
    ''' </summary>
    Friend WithEvents txtValorMpcAnvisa As TextBox
    Friend WithEvents Panel93 As Panel
    Friend WithEvents Panel94 As Panel
    Friend WithEvents PanelCalibre As Panel
    Friend WithEvents btnCalibre As Button
    Friend WithEvents txtCalibre As TextBox
    Friend WithEvents Label132 As Label
    Friend WithEvents lblDescricaoCalibre As Label
    ''' <summary>
    ''' This menu item and btnDetalhamentoClassificacaoTributariaIbsCbs are ToolStripMenuItem
    ''' fields, so their Click events can be handled through Handles clauses just like the buttons
    ''' on the form.
    ''' </summary>
    Friend WithEvents CalibresVinculadosToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The pnlTemRetencaoPisCofins panel holds the cmb_RetemPisCofins combo, and
    ''' pnlRetencaoPisCofins holds the two percentage text boxes. Keeping them in separate panels
    ''' lets the percentage inputs be shown, hidden or enabled as a group, independently of the
    ''' combo.
    ''' </summary>
    Friend WithEvents pnlTemRetencaoPisCofins As Panel
    Friend WithEvents cmb_RetemPisCofins As ComboBox
    Friend WithEvents Label135 As Label
    Friend WithEvents pnlRetencaoPisCofins As Panel
    Friend WithEvents txtPercentualRetencaoCofins As TextBox
    Friend WithEvents Label134 As Label
    Friend WithEvents txtPercentualRetencaoPis As TextBox
    Friend WithEvents Label133 As Label
    Friend WithEvents cmdControleEstoquePorNumeroSerie As ComboBox
    Friend WithEvents labelControleEstoquePorNumeroSerie As Label
    Friend WithEvents Panel95 As Panel
    Friend WithEvents Label136 As Label
    Friend WithEvents txtCodigoNFCe As TextBox
    Friend WithEvents Panel96 As Panel
    Friend WithEvents cmbGeraReceituarioAgronomico As ComboBox
    Friend WithEvents txtGeraReceituarioAgronomico As Label
    Friend WithEvents Label137 As Label
    Friend WithEvents Panel97 As Panel
    Friend WithEvents cmb_Calcular_Peso As ComboBox
    Friend WithEvents Label138 As Label
    Friend WithEvents Panel98 As Panel
    Friend WithEvents txt_NrCorte As TextBox
    Friend WithEvents Label139 As Label
    Friend WithEvents Panel99 As Panel
    Friend WithEvents txt_NrEmbalagem_Venda As TextBox
    Friend WithEvents Label140 As Label
    Friend WithEvents Label141 As Label
    ''' <summary>
    ''' pnl_Reforma_Tributaria wraps gb_Reforma_Tributaria, which groups the selective-tax rate text
    ''' box, so the whole group can be moved or hidden through the outer panel.
    ''' </summary>
    Friend WithEvents pnl_Reforma_Tributaria As Panel
    Friend WithEvents gb_Reforma_Tributaria As GroupBox
    Friend WithEvents txt_PrAliquota_Imposto_Seletivo As TextBox
    Friend WithEvents Label142 As Label
    Friend WithEvents Panel100 As Panel
    Friend WithEvents cmbControladoExercito As ComboBox
    Friend WithEvents Label143 As Label
    Friend WithEvents btnDetalhamentoClassificacaoTributariaIbsCbs As ToolStripMenuItem
    Friend WithEvents cmb_UtilizaTributacaoIbsCbsProduto As ComboBox
    Friend WithEvents Label144 As Label

    ''' <summary>
    ''' Dim at class level makes these fields Private to frm_Materiais. Both strings start as
    ''' Nothing until assigned. In Visual Basic, the = operator treats Nothing and "" as equal, so a
    ''' comparison against an empty description will not tell the two apart.
    ''' </summary>
    Dim Ds_Material_Anterior As String
    Dim Ds_Material_NF_Anterior As String
    ''' <summary>
    ''' These Integer fields start at 0 until assigned. If one is used as a decimal-place count
    ''' while still 0, Math.Round(12.345, 0) gives 12, so any such use must come after the value is
    ''' set.
    ''' </summary>
    Dim Numero_Casas_Decimais_Valor_Pauta As Integer
    Dim Numero_Casas_Decimais_VlVenda As Integer
    Dim Numero_Casas_Decimais_VlVenda_Minimo As Integer
    ''' <summary>
    ''' This Long starts at 0 until assigned.
    ''' </summary>
    Dim Cod_Tipo_Empresa As Long
    ''' <summary>
    ''' All four Boolean flags start as False. Until code sets them, every comparison that depends
    ''' on them sees False.
    ''' </summary>
    Dim X_Permitir_Codigo_Barra_Igual As Boolean
    Dim X_Permitir_Codigo_Identificacao_Igual As Boolean
    Dim X_Permitir_Codigo_Identificacao_Igual_Detalhamento As Boolean
    Dim X_Permitir_Codigo_Barra_Igual_Detalhamento As Boolean
    ''' <summary>
    ''' These reference fields start as Nothing. Calling a member on one before it is assigned
    ''' throws NullReferenceException, so each must be set before the first use.
    ''' </summary>
    Dim _contexto As BancoContexto
    Dim _produtoEan As ProdutoDto
    Dim _pedidoServico As PedidoServico
    Dim _empresaRepositorio As BuscaFilialServico

    ''' <summary>
    ''' The field is typed by the interface IMaterialClassificacaoTributariaIbsCbsRepositorio, so
    ''' any implementation of it can be assigned. It starts as Nothing, like the other reference
    ''' fields.
    ''' </summary>
    Dim _materialClassificacaoTributariaIbsCbsRepositorio As IMaterialClassificacaoTributariaIbsCbsRepositorio

End Class
