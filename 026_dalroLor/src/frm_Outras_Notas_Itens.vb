' Declares the state of a Windows Forms window for item entry: toolbar buttons, labels, text
' boxes, buttons, panels and one combo box, plus private fields for product, promotion, decimal
' places, conversion factor, option flags and service and repository objects. No methods appear
' here, so no control passes through this code, and every field starts at its type's default
' (Nothing, False or zero) until assigned. The Imports make SqlClient, ADODB and the Mivorio
' namespaces available by short name. Both the ADODB_Recordset and Recordset aliases name
' ADODB.Recordset, so either spelling means the same type.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports ADODB
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Base
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Contabilidade
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Utilitarios.Enums.ReformaTributaria

Imports ADODB_Command = ADODB.Command
Imports ADODB_Connection = ADODB.Connection
Imports ADODB_Field = ADODB.Field
Imports ADODB_Recordset = ADODB.Recordset
Imports Recordset = ADODB.Recordset


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Outras_Notas_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' IContainer of the usual Windows Forms designer pattern, where non-visual components such as
    ''' a ContextMenuStrip can be registered so they are released together; it stays Nothing until
    ''' assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is Friend WithEvents so handlers can attach through Handles clauses. When a new
    ''' instance is assigned, Visual Basic detaches those handlers from the old control and attaches
    ''' them to the new one.
    ''' </summary>
    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btn_Novo As ToolStripButton
    Friend WithEvents btn_Editar As ToolStripButton
    Friend WithEvents separador1 As ToolStripSeparator
    Friend WithEvents btn_Imprimir As ToolStripButton
    Friend WithEvents separador2 As ToolStripSeparator
    Friend WithEvents btn_Salvar As ToolStripButton
    Friend WithEvents btn_Cancelar As ToolStripButton
    Friend WithEvents separador3 As ToolStripSeparator
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents btn_Informacao As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label14 As Label
    Friend WithEvents ed_Documento As TextBox
    Friend WithEvents lbl_Entidade As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents ed_Entidade As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents ed_DtEmissao As TextBox
    Friend WithEvents ed_Item As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txt_NrQuantidade As TextBox
    Friend WithEvents lbl_CME As Label
    ''' <summary>
    ''' Label, Button and TextBox come in trios here, and the same trio shape repeats for product,
    ''' conversion unit and almoxarifado.
    ''' </summary>
    Friend WithEvents btn_CME As Button
    Friend WithEvents txt_CME As TextBox
    Friend WithEvents lbl_Produto As Label
    Friend WithEvents btn_Produto As Button
    Friend WithEvents txt_Produto As TextBox
    Friend WithEvents txt_PrReducao As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents txt_AliquotaIPI As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents ed_VlTotal As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txt_VlUnitario As TextBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents ed_TotalVlBase_ICMS As TextBox
    Friend WithEvents ed_TotalQuantidade As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents ed_TotalVl_Produtos As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents ed_TotalVl_IPI As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents ed_TotalVl_ICMSSubst As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents ed_TotalVl_ICMS As TextBox
    ''' <summary>
    ''' Written fully qualified, but these are the same System.Windows.Forms.ToolStripStatusLabel
    ''' type, so they behave like any other status-strip label.
    ''' </summary>
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label9 As Label
    Friend WithEvents ed_TotalVl_Cofins As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents ed_TotalVl_PIS As TextBox
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    ''' <summary>
    ''' These are Label controls, not TextBox, so whatever they show cannot be edited by the user.
    ''' </summary>
    Friend WithEvents lbl_VlUnitario_Convertido As Label
    Friend WithEvents lbl_NrQuantidade_Convertida As Label
    Friend WithEvents txt_Unidade_Conversao As TextBox
    Friend WithEvents lab_Unidade_Conversao As Label
    Friend WithEvents btn_Unidade_Conversao As Button
    Friend WithEvents lbl_Unidade_Conversao As Label
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents btn_ImportarPreCalculo As ToolStripMenuItem
    Friend WithEvents lbl_VlCusto_Unitario_PreCalculo As Label
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents btn_Dados_Importacao_DI_Copiar As ToolStripMenuItem
    Friend WithEvents btn_Dados_Importacao_Adicao_Copiar As ToolStripMenuItem
    Friend WithEvents txt_AliquotaICMS_ST As TextBox
    Friend WithEvents lab_AliquotaICMS_ST As Label
    Friend WithEvents lab_PrMargem_ST As Label
    Friend WithEvents txt_PrMargem_ST As TextBox
    Friend WithEvents btn_NumerosDeSerie As ToolStripMenuItem
    Friend WithEvents Label26 As Label
    Friend WithEvents txt_PrReducaoST As TextBox
    Friend WithEvents btn_Detalhamento_Informacao_Adicional As ToolStripMenuItem
    Friend WithEvents lbl_Almoxarifado As Label
    Friend WithEvents btn_Almoxarifado As Button
    Friend WithEvents lab_Almoxarifado As Label
    Friend WithEvents txt_Almoxarifado As TextBox
    Friend WithEvents btn_Atualizar_Natureza_Estoque As ToolStripMenuItem
    Friend WithEvents Label6 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents ed_TotalVl_Custo_Operacao As TextBox
    Friend WithEvents txt_NrFCI As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Panel22 As Panel
    Friend WithEvents Panel21 As Panel
    Friend WithEvents Panel20 As Panel
    Friend WithEvents Panel19 As Panel
    Friend WithEvents Panel18 As Panel
    Friend WithEvents Panel17 As Panel
    Friend WithEvents Panel16 As Panel
    Friend WithEvents Panel15 As Panel
    Friend WithEvents Panel14 As Panel
    Friend WithEvents Panel13 As Panel
    Friend WithEvents Panel12 As Panel
    Friend WithEvents Panel11 As Panel
    Friend WithEvents Panel10 As Panel
    Friend WithEvents Panel9 As Panel
    ''' <summary>
    ''' The IBS, CBS and selective-tax controls follow. Further down, each adjustment, transfer,
    ''' reversal and competence pair sits in its own Panel, so one Visible or Enabled setting on the
    ''' panel covers its label and text box together.
    ''' </summary>
    Friend WithEvents ed_ValorBaseImpostoSeletivo As TextBox
    Friend WithEvents Label35 As Label
    Friend WithEvents ed_ValorBaseIbsCbs As TextBox
    Friend WithEvents Label37 As Label
    Friend WithEvents ed_ValorImpostoSeletivo As TextBox
    Friend WithEvents Label42 As Label
    Friend WithEvents ed_TotalVlFunttel As TextBox
    Friend WithEvents Label44 As Label
    Friend WithEvents ed_TotalVlFust As TextBox
    Friend WithEvents Label45 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents layValorAjusteCBS As Panel
    Friend WithEvents txtValorAjusteCBS As TextBox
    Friend WithEvents Label46 As Label
    Friend WithEvents layValorAjusteIBS As Panel
    Friend WithEvents txtValorAjusteIBS As TextBox
    Friend WithEvents Label47 As Label
    Friend WithEvents layCompetenciaApuracao As Panel
    Friend WithEvents Label20 As Label
    Friend WithEvents lblCompetenciaApuracao As Label
    Friend WithEvents txtDataCompetenciaApuracao As TextBox
    Friend WithEvents barReferenciarMenu As ContextMenuStrip
    Friend WithEvents btnReferenciarDfe As ToolStripMenuItem
    Friend WithEvents layValorTransferenciaCBS As Panel
    Friend WithEvents txtValorTransferenciaCBS As TextBox
    Friend WithEvents Label48 As Label
    Friend WithEvents layValorTransferenciaIBS As Panel
    Friend WithEvents txtValorTransferenciaIBS As TextBox
    Friend WithEvents Label49 As Label
    Friend WithEvents pnlIndicadorDoacao As Panel
    ''' <summary>
    ''' A ComboBox rather than a TextBox, so the value is picked from its item list; its
    ''' SelectedIndex is -1 while nothing is chosen.
    ''' </summary>
    Friend WithEvents cmbIndicadorDoacao As ComboBox
    Friend WithEvents Label50 As Label
    Friend WithEvents pnlEstornoCBS As Panel
    Friend WithEvents Label54 As Label
    Friend WithEvents txtEstornoCbs As TextBox
    Friend WithEvents Label51 As Label
    Friend WithEvents pnlEstornoIBS As Panel
    Friend WithEvents Label53 As Label
    Friend WithEvents txtEstornoIbs As TextBox
    Friend WithEvents Label52 As Label

    ''' <summary>
    ''' Service reference that starts as Nothing, like the other service and repository fields
    ''' below, so any call through it needs it assigned first.
    ''' </summary>
    Private _gradeTributariaServico As GradeTributariaServico
    Private Cod_Operacao As Long
    Private Ds_Mensagem_Promocao As String
    Private Ds_Renasem As String
    Private Ds_UF_Entidade As String
    Private Ds_UF_Filial As String
    Private iTopRow As Integer
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Declared String rather than a numeric type, so it starts as Nothing instead of zero.
    ''' </summary>
    Private Nr_Fator_Conversao As String
    ''' <summary>
    ''' One Dim declares two Long fields, and both start at zero.
    ''' </summary>
    Private Nr_Metodo_Calculo_ST, Nr_Metodo_Calculo_ST_Base As Long
    ''' <summary>
    ''' Both decimal-place counts are Integer and start at zero until assigned.
    ''' </summary>
    Private Numero_Casas_Decimais_Quantidade As Integer
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    ''' <summary>
    ''' The field name and its type Produto differ only in case, and Visual Basic ignores case.
    ''' Inside this class the two names look alike, so read each use carefully to tell field from
    ''' type.
    ''' </summary>
    Private produto As Produto
    Private Promocao As Promocao
    ''' <summary>
    ''' Both flags are Byte rather than Boolean, so they start at zero and can hold values from 0 to
    ''' 255, not just two states.
    ''' </summary>
    Private Usa_Controle_Natureza_Estoque As Byte
    Private Usa_Controle_por_Almoxarifado As Byte

#Region " Parametros "
    ''' <summary>
    ''' All X_ option flags start False, so each option counts as off until it is set.
    ''' </summary>
    Private X_Altera_CME As Boolean
    Private X_Altera_ICMS As Boolean
    Private X_Altera_Valor_Total_Item As Boolean
    Private X_Nome_Venda_Produto As Boolean
    Private X_Permitir_Transferencia As Boolean
    Private X_Preco_Venda_Custo_Medio As Boolean
    Private X_Produto_Promocao As Boolean
    Private X_Unidade_Inteira As Boolean
    ''' <summary>
    ''' Services and repositories are held per form instance, and none is created here.
    ''' </summary>
    Private _buscarOutrasNotasServico As BuscarOutrasNotasServico
    Private _contexto As BancoContexto
    Private _entidadeRepositorio As EntidadeRepositorio
    Private _estoqueServico As EstoqueServico
    Private _contabilidadeRepositorio As ContabilidadeRepositorio
    Private _faturamentoConfiguracao As FaturamentoRepositorio
    Private _lancamentoServico As PagamentoLancamentoServico
    Private _reformaTributariaServico As ReformaTributariaServico
    Private _outrasNotasServico As OutrasNotasServico
    Private _classificacaoTributariaServico As ClassificacaoTributariaServico
    Private _fcpServico As FcpServico

    ''' <summary>
    ''' Starts False like the other Boolean fields.
    ''' </summary>
    Private _UtilizaTalroLix As Boolean

#End Region

#Region " Variaveis "

#End Region

End Class
