' Bundles the flags that control how a report is shown, configured, printed and offered for
' e-mail, together with the boleto data passed along with it. Every constructor first assigns a
' new DadosBoleto through the property, whose setter stamps the current company and branch codes
' and the document-code search mode. The overloads then overwrite a growing prefix of the flags,
' and any flag not passed keeps its field default.
Imports Mivorio.Empresarial

Public Class Opcoes_Relatorio

  Public X_Modal As Boolean = False
  Public X_NFE_Multiplo As Boolean = False
  Public X_Exibir_Relatorio As Boolean = True
  Public X_Configura_Relatorio As Boolean = True
  Public X_Solicitar_Envio_Email As Boolean = True
  Public X_Impressao_Rapida As Boolean = False
  ''' <summary>
  ''' Although its name starts with an underscore, this is a public field; only the six-argument
  ''' constructor sets it.
  ''' </summary>
  Public _X_Bloqueia_Impressao_Exportacao As Boolean = False
  ''' <summary>
  ''' Nothing unless a caller assigns it; this class never invokes it.
  ''' </summary>
  Public AcaoFecharRelatorio As Action

  Private _dadosBoleto As Entities.Financeiro.DadosBoleto
  Public Property DadosBoleto As Entities.Financeiro.DadosBoleto
      Get
          Return Me._dadosBoleto
      End Get
      Set(value As Entities.Financeiro.DadosBoleto)
          value.CodigoEmpresa = Variaveis.Codigo_Empresa
          value.CodigoFilial = Variaveis.Codigo_Filial
          value.TipoCodigoBuscaParcela = Entities.Financeiro.TipoCodigoBuscaParcela.CodDocumento
          Me._dadosBoleto = value
      End Set
  End Property

  Sub New()
    DadosBoleto = New Entities.Financeiro.DadosBoleto
  End Sub
  Public Sub New(_X_Impressao_Rapida As Boolean)
    DadosBoleto = New Entities.Financeiro.DadosBoleto

    X_Impressao_Rapida = _X_Impressao_Rapida

  End Sub
  ''' <summary>
  ''' Note the parameter order: configure comes before show in every overload, which is the opposite
  ''' of the field declaration order.
  ''' </summary>
  Public Sub New(_X_Modal As Boolean, _X_Configura_Relatorio As Boolean)
    DadosBoleto = New Entities.Financeiro.DadosBoleto

    X_Modal = _X_Modal
    X_Configura_Relatorio = _X_Configura_Relatorio

  End Sub
  Public Sub New(_X_Modal As Boolean, _X_Configura_Relatorio As Boolean, _X_Exibir_Relatorio As Boolean)
    DadosBoleto = New Entities.Financeiro.DadosBoleto

    X_Modal = _X_Modal
    X_Exibir_Relatorio = _X_Exibir_Relatorio
    X_Configura_Relatorio = _X_Configura_Relatorio

  End Sub
  Public Sub New(_X_Modal As Boolean, _X_Configura_Relatorio As Boolean, _X_Exibir_Relatorio As Boolean, _X_NFE_Multiplo As Boolean)
    DadosBoleto = New Entities.Financeiro.DadosBoleto

    X_Modal = _X_Modal
    X_NFE_Multiplo = _X_NFE_Multiplo
    X_Exibir_Relatorio = _X_Exibir_Relatorio
    X_Configura_Relatorio = _X_Configura_Relatorio

  End Sub
  Public Sub New(_X_Modal As Boolean, _X_Configura_Relatorio As Boolean, _X_Exibir_Relatorio As Boolean, _X_NFE_Multiplo As Boolean, _X_Solicitar_Envio_Email As Boolean)
    DadosBoleto = New Entities.Financeiro.DadosBoleto

    X_Modal = _X_Modal
    X_NFE_Multiplo = _X_NFE_Multiplo
    X_Exibir_Relatorio = _X_Exibir_Relatorio
    X_Configura_Relatorio = _X_Configura_Relatorio
    X_Solicitar_Envio_Email = _X_Solicitar_Envio_Email

  End Sub
  Public Sub New(_X_Modal As Boolean, _X_Configura_Relatorio As Boolean, _X_Exibir_Relatorio As Boolean,
                 _X_NFE_Multiplo As Boolean, _X_Solicitar_Envio_Email As Boolean, _X_Bloqueia_Impressao_Exportacao As Boolean)
    DadosBoleto = New Entities.Financeiro.DadosBoleto
    X_Modal = _X_Modal
    X_NFE_Multiplo = _X_NFE_Multiplo
    X_Exibir_Relatorio = _X_Exibir_Relatorio
    X_Configura_Relatorio = _X_Configura_Relatorio
    X_Solicitar_Envio_Email = _X_Solicitar_Envio_Email
    Me._X_Bloqueia_Impressao_Exportacao = _X_Bloqueia_Impressao_Exportacao
  End Sub

End Class
