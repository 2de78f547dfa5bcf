' Builds NF-e request XML files on disk and sends them to fiscal web services over calls
' authenticated with a client certificate. Each XML_ writer streams one document into the
' application's NFe folder with XmlTextWriter. WS_Consulta_NFE calls XML_Cabecalho and
' XML_Consulta_NFE and then reads back the files they wrote, so writer and reader must build the
' same Codigo_Usuario-based paths. WS_EnviarInsucessoEntrega uses the same write-then-read pattern
' through XML_Lote_Evento and returns the service's XmlNode reply. The status bar on frm_Principal
' and the loading indicator are updated around each call, and exceptions go to Trata_Erros.
Partial Public Class nfe

    Public Function WS_EnviarInsucessoEntrega(ByVal nomeCertificado As String, ByVal urlWebservice As String, ByVal caminhoXml As String, ByVal dados As Mivorio.Empresarial.Entities.InsucessoEntrega.InsucessoEntregaBase) As System.Xml.XmlNode

        If urlWebservice = "" Then

            MsgBox("WebService para Insucesso da Entrega não Configurado!" & vbNewLine & "Verifique as Configurações [Menu / NFe / Configurações].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            ' Exiting here returns Nothing, so callers must handle a Nothing result when no URL is
            ' configured.
            Exit Function

        End If


        ' The event kind is chosen from the runtime type of dados: "EnvioNFe" for a transmission,
        ' "CancelamentoNFe" for a cancellation, and an empty string for any other subtype. That
        ' empty string is still passed on to XML_Lote_Evento.
        Dim fabricanteSelecionado As String = ""
        If TypeOf dados Is Mivorio.Empresarial.Entities.InsucessoEntrega.InsucessoEntregaTransmissao Then

            fabricanteSelecionado = "EnvioNFe"

        Else

            If TypeOf dados Is Mivorio.Empresarial.Entities.InsucessoEntrega.CancelaInsucessoEntregaNFe Then
                fabricanteSelecionado = "CancelamentoNFe"

            End If

        End If

        Dim certificado_Cripto As New System.Security.Cryptography.X509Certificates.X509Certificate2
        Dim xmlRetorno As System.Xml.XmlNode

        ' XML_Lote_Evento is expected to write the event batch to caminhoXml. The existence check
        ' that follows is what stops the send when that file is absent.
        XML_Lote_Evento(fabricanteSelecionado, "", "", caminhoXml)

        If IO.File.Exists(caminhoXml) = False Then

            MsgBox("Arquivo [ XML de Dados ] para Envio do Insucesso da Entrega não existe.", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Function

        End If

        ' The whole file is read into memory, and the reader is closed before the length check so
        ' no handle stays open on the early exit.
        Dim mReader As IO.StreamReader = IO.File.OpenText(caminhoXml)
        Dim Ds_XML_Dados As String = mReader.ReadToEnd()

        mReader.Close()

        ' Len of an empty file's text is 0, so a file that exists but has no content is rejected
        ' here.
        If Len(Ds_XML_Dados) <= 0 Then

            MsgBox("Arquivo [ XML de Dados ] para Envio do Insucesso da Entrega sem Informação.", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Function

        End If

        Try

            frm_Principal.st_Status.Text = "Aguarde... WebService de Envio."
            ' DoEvents lets the status label repaint before the blocking certificate lookup and
            ' web service call.
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)

            ' With the central certificate service enabled, its signing certificate is used and
            ' the local lookup is skipped entirely.
            If Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados() = True Then

                certificado_Cripto = Variaveis.CentralCertificadosServico.ObterCertificadoParaAssinatura()

            Else

                Dim Certificados As System.Security.Cryptography.X509Certificates.X509Certificate2Collection = RetornarCertificadoDigital()

                If Certificados.Count = 0 Then

                    Call MsgBox("Nenhum certificado válido foi encontrado com o Ds_Nome_Certificado informado: " + nomeCertificado + " Atenção", MsgBoxStyle.Critical, My.Application.Info.Title)
                    ' Loading_Fim runs before this early exit because the Catch block is not
                    ' reached on this path.
                    certificado_Cripto.Reset()
                    Loading_Fim(False)
                    Exit Function

                End If

                ' When several certificates are returned, only the first one is used.
                certificado_Cripto = Certificados.Item(0)

            End If

            ' A URL containing "nfe.fazenda.gov.br" is sent through the SVCAN client and its
            ' nfeRecepcaoEventoNF operation. Every other URL uses the regular event reception
            ' client.
            If urlWebservice.Contains("nfe.fazenda.gov.br") Then

                xmlRetorno = RetornarWebServiceRecepcaoEventoSVCAN(urlWebservice, certificado_Cripto).nfeRecepcaoEventoNF(RetornarXmlFormatado(Ds_XML_Dados))

            Else

                xmlRetorno = RetornarWebServiceRecepcaoEvento(urlWebservice, certificado_Cripto).nfeRecepcaoEvento(RetornarXmlFormatado(Ds_XML_Dados))

            End If

            Loading_Fim(False)

            Return xmlRetorno

        Catch EX As System.Exception

            ' After the error is reported the function falls through and returns Nothing.
            ' Trata_Erros ends the loading indicator on this path.
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

        End Try

    End Function
    Public Sub XML_Cabecalho(ByVal Ds_TAG_VersaoDados As String)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Gerando Arquivo de Cabeçalho da NF-e."
            System.Windows.Forms.Application.DoEvents()

            ' The file name carries Codigo_Usuario, and WS_Consulta_NFE reads this exact path
            ' back, so both places must change together.
            Dim Arquivo_XML As New System.Xml.XmlTextWriter(My.Application.Info.DirectoryPath & "\NFe\cabecMsg_" & Codigo_Usuario & ".xml", Text.Encoding.UTF8)

            Arquivo_XML.WriteStartDocument()
            Arquivo_XML.WriteStartElement("cabecMsg")
            ' Writing xmlns as an attribute puts cabecMsg in the portalfiscal default namespace.
            ' The header version stays fixed at "1.02", while versaoDados comes from Versao_Dados
            ' for the requested message type.
            Arquivo_XML.WriteAttributeString("xmlns", "http://www.portalfiscal.inf.br/nfe")
            Arquivo_XML.WriteAttributeString("versao", "1.02")

            Arquivo_XML.WriteElementString("versaoDados", Versao_Dados(Ds_TAG_VersaoDados))

            Arquivo_XML.WriteEndElement()
            Arquivo_XML.Close()

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As System.Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

        End Try


    End Sub
    Public Sub XML_Consulta_NFE(ByVal Nr_ChaveNFE As String)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Gerando Arquivo de Consulta Situaçao da NF-e."
            System.Windows.Forms.Application.DoEvents()

            Dim Arquivo_XML As New System.Xml.XmlTextWriter(My.Application.Info.DirectoryPath & "\NFe\consSitNFe_" & Codigo_Usuario & ".xml", Text.Encoding.UTF8)

            Arquivo_XML.WriteStartDocument()
            Arquivo_XML.WriteStartElement("consSitNFe")
            ' The xsi and xsd prefixes are declared on the root along with the default namespace,
            ' and versao is looked up under the key "consSitNFe".
            Arquivo_XML.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
            Arquivo_XML.WriteAttributeString("xmlns:xsd", "http://www.w3.org/2001/XMLSchema")
            Arquivo_XML.WriteAttributeString("versao", Versao_Dados("consSitNFe"))
            Arquivo_XML.WriteAttributeString("xmlns", "http://www.portalfiscal.inf.br/nfe")
            Arquivo_XML.WriteElementString("tpAmb", Ambiente_NFE())
            Arquivo_XML.WriteElementString("xServ", "CONSULTAR")
            Arquivo_XML.WriteElementString("chNFe", Nr_ChaveNFE)

            Arquivo_XML.WriteEndElement()
            Arquivo_XML.Close()

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As System.Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

        End Try

    End Sub
    Public Sub XML_Inutilizacao(ByVal Nr_ChaveNFE As String, ByVal Nr_CNPJ As String)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Gerando Arquivo Inutilização NF-e."
            System.Windows.Forms.Application.DoEvents()

            ' The request is saved as the key followed by "-ped-inu.xml" in the Inutilizadas
            ' subfolder, so each key gets its own file rather than a per-user one.
            Dim Arquivo_XML As New System.Xml.XmlTextWriter(My.Application.Info.DirectoryPath & "\NFe\Inutilizadas\" & Nr_ChaveNFE & "-ped-inu.xml", Text.Encoding.UTF8)

            Arquivo_XML.WriteStartDocument()
            Arquivo_XML.WriteStartElement("inutNFe")
            Arquivo_XML.WriteAttributeString("xmlns", "http://www.portalfiscal.inf.br/nfe")
            Arquivo_XML.WriteAttributeString("versao", Versao_Dados("inutNFe"))

            Arquivo_XML.WriteStartElement("infInut")
            ' The Id is "ID" plus the key left-padded with zeros to 14 characters, so "12345"
            ' becomes "ID00000000012345". PadLeft never shortens, so a longer key is kept whole.
            Arquivo_XML.WriteAttributeString("Id", "ID" + Nr_ChaveNFE.PadLeft(14, "0"c))

            Arquivo_XML.WriteElementString("tpAmb", Ambiente_NFE())
            Arquivo_XML.WriteElementString("xServ", "INUTILIZAR")
            Arquivo_XML.WriteElementString("cUF", CStr(UF_N(frm_Principal.st_UF.Text)))
            ' Mid takes characters three and four of the year text, so a four-digit year yields
            ' its last two digits.
            Arquivo_XML.WriteElementString("ano", Mid(frm_Nfe_Inutilizacao.txt_Ano.Text, 3, 2))

            ' Only an exactly 14-character document is written as CNPJ. Any other length,
            ' including an empty string, is written as CPF.
            If Nr_CNPJ.Length = 14 Then

                Arquivo_XML.WriteElementString("CNPJ", Nr_CNPJ)

            Else

                Arquivo_XML.WriteElementString("CPF", Nr_CNPJ)

            End If

            ' The remaining fields are copied verbatim from the frm_Nfe_Inutilizacao text boxes,
            ' in the element order the writer emits.
            Arquivo_XML.WriteElementString("mod", frm_Nfe_Inutilizacao.txt_Modelo.Text)
            Arquivo_XML.WriteElementString("serie", frm_Nfe_Inutilizacao.txt_Serie.Text)
            Arquivo_XML.WriteElementString("nNFIni", frm_Nfe_Inutilizacao.txt_NrInicial.Text)
            Arquivo_XML.WriteElementString("nNFFin", frm_Nfe_Inutilizacao.txt_NrFinal.Text)
            Arquivo_XML.WriteElementString("xJust", frm_Nfe_Inutilizacao.txt_Justificativa.Text)

            ' The first WriteEndElement closes infInut and the second closes inutNFe.
            Arquivo_XML.WriteEndElement()
            Arquivo_XML.WriteEndElement()

            Arquivo_XML.Close()

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As System.Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

        End Try

    End Sub
    Public Sub WS_Consulta_NFE(ByVal Ds_Nome_Certificado As String, ByVal Ds_URL As String, ByVal Nr_ChaveNFE As String, ByVal Nr_Tela_NFe As Long)

        ' Both writers run first and create the header and data files that are read back below.
        ' Their own errors are reported by Trata_Erros and do not stop this method, which is why
        ' the file checks follow.
        XML_Cabecalho("consSitNFe")
        XML_Consulta_NFE(Nr_ChaveNFE)

        If IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\cabecMsg_" & Codigo_Usuario & ".xml") = False Then

            MsgBox("Arquivo [ XML de Cabeçalho ] para Consulta Situação NFe não existe.", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Sub

        End If

        If IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\consSitNFe_" & Codigo_Usuario & ".xml") = False Then

            MsgBox("Arquivo [ XML de Dados ] para Consulta Situação NFe não existe.", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Sub

        End If


        Dim mReader1 As IO.StreamReader = IO.File.OpenText(My.Application.Info.DirectoryPath & "\NFe\cabecMsg_" & Codigo_Usuario & ".xml")
        Dim mReader2 As IO.StreamReader = IO.File.OpenText(My.Application.Info.DirectoryPath & "\NFe\consSitNFe_" & Codigo_Usuario & ".xml")

        Dim Ds_XML_Cabecalho As String = mReader1.ReadToEnd()
        Dim Ds_XML_Dados As String = mReader2.ReadToEnd()

        mReader1.Close()
        mReader2.Close()

        If Len(Ds_XML_Cabecalho) <= 0 Then

            MsgBox("Arquivo [ XML de Cabeçalho ] para Consulta Situação NFe sem Informação.", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Sub

        End If

        If Len(Ds_XML_Dados) <= 0 Then

            MsgBox("Arquivo [ XML de Dados ] para Consulta Situação NFe sem Informação.", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Sub

        End If

        Try

            frm_Principal.st_Status.Text = "Aguarde... WebService de Consulta NF-e."
            System.Windows.Forms.Application.DoEvents()

            ' Opens the current user's personal ("MY") store for reading only. Its certificates
            ' are copied into a collection so the store can be closed straight away.
            Dim store As New System.Security.Cryptography.X509Certificates.X509Store("MY", System.Security.Cryptography.X509Certificates.StoreLocation.CurrentUser)
            store.Open(System.Security.Cryptography.X509Certificates.OpenFlags.OpenExistingOnly)

            Dim Certificados_Digitais As New System.Security.Cryptography.X509Certificates.X509Certificate2Collection(store.Certificates)
            store.Close()

            Dim Certificados_Digitais_Validos As New System.Security.Cryptography.X509Certificates.X509Certificate2Collection(Certificados_Digitais.Find(System.Security.Cryptography.X509Certificates.X509FindType.FindByTimeValid, System.DateTime.Now, False))
            ' This set keeps certificates whose key usage includes DigitalSignature. It is what
            ' the selection dialog and the subject-name search use.
            Dim Certificados_Digitais_Validos_Disponiveis As New System.Security.Cryptography.X509Certificates.X509Certificate2Collection(Certificados_Digitais.Find(System.Security.Cryptography.X509Certificates.X509FindType.FindByKeyUsage, System.Security.Cryptography.X509Certificates.X509KeyUsageFlags.DigitalSignature, False))
            Dim Certificado_Procurado As System.Security.Cryptography.X509Certificates.X509Certificate2Collection

            Loading_Inicia(False)

            ' The SOAP client targets Ds_URL and goes through the proxy returned by Get_Proxy. A
            ' certificate is added to ClientCertificates only on the branches that actually make
            ' the call.
            Dim ws_nfeConsultaNF As New nfeConsultaNF.NfeConsulta()

            ws_nfeConsultaNF.Url = Ds_URL
            ws_nfeConsultaNF.Proxy = Get_Proxy()

            Dim Certificado_Cripto As New System.Security.Cryptography.X509Certificates.X509Certificate2

            Dim Certificados_Validos_App As System.Security.Cryptography.X509Certificates.X509Certificate2Collection

            ' There are three routes: the central certificate service, an interactive picker when
            ' the name is a single space, or a search by subject distinguished name. Each
            ' successful route passes the raw reply to Ler_XML_RetornoWS together with
            ' Nr_Tela_NFe.
            If Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados() = True Then

                Certificado_Cripto = Variaveis.CentralCertificadosServico.ObterCertificadoParaAssinatura()
                ws_nfeConsultaNF.ClientCertificates.Add(Certificado_Cripto)
                Ler_XML_RetornoWS(ws_nfeConsultaNF.nfeConsultaNF(Ds_XML_Cabecalho, Ds_XML_Dados), Nr_Tela_NFe)

            Else

                If Ds_Nome_Certificado = " " Then

                    ' The Windows certificate UI allows a single selection, and cancelling it
                    ' returns an empty collection.
                    Certificados_Validos_App = New System.Security.Cryptography.X509Certificates.X509Certificate2Collection(System.Security.Cryptography.X509Certificates.X509Certificate2UI.SelectFromCollection(Certificados_Digitais_Validos_Disponiveis, "Certificado(s) Digital(is) disponível(is)", "Selecione o Certificado Digital para uso no aplicativo", System.Security.Cryptography.X509Certificates.X509SelectionFlag.SingleSelection))

                    If Certificados_Validos_App.Count = 0 Then

                        Call MsgBox("Nenhum Certificado Selecionado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        ' With no certificate chosen, the service is never called, and execution
                        ' continues to Loading_Fim below.
                        Certificado_Cripto.Reset()

                    Else

                        Certificado_Cripto = Certificados_Validos_App.Item(0)
                        ws_nfeConsultaNF.ClientCertificates.Add(Certificado_Cripto)
                        Ler_XML_RetornoWS(ws_nfeConsultaNF.nfeConsultaNF(Ds_XML_Cabecalho, Ds_XML_Dados), Nr_Tela_NFe)

                    End If

                Else

                    ' The name must match the certificate's full subject distinguished name, and
                    ' only the first match is used.
                    Certificado_Procurado = New System.Security.Cryptography.X509Certificates.X509Certificate2Collection(Certificados_Digitais_Validos_Disponiveis.Find(System.Security.Cryptography.X509Certificates.X509FindType.FindBySubjectDistinguishedName, Ds_Nome_Certificado, False))

                    If Certificado_Procurado.Count = 0 Then

                        Call MsgBox("Nenhum certificado válido foi encontrado com o Ds_Nome_Certificado informado: " + Ds_Nome_Certificado + " Atenção", MsgBoxStyle.Critical, My.Application.Info.Title)
                        Certificado_Cripto.Reset()

                    Else

                        Certificado_Cripto = Certificado_Procurado.Item(0)
                        ws_nfeConsultaNF.ClientCertificates.Add(Certificado_Cripto)
                        Ler_XML_RetornoWS(ws_nfeConsultaNF.nfeConsultaNF(Ds_XML_Cabecalho, Ds_XML_Dados), Nr_Tela_NFe)

                    End If

                End If

            End If

            ' Every branch reaches this point, including those where no certificate was found, so
            ' the loading indicator always closes unless an exception jumps to the Catch.
            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto"

        Catch EX As System.Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

        End Try

    End Sub
End Class
