' Turns a service invoice of TBL_NOTAS_FATURAMENTO into NFS-e XML files under the program folder
' and moves them through signing, schema checking, storage and sending. The XML_* builders read
' the invoice and branch data through Valor/Consulta and write files with Salva. Assinar_XML and
' ValidaXml then work on those files, and the WS_* methods pass a file to Envia and write the
' answer's protocol, status, number or cancellation back to the invoice. The Cod_Lancamento
' property links the two halves: the builders set it, and WS_Enviar, the queries, WS_Cancela and
' Get_Link_NFSe use it to pick the invoice row they update or read, so a builder for the same
' invoice must run before them on the same instance. Erros holds the messages of the latest check
' or send, and callers test it after those calls.
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml
Imports System.Xml.Schema
Imports ADODB
Imports Mivorio.PequenasEmpresas.Utils
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class

''' <summary>
''' NFS-e of the host's service invoices: builds the RPS, lot-query and cancellation XML files
''' under NFSe\ in the program folder, signs them with a certificate of the user's store, checks
''' them against the city's schema, stores them with the invoice and sends them to the addresses
''' held per service in TBL_NFSE_WEBSERVICE. The XML follows the ABRASF layout (one RPS per lot);
''' signing and SOAP sending are 009's (XmlUtils, SoapWebService).
''' </summary>
Public Class nfse

    ''' <summary>
    ''' Namespace of every element built through X; attributes such as Id are left unqualified.
    ''' </summary>
    Private Const Ns_Abrasf As String = "http://www.abrasf.org.br/ABRASF/arquivos/nfse.xsd"

    ''' <summary>
    ''' Cached on first read by Cod_Rais_Municipio; Valor returns "" rather than Nothing, so an
    ''' empty result is cached too and never queried again.
    ''' </summary>
    Private _Cod_Rais_Municipio As String
    ''' <summary>
    ''' Set only by Ambiente_NFSE; WebService reads it and queries it only while it is still
    ''' Nothing.
    ''' </summary>
    Private _Ambiente As String

    ''' <summary>
    ''' Kept as the invoice being worked on; the WS_* methods do not take the launch code as a
    ''' parameter and read this instead.
    ''' </summary>
    Public Property Nr_Documento As String = ""
    Public Property Cod_Lancamento As String = ""
    Public Property Ds_Nome_Certificado As String = ""
    ''' <summary>Messages of the last check or web-service answer; "" when there were none.</summary>
    Public Property Erros As String = ""

    ''' <summary>
    ''' Conectar(False) fills the session globals (CnBanco, Codigo_Empresa, Codigo_Filial) that
    ''' every query here relies on.
    ''' </summary>
    Public Sub New(ByVal _Conexao As Conexao)
        Try
            Call _Conexao.Conectar(False)
            ' Replaces the process-wide default proxy, so every later web request in the program
            ' uses it, not just the NFS-e calls.
            If _Conexao.Proxy_Principal IsNot Nothing Then Net.WebRequest.DefaultWebProxy = _Conexao.Proxy_Principal
            ' A certificate name held by the connection overrides the property's default of "";
            ' with none, callers must supply a subject name themselves.
            If Not String.IsNullOrEmpty(_Conexao.Ds_Nome_Certificado_Principal) Then Ds_Nome_Certificado = _Conexao.Ds_Nome_Certificado_Principal
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

#Region "Configuração"

    ''' <summary>IBGE (RAIS) code of the current branch's city.</summary>
    Public ReadOnly Property Cod_Rais_Municipio As String
        Get
            ' Lazy load keyed on the current company and branch at first access; a later change of
            ' Codigo_Filial is not reflected on this instance.
            If _Cod_Rais_Municipio Is Nothing Then
                _Cod_Rais_Municipio = Valor("SELECT CD_RAIS_FILIAL FROM SEL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = ? AND CD_FILIAL = ?", Codigo_Empresa, Codigo_Filial)
            End If
            Return _Cod_Rais_Municipio
        End Get
    End Property

    ''' <summary>
    ''' NR_AMBIENTE of the branch's NFS-e configuration (1 production, 2 homologation); "2" when
    ''' none is set.
    ''' </summary>
    Public Function Ambiente_NFSE() As String
        ' Always re-queries, unlike Cod_Rais_Municipio, and refreshes the cached _Ambiente that
        ' WebService uses.
        _Ambiente = Valor("SELECT NR_AMBIENTE FROM TBL_NFSE_CONFIGURACOES WHERE CD_EMPRESA = ? AND CD_FILIAL = ?", Codigo_Empresa, Codigo_Filial)
        ' A missing row or blank column falls back to homologation, so an unconfigured branch
        ' never sends to production by default.
        If Trim(_Ambiente) = "" Then _Ambiente = "2"
        Return _Ambiente
    End Function

    ''' <summary>
    ''' Schema name and address of a service of the branch for the current environment. False, with
    ''' a message when X_Mensagem, if the service is not configured.
    ''' </summary>
    Public Function WebService(ByVal Ds_Servico As String, ByRef Ds_Schema As String, ByRef Ds_Url As String, Optional ByVal X_Mensagem As Boolean = True) As Boolean
        Try
            If _Ambiente Is Nothing Then Ambiente_NFSE()
            ' The environment text goes through Val then CLng, so "2" becomes 2 and non-numeric
            ' text becomes 0, which matches no configured row.
            Dim Rs As Recordset = Consulta("SELECT DS_SCHEMA, DS_URL FROM TBL_NFSE_WEBSERVICE WHERE DS_SERVICO = ? AND CD_EMPRESA = ? AND CD_FILIAL = ? AND NR_AMBIENTE = ?",
                                           Ds_Servico, Codigo_Empresa, Codigo_Filial, CLng(Val(_Ambiente)))
            ' Only the first matching row is used when several exist for the same service.
            Dim X_Achou As Boolean = Not Rs.EOF
            ' On a miss the ByRef outputs keep whatever values the caller passed in.
            If X_Achou Then
                Ds_Schema = Texto(Rs.Fields("DS_SCHEMA").Value)
                Ds_Url = Texto(Rs.Fields("DS_URL").Value)
            End If
            Rs.Close()
            If Not X_Achou AndAlso X_Mensagem Then
                MsgBox("WebService NFS-e [ " & Ds_Servico & " ] não Configurado para a Filial Atual.", MsgBoxStyle.Exclamation, "NFS-e")
            End If
            Return X_Achou
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lets the user pick a valid signing certificate of the store; its subject name, "" if none
    ''' was picked.
    ''' </summary>
    Public Function Busca_Nome_X509() As String
        Try
            ' Personal store of the current Windows user; OpenExistingOnly makes Open fail rather
            ' than create the store when it is missing.
            Dim Store As New X509Store("MY", StoreLocation.CurrentUser)
            Store.Open(OpenFlags.OpenExistingOnly)
            ' Two filters in turn: certificates valid right now, then those whose key usage allows
            ' digital signature; an empty result still opens the picker with nothing to choose.
            Dim Validos As X509Certificate2Collection = Store.Certificates.Find(X509FindType.FindByTimeValid, Date.Now, False).Find(X509FindType.FindByKeyUsage, X509KeyUsageFlags.DigitalSignature, False)
            Dim Escolhidos As X509Certificate2Collection = X509Certificate2UI.SelectFromCollection(Validos, "Certificado(s) Digital(is) disponível(is)", "Selecione o Certificado Digital para uso no aplicativo", X509SelectionFlag.SingleSelection)
            Store.Close()
            If Escolhidos.Count = 0 Then
                MsgBox("Nenhum Certificado Selecionado.", MsgBoxStyle.Critical, "NFS-e")
                Return ""
            End If
            ' Subject is the full distinguished name, which is the form Busca_Certificado later
            ' searches with FindBySubjectDistinguishedName.
            Return Escolhidos(0).Subject
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function

#End Region

#Region "XML"

    ''' <summary>
    ''' Writes the lot with the RPS of invoice Cod_Lancamento, numbered Nr_Documento, to
    ''' NFSe\Geradas\rps_[CNPJ]_[Nr_Documento]_.xml.
    ''' </summary>
    Public Sub XML_RPS(ByVal Cod_Lancamento As String, ByVal Nr_Documento As String, ByVal Ds_Software_NFSE As String, ByVal Nr_Cnpj As String,
                       Optional ByVal Ds_Nome_Certificado As String = "", Optional ByVal Cod_Rais_Municipio As String = "")
        ' Writes to the Geradas folder, where WS_Enviar looks when no signed copy exists.
        Grava_RPS("Geradas", Cod_Lancamento, Nr_Documento, Nr_Cnpj, Cod_Rais_Municipio)
    End Sub

    ''' <summary>The same lot, for the provider's validation, in NFSe\Validacao.</summary>
    Public Sub XML_VALIDA_RPS_NFE(ByVal Cod_Lancamento As String, ByVal Nr_Documento As String, ByVal Ds_Software_NFSE As String, ByVal Nr_Cnpj As String)
        ' Passing "" makes Grava_RPS take the city code from Cod_Rais_Municipio.
        Grava_RPS("Validacao", Cod_Lancamento, Nr_Documento, Nr_Cnpj, "")
    End Sub

    Private Sub Grava_RPS(Ds_Pasta As String, Cod_Lanc As String, Nr_Doc As String, Nr_Cnpj As String, Cod_Rais As String)
        Try
            ' Recorded before anything can fail, so the WS_* calls that follow target this invoice
            ' even if the XML is not written.
            Cod_Lancamento = Cod_Lanc
            ' Val strips trailing text and CLng makes it a bigint parameter; a non-numeric code
            ' becomes 0.
            Dim Nota As Recordset = Consulta("SELECT * FROM SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = ?", CLng(Val(Cod_Lanc)))
            Dim Itens As Recordset = Consulta("SELECT * FROM SEL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = ?", CLng(Val(Cod_Lanc)))
            ' Thrown into the local Catch, so the user sees the message and no file is written or
            ' overwritten.
            If Nota.EOF Then Throw New Exception("Nota Fiscal não Encontrada: " & Cod_Lanc)
            If Trim(Cod_Rais) = "" Then Cod_Rais = Me.Cod_Rais_Municipio

            Dim Discriminacao As New Text.StringBuilder
            ' Each service becomes one line, e.g. DS_SERVICO "Consultoria", NR_QUANTIDADE 2 and
            ' VL_UNITARIO 150 give "Consultoria - 2 x 150.00".
            While Not Itens.EOF
                Discriminacao.AppendLine(Texto(Itens.Fields("DS_SERVICO").Value) & " - " & Texto(Itens.Fields("NR_QUANTIDADE").Value) & " x " &
                                         Valor_Xml(Itens.Fields("VL_UNITARIO").Value))
                Itens.MoveNext()
            End While
            Itens.Close()

            ' Punctuation is removed so the length picks the tag below: 14 digits give Cnpj, 11
            ' give Cpf.
            Dim Cliente As String = Digitos(Nota.Fields("NR_CPFCNPJ_CLIENTE").Value)
            Dim Lote As String = Texto(Nota.Fields("NR_LOTE_NFSE").Value)
            ' The lot carries exactly one RPS, so QuantidadeRps is fixed at 1; the L and R
            ' prefixes build the Id values that Assinar_XML signs by.
            Dim Xml As New XElement(X("EnviarLoteRpsEnvio"),
                New XElement(X("LoteRps"), New XAttribute("Id", "L" & Lote),
                    New XElement(X("NumeroLote"), Lote),
                    New XElement(X("Cnpj"), Digitos(Nr_Cnpj)),
                    New XElement(X("InscricaoMunicipal"), Inscricao_Municipal()),
                    New XElement(X("QuantidadeRps"), 1),
                    New XElement(X("ListaRps"), New XElement(X("Rps"),
                        New XElement(X("InfRps"), New XAttribute("Id", "R" & Nr_Doc),
                            New XElement(X("IdentificacaoRps"),
                                New XElement(X("Numero"), Nr_Doc),
                                New XElement(X("Serie"), Texto(Nota.Fields("DS_SERIE_NF").Value)),
                                New XElement(X("Tipo"), 1)),
                            New XElement(X("DataEmissao"), CDate(Nota.Fields("DT_EMISSAO").Value).ToString("yyyy-MM-ddTHH:mm:ss")),
                            New XElement(X("NaturezaOperacao"), 1),
                            New XElement(X("OptanteSimplesNacional"), 2),
                            New XElement(X("IncentivadorCultural"), 2),
                            New XElement(X("Status"), 1),
                            New XElement(X("Servico"),
                                New XElement(X("Valores"),
                                    New XElement(X("ValorServicos"), Valor_Xml(Nota.Fields("VL_TOTAL").Value)),
                                    New XElement(X("IssRetido"), 2),
                                    New XElement(X("DescontoIncondicionado"), Valor_Xml(Nota.Fields("VL_DESCONTO").Value))),
                                New XElement(X("Discriminacao"), (Discriminacao.ToString() & Texto(Nota.Fields("DS_OBS").Value)).Trim()),
                                New XElement(X("CodigoMunicipio"), Cod_Rais)),
                            New XElement(X("Prestador"),
                                New XElement(X("Cnpj"), Digitos(Nr_Cnpj)),
                                New XElement(X("InscricaoMunicipal"), Inscricao_Municipal())),
                            New XElement(X("Tomador"),
                                New XElement(X("IdentificacaoTomador"), New XElement(X("CpfCnpj"), New XElement(X(If(Len(Cliente) > 11, "Cnpj", "Cpf")), Cliente))),
                                New XElement(X("RazaoSocial"), Texto(Nota.Fields("DS_CLIENTE").Value))))))))
            ' Closed only after the tree is built, because the XElement constructors read Nota's
            ' fields while it is open.
            Nota.Close()
            Salva(Xml, Arquivo_Rps(Ds_Pasta, Nr_Cnpj, Nr_Doc))
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>Writes the query of the lot's situation, by its protocol, to NFSe\consSitNFSe.xml.</summary>
    Public Sub XML_Consulta_NFSE_Situacao(ByVal Cod_Lancamento As String, ByVal Nr_Documento As String, ByVal Ds_Software_NFSE As String)
        ' Both query builders write the same consSitNFSe.xml, so each must be sent before the
        ' other is written.
        Grava_Consulta("ConsultarSituacaoLoteRpsEnvio", Cod_Lancamento)
    End Sub

    ''' <summary>Writes the query of the lot's NFS-e, by its protocol, to NFSe\consSitNFSe.xml.</summary>
    Public Sub XML_Consulta_NFSE_Lote(ByVal Cod_Lancamento As String, ByVal Nr_Documento As String, ByVal Ds_Software_NFSE As String)
        Grava_Consulta("ConsultarLoteRpsEnvio", Cod_Lancamento)
    End Sub

    Private Sub Grava_Consulta(Ds_Raiz As String, Cod_Lanc As String)
        Try
            Cod_Lancamento = Cod_Lanc
            ' Takes the protocol stored by WS_Enviar; with none stored yet the Protocolo element
            ' is written empty.
            Dim Protocolo As String = Valor("SELECT NR_PROTOCOLO_NFSE FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = ?", CLng(Val(Cod_Lanc)))
            ' Prestador reads the branch's CNPJ from SEL_EMPRESAS_FILIAIS, not a CNPJ passed by
            ' the caller.
            Salva(New XElement(X(Ds_Raiz), Prestador(), New XElement(X("Protocolo"), Protocolo)), Caminho("consSitNFSe.xml"))
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the cancellation request of the invoice's NFS-e to NFSe\Canceladas\rps_[CNPJ]_[Nr]_.xml.
    ''' </summary>
    Public Sub XML_Cancelar_RPS(ByVal Cod_Lancamento As String, ByVal Nr_Documento As String, ByVal Ds_Software_NFSE As String, ByVal Nr_Cnpj As String)
        Try
            Me.Cod_Lancamento = Cod_Lancamento
            ' The NFS-e number saved by WS_Consulta_Lote; it also forms the Id "C" & number that
            ' WS_Cancela signs.
            Dim Numero As String = Valor("SELECT NR_NUMERO_NFSE FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = ?", CLng(Val(Cod_Lancamento)))
            ' Written unsigned to Canceladas; WS_Cancela signs the same file in place before
            ' sending it.
            Salva(New XElement(X("CancelarNfseEnvio"),
                      New XElement(X("Pedido"),
                          New XElement(X("InfPedidoCancelamento"), New XAttribute("Id", "C" & Numero),
                              New XElement(X("IdentificacaoNfse"),
                                  New XElement(X("Numero"), Numero),
                                  New XElement(X("Cnpj"), Digitos(Nr_Cnpj)),
                                  New XElement(X("InscricaoMunicipal"), Inscricao_Municipal()),
                                  New XElement(X("CodigoMunicipio"), Cod_Rais_Municipio)),
                              New XElement(X("CodigoCancelamento"), 1)))),
                  Arquivo_Rps("Canceladas", Nr_Cnpj, Nr_Documento))
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Signs every element of the file that carries the attribute Ds_Tag_Id (innermost first), with
    ''' the certificate of that subject name, and writes it to NFSe\[Ds_Pasta]\rps_[CNPJ]_[Nr]_.xml.
    ''' The signed XML; "" when it could not be signed.
    ''' </summary>
    Public Function Assinar_XML(ByVal Nr_Documento As String, ByVal Ds_Arquivo As String, ByVal Ds_Nome_Certificado As String, ByVal Ds_Pasta As String,
                                ByVal Ds_Tag_Id As String, Optional ByVal Nr_Tipo As Long = 0, Optional ByVal Nr_Cnpj As String = "") As String
        Try
            ' Looked up with a message, so a name that matches nothing is reported and "" is
            ' returned without touching the file.
            Dim Certificado As X509Certificate2 = Busca_Certificado(Ds_Nome_Certificado)
            If Certificado Is Nothing Then Return ""
            ' Whitespace is kept so the saved document has the same text the signature digest was
            ' computed over.
            Dim Documento As New XmlDocument With {.PreserveWhitespace = True}
            Documento.Load(Ds_Arquivo)
            Dim Assinado As String = Assinar_Documento(Documento, Ds_Tag_Id, Certificado)
            ' Reads Ds_Arquivo and writes into Ds_Pasta; with Ds_Pasta "Assinadas" this produces
            ' the file WS_Enviar prefers, and with the source's own folder it overwrites it.
            Dim Destino As String = Arquivo_Rps(Ds_Pasta, Nr_Cnpj, Nr_Documento)
            Directory.CreateDirectory(Path.GetDirectoryName(Destino))
            Documento.Save(Destino)
            Return Assinado
        Catch ex As Exception
            ' Set before Trata_Erros so a caller that suppresses dialogs can still read why
            ' signing failed.
            Erros = ex.Message
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function

    Friend Shared Function Assinar_Documento(Documento As XmlDocument, Ds_Tag_Id As String, Certificado As X509Certificate2) As String
        ' SelectNodes returns document order, outer before inner; reversing signs InfRps ("R" Id)
        ' before LoteRps ("L" Id), so the lot signature covers the RPS signature already inserted.
        Dim Elementos = Documento.SelectNodes("//*[@" & Ds_Tag_Id & "]").Cast(Of XmlElement)().Reverse().ToList()
        For Each Elemento As XmlElement In Elementos
            Dim Assinatura As XmlDocument = XmlUtils.GetXmlDocument(XmlUtils.GetSignature(Documento, Elemento.GetAttribute(Ds_Tag_Id), Certificado))
            ' The Signature element goes right after the signed element as its sibling, inside the
            ' same parent.
            Elemento.ParentNode.InsertAfter(Documento.ImportNode(Assinatura.DocumentElement, True), Elemento)
        Next
        Return Documento.OuterXml
    End Function

    ''' <summary>
    ''' Checks the file against the schema file. False when it breaks it: the messages go to Erros
    ''' and, when Nr_Tipo is 0, are shown.
    ''' </summary>
    Public Function ValidaXml(ByVal Ds_Arquivo As String, ByVal Ds_Schema As String, ByVal Ds_Software_NFSE As String, Optional ByVal Nr_Tipo As Long = 0) As Boolean
        Dim Mensagens As New Text.StringBuilder
        Try
            Dim Config As New XmlReaderSettings With {.ValidationType = ValidationType.Schema}
            ' Nothing as namespace takes the target namespace from the schema file itself.
            Config.Schemas.Add(Nothing, Ds_Schema)
            ' Collects every validation error instead of letting the first one throw, so Erros
            ' lists them all.
            AddHandler Config.ValidationEventHandler, Sub(s, e) Mensagens.AppendLine(e.Message)
            Using Leitor As XmlReader = XmlReader.Create(Ds_Arquivo, Config)
                ' Reading to the end is what drives validation; the content itself is discarded.
                While Leitor.Read()
                End While
            End Using
        Catch ex As Exception
            ' Load failures (missing file, malformed XML, unreadable schema) count as errors too,
            ' so the function returns False for them.
            Mensagens.AppendLine(ex.Message)
        End Try
        Erros = Trim(Mensagens.ToString())
        If Erros <> "" AndAlso Nr_Tipo = 0 Then
            MsgBox("XML NFS-e Inválido:" & vbNewLine & Erros, MsgBoxStyle.Critical, "NFS-e [ " & Ds_Software_NFSE & " ]")
        End If
        Return Erros = ""
    End Function

    ''' <summary>Stores the file in IM_XML_NFSE of the invoice.</summary>
    Public Sub Grava_XML_DataBase(ByVal Cod_Lancamento As String, ByVal Nr_Documento As String, ByVal Ds_Arquivo As String)
        Grava_Arquivo("IM_XML_NFSE", Cod_Lancamento, Ds_Arquivo)
    End Sub

    ''' <summary>Stores the file in IM_HTML_NFSE of the invoice.</summary>
    Public Sub Grava_HTML_DataBase(ByVal Cod_Lancamento As String, ByVal Nr_Documento As String, ByVal Ds_Arquivo As String)
        Grava_Arquivo("IM_HTML_NFSE", Cod_Lancamento, Ds_Arquivo)
    End Sub

    Private Sub Grava_Arquivo(Ds_Coluna As String, Cod_Lanc As String, Ds_Arquivo As String)
        Try
            ' A missing file is skipped silently, leaving the column as it was.
            If Not File.Exists(Ds_Arquivo) Then Exit Sub
            ' The column name is joined into the SQL text, so only the two fixed names from the
            ' public wrappers reach here; the bytes go as a parameter.
            Executa("UPDATE TBL_NOTAS_FATURAMENTO SET " & Ds_Coluna & " = ? WHERE CD_LANCAMENTO = ?", File.ReadAllBytes(Ds_Arquivo), CLng(Val(Cod_Lanc)))
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

#End Region

#Region "WebService"

    ''' <summary>
    ''' Sends the signed lot (the generated one when unsigned) to Ds_Url and stores the protocol it
    ''' returns, with status 2 (lot not processed yet). False when it could not be sent; the
    ''' provider's messages go to Erros.
    ''' </summary>
    Public Function WS_Enviar(ByVal Ds_Nome_Certificado As String, ByVal Ds_Software_NFSE As String, ByVal Nr_Documento As String, ByVal Ds_Url As String,
                              ByVal Nr_Cnpj As String, Optional ByVal Nr_Tipo As Long = 0) As Boolean
        ' Prefers the copy signed into Assinadas and falls back to the unsigned Geradas file when
        ' it is missing.
        Dim Ds_Arquivo As String = Arquivo_Rps("Assinadas", Nr_Cnpj, Nr_Documento)
        If Not File.Exists(Ds_Arquivo) Then Ds_Arquivo = Arquivo_Rps("Geradas", Nr_Cnpj, Nr_Documento)
        Dim Resposta As XElement = Envia("RecepcionarLoteRps", Ds_Url, Ds_Nome_Certificado, Ds_Arquivo, Nr_Tipo)
        If Resposta Is Nothing Then Return False
        Dim Protocolo As String = Primeiro(Resposta, "Protocolo")
        ' An answer without a protocol still returns True; the invoice row is then left untouched.
        If Protocolo <> "" Then
            Executa("UPDATE TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFSE = ?, CD_STATUS_NFSE = 2 WHERE CD_LANCAMENTO = ?", Protocolo, CLng(Val(Cod_Lancamento)))
        End If
        Return True
    End Function

    ''' <summary>Sends the validation lot (NFSe\Validacao) to Ds_Url; True when it came back without messages.</summary>
    Public Function WS_Enviar_Validacao_NFE(ByVal Ds_Nome_Certificado As String, ByVal Ds_Software_NFSE As String, ByVal Nr_Documento As String, ByVal Ds_Url As String,
                                            ByVal Nr_Cnpj As String, Optional ByVal Nr_Tipo As Long = 0) As Boolean
        ' Relies on Envia resetting Erros, so only messages from this answer count.
        Return Envia("RecepcionarLoteRps", Ds_Url, Ds_Nome_Certificado, Arquivo_Rps("Validacao", Nr_Cnpj, Nr_Documento), Nr_Tipo) IsNot Nothing AndAlso Erros = ""
    End Function

    ''' <summary>Sends NFSe\consSitNFSe.xml and stores the lot's situation (1 to 4) in CD_STATUS_NFSE.</summary>
    Public Sub WS_Consulta_Situacao(ByVal Ds_Nome_Certificado As String, ByVal Ds_Software_NFSE As String, ByVal Nr_Documento As String, ByVal Ds_Url As String,
                                    Optional ByVal Nr_Tipo As Long = 0)
        Dim Resposta As XElement = Envia("ConsultarSituacaoLoteRps", Ds_Url, Ds_Nome_Certificado, Caminho("consSitNFSe.xml"), Nr_Tipo)
        If Resposta Is Nothing Then Exit Sub
        Dim Situacao As String = Primeiro(Resposta, "Situacao")
        ' A non-numeric or missing Situacao leaves the status as it was.
        If IsNumeric(Situacao) Then
            Executa("UPDATE TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFSE = ? WHERE CD_LANCAMENTO = ?", CLng(Situacao), CLng(Val(Cod_Lancamento)))
        End If
    End Sub

    ''' <summary>
    ''' Sends NFSe\consSitNFSe.xml; when the answer holds the NFS-e, stores its number, verification
    ''' code, date and the answer, with status 4 (processed).
    ''' </summary>
    Public Sub WS_Consulta_Lote(ByVal Ds_Nome_Certificado As String, ByVal Ds_Software_NFSE As String, ByVal Nr_Documento As String, ByVal Ds_Url As String,
                                Optional ByVal Nr_Tipo As Long = 0)
        Dim Resposta As XElement = Envia("ConsultarLoteRps", Ds_Url, Ds_Nome_Certificado, Caminho("consSitNFSe.xml"), Nr_Tipo)
        If Resposta Is Nothing Then Exit Sub
        ' Primeiro takes the first descendant whose local name matches anywhere in the answer,
        ' regardless of namespace or nesting.
        Dim Numero As String = Primeiro(Resposta, "Numero")
        If Numero = "" OrElse Erros <> "" Then Exit Sub
        Dim Emissao As Date
        ' An unparseable or missing emission date is replaced with the local time of the query.
        If Not Date.TryParse(Primeiro(Resposta, "DataEmissao"), Emissao) Then Emissao = Date.Now
        ' The whole answer is stored as UTF-8 bytes along with the extracted fields.
        Executa("UPDATE TBL_NOTAS_FATURAMENTO SET NR_NUMERO_NFSE = ?, DS_VERIFICACAO_NFSE = ?, DT_EMISSAO_NFSE = ?, CD_STATUS_NFSE = 4, IM_XML_RETORNO_NFSE = ? WHERE CD_LANCAMENTO = ?",
                Numero, Primeiro(Resposta, "CodigoVerificacao"), Emissao, Text.Encoding.UTF8.GetBytes(Resposta.ToString()), CLng(Val(Cod_Lancamento)))
    End Sub

    ''' <summary>
    ''' Signs and sends the cancellation request; when the provider confirms it, marks the invoice
    ''' cancelled (X_CANCELAMENTO_NFSE, status 5).
    ''' </summary>
    Public Sub WS_Cancela(ByVal Ds_Nome_Certificado As String, ByVal Ds_Software_NFSE As String, ByVal Nr_Documento As String, ByVal Ds_Url As String,
                          ByVal Nr_Cnpj As String, Optional ByVal Nr_Tipo As Long = 0)
        Dim Ds_Arquivo As String = Arquivo_Rps("Canceladas", Nr_Cnpj, Nr_Documento)
        ' Signing failure stops the cancellation before anything is sent.
        If Assinar_XML(Nr_Documento, Ds_Arquivo, Ds_Nome_Certificado, "Canceladas", "Id", Nr_Tipo, Nr_Cnpj) = "" Then Exit Sub
        Dim Resposta As XElement = Envia("CancelarNfse", Ds_Url, Ds_Nome_Certificado, Ds_Arquivo, Nr_Tipo)
        ' Only an answer with no messages and a non-empty Cancelamento element marks the invoice
        ' as cancelled.
        If Resposta Is Nothing OrElse Erros <> "" OrElse Primeiro(Resposta, "Cancelamento") = "" Then Exit Sub
        Executa("UPDATE TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFSE = 5, X_CANCELAMENTO_NFSE = 1, DT_CANCELAMENTO_NFSE = ? WHERE CD_LANCAMENTO = ?",
                Date.Now, CLng(Val(Cod_Lancamento)))
    End Sub

    ''' <summary>
    ''' Opens the invoice's NFS-e page: the link stored with it, else the address configured for
    ''' the print link.
    ''' </summary>
    Public Sub Get_Link_NFSe(ByVal Ds_Nome_Certificado As String, ByVal Ds_Software_NFSE As String, ByVal Ds_Url As String, Optional ByVal Nr_Tipo As Long = 0)
        Try
            Dim Link As String = Valor("SELECT DS_LINK_IMPRESSAO_RPS_NFSE FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = ?", CLng(Val(Cod_Lancamento)))
            ' The stored link wins; the configured address is used only when the invoice has none,
            ' and nothing opens when both are blank.
            If Trim(Link) = "" Then Link = Ds_Url
            ' Hands the address to the shell, which opens it with the default handler for its
            ' scheme.
            If Trim(Link) <> "" Then Process.Start(Link)
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Sends the file's XML as the SOAP body of Ds_Metodo to Ds_Url (009's SoapWebService), keeps
    ''' the answer in NFSe\Retorno_WS.xml and its messages in Erros. Nothing when it failed.
    ''' </summary>
    Private Function Envia(Ds_Metodo As String, Ds_Url As String, Ds_Nome_Cert As String, Ds_Arquivo As String, Nr_Tipo As Long) As XElement
        ' Cleared first so callers never see messages left from an earlier call.
        Erros = ""
        Try
            If Trim(Ds_Url) = "" Then Throw New Exception("Endereço do WebService [ " & Ds_Metodo & " ] não Configurado.")
            Dim Corpo As String = XDocument.Load(Ds_Arquivo).Root.ToString(SaveOptions.DisableFormatting)
            ' The certificate is looked up without a message box; a name that matches nothing
            ' passes Nothing on.
            Dim Retorno As String = New SoapWebService(Ds_Url, Busca_Certificado(Ds_Nome_Cert, False)).ExecuteMethod(Of String)(Ds_Metodo, Corpo)
            Dim Resposta As XElement = XElement.Parse(Retorno)
            ' Overwritten on every call, so it holds only the latest answer.
            Resposta.Save(Caminho("Retorno_WS.xml"))
            ' Each MensagemRetorno becomes one line "Codigo - Mensagem Correcao", with missing
            ' parts left empty.
            Erros = String.Join(vbNewLine, Resposta.Descendants().Where(Function(e) e.Name.LocalName = "MensagemRetorno").
                                Select(Function(e) Primeiro(e, "Codigo") & " - " & Primeiro(e, "Mensagem") & " " & Primeiro(e, "Correcao")))
            If Erros <> "" AndAlso Nr_Tipo = 0 Then MsgBox(Erros, MsgBoxStyle.Exclamation, "NFS-e [ " & Ds_Metodo & " ]")
            Return Resposta
        Catch ex As Exception
            Erros = ex.Message
            ' Nr_Tipo other than 0 is the silent mode: the failure reaches the caller only through
            ' Erros and the Nothing result.
            If Nr_Tipo = 0 Then Trata_Erros(ex.Message & Mensagem_e_Funcao & Ds_Metodo, "")
            Return Nothing
        End Try
    End Function

#End Region

#Region "Apoio"

    ''' <summary>The store's certificate of that subject name; Nothing, with a message when asked, if none.</summary>
    Private Shared Function Busca_Certificado(Ds_Nome As String, Optional X_Mensagem As Boolean = True) As X509Certificate2
        ' A blank name returns Nothing before the store is opened, without showing any message.
        If Trim(Ds_Nome) = "" Then Return Nothing
        Dim Store As New X509Store("MY", StoreLocation.CurrentUser)
        Store.Open(OpenFlags.OpenExistingOnly)
        Dim Achados As X509Certificate2Collection = Store.Certificates.Find(X509FindType.FindBySubjectDistinguishedName, Ds_Nome, False)
        Store.Close()
        ' The first match is used when several certificates share the subject name.
        If Achados.Count > 0 Then Return Achados(0)
        If X_Mensagem Then MsgBox("Nenhum certificado válido foi encontrado com o nome informado: " & Ds_Nome, MsgBoxStyle.Critical, "NFS-e")
        Return Nothing
    End Function

    Private Function Prestador() As XElement
        Return New XElement(X("Prestador"),
                   New XElement(X("Cnpj"), Digitos(Valor("SELECT NR_CPFCNPJ FROM SEL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = ? AND CD_FILIAL = ?", Codigo_Empresa, Codigo_Filial))),
                   New XElement(X("InscricaoMunicipal"), Inscricao_Municipal()))
    End Function

    Private Function Inscricao_Municipal() As String
        Return Digitos(Valor("SELECT NR_INSCRICAO_MOBILIARIA FROM SEL_NFSE_CONFIGURACOES WHERE CD_EMPRESA = ? AND CD_FILIAL = ?", Codigo_Empresa, Codigo_Filial))
    End Function

    Private Shared Function X(Nome As String) As XName
        Return XName.Get(Nome, Ns_Abrasf)
    End Function

    Private Shared Function Primeiro(Raiz As XElement, Nome As String) As String
        Dim Elemento As XElement = Raiz.Descendants().FirstOrDefault(Function(e) e.Name.LocalName = Nome)
        Return If(Elemento Is Nothing, "", Elemento.Value)
    End Function

    Private Shared Function Caminho(ParamArray Partes() As String) As String
        ' Every path is rooted at the program's folder plus NFSe, e.g. Caminho("consSitNFSe.xml")
        ' gives that folder\NFSe\consSitNFSe.xml.
        Return Path.Combine({My.Application.Info.DirectoryPath, "NFSe"}.Concat(Partes).ToArray())
    End Function

    Friend Shared Function Arquivo_Rps(Ds_Pasta As String, Nr_Cnpj As String, Nr_Doc As String) As String
        ' The CNPJ goes into the name as passed, punctuation included, while the XML content uses
        ' only its digits.
        Return Caminho(Ds_Pasta, "rps_" & Nr_Cnpj & "_" & Nr_Doc & "_.xml")
    End Function

    Private Shared Sub Salva(Xml As XElement, Ds_Arquivo As String)
        Directory.CreateDirectory(Path.GetDirectoryName(Ds_Arquivo))
        ' Written without indentation, so no extra whitespace enters the text that Assinar_XML
        ' later loads and signs.
        Xml.Save(Ds_Arquivo, SaveOptions.DisableFormatting)
    End Sub

    Private Shared Function Texto(Valor As Object) As String
        Return If(IsDBNull(Valor) OrElse Valor Is Nothing, "", Trim(CStr(Valor)))
    End Function

    Private Shared Function Digitos(Valor As Object) As String
        Return Text.RegularExpressions.Regex.Replace(Texto(Valor), "[^0-9]", "")
    End Function

    Private Shared Function Valor_Xml(Valor As Object) As String
        ' DBNull or Nothing becomes 0, and the invariant culture forces a dot, e.g. 1234.5 gives
        ' "1234.50".
        Return If(IsDBNull(Valor) OrElse Valor Is Nothing, 0D, CDec(Valor)).ToString("0.00", Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Shared Function Consulta(Sql As String, ParamArray Valores() As Object) As Recordset
        ' The returned Recordset is left open; callers close it.
        Return Comando_Parametros(Sql, Valores).Execute()
    End Function

    Private Shared Sub Executa(Sql As String, ParamArray Valores() As Object)
        Comando_Parametros(Sql, Valores).Execute()
    End Sub

    ''' <summary>First column of the first row, as text; "" when there is none.</summary>
    Private Shared Function Valor(Sql As String, ParamArray Valores() As Object) As String
        Dim Rs As Recordset = Consulta(Sql, Valores)
        ' Reads only the first column of the first row; no row and DBNull both give "".
        Dim Resultado As String = If(Rs.EOF, "", Texto(Rs.Fields(0).Value))
        Rs.Close()
        Return Resultado
    End Function

#End Region

End Class
