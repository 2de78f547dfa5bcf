Imports System.IO
Imports System.Net.Http
Imports System.Text
Imports Mivorio.Empresarial.Utilitarios.Enums.Integracoes

''' <summary>Documents whose pending requests ACBrAdmAction transmits.</summary>
Public Enum TiposDocumentos
    NFE
End Enum

''' <summary>
''' Transmits the pending NF-e cancellation requests: a signed request in NFe\Canceladas
''' (&lt;key&gt;-ped-can.xml) whose processed copy is not yet in NFe\Distribuicao goes through the
''' program's own cancellation sender (nfe.WS_Cancelamento_NFE_Evento).
''' </summary>
Public Class ACBrAdmAction

    Public Shared Function CancelamentoPendente(ByVal Chave As String) As Boolean
        Dim Pasta = My.Application.Info.DirectoryPath & "\NFe\"
        Return File.Exists(Pasta & "Canceladas\" & Chave & "-ped-can.xml") AndAlso Not File.Exists(Pasta & "Distribuicao\" & Chave & "-ped-can.xml")
    End Function

    Public Function TransmiteSolicitacoesCancelamentos(ByVal tipo As TiposDocumentos) As Task
        Dim Pasta = My.Application.Info.DirectoryPath & "\NFe\Canceladas\"
        If Not Directory.Exists(Pasta) Then Return Task.CompletedTask

        Dim Arquivo As New nfe
        For Each Requisicao In Directory.GetFiles(Pasta, "*-ped-can.xml")
            Dim Chave = Path.GetFileName(Requisicao).Replace("-ped-can.xml", "")
            If CancelamentoPendente(Chave) Then
                Arquivo.WS_Cancelamento_NFE_Evento(Variaveis.Ds_Nome_Certificado, Arquivo.WS_Endereco("RecepcaoEvento"), Chave, 0)
            End If
        Next
        Return Task.CompletedTask
    End Function

End Class

''' <summary>The document whose ISS the gateway handles.</summary>
Public Enum EFatorGerador
    NotaEntrada
End Enum

''' <summary>
''' The ISS gateway: the cancellation of a document's ISS is posted (JSON: document code and kind) to
''' the address in the appSettings key "JustoGateway.Endereco"; with no address set there is no
''' gateway to tell.
''' </summary>
Public Module JustoGateway

    Public Async Function ExecutarCancelamentoIssNF(ByVal codigo As Long, ByVal fatorGerador As EFatorGerador) As Task
        Dim Endereco = Global.System.Configuration.ConfigurationManager.AppSettings("JustoGateway.Endereco")
        If String.IsNullOrWhiteSpace(Endereco) Then Return

        Using Cliente As New HttpClient
            Dim Corpo = Newtonsoft.Json.JsonConvert.SerializeObject(New With {.Codigo = codigo, .FatorGerador = fatorGerador.ToString(), .CodigoEmpresa = Variaveis.Codigo_Empresa, .CodigoFilial = Variaveis.Codigo_Filial})
            Dim Resposta = Await Cliente.PostAsync(Endereco.TrimEnd("/"c) & "/iss/cancelamento", New StringContent(Corpo, Encoding.UTF8, "application/json"))
            Resposta.EnsureSuccessStatusCode()
        End Using
    End Function

End Module

''' <summary>Gives the implementation of a service interface: the class of this program registered for it.</summary>
Public Module Provider

    Private ReadOnly Implementacoes As New Dictionary(Of Type, Func(Of Object)) From {
        {GetType(ICancelamentoNotaEntradaSigaService), Function() New CancelamentoNotaEntradaSigaService()}}

    Public Function Obter(Of T)() As T
        Return CType(Implementacoes(GetType(T)).Invoke(), T)
    End Function

End Module

''' <summary>Cancels, in the Siga integration, the pesticide movements an entry note registered.</summary>
Public Interface ICancelamentoNotaEntradaSigaService
    Function TransmitirIntegracao(ByVal codigoEntrada As Integer, ByVal origemChamada As String) As Task
End Interface

Public Class CancelamentoNotaEntradaSigaService
    Implements ICancelamentoNotaEntradaSigaService

    ''' <summary>Only when the branch has the Siga integration; failures are reported by Funcoes.</summary>
    Public Async Function TransmitirIntegracao(ByVal codigoEntrada As Integer, ByVal origemChamada As String) As Task Implements ICancelamentoNotaEntradaSigaService.TransmitirIntegracao
        If Not IsIntegrarSiga() Then Return
        Await CancelarMovimentacoesSiga(codigoEntrada, TransmissaoNotasEntradaSigaService.OrigensNotaEntrada())
    End Function

End Class

''' <summary>The movements of an entry note to be sent to Siga.</summary>
Public Class MovimentacaoGravadaSiga
    Public Property CodigoLancamento As Integer
    Public Property Origens As List(Of EOrigemMovimentacaoAgrotoxicoIntegracao)
End Class

''' <summary>Sends the pesticide movements of an entry note to the Siga integration (Funcoes.IntegrarMovimentacoesSiga).</summary>
Public Class TransmissaoNotasEntradaSigaService

    Public Shared Function OrigensNotaEntrada() As List(Of EOrigemMovimentacaoAgrotoxicoIntegracao)
        Return {EOrigemMovimentacaoAgrotoxicoIntegracao.EntradaAutomatica,
                EOrigemMovimentacaoAgrotoxicoIntegracao.Devolucao}.ToList()
    End Function

    ''' <summary>The entry's movements to send, or Nothing when the branch has no Siga integration.</summary>
    Public Function GravarSiga(ByVal codigoEntrada As Integer) As Task(Of MovimentacaoGravadaSiga)
        If Not IsIntegrarSiga() Then Return Task.FromResult(Of MovimentacaoGravadaSiga)(Nothing)
        Return Task.FromResult(New MovimentacaoGravadaSiga With {.CodigoLancamento = codigoEntrada, .Origens = OrigensNotaEntrada()})
    End Function

    Public Async Function TransmitirIntegracao(ByVal movimentacao As MovimentacaoGravadaSiga, ByVal origemChamada As String) As Task
        Await IntegrarMovimentacoesSiga(movimentacao.CodigoLancamento, movimentacao.Origens)
    End Function

End Class
