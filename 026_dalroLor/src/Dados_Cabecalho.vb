' Collects the header values of a billing entry as references to Windows Forms controls, so
' callers can read and write each field through the control's Text. The constructor gives most
' monetary fields a blank placeholder control, so reading their Text works before a form binds its
' own controls. Each monetary setter stores the given control and then forces its Text to "0" when
' the text is not numeric. Codes, descriptions and dates are plain control holders with no check,
' and the status properties hold enum values instead of controls.
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento

Public Class Dados_Cabecalho

  ''' <summary>
  ''' Assigning through the properties, not the backing fields, runs each setter's numeric check; a
  ''' fresh control has empty Text, so each placeholder starts at "0". Vl_Retencoes_Produtos and
  ''' Cod_Lancamento are not assigned here and stay Nothing until a caller sets them.
  ''' </summary>
  Public Sub New()
    Vl_Total = New Windows.Forms.Control
    Vl_Frete = New Windows.Forms.Control
    Vl_Outras = New Windows.Forms.Control
    Vl_Seguro = New Windows.Forms.Control
    Vl_Desconto = New Windows.Forms.Control
    Vl_ICMS = New Windows.Forms.Control
    Vl_ICMS_ST = New Windows.Forms.Control
    Vl_IPI = New Windows.Forms.Control
    Vl_PIS = New Windows.Forms.Control
    Vl_COFINS = New Windows.Forms.Control
    Vl_CSLL = New Windows.Forms.Control
    Vl_IRRF = New Windows.Forms.Control
    Vl_Cotacao = New Windows.Forms.Control
    Vl_Retencoes = New Windows.Forms.Control
    Vl_Total_Materiais_Contrato = New Windows.Forms.Control
    Pr_Desconto_Financeiro = New Windows.Forms.Control
  End Sub

  Private _Vl_Total_Materiais_Contrato As Windows.Forms.Control
  Public Property Vl_Total_Materiais_Contrato As Windows.Forms.Control
    Get
      Return Me._Vl_Total_Materiais_Contrato
    End Get
    Set(value As Windows.Forms.Control)
      Me._Vl_Total_Materiais_Contrato = value
      ' IsNumeric is False for empty or non-numeric text, so "" or "abc" becomes "0", while "15.3"
      ' is left as typed; the Integer 0 is turned into the string "0" on assignment to Text.
      If Not IsNumeric(value.Text) Then Me._Vl_Total_Materiais_Contrato.Text = 0
    End Set
  End Property
  Private _Vl_Total As Windows.Forms.Control
  Public Property Vl_Total As Windows.Forms.Control
    Get
      Return Me._Vl_Total
    End Get
    Set(value As Windows.Forms.Control)
      Me._Vl_Total = value
      If Not IsNumeric(value.Text) Then Me._Vl_Total.Text = 0
    End Set
  End Property
  Private _Vl_Frete As Windows.Forms.Control
  Public Property Vl_Frete As Windows.Forms.Control
    Get
      Return Me._Vl_Frete
    End Get
    Set(value As Windows.Forms.Control)
      Me._Vl_Frete = value
      If Not IsNumeric(value.Text) Then Me._Vl_Frete.Text = 0
    End Set
  End Property
  Private _Vl_Outras As Windows.Forms.Control
  Public Property Vl_Outras As Windows.Forms.Control
    Get
      Return Me._Vl_Outras
    End Get
    Set(value As Windows.Forms.Control)
      Me._Vl_Outras = value
      If Not IsNumeric(value.Text) Then Me._Vl_Outras.Text = 0
    End Set
  End Property
  Private _Vl_Seguro As Windows.Forms.Control
  Public Property Vl_Seguro As Windows.Forms.Control
    Get
      Return Me._Vl_Seguro
    End Get
    Set(value As Windows.Forms.Control)
      Me._Vl_Seguro = value
      If Not IsNumeric(value.Text) Then Me._Vl_Seguro.Text = 0
    End Set
  End Property
  Private _Vl_Desconto As Windows.Forms.Control
  Public Property Vl_Desconto As Windows.Forms.Control
    Get
      Return Me._Vl_Desconto
    End Get
    Set(value As Windows.Forms.Control)
      Me._Vl_Desconto = value
      If Not IsNumeric(value.Text) Then Me._Vl_Desconto.Text = 0
    End Set
  End Property
  Private _Vl_Retencoes As Windows.Forms.Control
  Public Property Vl_Retencoes As Windows.Forms.Control
    Get
      Return Me._Vl_Retencoes
    End Get
    Set(value As Windows.Forms.Control)
      Me._Vl_Retencoes = value
      If Not IsNumeric(value.Text) Then Me._Vl_Retencoes.Text = 0
    End Set
  End Property
  Private _Vl_Retencoes_Produtos As Windows.Forms.Control
  ''' <summary>
  ''' Applies the same numeric reset as the other monetary fields, but the constructor does not
  ''' create a placeholder for it, so reading Vl_Retencoes_Produtos.Text before a setter call raises
  ''' a NullReferenceException.
  ''' </summary>
  Public Property Vl_Retencoes_Produtos As Windows.Forms.Control
    Get
      Return Me._Vl_Retencoes_Produtos
    End Get
    Set(value As Windows.Forms.Control)
      Me._Vl_Retencoes_Produtos = value
      If Not IsNumeric(value.Text) Then Me._Vl_Retencoes_Produtos.Text = 0
    End Set
  End Property
  Private _Vl_ICMS As Windows.Forms.Control
  Public Property Vl_ICMS As Windows.Forms.Control
    Get
      Return Me._Vl_ICMS
    End Get
    Set(value As Windows.Forms.Control)
      Me._Vl_ICMS = value
      If Not IsNumeric(value.Text) Then Me._Vl_ICMS.Text = 0
    End Set
  End Property
  Private _Vl_ICMS_ST As Windows.Forms.Control
  Public Property Vl_ICMS_ST As Windows.Forms.Control
    Get
      Return Me._Vl_ICMS_ST
    End Get
    Set(value As Windows.Forms.Control)
      Me._Vl_ICMS_ST = value
      If Not IsNumeric(value.Text) Then Me._Vl_ICMS_ST.Text = 0
    End Set
  End Property
  Private _Vl_IPI As Windows.Forms.Control
  Public Property Vl_IPI As Windows.Forms.Control
    Get
      Return Me._Vl_IPI
    End Get
    Set(value As Windows.Forms.Control)
      Me._Vl_IPI = value
      If Not IsNumeric(value.Text) Then Me._Vl_IPI.Text = 0
    End Set
  End Property
  Private _Vl_PIS As Windows.Forms.Control
  Public Property Vl_PIS As Windows.Forms.Control
    Get
      Return Me._Vl_PIS
    End Get
    Set(value As Windows.Forms.Control)
      Me._Vl_PIS = value
      If Not IsNumeric(value.Text) Then Me._Vl_PIS.Text = 0
    End Set
  End Property
  Private _Vl_COFINS As Windows.Forms.Control
  Public Property Vl_COFINS As Windows.Forms.Control
    Get
      Return Me._Vl_COFINS
    End Get
    Set(value As Windows.Forms.Control)
      Me._Vl_COFINS = value
      If Not IsNumeric(value.Text) Then Me._Vl_COFINS.Text = 0
    End Set
  End Property
  Private _Vl_CSLL As Windows.Forms.Control
  Public Property Vl_CSLL As Windows.Forms.Control
    Get
      Return Me._Vl_CSLL
    End Get
    Set(value As Windows.Forms.Control)
      Me._Vl_CSLL = value
      If Not IsNumeric(value.Text) Then Me._Vl_CSLL.Text = 0
    End Set
  End Property
  Private _Vl_IRRF As Windows.Forms.Control
  Public Property Vl_IRRF As Windows.Forms.Control
    Get
      Return Me._Vl_IRRF
    End Get
    Set(value As Windows.Forms.Control)
      Me._Vl_IRRF = value
      If Not IsNumeric(value.Text) Then Me._Vl_IRRF.Text = 0
    End Set
  End Property
  Private _Vl_Cotacao As Windows.Forms.Control
  Public Property Vl_Cotacao As Windows.Forms.Control
    Get
      Return Me._Vl_Cotacao
    End Get
    Set(value As Windows.Forms.Control)
      Me._Vl_Cotacao = value
      If Not IsNumeric(value.Text) Then Me._Vl_Cotacao.Text = 0
    End Set
  End Property
  Private _Pr_Desconto_Financeiro As Windows.Forms.Control
  ''' <summary>
  ''' Holds a percentage rather than an amount, but uses the same rule: text that is not numeric
  ''' becomes "0" when the control is assigned.
  ''' </summary>
  Public Property Pr_Desconto_Financeiro As Windows.Forms.Control
    Get
      Return _Pr_Desconto_Financeiro
    End Get
    Set(value As Windows.Forms.Control)
      Me._Pr_Desconto_Financeiro = value
      If Not IsNumeric(value.Text) Then Me._Pr_Desconto_Financeiro.Text = 0
    End Set
  End Property

  Private _Cod_Lancamento As Windows.Forms.Control
  ''' <summary>
  ''' No numeric check is applied here, and the field starts as Nothing because the constructor does
  ''' not set it.
  ''' </summary>
  Public Property Cod_Lancamento As Windows.Forms.Control
    Get
      Return Me._Cod_Lancamento
    End Get
    Set(value As Windows.Forms.Control)
      Me._Cod_Lancamento = value
    End Set
  End Property
  ''' <summary>
  ''' Each of these auto-properties with New gets its own blank control when the instance is
  ''' created, with no numeric check on assignment.
  ''' </summary>
  Public Property Cod_Moeda As New Windows.Forms.Control
  ''' <summary>
  ''' Status values are plain enum values rather than controls; both start at the enum's zero value
  ''' until a caller sets them.
  ''' </summary>
  Private _Cod_Status As EStatusLancamento = 0
  Public Property Cod_Status As EStatusLancamento
    Get
      Return Me._Cod_Status
    End Get
    Set(value As EStatusLancamento)
      Me._Cod_Status = value
    End Set
  End Property
  Private _Cod_Status_Ficticio As EStatusLancamento = 0
  ''' <summary>
  ''' Kept apart from Cod_Status; nothing in this class keeps the two in step.
  ''' </summary>
  Public Property Cod_Status_Ficticio As EStatusLancamento
    Get
      Return Me._Cod_Status_Ficticio
    End Get
    Set(value As EStatusLancamento)
      Me._Cod_Status_Ficticio = value
    End Set
  End Property
  Private _Cod_Status_NFE As EStatusNfe = 0
  Public Property Cod_Status_NFE As EStatusNfe
    Get
      Return Me._Cod_Status_NFE
    End Get
    Set(value As EStatusNfe)
      Me._Cod_Status_NFE = value
    End Set
  End Property
  Public Property Cod_Entidade As New Windows.Forms.Control
  Public Property Cod_Carteira As New Windows.Forms.Control
  Public Property Ds_Carteira As New Windows.Forms.Control
  Public Property Cod_Forma_Pagamento As New Windows.Forms.Control
  Public Property Ds_Forma_Pagamento As New Windows.Forms.Control
  Public Property Ds_Entidade As New Windows.Forms.Control
  Public Property Dt_Emissao As New Windows.Forms.Control
  Public Property Nr_Documento As New Windows.Forms.Control
  Public Property Ds_Especie As New Windows.Forms.Control
  Public Property Ds_Marca As New Windows.Forms.Control
  Public Property Cd_Convenio As New Windows.Forms.Control
  ''' <summary>
  ''' Typed as Object, so any value can be assigned; callers that read it as a control must cast it.
  ''' </summary>
  Public Property Ds_Usuario As Object = New Windows.Forms.Control
End Class
