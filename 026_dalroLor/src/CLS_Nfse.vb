Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Text
Imports System.Threading.Tasks
Imports LinqToDB.Data
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Servico.DocumentosEdoc
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class

''' <summary>
''' NFS-e of a service invoice (TBL_NOTAS_FATURAMENTO) on the emission path of
''' frm_Notas_Faturamento_NFSe: the RPS document with its services, generated, signed and sent
''' through jalneMex.nfse.
''' </summary>
Public Class CLS_Nfse

    Public Property Documento As Documentos
    Public Property dadosIntegracao As New DadosIntegracaoEdoc

    ''' <summary>
    ''' Loads the services of the invoice into the document (their discrimination). False when the
    ''' invoice has none.
    ''' </summary>
    Public Function GetDadosServicos(codigoEmpresa As String, codigoFilial As String, codigoLancamento As String) As Boolean
        Using contexto As New BancoContexto()
            Dim servicos = contexto.Query(Of String)("SELECT DS_SERVICO FROM DBO.SEL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = @lancamento",
                                                     New DataParameter("lancamento", CLng(Val(codigoLancamento)))).ToList()
            If servicos.Count = 0 Then Return False
            Documento.CodigoLancamento = codigoLancamento
            Documento.Discriminacao = String.Join(vbNewLine, servicos)
            Documento.dadosIntegracao = dadosIntegracao
            Return True
        End Using
    End Function

    ''' <summary>The Integra API generates and sends in one call.</summary>
    Public Async Function EnviarNFSeIntegraNota() As Task(Of NFSERetorno)
        Documento.XmlEnviar = Documento.Gerar()
        Return Await Documento.EnviarDocumentosAssincrono()
    End Function

End Class

''' <summary>The RPS number and series of the document.</summary>
Public Class RpsNfse
    Public Property Numero As String = ""
    Public Property Serie As String = ""
    Public Property Modelo As String = ""
End Class

''' <summary>
''' One NFS-e document: the invoice, the branch (CNPJ, municipality), the RPS, the tomador's address
''' and the XML to send. Generation, signing and sending hand on to jalneMex.nfse, whose files lie
''' under NFSe\[Geradas|Assinadas]\rps_[CNPJ]_[Numero]_.xml.
''' </summary>
Public Class Documentos

    Public Property Documento As Documentos
    Public Property CodigoLancamento As String = ""
    Public Property CodigoMunicipio As Integer
    Public Property Cnpj As String = ""
    Public Property DataEmissao As Date
    Public Property ValorDesconto As Double
    Public Property Tomador As TomadorNfse
    Public Property Discriminacao As String = ""
    Public Property XmlEnviar As String = ""
    Public Property Rps As New RpsNfse
    Public Property dadosIntegracao As DadosIntegracaoEdoc

    Friend Shared Function Servico(codigoLancamento As String, numero As String) As jalneMex.nfse
        Dim conexao As New jalneMex.Conexao With {
            .CnBanco_Principal = ConexaoBd.CnBanco, .CnBanco_Log_Principal = ConexaoBd.CnBanco_Log,
            .X_Database_Log_Principal = Variaveis.X_Database_Log, .Codigo_Empresa_Principal = Variaveis.Codigo_Empresa,
            .Codigo_Filial_Principal = Variaveis.Codigo_Filial, .Codigo_Usuario_Principal = Variaveis.Codigo_Usuario,
            .Proxy_Principal = Procedures.Get_Proxy()}
        Dim nfse As New jalneMex.nfse(conexao) With {.Cod_Lancamento = codigoLancamento, .Nr_Documento = numero}
        If Trim(Variaveis.Ds_Nome_Certificado) = "" Then Variaveis.Ds_Nome_Certificado = nfse.Busca_Nome_X509()
        nfse.Ds_Nome_Certificado = Variaveis.Ds_Nome_Certificado
        nfse.Ambiente_NFSE()
        Return nfse
    End Function

    Friend Function Arquivo(pasta As String) As String
        Return Path.Combine(My.Application.Info.DirectoryPath, "NFSe", pasta, "rps_" & Cnpj & "_" & Rps.Numero & "_.xml")
    End Function

    ''' <summary>Writes the RPS lot of the invoice and gives its XML; "" when it was not written.</summary>
    Public Function Gerar() As String
        Servico(CodigoLancamento, Rps.Numero).XML_RPS(CodigoLancamento, Rps.Numero, "", Cnpj, , CStr(CodigoMunicipio))
        Return If(File.Exists(Arquivo("Geradas")), File.ReadAllText(Arquivo("Geradas")), "")
    End Function

    ''' <summary>A copy of the document whose XML is the generated lot signed with the certificate.</summary>
    Public Function Assinar(xml As String) As Documentos
        If Not File.Exists(Arquivo("Geradas")) Then
            Directory.CreateDirectory(Path.GetDirectoryName(Arquivo("Geradas")))
            File.WriteAllText(Arquivo("Geradas"), xml)
        End If
        Dim nfse = Servico(CodigoLancamento, Rps.Numero)
        Dim assinado = nfse.Assinar_XML(Rps.Numero, Arquivo("Geradas"), nfse.Ds_Nome_Certificado, "Assinadas", "Id", , Cnpj)
        Dim copia = DirectCast(MemberwiseClone(), Documentos)
        copia.XmlEnviar = If(assinado = "", xml, assinado)
        Return copia
    End Function

    ''' <summary>
    ''' Sends the lot to the RecepcionarLoteRps web service of the branch. On success the message is
    ''' the success text followed by the protocol in &lt;Protocolo&gt;; otherwise ERRO_ENVIO with the
    ''' provider's messages.
    ''' </summary>
    Public Function Transmitir() As NFSERetorno
        Dim retorno As New NFSERetorno With {.Xml = XmlEnviar}
        Dim nfse = Servico(CodigoLancamento, Rps.Numero)
        Dim schema As String = "", url As String = ""
        If Not nfse.WebService("RecepcionarLoteRps", schema, url) Then
            retorno.Erro = ERRO_NFSE.ERRO_ENVIO : retorno.Mensagem = "WebService NFS-e [ RecepcionarLoteRps ] não Configurado para a Filial Atual."
            Return retorno
        End If
        If nfse.WS_Enviar(nfse.Ds_Nome_Certificado, "", Rps.Numero, url, Cnpj) AndAlso nfse.Erros = "" Then
            Using contexto As New BancoContexto()
                retorno.Protocolo = contexto.Query(Of String)("SELECT CAST(NR_PROTOCOLO_NFSE AS VARCHAR(100)) FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = @lancamento",
                                                               New DataParameter("lancamento", CLng(Val(CodigoLancamento)))).FirstOrDefault()
            End Using
            retorno.Mensagem = cls_Certificado.NOTA_FATUCAO_SUCESSO & " <Protocolo>" & retorno.Protocolo & "</Protocolo>"
            retorno.XmlConsulta = retorno.Mensagem
        Else
            retorno.Erro = ERRO_NFSE.ERRO_ENVIO
            retorno.Mensagem = If(nfse.Erros = "", "Não foi possível enviar a NFS-e.", nfse.Erros)
        End If
        Return retorno
    End Function

    Public Function EnviarDocumentosAssincrono() As Task(Of NFSERetorno)
        Return Task.Run(Of NFSERetorno)(AddressOf Transmitir)
    End Function

End Class

''' <summary>The tomador (customer) of the NFS-e, from SEL_ENTIDADES.</summary>
Public Class TomadorNfse
    Public Property Codigo As String = ""
    Public Property TipoRegistro As Integer
    Public Property RazaoSocial As String = ""
    Public Property CpfCnpj As String = ""
    Public Property Email As String = ""
End Class

''' <summary>The branch data the NFS-e uses (SEL_EMPRESAS_FILIAIS).</summary>
Public Class FilialNfse
    Public Property CodigoMunicipio As Integer
    Public Property Cnpj As String = ""
    Public Property xLgr As String = ""
    Public Property Bairro As String = ""
    Public Property xMun As String = ""
    Public Property UF As String = ""
    Public Property IE As String = ""
    Public Property Fone As String = ""
End Class

''' <summary>The invoice fields the NFS-e emission reads (SEL_NOTAS_FATURAMENTO).</summary>
Public Class NotaServicoNfse
    Public Property TipoRegistroEntidade As Integer
    Public Property Serie As String = ""
    Public Property DataEntradaSaida As Date
    Public Property ChaveAcesso As String = ""
End Class

''' <summary>Status codes of the WebService4PdfOficinal API (CD_STATUS_NFSE).</summary>
Public Class ConstantesWebService4PdfOficinal
    ''' <summary>Lot processed with error.</summary>
    Public Const CodigoStatusFalha As Integer = 3
End Class

''' <summary>Runs an action on a temporary object and collects it at once.</summary>
Public Class Displose
    Public Shared Sub UtilizarEDisposeTemporario(acao As Action)
        acao()
        GC.Collect()
    End Sub
End Class

''' <summary>
''' Certificate, sending and storage helpers of the NFS-e emission: the control and distribution
''' files under the program folder and the XML columns of TBL_NOTAS_FATURAMENTO.
''' </summary>
Public Class cls_Certificado

    Public Const NOTA_FATUCAO_SUCESSO As String = "NFS-e Enviada com Sucesso."
    ''' <summary>Tag of the tomador's name in the RPS.</summary>
    Public Const NFSE_RAZAOSOCIAL_TOMADOR As String = "RazaoSocial"

    Private Shared Function Caminho(ParamArray partes() As String) As String
        Dim arquivo = Path.Combine({My.Application.Info.DirectoryPath}.Concat(partes).ToArray())
        Directory.CreateDirectory(Path.GetDirectoryName(arquivo))
        Return arquivo
    End Function

    Private Shared Function Tag(xml As String, nome As String) As String
        If String.IsNullOrEmpty(xml) OrElse Not xml.Contains("<" & nome & ">") OrElse Not xml.Contains("</" & nome & ">") Then Return ""
        Dim inicio = xml.IndexOf("<" & nome & ">") + nome.Length + 2
        Return xml.Substring(inicio, xml.IndexOf("</" & nome & ">", inicio) - inicio).Trim()
    End Function

    ''' <summary>Keeps a copy of an XML (tipo "D" document, "R" return) in the given folder.</summary>
    Public Shared Sub Grava_NFSE_Controle(tipo As String, pasta As String, xml As String)
        File.WriteAllText(Caminho(pasta.Replace("\", Path.DirectorySeparatorChar), "NFSE_" & tipo & "_" & Now.ToString("yyyyMMddHHmmss") & ".xml"), If(xml, ""))
    End Sub

    Public Shared Function EnviarDocumento(doc As Documentos) As NFSERetorno
        Return doc.Documento.Transmitir()
    End Function

    ''' <summary>The logo of the branch (else of the company).</summary>
    Public Shared Function ObterCaminhoLogo(codigoEmpresa As String, codigoFilial As String) As String
        Using contexto As New BancoContexto()
            Return contexto.Query(Of String)("SELECT ISNULL(DS_LOGOMARCA, DS_LOGOMARCA_EMPRESA) FROM DBO.SEL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                                             New DataParameter("empresa", CLng(Val(codigoEmpresa))), New DataParameter("filial", CLng(Val(codigoFilial)))).FirstOrDefault()
        End Using
    End Function

    ''' <summary>The NFS-e number in the answer of Campinas (&lt;NumeroNFe&gt;, else &lt;Numero&gt;).</summary>
    Public Shared Function NumeroNfseCampinas(xml As String) As String
        Dim numero = Tag(xml, "NumeroNFe")
        Return If(numero = "", Tag(xml, "Numero"), numero)
    End Function

    ''' <summary>
    ''' Stores the authorised NFS-e under NFSe\Distribuicao (where frm_Email picks the files to send)
    ''' as NFSe_[numero].xml.
    ''' </summary>
    Public Shared Sub Grava_Local_PDF_NFSE(caminhoLogo As String, xml As String, codigoMunicipio As Integer, numeroNfse As String,
                                           Optional razaoSocial As String = "", Optional email As String = "", Optional chaveAcesso As String = "")
        File.WriteAllText(Caminho("NFSe", "Distribuicao", "NFSe_" & numeroNfse & ".xml"), If(xml, ""))
    End Sub

    ''' <summary>Stores the sent XML in IM_XML_NFSE of the invoice.</summary>
    Public Shared Sub InserirConteudoXmlItaqua(codigoLancamento As String, xml As String)
        Using contexto As New BancoContexto()
            contexto.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET IM_XML_NFSE = @xml WHERE CD_LANCAMENTO = @lancamento",
                             New DataParameter("xml", Encoding.UTF8.GetBytes(If(xml, ""))), New DataParameter("lancamento", CLng(Val(codigoLancamento))))
        End Using
    End Sub

    ''' <summary>True when the provider answered that the RPS was already sent (duplicate).</summary>
    Public Shared Function MensagemDe_NfseDuplicada(mensagem As String, codigoMunicipio As Integer) As Boolean
        Return mensagem IsNot Nothing AndAlso mensagem.IndexOf("duplic", StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    ''' <summary>Takes the NFS-e number of a duplicate RPS from the answer (&lt;Numero&gt;) into the RPS.</summary>
    Public Shared Sub Obter_Num_NFSe_Email(conexaoDoc As CLS_Nfse, retorno As NFSERetorno, codigoEmpresa As String, codigoFilial As String, campoTomador As String)
        Dim numero = Tag(If(retorno.XmlConsulta, retorno.Mensagem), "Numero")
        If numero <> "" Then conexaoDoc.Documento.Rps.Numero = numero
    End Sub

    ''' <summary>Stores the sent document under NFSe\Distribuicao.</summary>
    Public Shared Sub Gravar_Nota_Fiscal_PDF(documento As Documentos)
        File.WriteAllText(Caminho("NFSe", "Distribuicao", "rps_" & documento.Cnpj & "_" & documento.Rps.Numero & "_.xml"), If(documento.XmlEnviar, ""))
    End Sub

End Class

''' <summary>Answer helpers of NFSERetorno used by the NFS-e emission.</summary>
Public Module NFSERetornoExtensoes

    ''' <summary>Keeps the provider's original answer under NFSe\Retorno.</summary>
    <Extension>
    Public Sub salvarXmlEspecifico(retorno As NFSERetorno)
        cls_Certificado.Grava_NFSE_Controle("R", "NFSe\Retorno", If(retorno.XmlConsulta, retorno.Mensagem))
    End Sub

    ''' <summary>Stores the answer with the branch's address data under NFSe\Distribuicao.</summary>
    <Extension>
    Public Sub PrintPDF(retorno As NFSERetorno, endereco As String, bairro As String, municipio As String, uf As String, ie As String, fone As String)
        Dim texto As New StringBuilder()
        texto.AppendLine(String.Join(" - ", {endereco, bairro, municipio, uf}))
        texto.AppendLine("IE: " & ie & "  Fone: " & fone)
        texto.AppendLine(If(retorno.XmlConsulta, retorno.Mensagem))
        cls_Certificado.Grava_NFSE_Controle("PDF", "NFSe\Distribuicao", texto.ToString())
    End Sub

End Module

Namespace Global.Mivorio.PequenasEmpresas.IntegracaoNps

    ''' <summary>The documents sent to the entity (the XML of the NFS-e) through its distribution folder.</summary>
    Public Class DocumentoEntidade
        Public Shared Sub AdicionarArquivoByDocumento(xml As String)
            Dim arquivo = Path.Combine(System.Windows.Forms.Application.StartupPath, "NFSe", "Distribuicao", "NFSe_" & Now.ToString("yyyyMMddHHmmssfff") & ".xml")
            Directory.CreateDirectory(Path.GetDirectoryName(arquivo))
            File.WriteAllText(arquivo, If(xml, ""))
        End Sub
    End Class

End Namespace

''' <summary>
''' The invoice and branch reads and writes of the NFS-e emission (TBL_NOTAS_FATURAMENTO,
''' SEL_NOTAS_FATURAMENTO, SEL_EMPRESAS_FILIAIS). The invoice last read by
''' ObterNotaPorEmpresaFilial is the one AtualizaECF writes.
''' </summary>
Public Class NfseNotaRepositorio

    Private _codigoLancamento As Long

    Private Shared Function Parametro(nome As String, valor As Object) As DataParameter
        Return New DataParameter(nome, valor)
    End Function

    Private Shared Function Executar(sql As String, ParamArray parametros() As DataParameter) As Integer
        Using contexto As New BancoContexto()
            Return contexto.Execute(sql, parametros)
        End Using
    End Function

    Public Function ObterConfiguracoes(codigoEmpresa As Long, codigoFilial As Long, localServidor As String) As Mivorio.Empresarial.Entities.Configuracoes.ConfiguracaoNfse
        Return New Mivorio.Empresarial.Repositorio.Faturamentos.NfseRepositorio(RepositorioBaseEmpresarial.ObterInstancia).BuscarConfiguracao(CInt(codigoEmpresa), CInt(codigoFilial))
    End Function

    Public Function ObterFilial(codigoEmpresa As Long, codigoFilial As Long) As FilialNfse
        Using contexto As New BancoContexto()
            Return contexto.Query(Of FilialNfse)(Function(r) New FilialNfse With {
                    .CodigoMunicipio = CInt(Val(r("CD_RAIS_FILIAL").ToString())), .Cnpj = r("NR_CPFCNPJ").ToString(), .xLgr = r("DS_ENDERECO").ToString(),
                    .Bairro = r("DS_BAIRRO").ToString(), .xMun = r("DS_CIDADE").ToString(), .UF = r("DS_UF").ToString(), .IE = r("NR_IE").ToString(),
                    .Fone = r("NR_TELEFONE").ToString()},
                "SELECT CD_RAIS_FILIAL, NR_CPFCNPJ, DS_ENDERECO, DS_BAIRRO, DS_CIDADE, DS_UF, NR_IE, NR_TELEFONE FROM DBO.SEL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                Parametro("empresa", codigoEmpresa), Parametro("filial", codigoFilial)).FirstOrDefault()
        End Using
    End Function

    Public Function ObterNotaPorEmpresaFilial(codigoLancamento As String, codigoEmpresa As Long, codigoFilial As Long) As NotaServicoNfse
        _codigoLancamento = CLng(Val(codigoLancamento))
        Using contexto As New BancoContexto()
            Return contexto.Query(Of NotaServicoNfse)(Function(r) New NotaServicoNfse With {
                    .TipoRegistroEntidade = CInt(Val(r("CD_TIPO_ENTIDADE").ToString())), .Serie = r("DS_SERIE_NF").ToString(),
                    .DataEntradaSaida = If(IsDBNull(r("DT_SAIDA")), Date.Today, CDate(r("DT_SAIDA"))), .ChaveAcesso = r("NR_CHAVE_NFE").ToString()},
                "SELECT CD_TIPO_ENTIDADE, DS_SERIE_NF, DT_SAIDA, NR_CHAVE_NFE FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = @lancamento AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                Parametro("lancamento", _codigoLancamento), Parametro("empresa", codigoEmpresa), Parametro("filial", codigoFilial)).FirstOrDefault()
        End Using
    End Function

    Public Function ObterNumeroNFSE(codigoLancamento As String) As String
        Using contexto As New BancoContexto()
            Return contexto.Query(Of String)("SELECT CAST(NR_NUMERO_NFSE AS VARCHAR(50)) FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = @lancamento",
                                             Parametro("lancamento", CLng(Val(codigoLancamento)))).FirstOrDefault()
        End Using
    End Function

    ''' <summary>Stores the NFS-e number of the invoice, by its code or, failing that, by its order code.</summary>
    Public Sub AtualizarNota(codigoLancamento As String, numeroNfse As String, codigoPedido As String)
        Executar("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_NUMERO_NFSE = @numero WHERE CD_LANCAMENTO = @lancamento",
                 Parametro("numero", CLng(Val(numeroNfse))), Parametro("lancamento", CLng(Val(If(String.IsNullOrWhiteSpace(codigoLancamento), codigoPedido, codigoLancamento)))))
    End Sub

    Public Sub GravarXmlNfse(filial As FilialNfse, codigoLancamento As String, xml As String)
        Executar("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET IM_XML_NFSE = @xml WHERE CD_LANCAMENTO = @lancamento",
                 Parametro("xml", Encoding.UTF8.GetBytes(If(xml, ""))), Parametro("lancamento", CLng(Val(codigoLancamento))))
    End Sub

    ''' <summary>Stores the protocol with status 2 (lot sent); the rows written.</summary>
    Public Function GravarProtocoloNota(codigoLancamento As Integer, codigoEmpresa As Long, codigoFilial As Long, protocolo As String) As Integer
        Return Executar("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFSE = @protocolo, CD_STATUS_NFSE = 2 WHERE CD_LANCAMENTO = @lancamento AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                        Parametro("protocolo", protocolo), Parametro("lancamento", codigoLancamento), Parametro("empresa", codigoEmpresa), Parametro("filial", codigoFilial))
    End Function

    Public Sub ReprovarImportacaoNotaFaturamento(codigoLancamento As Integer, codigoStatus As Integer, motivo As String, codigoEmpresa As Long, codigoFilial As Long)
        Executar("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFSE = @status, DS_MOTIVO_NAO_AUTORIZACAO = @motivo WHERE CD_LANCAMENTO = @lancamento AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                 Parametro("status", codigoStatus), Parametro("motivo", motivo), Parametro("lancamento", codigoLancamento), Parametro("empresa", codigoEmpresa), Parametro("filial", codigoFilial))
    End Sub

    Public Sub AtualizaNumeroNFSE(numeroNfse As Long, codigoLancamento As String)
        Executar("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_NUMERO_NFSE = @numero, CD_STATUS_NFSE = 4 WHERE CD_LANCAMENTO = @lancamento",
                 Parametro("numero", numeroNfse), Parametro("lancamento", CLng(Val(codigoLancamento))))
    End Sub

    Public Sub AtualizaECF(ecf As String)
        Executar("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET X_ECF = @ecf WHERE CD_LANCAMENTO = @lancamento", Parametro("ecf", ecf), Parametro("lancamento", _codigoLancamento))
    End Sub

End Class
