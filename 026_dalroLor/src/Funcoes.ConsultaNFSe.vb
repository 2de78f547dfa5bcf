Imports System.Text.RegularExpressions
Imports Mivorio.Empresarial.Servico
Imports CentralFiscal = Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports CentralFiscalNfseClass = Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class

''' <summary>
''' Document kinds passed to the consult as its last argument (the NFS-e consult is asked once).
''' </summary>
Public Enum DocType
    NFSe = 1
End Enum

Partial Module Funcoes

    ''' <summary>
    ''' Asks the municipality for the NFS-e of the invoice (by the protocol of the sent lot and the
    ''' RPS) up to <paramref name="tentativas"/> times, some seconds apart. When the reply holds the
    ''' NFS-e number, the invoice is marked emitted (status 4) with number, verification code and
    ''' link, and True is returned. Otherwise the messages are shown and False is returned.
    ''' </summary>
    Public Function ConsultarNFSe(ByVal codigoLancamento As Integer, ByVal cdRaisMunicipio As Integer, ByVal ambiente As Integer, ByVal dsSoftwareNFSe As String,
                                  Optional ByVal nota As CentralFiscalNfseClass.NFSETransmitir = Nothing, Optional ByVal tentativas As Integer = 1) As Boolean

        Dim numeros = New Regex("[^0-9]+")
        Dim dadosNota = Mivorio.Empresarial.Servico.NFSe.NFSe.ObterNotaFaturamento(codigoLancamento, "token,Codigo_Siafi_Municipio,Nr_documento,Nr_Numero_Lote,CD_Lancamento,Cnpj_Empresa,InscricaoMunicipal_Empresa,Nr_Inscricao_Mobiliaria_Prestador,Protocolo,DT_EMISSAO_NFSE as dataemissao")

        Dim consulta As New CentralFiscalNfseClass.NFSEConsultar
        consulta.Prestador.CPFCNPJ = numeros.Replace(dadosNota.cnpjEmpresa, String.Empty)
        consulta.Prestador.IM = If(IsNothing(dadosNota.inscricaomunicipalEmpresa), String.Empty, numeros.Replace(dadosNota.inscricaomunicipalEmpresa, String.Empty))
        consulta.Prestador.CodigoMunicipio = cdRaisMunicipio
        consulta.Prestador.InscricaoMobiliaria = IIf(Not dadosNota.nrInscricaoMobiliariaPrestador.HasValue, 0, dadosNota.nrInscricaoMobiliariaPrestador)
        consulta.Prestador.CodigoSiafi = dadosNota.codigoSiafiMunicipio

        ' The lot just sent (nota) wins over what is stored on the invoice.
        consulta.Protocolo = If(nota IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(nota.Protocolo), nota.Protocolo, dadosNota.protocolo)
        consulta.Lote = If(nota IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(nota.NumeroLote), nota.NumeroLote, CStr(If(dadosNota.nrNumeroLote.HasValue, dadosNota.nrNumeroLote.Value, dadosNota.nrDocumento)))
        consulta.identificacaoRps.Numero = If(nota IsNot Nothing, nota.Numero, CStr(dadosNota.nrDocumento))
        consulta.identificacaoRps.Serie = If(nota IsNot Nothing, nota.Serie, Nothing)
        consulta.identificacaoRps.Tipo = 1
        consulta.Data = If(nota IsNot Nothing, nota.DataEmissao, dadosNota.dataemissao)
        consulta.Usuario = If(nota IsNot Nothing, nota.Usuario, Nothing)
        consulta.Senha = If(nota IsNot Nothing, nota.Senha, Nothing)

        Dim servicoNfse = New CentralFiscal.NFSE(ObterCodigoMunicipio(cdRaisMunicipio), ObterCertificado(), ambiente, ObterNotaConfiguracao(cdRaisMunicipio, Nothing, dsSoftwareNFSe), False)
        Dim resposta As CentralFiscalNfseClass.NFSERetorno = Nothing

        For tentativa As Integer = 1 To Math.Max(tentativas, 1)
            resposta = servicoNfse.Consultar(consulta)

            Dim xmlResposta As String = If(String.IsNullOrWhiteSpace(resposta.XmlConsulta), resposta.Xml, resposta.XmlConsulta)
            Dim numeroNfse As String = ObterNumeroRetornoNfse(xmlResposta)

            If Not String.IsNullOrWhiteSpace(numeroNfse) Then
                Dim linkNfse As String = ObterLinkNfse(xmlResposta)

                Dim comando As New ADODB.Command
                comando.ActiveConnection = ConexaoBd.CnBanco
                comando.CommandType = ADODB.CommandTypeEnum.adCmdText
                comando.CommandText = "UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_NUMERO_NFSE = ?, NR_PROTOCOLO_NFSE = ?, DS_VERIFICACAO_NFSE = ?, DS_LINK_IMPRESSAO_RPS_NFSE = ?, CD_STATUS_NFSE = 4 WHERE CD_LANCAMENTO = ?"
                comando.Parameters.Append(comando.CreateParameter("NR_NUMERO_NFSE", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 100, numeroNfse))
                comando.Parameters.Append(comando.CreateParameter("NR_PROTOCOLO_NFSE", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 100, If(resposta.Protocolo, consulta.Protocolo)))
                comando.Parameters.Append(comando.CreateParameter("DS_VERIFICACAO_NFSE", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 100, ObterCodigoVerificacao(xmlResposta)))
                comando.Parameters.Append(comando.CreateParameter("DS_LINK_IMPRESSAO_RPS_NFSE", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 1000, If(String.IsNullOrWhiteSpace(linkNfse), DBNull.Value, CObj(linkNfse))))
                comando.Parameters.Append(comando.CreateParameter("CD_LANCAMENTO", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, codigoLancamento))
                comando.Execute()

                Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", codigoLancamento), "TBL_NOTAS_FATURAMENTO", "")
                Return True
            End If

            If tentativa < tentativas Then
                System.Threading.Thread.Sleep(3000)
            End If
        Next

        If resposta IsNot Nothing AndAlso resposta.Mensagens IsNot Nothing AndAlso resposta.Mensagens.Count > 0 Then
            MsgBox($"Consulta NFS-e não retornou a nota!{Environment.NewLine}{String.Join(Environment.NewLine, resposta.Mensagens.Select(Function(d) $"{d.Key} - {d.Value}"))}", MsgBoxStyle.Critical, My.Application.Info.Title)
        End If

        Return False
    End Function

End Module

Partial Module Funcoes

    ''' <summary>
    ''' The municipal tax code of the invoice's service when the branch configures none: SOFTPLAN and
    ''' SISNFE take the ISSQN code of the first item, the others the service's own code, else "0,00"
    ''' (as each item's code is taken).
    ''' </summary>
    Public Function GetCodigoTributacaoMunicipio(ByVal faturamento As Mivorio.Empresarial.Dominio.ObjetosDeValor.NFSe.NFSeFaturamento, ByVal dsSoftwareNFSe As String) As String
        If dsSoftwareNFSe = "SOFTPLAN" OrElse dsSoftwareNFSe = "SISNFE" Then
            Return CStr(GetTributacaoIssqn(faturamento.cdLancamento, faturamento.cdItem))
        End If
        Return If(faturamento.codigotributacaoServico Is Nothing, "0,00", CStr(faturamento.codigotributacaoServico))
    End Function

    ''' <summary>The municipality of the service: the service's own one when set, else the invoice's.</summary>
    Public Function RetornarCodigoMunicipioServico(ByVal faturamento As Mivorio.Empresarial.Dominio.ObjetosDeValor.NFSe.NFSeFaturamento, ByVal dsSoftwareNFSe As String) As String
        If faturamento.codigomunicipioServico > 0 Then Return CStr(faturamento.codigomunicipioServico)
        Return CStr(faturamento.codigomunicipio)
    End Function

End Module
