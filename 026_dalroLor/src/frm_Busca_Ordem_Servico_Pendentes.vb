' Declares the state of a Windows Forms form: label, text box and button controls for a status and
' a status situation, grid columns for material items, service lines and order header data, and a
' set of option flags, cached strings and a credit-limit list. Construction runs the field
' initializers before InitializeComponent, so every flag and list already holds its default when
' the controls are built. Dispose frees the components container only on an explicit dispose call
' and then passes control to the base Form in every case.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Busca_Ordem_Servico_Pendentes
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_Status_Situacao As System.Windows.Forms.TextBox
    Friend WithEvents lab_Status_Situacao As System.Windows.Forms.Label
    Friend WithEvents lbl_Status_Situacao As System.Windows.Forms.Label
    Friend WithEvents btn_Status_Situacao As System.Windows.Forms.Button
    Friend WithEvents lab_Status As System.Windows.Forms.Label
    Friend WithEvents btn_Status As System.Windows.Forms.Button
    Friend WithEvents lbl_Status As System.Windows.Forms.Label
    Friend WithEvents txt_Status As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These columns describe a material item row: code, identification, description, quantity,
    ''' unit price, discount as percentage and value, total and net value.
    ''' </summary>
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PR_DESCONTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_LIQUIDO As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' These columns describe a service row tied to an order code: service code and description,
    ''' unit, quantity, unit price and total.
    ''' </summary>
    Friend WithEvents CD_ORDEM_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' These columns carry order header data: branch, status and situation, emission and delivery
    ''' dates, customer with city and state, portfolio, payment form, seller, vehicle and plate,
    ''' notes, attendance type, freight, header discount and price table.
    ''' </summary>
    Friend WithEvents CD_ORDEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS_SITUACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS_SITUACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_ENTREGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HR_ENTREGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CLIENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CLIENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CIDADE_CLIENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UF_CLIENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CARTEIRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CARTEIRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FORMA_PAGAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_VENDEDOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_VENDEDOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_VEICULO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_VEICULO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_PLACA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_INTERNA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_TIPO_ATENDIMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_FRETE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO_CABECALHO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_TABELA_PRECO As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' These values are held as strings and start empty, so code reading them must handle "" before
    ''' any numeric conversion.
    ''' </summary>
    Dim Aliquota_ICMS As String = ""
    Dim Aliquota_IPI As String = ""
    Dim Vl_Venda As String = ""
    ''' <summary>
    ''' Most option flags start False, so each behaviour they guard stays off until something sets
    ''' it.
    ''' </summary>
    Dim X_Pesquisou As Boolean = False
    Dim X_Exibir_Pendecia_Financeira As Boolean = False
    Dim X_Autoriza_Orcamento As Boolean = False
    Dim X_Avisar As Boolean = False
    ''' <summary>
    ''' Declared as Long and starting at 0, so a seconds count can grow well past the Integer range.
    ''' </summary>
    Dim Nr_Segundos_Pesquisa As Long = 0
    Dim X_Somente_Nao_Autorizados As Boolean = False
    Dim X_Som_Alerta As Boolean = False
    Dim X_Finalizar_Situacao_Autorizar_Orcamento As Boolean = False
    ''' <summary>
    ''' Has no initializer, so it stays Nothing until a report form is assigned; check for Nothing
    ''' before use.
    ''' </summary>
    Private frm_Rel_Financeiro_Contas_Receber_Cliente As frm_Rel_Financeiro
    ''' <summary>
    ''' Unlike most flags, these two start True, so branch filtering and the filter are on by
    ''' default.
    ''' </summary>
    Dim X_Filtrar_Filial As Boolean = True
    Dim X_Habilitar_Filtro As Boolean = True
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Dim X_Valida_Pendencia_Financeira_NF As Boolean = False
    Dim X_Reprocessar_IRRF_NF As Boolean = False
    ''' <summary>
    ''' Starts at 0; as an Int64 it can hold codes beyond the Integer range.
    ''' </summary>
    Dim Cod_Ordem_Servico As Int64 = 0
    Dim X_Valida_Estoque_Materia_Prima As Boolean = False
    Dim X_Regra_OBS_Gerar_NF As Boolean = False
    Dim X_Deduzir_Desconto_Financeiro As Boolean = False
    Dim X_Tecnico_Vendedor As Boolean = False
    ''' <summary>
    ''' Starts as String.Empty rather than Nothing, so string checks on it work before it is
    ''' assigned.
    ''' </summary>
    Dim Cd_Transportador_Redespacho As String = String.Empty
    ''' <summary>
    ''' Created during construction, so the list begins empty rather than Nothing and items can be
    ''' added at once.
    ''' </summary>
    Dim Lista_Limite_Credito_Entidade As New List(Of Limite_Credito)

    ''' <summary>
    ''' VB runs the field initializers above before this body, so InitializeComponent sees every
    ''' default already in place.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form releases its handle and controls even if
        ' disposing the container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed objects are
            ' left alone; components is Nothing when no component was ever added to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
