' Declares the Windows Forms controls and the class-level state for a form that derives from
' System.Windows.Forms.Form. The controls are a toolbar of buttons and drop-down menus, lookup
' buttons paired with text boxes, link labels, a totals group box, layout panels and a status
' strip. The state is recordsets, Boolean switches, default codes and descriptions, tax rates held
' as text, and service and repository objects. Every field belongs to the whole class and starts
' at its type's default (Nothing, False or zero) until some member assigns it. Code that reads a
' control or service before that assignment gets a NullReferenceException.
Imports ADODB
Imports AutoMapper
Imports Newtonsoft.Json
Imports nFramework
Imports dalroLor.N_Menus
Imports dalroLor.nOperacoesCentroCusto
Imports dalroLor.nOperacoesVeiculos
Imports nMivorio.Feed.Services
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Vendas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Negocios.Servicos
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Utilitarios

Imports Mivorio.Empresarial.Bibliotecas.Address
Imports Mivorio.Empresarial.Bibliotecas.FeatureToggles
Imports Mivorio.Empresarial.Entities.Enums.FeatureTogglesEnum
Imports Mivorio.Empresarial.Entities.Enums.ParametrosEnum
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Entities.ReformaTributaria
Imports Mivorio.Empresarial.Entities.Enums
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Financeiro.FormasPagamento
Imports Mivorio.Empresarial.Negocios.ReformaTributaria

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from anywhere in the assembly. WithEvents lets methods
    ''' bind to a control's events with Handles clauses, and assigning a new control to the field
    ''' moves those bindings to the new instance.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' A ToolStripDropDownButton shows a drop-down when clicked. Each ToolStripMenuItem below is
    ''' its own WithEvents field, so every menu entry can carry its own Click handler.
    ''' </summary>
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    ''' <summary>
    ''' The controls come in label, text box and button groups, such as lbl_Carteira, txt_Carteira
    ''' and btn_Carteira. The button raises Click and the text box holds the typed value, so these
    ''' are events distinct from the text box's TextChanged or Leave.
    ''' </summary>
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' gb_Totais is only a GroupBox container. ed_VlTotalNF and ed_NrItens are TextBoxes, so their
    ''' values are strings and must be converted before any arithmetic or comparison.
    ''' </summary>
    Friend WithEvents gb_Totais As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotalNF As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents ed_NrItens As System.Windows.Forms.TextBox
    Friend WithEvents btn_Detalhamento_Servico As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txt_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Importar_Doc As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cliente As System.Windows.Forms.Button
    Friend WithEvents txt_Cliente As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Status As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ed_Status As System.Windows.Forms.TextBox
    Friend WithEvents txt_HrEntrega As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txt_DtEntrega As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txt_NrSerie As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt_Modelo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Modelo As System.Windows.Forms.Label
    Friend WithEvents btn_Modelo As System.Windows.Forms.Button
    Friend WithEvents txt_Marca As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Marca As System.Windows.Forms.Label
    Friend WithEvents btn_Marca As System.Windows.Forms.Button
    ''' <summary>
    ''' Despite its prefix, lbl_Equipamento is a TextBox. It exposes TextBox members such as
    ''' ReadOnly and TextChanged, and it cannot be assigned a Label.
    ''' </summary>
    Friend WithEvents lbl_Equipamento As System.Windows.Forms.TextBox
    Friend WithEvents txt_Equipamento As System.Windows.Forms.TextBox
    Friend WithEvents btn_Equipamento As System.Windows.Forms.Button
    Friend WithEvents txt_NrTelefone As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Contato As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_Cliente_Digitado As System.Windows.Forms.TextBox
    Friend WithEvents btn_Detalhamento_Produtos As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Each status-strip value has a paired ToolStripStatusLabel caption (ed_ for the value, lbl_
    ''' for the caption). These are ToolStripItems rather than Controls, so they are not found by
    ''' searching the form's Controls collection.
    ''' </summary>
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Custos As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_NrRenavam As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_NrPlaca As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_Ano_Modelo As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Ano_Fabricacao As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' btn_Imprimir is a second drop-down button whose print entries are separate ToolStripMenuItem
    ''' fields, each raising its own Click.
    ''' </summary>
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_ImprimirOrdemDeServico As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Imprimir_DAV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_Quilometragem As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txt_NrPrisma As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cmb_Enviar As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Despite its name, ImprimirRomaneioToolStripMenuItem is a ToolStripSeparator. It only draws a
    ''' divider and is never a clickable entry, and the actual menu item for that entry is
    ''' btn_Imprimir_Romaneio.
    ''' </summary>
    Friend WithEvents ImprimirRomaneioToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Imprimir_Romaneio As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' LinkLabels raise LinkClicked in addition to Click, so a handler for following a link must
    ''' use that event.
    ''' </summary>
    Friend WithEvents lkb_Veiculo As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Cliente As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Marca As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Modelo As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_Tipo_Atendimento As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btn_Tipo_Atendimento As System.Windows.Forms.Button
    Friend WithEvents lbl_Tipo_Atendimento As System.Windows.Forms.Label
    ''' <summary>
    ''' The field is spelled btn_etalhamento_Materia_Prima, and any Handles clause or reference must
    ''' use exactly that spelling.
    ''' </summary>
    Friend WithEvents btn_etalhamento_Materia_Prima As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Detalhamento_Produtos_Servicos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_Nota_Entrada_Outras As System.Windows.Forms.Label
    Friend WithEvents lbl_Nota_Devolucao_Outras As System.Windows.Forms.Label
    Friend WithEvents lbl_Nota_Compra_Terceiros As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txt_PrDesconto As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlDesconto As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btn_Gerar_Requisicao_Produtos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Nova_Anotacao_Agenda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Abrir_Agenda_Compromissos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Rastreamento As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The panels are numbered from Panel32 down to Panel10, with Panel37 declared separately
    ''' further on. The numbering gives no order of appearance on screen.
    ''' </summary>
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents Panel31 As System.Windows.Forms.Panel
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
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
    Friend WithEvents lkb_Indicador_Venda As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_Vendedor_Indicador_Venda As System.Windows.Forms.TextBox
    Friend WithEvents btn_Indicador_Venda As System.Windows.Forms.Button
    Friend WithEvents lbl_Vendedor_Indicador_Venda As System.Windows.Forms.Label
    Friend WithEvents Panel37 As System.Windows.Forms.Panel
    Friend WithEvents txt_Observacoes_Transporte As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents pnl_PrazoEntrega As System.Windows.Forms.Panel
    Friend WithEvents txt_PrEntrega As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btn_PrEntrega As System.Windows.Forms.Button
    Friend WithEvents lbl_PrEntrega As System.Windows.Forms.Label
    ''' <summary>
    ''' lbkSaldoVendedor is a plain Label, not a LinkLabel, so it raises no LinkClicked event.
    ''' </summary>
    Friend WithEvents lbkSaldoVendedor As System.Windows.Forms.Label
    Friend WithEvents btnDetalhamentoManobras As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnDetalhamentoParcelas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnFormasMultiplasPagamento As System.Windows.Forms.Button

    ''' <summary>
    ''' MoedaCliente is the only Public field in the class, so code holding a reference to the form
    ''' from outside the assembly can read or replace it directly.
    ''' </summary>
    Public MoedaCliente As Financeiro.Moedas.Moeda
    ''' <summary>
    ''' Vl_Cotacao is a Decimal, so it avoids binary floating-point rounding and starts at 0 until
    ''' assigned. Any division by it before assignment raises DivideByZeroException.
    ''' </summary>
    Dim Vl_Cotacao As Decimal
    Dim NomeTela As String

    ''' <summary>
    ''' Recordset here resolves to ADODB.Recordset through Imports ADODB. These COM objects stay
    ''' Nothing until created and opened, so any Fields access before that fails.
    ''' </summary>
    Dim TbOrdem_Servico As Recordset
    Dim TbOrdem_Servico_Total As Recordset

    ''' <summary>
    ''' TbPermissoes names ADODB.Recordset explicitly, which is the same type as the unqualified
    ''' Recordset fields above.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset
    ''' <summary>
    ''' Class-level Dim fields are Private. The X_ Booleans start False, so each one acts as
    ''' switched off until some member sets it.
    ''' </summary>
    Dim X_Alterou_Valores As Boolean
    ''' <summary>
    ''' Nr_Regime_Apuracao_Custo is an Integer that starts at 0, so code comparing it with specific
    ''' values sees 0 until it is assigned.
    ''' </summary>
    Dim Nr_Regime_Apuracao_Custo As Integer
    Dim Cd_Carteira_Padrao As String
    ''' <summary>
    ''' toolTipParaLabel is Private and not WithEvents, so no Handles clause can bind to its events.
    ''' It starts as Nothing like the controls.
    ''' </summary>
    Private toolTipParaLabel As System.Windows.Forms.ToolTip
    Dim Ds_Carteira_Padrao As String
    Dim Cd_FrPagto_Padrao As String
    Dim _gradeTributariaServico As GradeTributariaServico
    Dim Ds_FrPagto_Padrao As String
    ''' <summary>
    ''' These code and description strings start as Nothing. In Visual Basic, Nothing = "" evaluates
    ''' True, but calling a method such as Trim on Nothing throws.
    ''' </summary>
    Dim Cd_Situacao As String
    Dim Ds_Situacao As String
    Dim Cod_Status_Padrao As String
    Dim Ds_Status_Padrao As String
    Dim Cod_Status_Pedido As String
    Dim Cod_Tipo_Doc_Entrada As String
    Dim Cod_Tipo_Doc_Devolucao As String
    Dim X_OBS_Transporte As Boolean
    Dim X_PDV As Boolean
    ''' <summary>
    ''' Vl_Desconto_Itens holds a value as a String, so it must be converted to a number before use
    ''' in a calculation.
    ''' </summary>
    Dim Vl_Desconto_Itens As String

    Dim X_Valida_Pendencia_Financeira_NF As Boolean
    Dim X_Exibir_Pendecia_Financeira As Boolean

    ''' <summary>
    ''' Dt_Servidor keeps a date as text, so any conversion back to a Date depends on the format of
    ''' the string and the current culture.
    ''' </summary>
    Dim Dt_Servidor As String
    Dim X_Cliente_Obrigatorio As Boolean
    Dim X_Finalizar_OS_Gerar_Orcamento As Boolean

    Dim X_Tecnico_Vendedor As Boolean
    Dim Cod_Tipo_Atendimento As String
    Dim X_Regra_OBS_Gerar_NF As Boolean

    Dim X_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS As Boolean
    Dim X_Reprocessar_IRRF_NF As Boolean
    Dim X_Valida_Estoque_Materia_Prima As Boolean

    Dim Cd_Transportador_Redespacho As String

    ''' <summary>
    ''' In VB.NET a shared As clause applies to every name in the list, so both Al_PIS and Al_COFINS
    ''' are Strings.
    ''' </summary>
    Dim Al_PIS, Al_COFINS As String
    ''' <summary>
    ''' All five rates are Strings under the one As clause. For example, a rate of "5" must be
    ''' converted before computing 5% of 200 = 10.
    ''' </summary>
    Dim Aliquota_INSS, Aliquota_IRRF, Aliquota_CSLL, Aliquota_ICMS, Aliquota_ISS As String
    ''' <summary>
    ''' Aliquota_ICMS_ST and Aliquota_Margem_ST are also Strings through the shared As clause, and
    ''' they need the same conversion before arithmetic.
    ''' </summary>
    Dim Aliquota_ICMS_ST, Aliquota_Margem_ST As String
    ''' <summary>
    ''' Pr_Reducao_ICMS is text as well and needs conversion before it can take part in any
    ''' calculation.
    ''' </summary>
    Dim Pr_Reducao_ICMS As String

    Dim X_Bloquear_Lcto_Dias_Venda_Vencido As Boolean
    ''' <summary>
    ''' Nr_Dias_Verificar_Ultima_Venda is a Long (64-bit) and starts at 0.
    ''' </summary>
    Dim Nr_Dias_Verificar_Ultima_Venda As Long

    Dim X_Gerar_Ordem_Producao_Somente_Produtos As Boolean
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean
    Dim X_Permite_Detalhar_Servico As Boolean

    ''' <summary>
    ''' These arrays are declared without bounds, so each is Nothing until ReDim or an assignment
    ''' gives it elements. Reading Length or an index before that throws a NullReferenceException.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String
    Dim Vetor_Dados_Anterior() As String

    Dim X_Desativar_Situacao As Boolean

    Dim Cd_Almoxarifado_Padrao As String
    Dim X_Usa_Controle_Almoxarifado As Boolean

    ''' <summary>
    ''' _contexto and the service fields after it are object references that start as Nothing, so
    ''' each must be created before its members are called.
    ''' </summary>
    Dim _contexto As BancoContexto
    Dim _classificacaoTributariaServico As ClassificacaoTributariaServico
    Dim _entidadeServico As BuscaEntidadeServico
    Dim _lancamentoServico As PagamentoLancamentoServico
    Dim _reformaTributariaServico As ReformaTributariaServico
    Dim _repositorioFaturamento As FaturamentoRepositorio
    Dim X_Preco_Venda_Custo_Medio As Boolean
    Dim X_Visualiza_Valor_OS As Boolean
    ''' <summary>
    ''' validarFiliaisCarteiraPagamento and utilizaPlacaKmObsOS are Booleans like the X_ switches
    ''' and also start False.
    ''' </summary>
    Dim validarFiliaisCarteiraPagamento As Boolean
    Dim utilizaPlacaKmObsOS As Boolean

    ''' <summary>
    ''' Repositorio is typed as DBO.RepositorioBase, so any subclass instance can be stored in it,
    ''' but only the base type's members are callable without a cast.
    ''' </summary>
    Private Repositorio As DBO.RepositorioBase
    ''' <summary>
    ''' _formaPagamento uses the full namespace path, so the imported namespaces cannot change which
    ''' FormaPagamento type the field binds to.
    ''' </summary>
    Private _formaPagamento As Mivorio.Empresarial.BD.Tabelas.FormaPagamento
    Private _lancamentoValidacoes As LancamentoFormaPagamentoValidacoesServico
    ''' <summary>
    ''' _validacaoFormaPagamento holds a RetornoValidacaoFormaPagamento and starts as Nothing until
    ''' a result is assigned.
    ''' </summary>
    Private _validacaoFormaPagamento As RetornoValidacaoFormaPagamento
End Class
