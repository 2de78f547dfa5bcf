Imports System.IO
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml
Imports System.Xml.Linq

''' <summary>
''' NF-e 4.00 web service calls (status, authorization, receipt, protocol query, events,
''' distribution, NFCom query), the certificate lookup and the signing of the generated files.
''' Each call reads the request file its XML_* builder wrote, sends it to the address the caller
''' got from WS_Endereco and hands the reply to the Ler_XML_RetornoWS_* readers.
''' </summary>
Partial Public Class nfe

    Private Const Ds_Namespace_NFe As String = "http://www.portalfiscal.inf.br/nfe"

    ''' <summary> Screen numbers that Abrir_XML reads for an other-notes document. </summary>
    Public Enum Tipo As Long
        Envio = 0
        NFPS = 9
    End Enum

#Region " Certificado "

    ''' <summary>
    ''' Lets the user pick a valid certificate with the DigitalSignature usage from the user's
    ''' store and returns its subject name, or "" when none is picked.
    ''' </summary>
    Public Function Busca_Nome_X509() As String
        Try
            Dim store As New X509Store("MY", StoreLocation.CurrentUser)
            store.Open(OpenFlags.ReadOnly Or OpenFlags.OpenExistingOnly)
            Dim validos As X509Certificate2Collection = store.Certificates.Find(X509FindType.FindByTimeValid, DateTime.Now, False)
            validos = validos.Find(X509FindType.FindByKeyUsage, X509KeyUsageFlags.DigitalSignature, False)
            Dim selecionados As X509Certificate2Collection = X509Certificate2UI.SelectFromCollection(validos, "Certificado(s) Digital(is) disponível(is)", "Selecione o Certificado Digital para uso no aplicativo", X509SelectionFlag.SingleSelection)
            store.Close()

            If selecionados.Count = 0 Then
                MsgBox("Nenhum Certificado Selecionado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Return ""
            End If

            Return selecionados.Item(0).Subject
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Certificates of the user's store with the DigitalSignature usage whose subject is
    ''' Variaveis.Ds_Nome_Certificado.
    ''' </summary>
    Public Function RetornarCertificadoDigital() As X509Certificate2Collection
        Dim store As New X509Store("MY", StoreLocation.CurrentUser)
        store.Open(OpenFlags.ReadOnly Or OpenFlags.OpenExistingOnly)
        Dim certificados As X509Certificate2Collection = store.Certificates.Find(X509FindType.FindByKeyUsage, X509KeyUsageFlags.DigitalSignature, False)
        store.Close()
        Return certificados.Find(X509FindType.FindBySubjectDistinguishedName, Variaveis.Ds_Nome_Certificado & "", False)
    End Function

    ''' <summary>
    ''' The certificate for signing and for the TLS client: the central one when in use, else the
    ''' first of the store whose subject is the given name. Nothing (after a message) when none.
    ''' </summary>
    Private Function Certificado_Digital(ByVal Ds_Nome_Certificado As String) As X509Certificate2
        If Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados() = True Then
            Return Variaveis.CentralCertificadosServico.ObterCertificadoParaAssinatura()
        End If

        If Trim(Ds_Nome_Certificado) <> "" Then Variaveis.Ds_Nome_Certificado = Ds_Nome_Certificado
        Dim certificados = RetornarCertificadoDigital()

        If certificados.Count = 0 Then
            MsgBox("Nenhum certificado válido foi encontrado com o Ds_Nome_Certificado informado: " & Ds_Nome_Certificado & " Atenção", MsgBoxStyle.Critical, My.Application.Info.Title)
            Return Nothing
        End If

        Return certificados.Item(0)
    End Function

#End Region

#Region " Assinatura "

    ''' <summary>
    ''' Signs a generated file (enveloped XML-DSig over the element with the Id attribute) and
    ''' writes the signed copy to the given folder. Tipo: "0" NF-e, "4" number-range voiding, "5" cancellation event, "7"
    ''' recipient manifestation, "8" NFCom. Returns the signed file path, or "" on failure.
    ''' </summary>
    Public Function Assinar(ByVal Ds_Arquivo As String, ByVal Tipo As String, ByVal Ds_Nome_Certificado As String, ByVal Ds_Pasta As String) As String
        Try
            frm_Principal.st_Status.Text = "Aguarde... Assinando Arquivo XML."
            System.Windows.Forms.Application.DoEvents()

            Dim Dir_App As String = My.Application.Info.DirectoryPath
            Dim Ds_Origem As String = ""
            Dim Ds_Destino As String = ""
            Dim Ds_Elemento As String = ""

            Select Case CStr(Tipo)
                Case "0"
                    Ds_Origem = Dir_App & "\NFe\Geradas\" & Ds_Arquivo & "-nfe.xml"
                    Ds_Destino = Dir_App & "\NFe\" & Ds_Pasta & "\" & Ds_Arquivo & "-nfe_sign.xml"
                    Ds_Elemento = "infNFe"
                Case "4"
                    Ds_Origem = Dir_App & "\NFe\Inutilizadas\" & Ds_Arquivo & "-ped-inu.xml"
                    Ds_Destino = Dir_App & "\NFe\" & Ds_Pasta & "\" & Ds_Arquivo & "-ped-inu.xml"
                    Ds_Elemento = "infInut"
                Case "5"
                    Ds_Origem = Dir_App & "\NFe\Canceladas\" & Ds_Arquivo & "-ped-can.xml"
                    Ds_Destino = Dir_App & "\NFe\" & Ds_Pasta & "\" & Ds_Arquivo & "-ped-can.xml"
                    Ds_Elemento = "infEvento"
                Case "7"
                    Ds_Origem = Dir_App & "\MDe\Geradas\ID" & Cod_Evento_NFE & Ds_Arquivo & ".xml"
                    Ds_Destino = Dir_App & "\MDe\" & Ds_Pasta & "\ID" & Cod_Evento_NFE & Ds_Arquivo & ".xml"
                    Ds_Elemento = "infEvento"
                Case "8"
                    Ds_Origem = Dir_App & "\NFCom\Geradas\NFCom" & Ds_Arquivo & "-nfcom.xml"
                    Ds_Destino = Dir_App & "\NFCom\" & Ds_Pasta & "\NFCom" & Ds_Arquivo & "-nfe_sign.xml"
                    Ds_Elemento = "infNFCom"
                Case Else
                    Return ""
            End Select

            If Not File.Exists(Ds_Origem) Then
                MsgBox("Arquivo [ " & Ds_Origem & " ] para Assinatura não existe.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Return ""
            End If

            Dim certificado As X509Certificate2 = Certificado_Digital(Ds_Nome_Certificado)
            If certificado Is Nothing Then Return ""

            Dim documento As New XmlDocument
            documento.Load(Ds_Origem)
            ' From here on the text is kept exactly, so saving adds no whitespace to signed content.
            documento.PreserveWhitespace = True

            Dim elemento As XmlElement = CType(documento.GetElementsByTagName(Ds_Elemento).Item(0), XmlElement)
            If elemento Is Nothing Then
                MsgBox("Tag [ " & Ds_Elemento & " ] não encontrada no arquivo para Assinatura.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Return ""
            End If

            ' Signature as the last child of the root (NFe, evento, NFCom), as the layouts require.
            Dim assinatura As String = Global.Mivorio.PequenasEmpresas.Utils.XmlUtils.GetSignature(documento, elemento.GetAttribute("Id"), certificado)
            Dim noAssinatura As New XmlDocument
            noAssinatura.LoadXml(assinatura)
            documento.DocumentElement.AppendChild(documento.ImportNode(noAssinatura.DocumentElement, True))

            Directory.CreateDirectory(Path.GetDirectoryName(Ds_Destino))
            documento.Save(Ds_Destino)

            frm_Principal.st_Status.Text = "Pronto."
            Return Ds_Destino
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return ""
        End Try
    End Function

#End Region

#Region " Envio SOAP "

    ''' <summary>
    ''' Posts the request XML as nfeDadosMsg in a SOAP 1.2 envelope to the service address with
    ''' the certificate as TLS client certificate, and returns the XML of the reply's result
    ''' element. Wrapper names the operation element when the service wraps nfeDadosMsg (the
    ''' distribution service does).
    ''' </summary>
    Private Function Enviar_SOAP(ByVal Ds_URL As String, ByVal certificado As X509Certificate2, ByVal Ds_Servico As String, ByVal Ds_Operacao As String, ByVal Ds_Dados As String, Optional ByVal Ds_Wrapper As String = "", Optional ByVal Ds_Namespace As String = Ds_Namespace_NFe) As String
        Dim Ds_Wsdl As String = Ds_Namespace & "/wsdl/" & Ds_Servico
        Dim dados As New XmlDocument With {.PreserveWhitespace = True}
        dados.LoadXml(Ds_Dados)

        Dim corpo As String = "<nfeDadosMsg xmlns=""" & Ds_Wsdl & """>" & dados.DocumentElement.OuterXml & "</nfeDadosMsg>"
        If Ds_Wrapper <> "" Then
            corpo = "<" & Ds_Wrapper & " xmlns=""" & Ds_Wsdl & """><nfeDadosMsg>" & dados.DocumentElement.OuterXml & "</nfeDadosMsg></" & Ds_Wrapper & ">"
        End If
        Dim envelope As String = "<?xml version=""1.0"" encoding=""utf-8""?>" &
                                 "<soap12:Envelope xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" xmlns:soap12=""http://www.w3.org/2003/05/soap-envelope"">" &
                                 "<soap12:Body>" & corpo & "</soap12:Body></soap12:Envelope>"

        ServicePointManager.SecurityProtocol = ServicePointManager.SecurityProtocol Or SecurityProtocolType.Tls12
        Dim requisicao As HttpWebRequest = CType(WebRequest.Create(Ds_URL), HttpWebRequest)
        requisicao.Method = "POST"
        requisicao.ContentType = "application/soap+xml; charset=utf-8; action=""" & Ds_Wsdl & "/" & Ds_Operacao & """"
        requisicao.Proxy = Get_Proxy()
        If certificado IsNot Nothing Then requisicao.ClientCertificates.Add(certificado)

        Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(envelope)
        requisicao.ContentLength = bytes.Length
        Using corpoRequisicao As Stream = requisicao.GetRequestStream()
            corpoRequisicao.Write(bytes, 0, bytes.Length)
        End Using

        Dim resposta As String
        Using retorno As WebResponse = requisicao.GetResponse(), leitor As New StreamReader(retorno.GetResponseStream(), System.Text.Encoding.UTF8)
            resposta = leitor.ReadToEnd()
        End Using

        ' The result element is the first child of the SOAP body's operation reply.
        Dim documento = XDocument.Parse(resposta)
        Dim resultado = documento.Descendants().FirstOrDefault(Function(e) e.Name.LocalName = "nfeResultMsg" OrElse e.Name.LocalName = Ds_Operacao & "Result" OrElse e.Name.LocalName = "nfcomResultMsg")
        If resultado Is Nothing Then Return resposta
        Return String.Concat(resultado.Nodes.Select(Function(n) n.ToString()))
    End Function

    ''' <summary> Reads a request file; "" (after a message) when it is missing or empty. </summary>
    Private Function Ler_Arquivo_Requisicao(ByVal Ds_Caminho As String, ByVal Ds_Descricao As String) As String
        If Not File.Exists(Ds_Caminho) Then
            MsgBox("Arquivo [ XML de Dados ] para " & Ds_Descricao & " não existe.", MsgBoxStyle.Critical, My.Application.Info.Title)
            Return ""
        End If
        Dim Ds_XML As String = File.ReadAllText(Ds_Caminho)
        If Len(Ds_XML) <= 0 Then
            MsgBox("Arquivo [ XML de Dados ] para " & Ds_Descricao & " sem Informação.", MsgBoxStyle.Critical, My.Application.Info.Title)
        End If
        Return Ds_XML
    End Function

    ''' <summary> The root element of a signed file, without its XML declaration. </summary>
    Private Function Xml_Sem_Declaracao(ByVal Ds_XML As String) As String
        Dim documento As New XmlDocument With {.PreserveWhitespace = True}
        documento.LoadXml(Ds_XML)
        Return documento.DocumentElement.OuterXml
    End Function

    ''' <summary>
    ''' Puts the signed event held at Ds_Caminho (an evento document) into an envEvento lot and
    ''' writes the lot back to the same path. Nr_Lote and Ds_Versao default to a time-based lot
    ''' number and "1.00"; a file that already holds a lot is left as it is.
    ''' </summary>
    Public Sub XML_Lote_Evento(ByVal Ds_Evento As String, ByVal Nr_Lote As String, ByVal Ds_Versao As String, ByVal Ds_Caminho As String)
        Try
            Status_WS("Aguarde... Gerando Lote do Evento " & Ds_Evento & ".")
            If Not File.Exists(Ds_Caminho) Then Exit Sub

            Dim documento As New XmlDocument With {.PreserveWhitespace = True}
            documento.Load(Ds_Caminho)
            If documento.DocumentElement.LocalName = "envEvento" Then Exit Sub

            If Trim(Nr_Lote) = "" Then Nr_Lote = Format(Now, "yyMMddHHmmssfff")
            If Trim(Ds_Versao) = "" Then Ds_Versao = "1.00"
            File.WriteAllText(Ds_Caminho, "<?xml version=""1.0"" encoding=""utf-8""?><envEvento xmlns=""" & Ds_Namespace_NFe & """ versao=""" & Ds_Versao & """><idLote>" & Nr_Lote & "</idLote>" & documento.DocumentElement.OuterXml & "</envEvento>", New System.Text.UTF8Encoding(False))
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary> envEvento lot holding one signed event. </summary>
    Private Function Lote_Evento(ByVal Ds_Evento As String) As String
        Return "<envEvento xmlns=""" & Ds_Namespace_NFe & """ versao=""1.00""><idLote>" & Format(Now, "yyMMddHHmmssfff") & "</idLote>" & Xml_Sem_Declaracao(Ds_Evento) & "</envEvento>"
    End Function

    Private Sub Status_WS(ByVal Ds_Texto As String)
        frm_Principal.st_Status.Text = Ds_Texto
        System.Windows.Forms.Application.DoEvents()
    End Sub

#End Region

#Region " Serviços NF-e 4.00 "

    ''' <summary> Service status (consStatServ written by XML_Status_Servico). </summary>
    Public Sub WS_Status_Servico_2(ByVal Ds_Nome_Certificado As String, ByVal Ds_URL As String)
        Try
            XML_Status_Servico()
            Dim Ds_XML = Ler_Arquivo_Requisicao(My.Application.Info.DirectoryPath & "\NFe\consStatServ_" & Codigo_Usuario & ".xml", "Status do Serviço NF-e")
            If Len(Ds_XML) <= 0 Then Exit Sub

            Dim certificado = Certificado_Digital(Ds_Nome_Certificado)
            If certificado Is Nothing Then Exit Sub

            Status_WS("Aguarde... WebService de Status do Serviço NF-e.")
            Ler_XML_RetornoWS_2("nfeResultMsg", Enviar_SOAP(Ds_URL, certificado, "NFeStatusServico4", "nfeStatusServicoNF", Ds_XML), 0)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the signed NF-e (Assinadas folder) in an enviNFe lot; synchronous when X_Sincrono.
    ''' </summary>
    Public Sub WS_EnviarNFE_3_10(ByVal Ds_Nome_Certificado As String, ByVal Ds_URL As String, ByVal Nr_ChaveNFE As String, ByVal Nr_Tela_NFe As Long, Optional ByVal X_Sincrono As Boolean = False)
        Try
            If Ds_URL = "" Then
                MsgBox("WebService para Autorização da NF-e não Configurado!" & vbNewLine & "Verifique as Configurações [Menu / NFe / Configurações].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim Ds_NFe = Ler_Arquivo_Requisicao(My.Application.Info.DirectoryPath & "\NFe\Assinadas\" & Nr_ChaveNFE & "-nfe_sign.xml", "Envio da NF-e")
            If Len(Ds_NFe) <= 0 Then Exit Sub

            Dim certificado = Certificado_Digital(Ds_Nome_Certificado)
            If certificado Is Nothing Then Exit Sub

            Dim Ds_Lote As String = "<enviNFe xmlns=""" & Ds_Namespace_NFe & """ versao=""" & Versao_Dados("enviNFe") & """><idLote>" & Format(Now, "yyMMddHHmmssfff") & "</idLote><indSinc>" & If(X_Sincrono, "1", "0") & "</indSinc>" & Xml_Sem_Declaracao(Ds_NFe) & "</enviNFe>"

            Status_WS("Aguarde... WebService de Envio da NF-e.")
            Ler_XML_RetornoWS_3_10("nfeResultMsg", Enviar_SOAP(Ds_URL, certificado, "NFeAutorizacao4", "nfeAutorizacaoLote", Ds_Lote), Nr_Tela_NFe)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary> Result of the lot whose receipt number was stored for the key (consReciNFe). </summary>
    Public Sub WS_Retorno_NFE_3_10(ByVal Ds_Nome_Certificado As String, ByVal Ds_URL As String, ByVal Nr_ChaveNFE As String, ByVal Nr_Tela_NFe As Long, Optional ByVal X_Recepcao_NFE_Eventos As Boolean = False)
        Try
            Dim Nr_Recibo As String = Busca_NrRecibo_NFE(Nr_ChaveNFE, Nr_Tela_NFe)
            If Trim(Nr_Recibo) = "" Then
                MsgBox("Número do Recibo da NF-e não Localizado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim certificado = Certificado_Digital(Ds_Nome_Certificado)
            If certificado Is Nothing Then Exit Sub

            Dim Ds_XML As String = "<consReciNFe xmlns=""" & Ds_Namespace_NFe & """ versao=""" & Versao_Dados("consReciNFe") & """><tpAmb>" & Ambiente_NFE() & "</tpAmb><nRec>" & Nr_Recibo & "</nRec></consReciNFe>"

            Status_WS("Aguarde... WebService de Retorno da NF-e.")
            Dim Ds_Resposta = Enviar_SOAP(Ds_URL, certificado, "NFeRetAutorizacao4", "nfeRetAutorizacaoLote", Ds_XML)
            Ler_XML_RetornoWS_3_10("nfeResultMsg", Ds_Resposta, Nr_Tela_NFe)
            If X_Recepcao_NFE_Eventos Then Ler_XML_RetornoWS_Evento("nfeResultMsg", Ds_Resposta, Nr_Tela_NFe, False, Ds_URL)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Protocol query of a key (consSitNFe written by XML_Consulta_NFE); with
    ''' X_Recepcao_NFE_Eventos the events in the reply are read as well.
    ''' </summary>
    Public Sub WS_Consulta_NFE_3_10(ByVal Ds_Nome_Certificado As String, ByVal Ds_URL As String, ByVal Nr_ChaveNFE As String, ByVal Nr_Tela_NFe As Long, Optional ByVal X_Recepcao_NFE_Eventos As Boolean = False)
        Try
            XML_Consulta_NFE(Nr_ChaveNFE)
            Dim Ds_XML = Ler_Arquivo_Requisicao(My.Application.Info.DirectoryPath & "\NFe\consSitNFe_" & Codigo_Usuario & ".xml", "Consulta Situação NFe")
            If Len(Ds_XML) <= 0 Then Exit Sub

            Dim certificado = Certificado_Digital(Ds_Nome_Certificado)
            If certificado Is Nothing Then Exit Sub

            Status_WS("Aguarde... WebService de Consulta NF-e.")
            Dim Ds_Resposta = Enviar_SOAP(Ds_URL, certificado, "NFeConsultaProtocolo4", "nfeConsultaNF", Ds_XML)
            Ler_XML_RetornoWS_3_10("nfeResultMsg", Ds_Resposta, Nr_Tela_NFe)
            If X_Recepcao_NFE_Eventos Then Ler_XML_RetornoWS_Evento("nfeResultMsg", Ds_Resposta, Nr_Tela_NFe, False, Ds_URL)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary> Sends the signed cancellation event of the key (Canceladas folder). </summary>
    Public Sub WS_Cancelamento_NFE_Evento(ByVal Ds_Nome_Certificado As String, ByVal Ds_URL As String, ByVal Nr_ChaveNFE As String, ByVal Nr_Tela_NFe As Long, Optional ByVal X_Recepcao_NFE_Eventos As Boolean = False)
        Try
            Dim Ds_Evento = Ler_Arquivo_Requisicao(My.Application.Info.DirectoryPath & "\NFe\Canceladas\" & Nr_ChaveNFE & "-ped-can.xml", "Cancelamento da NF-e")
            If Len(Ds_Evento) <= 0 Then Exit Sub

            Dim certificado = Certificado_Digital(Ds_Nome_Certificado)
            If certificado Is Nothing Then Exit Sub

            Status_WS("Aguarde... WebService de Cancelamento da NF-e.")
            Ler_XML_RetornoWS_Evento("nfeResultMsg", Enviar_SOAP(Ds_URL, certificado, "NFeRecepcaoEvento4", "nfeRecepcaoEvento", Lote_Evento(Ds_Evento)), Nr_Tela_NFe, False, Ds_URL)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary> Sends the signed recipient manifestation (MDe\Assinadas\ID&lt;event&gt;&lt;id&gt;.xml). </summary>
    Public Sub WS_EnviarMDE(ByVal Ds_Nome_Certificado As String, ByVal Ds_URL As String, ByVal Nr_Id As String, ByVal Cd_Evento As String, ByVal Nr_Tela_NFe As Long)
        Try
            Dim Ds_Evento = Ler_Arquivo_Requisicao(My.Application.Info.DirectoryPath & "\MDe\Assinadas\ID" & Cd_Evento & Nr_Id & ".xml", "Manifestação do Destinatário")
            If Len(Ds_Evento) <= 0 Then Exit Sub

            Dim certificado = Certificado_Digital(Ds_Nome_Certificado)
            If certificado Is Nothing Then Exit Sub

            Status_WS("Aguarde... WebService de Manifestação do Destinatário.")
            Ler_XML_RetornoWS_Evento("nfeResultMsg", Enviar_SOAP(Ds_URL, certificado, "NFeRecepcaoEvento4", "nfeRecepcaoEvento", Lote_Evento(Ds_Evento)), Nr_Tela_NFe, False, Ds_URL)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary> Download of one NF-e by key (distDFeInt written by XML_Download_NFE). </summary>
    Public Sub WS_Download_NFE(ByVal Ds_Nome_Certificado As String, ByVal Ds_URL As String, ByVal Nr_ChaveNFE As String, ByVal Nr_Tela_NFe As Long)
        Try
            Dim Ds_XML = Ler_Arquivo_Requisicao(My.Application.Info.DirectoryPath & "\NFe\Download\Solicitacao\" & Nr_ChaveNFE & ".xml", "Download da NF-e")
            If Len(Ds_XML) <= 0 Then Exit Sub

            Dim certificado = Certificado_Digital(Ds_Nome_Certificado)
            If certificado Is Nothing Then Exit Sub

            Status_WS("Aguarde... WebService de Download da NF-e.")
            Ler_XML_RetornoWS_2("nfeDistDFeInteresseResult", Enviar_SOAP(Ds_URL, certificado, "NFeDistribuicaoDFe", "nfeDistDFeInteresse", Ds_XML, "nfeDistDFeInteresse"), Nr_Tela_NFe)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Documents issued to the branch after the last NSU (distDFeInt written by
    ''' XML_Consulta_Documentos_Download).
    ''' </summary>
    Public Sub Ws_Documento_Download_Distribuicao(ByVal Ds_Nome_Certificado As String, ByVal Ds_URL As String, ByVal Nr_Tela_NFe As Long)
        Try
            Dim Ds_XML = Ler_Arquivo_Requisicao(My.Application.Info.DirectoryPath & "\NFe\Destinadas\Downloads_" & Codigo_Usuario & ".xml", "Consulta de Documentos Destinados")
            If Len(Ds_XML) <= 0 Then Exit Sub

            Dim certificado = Certificado_Digital(Ds_Nome_Certificado)
            If certificado Is Nothing Then Exit Sub

            Status_WS("Aguarde... WebService de Distribuição de Documentos.")
            Ler_XML_RetornoWS_2("nfeDistDFeInteresseResult", Enviar_SOAP(Ds_URL, certificado, "NFeDistribuicaoDFe", "nfeDistDFeInteresse", Ds_XML, "nfeDistDFeInteresse"), Nr_Tela_NFe)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the signed number-range voiding request (NFe\Inutilizadas\&lt;id&gt;-ped-inu.xml) and
    ''' hands the reply to Ler_XML_RetornoWS_3_10, which records an accepted range.
    ''' </summary>
    Public Sub WS_Inutilizacao_NFE(ByVal Ds_Nome_Certificado As String, ByVal Ds_URL As String, ByVal Nr_Id As String, ByVal Nr_Tela_NFe As Long)
        Try
            If Ds_URL = "" Then
                MsgBox("WebService para Inutilização da NF-e não Configurado!" & vbNewLine & "Verifique as Configurações [Menu / NFe / Configurações].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim Ds_XML = Ler_Arquivo_Requisicao(My.Application.Info.DirectoryPath & "\NFe\Inutilizadas\" & Nr_Id & "-ped-inu.xml", "Inutilização da NF-e")
            If Len(Ds_XML) <= 0 Then Exit Sub

            Dim certificado = Certificado_Digital(Ds_Nome_Certificado)
            If certificado Is Nothing Then Exit Sub

            Status_WS("Aguarde... WebService de Inutilização da NF-e.")
            Ler_XML_RetornoWS_3_10("nfeResultMsg", Enviar_SOAP(Ds_URL, certificado, "NFeInutilizacao4", "nfeInutilizacaoNF", Ds_XML), Nr_Tela_NFe)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary> Protocol query of an NFCom key (consSitNFCom). </summary>
    Public Sub WSConsultaNfcom(ByVal Ds_Nome_Certificado As String, ByVal Ds_URL As String, ByVal Nr_Chave As String, ByVal Nr_Tela_NFe As Long)
        Try
            Dim certificado = Certificado_Digital(Ds_Nome_Certificado)
            If certificado Is Nothing Then Exit Sub

            Dim Ds_XML As String = "<consSitNFCom xmlns=""http://www.portalfiscal.inf.br/nfcom"" versao=""1.00""><tpAmb>" & Ambiente_NFE() & "</tpAmb><xServ>CONSULTAR</xServ><chNFCom>" & Nr_Chave & "</chNFCom></consSitNFCom>"
            Dim ws As New NFComConsultaSoap12.NFComConsulta With {.Url = Ds_URL, .Proxy = Get_Proxy()}
            ws.ClientCertificates.Add(certificado)

            Status_WS("Aguarde... WebService de Consulta NFCom.")
            Ler_XML_RetornoWS_Evento("nfcomResultMsg", ws.nfcomConsultaNF(RetornarXmlFormatado(Ds_XML)).OuterXml, Nr_Tela_NFe, True, Ds_URL)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary> The XML text as a node for the proxies' nfeDadosMsg parameter. </summary>
    Public Function RetornarXmlFormatado(ByVal Ds_XML As String) As XmlNode
        Dim documento As New XmlDocument
        documento.LoadXml(Ds_XML)
        Return documento.DocumentElement
    End Function

    ''' <summary> Event reception client for the address, with the certificate. </summary>
    Public Function RetornarWebServiceRecepcaoEvento(ByVal Ds_URL As String, ByVal certificado As X509Certificate2) As NfeRecepcaoEvento4.NFeRecepcaoEvento4
        Dim ws As New NfeRecepcaoEvento4.NFeRecepcaoEvento4 With {.Url = Ds_URL, .Proxy = Get_Proxy()}
        ws.ClientCertificates.Add(certificado)
        Return ws
    End Function

    ''' <summary> Event reception client of the national environment (SVCAN) for the address. </summary>
    Public Function RetornarWebServiceRecepcaoEventoSVCAN(ByVal Ds_URL As String, ByVal certificado As X509Certificate2) As NFeRecepcaoEvento4New.NFeRecepcaoEvento4
        Dim ws As New NFeRecepcaoEvento4New.NFeRecepcaoEvento4 With {.Url = Ds_URL, .Proxy = Get_Proxy()}
        ws.ClientCertificates.Add(certificado)
        Return ws
    End Function

    ''' <summary>
    ''' Keeps the status and reason of the last web service reply on this instance
    ''' (Cd_Status_Retorno_WS_Envio and _dsMotivo).
    ''' </summary>
    Public Sub Validar_Status_Retorno_NFe(ByVal Cd_Status As Integer, ByVal Ds_Motivo As String)
        Cd_Status_Retorno_WS_Envio = CStr(Cd_Status)
        _dsMotivo = Ds_Motivo & ""
    End Sub

#End Region

End Class
