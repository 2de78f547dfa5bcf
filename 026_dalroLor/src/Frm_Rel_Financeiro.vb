' Declares the fields of a Windows Forms form: a set of option controls, most of them a Panel next
' to a ComboBox and a Label, with one TextBox, one CheckBox and a few loose combos and labels,
' plus three private fields for a byte flag, a database context and a search service. The controls
' are declared Friend, so code in the same assembly can reach them, and WithEvents, so Handles
' clauses can bind to their events. None of the fields is assigned here; each holds Nothing, or
' zero for the byte, until something sets it.
Imports ADODB
Imports Mivorio.Empresarial.Entities.Microservices
Imports Mivorio.Empresarial.Entities.Microservices.Financeiro
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas.BuscasAuxiliares
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enumeradores

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The declarations come in triples of Panel, input control and Label with matching suffixes.
    ''' The compiler wraps each WithEvents field in a property, so assigning a new control instance
    ''' unhooks the Handles events from the old one and hooks them to the new one.
    ''' </summary>
    Friend WithEvents pnl_Exibir_Somente_Adto_Cliente As System.Windows.Forms.Panel
    Friend WithEvents cmb_Exibir_Somente_Adto_Cliente As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnl_Exibir_Todas_Filiais As System.Windows.Forms.Panel
    Friend WithEvents cmb_Exibir_Todas_Filiais As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Exibir_Todas_Filiais As System.Windows.Forms.Label
    Friend WithEvents pnlTitulosSaldoZerado As System.Windows.Forms.Panel
    Friend WithEvents cmbTitulosSaldoZerado As System.Windows.Forms.ComboBox
    Friend WithEvents labTitulosSaldoZerado As System.Windows.Forms.Label
    Friend WithEvents pnl_Exibir_Conciliados As System.Windows.Forms.Panel
    Friend WithEvents cmb_Exibir_Conciliados As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Exibir_Conciliados As System.Windows.Forms.Label
    Friend WithEvents pnl_Antecipar_Postergar_CR_CP As System.Windows.Forms.Panel
    Friend WithEvents cmb_Antecipar_Postergar_CR_CP As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnl_Titulos_Exibir As System.Windows.Forms.Panel
    Friend WithEvents cmb_Titulos_Exibir As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Titulos_Exibir As System.Windows.Forms.Label
    Friend WithEvents pnl_Exibir_Cheques As System.Windows.Forms.Panel
    Friend WithEvents cmb_Exibir_Cheques As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Exibir_Cheques As System.Windows.Forms.Label
    ''' <summary>
    ''' txt_NrBoletim is the only TextBox in these groups, so its value is free text rather than a
    ''' pick from a list. Nothing in this declaration limits what can be typed, including an empty
    ''' or non-numeric entry.
    ''' </summary>
    Friend WithEvents pnl_NrBoletim As System.Windows.Forms.Panel
    Friend WithEvents txt_NrBoletim As System.Windows.Forms.TextBox
    Friend WithEvents lab_NrBoletim As System.Windows.Forms.Label
    Friend WithEvents pnl_Exibir_Cheque_Emitido_Extrato_Conta_Corrente As System.Windows.Forms.Panel
    Friend WithEvents cmb_Exibir_Cheque_Emitido_Extrato_Conta_Corrente As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Exibir_Cheque_Emitido_Extrato_Conta_Corrente As System.Windows.Forms.Label
    Friend WithEvents pnl_Exibir_Cheque_Extrato_Conta_Corrente As System.Windows.Forms.Panel
    Friend WithEvents cmb_Exibir_Cheque_Extrato_Conta_Corrente As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Exibir_Cheque_Extrato_Conta_Corrente As System.Windows.Forms.Label
    Friend WithEvents pnl_Boletos As System.Windows.Forms.Panel
    Friend WithEvents cmb_Boletos As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Boletos As System.Windows.Forms.Label
    Friend WithEvents pnl_Exibir_Adiantamentos As System.Windows.Forms.Panel
    Friend WithEvents cmb_Exibir_Adiantamentos As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Exibir_Adiantamentos As System.Windows.Forms.Label
    ''' <summary>
    ''' This CheckBox offers a two-state choice. Unlike the options around it, it has no Panel or
    ''' Label declared beside it.
    ''' </summary>
    Friend WithEvents X_Agrupar_Adiantamentos As System.Windows.Forms.CheckBox
    Friend WithEvents pnl_Filtra_Empresa_Conta_Corrente As System.Windows.Forms.Panel
    Friend WithEvents cmb_Filtra_Empresa_Conta_Corrente As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Filtra_Empresa_Conta_Corrente As System.Windows.Forms.Label
    Friend WithEvents pnl_Adiantamento_Superior_Zero As System.Windows.Forms.Panel
    Friend WithEvents cmb_Adiantamento_Superior_Zero As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Adiantamento_Superior_Zero As System.Windows.Forms.Label
    Friend WithEvents pnl_Somente_Baixa_Retorno_Boleto As System.Windows.Forms.Panel
    Friend WithEvents cmb_Somente_Baixa_Retorno_Boleto As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Somente_Baixa_Retorno_Boleto As System.Windows.Forms.Label
    Friend WithEvents pnl_Vencimento_Cobranca As System.Windows.Forms.Panel
    Friend WithEvents cmb_Vencimento_Cobranca As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Vencimento_Cobranca As System.Windows.Forms.Label
    Friend WithEvents pnl_Fornecedor_Despesa As System.Windows.Forms.Panel
    Friend WithEvents cmb_Fornecedor_Despesas As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Fornecedor_Despesa As System.Windows.Forms.Label
    Friend WithEvents pnl_Buscar_Ordem_Compra As System.Windows.Forms.Panel
    Friend WithEvents cmb_Buscar_Ordem_Compra As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Buscar_Ordem_Compra As System.Windows.Forms.Label
    Friend WithEvents pnl_Cheques_Emitidos_Previsao_Fluxo As System.Windows.Forms.Panel
    Friend WithEvents cmb_Cheques_Emitidos_Previsao_Fluxo As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Cheques_Emitidos_Previsao_Fluxo As System.Windows.Forms.Label
    Friend WithEvents pnl_Cheques_AReceber_Previsao_Fluxo As System.Windows.Forms.Panel
    Friend WithEvents cmb_Cheques_AReceber_Previsao_Fluxo As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Cheques_AReceber_Previsao_Fluxo As System.Windows.Forms.Label
    ''' <summary>
    ''' cmbExibirAdiantamentos and lbExibirAdiantamentos are separate fields from
    ''' cmb_Exibir_Adiantamentos and lab_Exibir_Adiantamentos declared above. This pair has no panel
    ''' of its own.
    ''' </summary>
    Friend WithEvents cmbExibirAdiantamentos As System.Windows.Forms.ComboBox
    Friend WithEvents lbExibirAdiantamentos As System.Windows.Forms.Label
    Friend WithEvents pnlExibirProjecoesFinanceiras As System.Windows.Forms.Panel
    Friend WithEvents cmbExibirProjecoesFinanceiras As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents pnlExibirDesdobramentoContasAPagar As System.Windows.Forms.Panel
    Friend WithEvents cmbExibirDesdobramentoContasAPagar As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    ''' <summary>
    ''' Label28 stands alone, with no panel or input control declared next to it.
    ''' </summary>
    Friend WithEvents Label28 As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim at class level makes this field Private. As a Byte it holds only 0 to 255 and starts at
    ''' 0. Assigning a value outside that range, for example 256, raises an OverflowException.
    ''' </summary>
    Dim Usa_Controle_Conta_Corrente As Byte

    ''' <summary>
    ''' Private because it is declared with Dim. It stays Nothing until assigned, so any member that
    ''' dereferences it before then raises a NullReferenceException.
    ''' </summary>
    Dim _contexto As BancoContexto
    ''' <summary>
    ''' Held per form instance, so each open form keeps its own service reference. Like the context
    ''' above, it is Nothing until something assigns it.
    ''' </summary>
    Private _buscaFinanceiroServico As BuscaFinanceiroServico

End Class
