Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Dtos
Imports Mivorio.Empresarial.Utilitarios

Partial Public Module Funcoes

#Region "Processos que chamam o Integrador en Thread background"
    ''' <summary>
    ''' Integra receituários na integração Siga.
    ''' </summary>
    ''' <param name="origem">Origem de onde o receituário foi gerado.</param>
    ''' <param name="identificadorNota">Identificador da nota que gerou os receituários.</param>
    Public Async Function IntegrarReceituarioSiga(ByVal origem As Enums.EOrigemNotaFiscalIntegracaoReceituario,
                                                  ByVal identificadorNota As Integer) As Task
        ' The status is set before the await so the message stays visible while the request runs.
        Atualizar_Menu_Status("Aguarde... Integrando receituários Siga.")
        ' The DTO takes a list, so the single note is wrapped as a one-item list; registering
        ' sends the user code, cancelling does not.
        Dim resultado = Await _integracaoSigaServico.CadastrarReceituariosAgronomicoApiAsync(
            New CadastrarReceituariosAgronomicoSigaEnvioDto(
                Variaveis.Codigo_Empresa,
                Variaveis.Codigo_Filial,
                Variaveis.Codigo_Usuario,
                UtilitarioObjeto.ConverterParaLista(New ReceituarioAgronomicoSigaEnvioNotaFiscalDto(identificadorNota, origem))))
        ' The reply is checked only after the await finishes; the text names the failed action in
        ' the message.
        ValidarRetornoIntegracaoSiga(resultado, "integrar os receituários")
    End Function

    ''' <summary>
    ''' Cancela receituários na integração Siga.
    ''' </summary>
    ''' <param name="origem">Origem de onde o receituário foi gerado.</param>
    ''' <param name="identificadorNota">Identificador da nota que gerou os receituários.</param>
    Public Async Function CancelarReceituarioSiga(ByVal origem As Enums.EOrigemNotaFiscalIntegracaoReceituario,
                                                  ByVal identificadorNota As Integer) As Task
        Atualizar_Menu_Status("Aguarde... Cancelando receituários Siga.")
        ' The cancel DTO carries only company, branch and the note list, with no user code.
        Dim resultado = Await _integracaoSigaServico.CancelarReceituariosAgronomicosApiAsync(
            New CancelarReceituarioAgronomicoSigaEnvioDto(
                Variaveis.Codigo_Empresa,
                Variaveis.Codigo_Filial,
                UtilitarioObjeto.ConverterParaLista(New ReceituarioAgronomicoSigaEnvioNotaFiscalDto(identificadorNota, origem))))
        ValidarRetornoIntegracaoSiga(resultado, "cancelar os receituários")
    End Function

    ''' <summary>
    ''' Integra movimentações na integração Siga.
    ''' </summary>
    ''' <param name="origens">Origens de onde as movimentações foram geradas.</param>
    ''' <param name="identificadorNota">Identificador da nota que gerou as movimentações.</param>
    Public Async Function IntegrarMovimentacoesAgrotoxicoSiga(
    ByVal origens As List(Of Enums.Integracoes.EOrigemMovimentacaoAgrotoxicoIntegracao),
    ByVal identificadorNota As Integer) As Task
        Atualizar_Menu_Status("Aguarde... Integrando movimentações Siga.")
        ' All given origins travel with the one note in a single request.
        Dim resultado = Await _integracaoSigaServico.RegistrarMovimentacoesAgrotoxicoApiAsync(
            New RegistrarMovimentacoesAgrotoxicoSigaEnvioDto(
                Variaveis.Codigo_Empresa,
                Variaveis.Codigo_Filial,
                Variaveis.Codigo_Usuario,
                UtilitarioObjeto.ConverterParaLista(New MovimentacaoAgrotoxicoSigaEnvioNotaFiscalDto(identificadorNota, origens))))
        ValidarRetornoIntegracaoSiga(resultado, "integrar as movimentações")
    End Function

    ''' <summary>
    ''' Cancela movimentações Siga.
    ''' </summary>
    ''' <param name="origens">Origens de onde as movimentações foram geradas.</param>
    ''' <param name="identificadorNota">Identificador da nota que gerou as movimentações.</param>
    Public Async Function CancelarMovimentacaoAgrotoxicoSiga(
    ByVal origens As List(Of Enums.Integracoes.EOrigemMovimentacaoAgrotoxicoIntegracao),
    ByVal identificadorNota As Integer
    ) As Task
        Atualizar_Menu_Status("Aguarde... Cancelando movimentações Siga.")
        ' Must receive the same origins used when the movements were registered for this note.
        Dim resultado = Await _integracaoSigaServico.CancelarMovimentacaoAgrotoxicoApiAsync(
            New CancelarMovimentacaoAgrotoxicoSigaEnvioDto(
                Variaveis.Codigo_Empresa,
                Variaveis.Codigo_Filial,
                UtilitarioObjeto.ConverterParaLista(New MovimentacaoAgrotoxicoSigaEnvioNotaFiscalDto(identificadorNota, origens))))
        ValidarRetornoIntegracaoSiga(resultado, "cancelar as movimentações")
    End Function

#End Region

End Module

''' <summary>
''' Exposes base-class queries under the same names so this module's code can call them.
''' </summary>
Friend Class FuncoesViewModel
    Inherits AppViewModel

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Table name and filter default to empty and are passed to the base unchanged.
    ''' </summary>
    Public Function GetRecordsetValue(Of T)(fieldName As String, Optional tableName As String = "", Optional where As String = "") As T
        Return MyBase.GetRecordsetValue(Of T)(fieldName, tableName, where)
    End Function

    ''' <summary>
    ''' The loaded table is named "DATASET" unless a name is given.
    ''' </summary>
    Public Function GetDataSet(sql As String, Optional tableName As String = "DATASET") As DataSet
        Return MyBase.GetDataSet(sql, tableName)
    End Function

End Class
