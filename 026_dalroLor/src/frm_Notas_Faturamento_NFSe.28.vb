' Checks a selected service invoice (NFS-e) launch and then asks the configured provider for its
' current status. Checks run in a fixed order: municipality, series, launch code, user
' confirmation, launch status, provider name and the cancellation flag. The check then goes down
' one of three paths. With an API configuration it calls the matching integration service. With
' integracaoPE it calls Funcoes.ConsultarNFSe. Otherwise it uses the jalneMex.nfse object to find
' the schema and endpoint, build and validate the request XML, and call the web service. Each path
' refreshes the form through Localizar, and the first two paths may call Documento_Cancela when
' the stored status comes back as 5.
Imports ADODB
Imports System.IO
Imports System.Xml
Imports System.Xml.Schema
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Http

Imports nMivorio.ServicosBancarios
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Integracoes.TecnoSpeed
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Bibliotecas
Imports calviFen.IntegracaoContabil
Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form
#Region "Procedimentos Principais"

    ''' <summary>
    ''' Async Sub so the TalsaRo consultation can be awaited without blocking the form. Any
    ''' exception not caught by an inner handler goes to the outer Catch, which logs it through
    ''' Procedures.Trata_Erros.
    ''' </summary>
    Private Async Sub bm_NFSe_Consulta_NFSe_Situacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' This municipality, named in the message, is rejected before any other check, even
            ' before the series check.
            If cdRaisMunicipio = 4200804 Then
                MsgBox("Consulta Situação NFS-e não Disponível para Anchieta - SC!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            If Not X_Serie_NFSE Then
                MsgBox("Série da Nota Fiscal não é Configurada para Emissão de NFS-e", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' A non-numeric launch code ends the handler silently. The later CLng(lbl_Cod.Text)
            ' calls depend on this guard.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If MsgBox("Confirma Consulta Nota Fiscal Eletrônica de Serviços?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' Only form status 2 or 4 may be checked. And does not short-circuit, so both CDbl
            ' calls run. A non-numeric ed_Status text throws and is reported by the outer Catch.
            If Not CDbl(ed_Status.Text) = 2 And Not CDbl(ed_Status.Text) = 4 Then
                MsgBox("Status do Lançamento não Permite Consulta da NFS-e. Processo não pode ser Realizado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Trim(Ds_Software_NFSE) = "" Then
                MsgBox("Software Validador da NFS-e não Configurado!" & Environment.NewLine & "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' These providers stop here, so any later Case for DEISS or SISNFE in the XML path is
            ' never reached.
            If Trim(Ds_Software_NFSE) = "DEISS" Or Trim(Ds_Software_NFSE) = "SISNFE" Or Trim(Ds_Software_NFSE) = "GIAP" Then
                MsgBox("Consulta Situação NFS-e não Disponível para " & Ds_Software_NFSE & "!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' A launch already flagged with X_CANCELAMENTO_NFSE in the table ends the handler
            ' without a message.
            If CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_CANCELAMENTO_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & CLng(lbl_Cod.Text), "", "")) Then
                Exit Sub
            End If

            ' The API path is taken only when a configuration object exists and UtilizaApi is
            ' nonzero. Otherwise control goes to the integracaoPE or jalneMex branches below.
            If Not IsNothing(_configuracaoNfse) AndAlso _configuracaoNfse.UtilizaApi <> 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Consultando Lote Nfse."

                ' The value of UtilizaApi picks the integration. Value 5 uses TalsaRo, 1 and 4 use
                ' NfseIntegracaoServico with the certificate, 2 uses NotaFacil and 3 uses
                ' TecnoSpeed. Any other value skips straight to the refresh.
                Select Case _configuracaoNfse.UtilizaApi
                    Case (5)
                        ' Errors are caught locally here and in case 3, so Localizar and the
                        ' status re-check still run after a failed consultation. Cases 1, 4 and 2
                        ' have no local handler, so an exception there skips the refresh.
                        Try
                            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                            Dim ServicoDocFiscais As New Mivorio.Empresarial.Negocios.Integracoes.TalsaRo.TalsaRoServico(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
                            ' TalsaRo and TecnoSpeed take txt_Codigo.Text, while the other
                            ' services take lbl_Cod.Text. After a consultation the financial side
                            ' is updated through AtualizarFinanceiroNFSe.
                            Await ServicoDocFiscais.ConsultarNotaServico(txt_Codigo.Text)
                            Call Procedures.AtualizarFinanceiroNFSe(lbl_Cod.Text)

                        Catch ex As Exception
                            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
                        End Try
                    Case (1), (4)
                        Dim ServicoNfse As New Mivorio.Empresarial.Negocios.Faturamento.NfseIntegracaoServico(RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Funcoes.ObterCertificado)

                        ServicoNfse.ConsultarLote(lbl_Cod.Text)
                        Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                    Case (2)
                        Dim ServicoNotaFiscal = New Mivorio.Empresarial.Negocios.Integracoes.NotaFacil.NotaFiscalEmissaoServico(RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, _configuracaoNfse)
                        ServicoNotaFiscal.ConsultarNotaFiscal(lbl_Cod.Text)
                        Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                    Case (3)
                        Try
                            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                            Dim ServicoNotaFiscal As New TecnoSpeedServico(RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, _contexto)
                            ServicoNotaFiscal.CriarTecnoSpeedNfseRequisicoes.ConsultarNotaFiscal(txt_Codigo.Text)
                            Call Procedures.AtualizarFinanceiroNFSe(lbl_Cod.Text)

                        Catch ex As Exception
                            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
                        End Try


                    Case Else

                End Select

                ' Codigo_Pesquisado is set in every case above before this refresh. DoEvents lets
                ' the status bar and reloaded fields repaint.
                Localizar()
                Application.DoEvents()

                ' The stored status is read again from the database rather than from the form. If
                ' CD_STATUS_NFSE is 5 while the form status is 2, the document cancellation
                ' routine runs. For example, status 5 with form status 4 does nothing.
                If (New Mivorio.Empresarial.Repositorio.RepositorioBase).BuscarPorQuery(Of Integer)($"Select CD_STATUS_NFSE from TBL_NOTAS_FATURAMENTO where CD_LANCAMENTO = {CLng(lbl_Cod.Text)}") = 5 Then
                    If CDbl(ed_Status.Text) = 2 Then
                        Call Documento_Cancela()
                    End If
                End If
            Else


                ' The integracaoPE path runs the consultation through Funcoes with the
                ' municipality code, environment and provider name. It then repeats the same
                ' refresh and the same status-5 cancellation check as the API path.
                If integracaoPE Then
                    Call Funcoes.ConsultarNFSe(lbl_Cod.Text, cdRaisMunicipio, ambiente, Ds_Software_NFSE)
                    Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                    Localizar()

                    If (New Mivorio.Empresarial.Repositorio.RepositorioBase).BuscarPorQuery(Of Integer)($"Select CD_STATUS_NFSE from TBL_NOTAS_FATURAMENTO where CD_LANCAMENTO = {CLng(lbl_Cod.Text)}") = 5 Then
                        If CDbl(ed_Status.Text) = 2 Then
                            Call Documento_Cancela()
                        End If
                    End If
                Else
                    ' The connection object copies the main form's user, period, UF, status bar,
                    ' database connections, company, branch, user ids, menus and proxy, so the
                    ' jalneMex.nfse class can work with the same session.
                    Dim c_ConexaoBanco As New jalneMex.Conexao
                    c_ConexaoBanco.Ds_Usuario = frm_Principal.st_Usuario.Text : c_ConexaoBanco.Ds_Periodo = frm_Principal.st_Periodo.Text : c_ConexaoBanco.Ds_UF = frm_Principal.st_UF.Text : c_ConexaoBanco.st_Status_Principal = frm_Principal.st_Status : c_ConexaoBanco.Tag_Exportacao = ""
                    c_ConexaoBanco.frm_Pai_Principal = frm_Principal : c_ConexaoBanco.CnBanco_Principal = ConexaoBd.CnBanco : c_ConexaoBanco.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log : c_ConexaoBanco.X_Database_Log_Principal = Variaveis.X_Database_Log : c_ConexaoBanco.Codigo_Empresa_Principal = Variaveis.Codigo_Empresa : c_ConexaoBanco.Codigo_Filial_Principal = Variaveis.Codigo_Filial : c_ConexaoBanco.Codigo_Usuario_Principal = Variaveis.Codigo_Usuario : c_ConexaoBanco.ErrorProvider_Principal = frm_Principal.ErrorProvider : c_ConexaoBanco.img_Menus_Principal = frm_Principal.img_Menus : c_ConexaoBanco.sta_Menu_Principal = frm_Principal.sta_Menu : c_ConexaoBanco.Proxy_Principal = Procedures.Get_Proxy()

                    Dim c_Documentos_Xml As New jalneMex.nfse(c_ConexaoBanco)
                    c_Documentos_Xml.Nr_Documento = ed_Documento.Text
                    c_Documentos_Xml.Cod_Lancamento = lbl_Cod.Text

                    ' SIGISS, SIMPLISS and AGILI BLUE - CORE skip the certificate lookup. For the
                    ' rest, a blank cached certificate name is filled by Busca_Nome_X509 and kept
                    ' in Variaveis, so later consultations reuse it. If the lookup still returns
                    ' blank, the handler exits.
                    If Not Funcoes.Contains(Ds_Software_NFSE, {"SIGISS", "SIMPLISS", "AGILI BLUE - CORE"}) Then
                        If Trim(Variaveis.Ds_Nome_Certificado) = "" Then
                            Variaveis.Ds_Nome_Certificado = c_Documentos_Xml.Busca_Nome_X509()
                            If Trim(Variaveis.Ds_Nome_Certificado) = "" Then
                                Exit Sub
                            End If
                        End If
                        c_Documentos_Xml.Ds_Nome_Certificado = Variaveis.Ds_Nome_Certificado
                    End If

                    c_Documentos_Xml.Ambiente_NFSE()

                    '*** busca Schema XSD ***
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Schema NFS-e."
                    Application.DoEvents()

                    Dim Endereco, Documento_Xsd, Municipio As String
                    Endereco = "" : Documento_Xsd = "" : Municipio = ""

                    ' Endereco and Documento_Xsd are passed in empty. The schema checks and the
                    ' final web service call read them after this call. A False result ends the
                    ' handler.
                    If Not c_Documentos_Xml.WebService("ConsultarSituacaoLoteRps", Documento_Xsd, Endereco, True) Then
                        Exit Sub
                    End If

                    ' MGM bypasses all schema mapping, existence checks and XML validation and
                    ' goes directly to WS_Consulta_Situacao.
                    If Ds_Software_NFSE <> "MGM" Then

                        Select Case Ds_Software_NFSE
                            ' These three providers are allowed a blank Documento_Xsd. They are
                            ' also exempt from the file-existence check below.
                            Case "CONSIST e.ISS", "IPM WS", "E-TRANSPARENCIA"
                            Case Else
                                If Trim(Documento_Xsd) = "" Then
                                    MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Configurado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub
                                End If
                        End Select

                        ' Municipio is the name of the schema subfolder for the provider. For
                        ' example, "GINFES-FORTALEZA" maps to "Ginfes", giving the path
                        ' NFSe\Schemas\Ginfes\<Documento_Xsd>.xsd. Providers with no Case here,
                        ' such as CONSIST e.ISS or IPM WS, leave Municipio empty.
                        Select Case Ds_Software_NFSE
                            Case "ABACO"
                                Municipio = "ABACO"
                            Case "ABASE"
                                Municipio = "ABASE"
                            Case "AGILI"
                                Municipio = "Agili"
                            Case "AGILI BLUE"
                                Municipio = "AGILI BLUE"
                            Case "AGILI BLUE - CORE"
                                Municipio = "AGILI BLUE - CORE"
                            Case "BOA-NOTA"
                                Municipio = "BoaNota"
                            Case "DBSELLER"
                                Municipio = "DBSELLER"
                            Case "DSFNET"
                                Municipio = "DSFNET"
                            Case "DUETO"
                                Municipio = "DUETO"
                            Case "EQUIPLANO"
                                Municipio = "EQUIPLANO"
                            Case "E-TRANSPARENCIA"
                                Municipio = "E-TRANSPARENCIA"
                            Case "FINTELISS"
                                Municipio = "FIntelISS"
                            Case "FLY-NOTA"
                                Municipio = "FlyNota"
                            Case "INFISC"
                                Municipio = "INFISC"
                            Case "ISISS"
                                Municipio = "ISISS"
                            Case "ISSINTEL"
                                Municipio = "IssIntel"
                            Case "ISSNET"
                                Municipio = "IssNet"
                            ' ISS ONLINE and GOVERNA have no status consultation and end the
                            ' handler with a message.
                            Case "ISS ONLINE"
                                MsgBox("Consulta Situação NFS-e não Disponível para ISS ONLINE!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Exit Sub
                            Case "GINFES", "GINFES-FORTALEZA"
                                Municipio = "Ginfes"
                            Case "GOVBR"
                                Municipio = "GOVBR"
                            Case "GOVERNA"
                                MsgBox("Consulta Situação NFS-e não Disponível para GOVERNA!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Exit Sub
                            Case "MODERNA"
                                Municipio = "MODERNA"
                            Case "NOTACONTROL"
                                Municipio = "NotaControl"
                            Case "NOTA LEGAL", "BHSISS"
                                Municipio = "NotaLegal"
                            Case "PUBLICA"
                                Municipio = "PUBLICA"
                            Case "SIMPLISS"
                                Municipio = "SIMPLISS"
                            Case "WEBISS"
                                Municipio = "WebIss"
                            Case "SIGISS"
                                Municipio = "SIGISS"
                            Case "THEMA"
                                Municipio = "THEMA"
                            Case "ELOTECH"
                                Municipio = "ELOTECH"
                            Case "FISS-LEX"
                                Municipio = "FISS-LEX"
                            Case "GOV-DIGITAL"
                                Municipio = "GOV-DIGITAL"
                            Case "DEISS"
                                Municipio = "Deiss"
                            ' For the municipality's own system, the folder is chosen by the RAIS
                            ' code held on c_Documentos_Xml, compared as text. Any code not listed
                            ' ends the handler.
                            Case "PRÓPRIO DO MUNICÍPIO"
                                Select Case c_Documentos_Xml.Cod_Rais_Municipio
                                    Case "4307005"
                                        Municipio = "Erechim_RS"
                                    Case "4108304"
                                        Municipio = "Foz_Iguacu_PR"
                                    Case "5208707"
                                        Municipio = "Goiania_GO"
                                    Case "3136702"
                                        Municipio = "Juiz_Fora_MG"
                                    Case "4115200"
                                        Municipio = "Maringa_PR"
                                    Case "2408102"
                                        Municipio = "Natal_RN"
                                    Case "2611606"
                                        Municipio = "Recife_PE"
                                    Case "2927408"
                                        Municipio = "Salvador_BA"
                                    Case "1600600"
                                        Municipio = "Santana_AP"
                                    Case "4318705"
                                        Municipio = "Sao_Leopoldo_RS"
                                    Case "3534708"
                                        Municipio = "Ourinhos_SP"
                                    Case "3550308"
                                        Municipio = "Sao_Paulo_SP"
                                    Case Else
                                        MsgBox("Cosulta NFS-e não Disponível para o Município Atual.!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                        Exit Sub
                                End Select
                        End Select

                        Select Case Ds_Software_NFSE
                            Case "CONSIST e.ISS", "IPM WS", "E-TRANSPARENCIA"
                            Case Else
                                ' The schema path is built from the application folder, Municipio
                                ' and Documento_Xsd. A missing file stops the consultation before
                                ' any XML is produced.
                                If Not IO.File.Exists(My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Municipio & "\" & Documento_Xsd & ".xsd") Then
                                    MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Existe.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub
                                End If
                        End Select

                        ' Every listed provider falls through with no action. Only "NÃO
                        ' CONFIGURADO" and an empty name stop here, and names not listed continue
                        ' as well.
                        Select Case Ds_Software_NFSE
                            Case "ABACO"
                            Case "ABASE"
                            Case "AGILI"
                            Case "AGILI BLUE"
                            Case "AGILI BLUE - CORE"
                            Case "BOA-NOTA"
                            Case "CONSIST e.ISS"
                            Case "DEISS"
                            Case "DSFNET"
                            Case "DUETO"
                            Case "EQUIPLANO"
                            Case "E-TRANSPARENCIA"
                            Case "FINTELISS"
                            Case "FLY-NOTA"
                            Case "GINFES"
                            Case "GINFES-FORTALEZA"
                            Case "GOVBR"
                            Case "GOVERNA"
                            Case "INFISC"
                            Case "IPM WS"
                            Case "ISISS"
                            Case "ISSINTEL"
                            Case "ISSNET"
                            Case "MODERNA"
                            Case "NOTACONTROL"
                            Case "NOTA LEGAL"
                            Case "BHSISS"
                            Case "GOV-DIGITAL"
                            Case "PUBLICA"
                            Case "SIMPLISS"
                            Case "SIGISS"
                            Case "SISNFE"
                            Case "WEBISS"
                            Case "THEMA"
                            Case "ELOTECH"
                            Case "FISS-LEX"
                            Case "PRÓPRIO DO MUNICÍPIO"
                            Case "NÃO CONFIGURADO"
                                MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Exit Sub
                            Case ""
                                MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Exit Sub
                        End Select

                        ' Builds the consultation request XML for this launch and document number.
                        ' The file it writes is validated in the next step.
                        Call c_Documentos_Xml.XML_Consulta_NFSE_Situacao(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)


                        Select Case Ds_Software_NFSE
                            ' The label here is "NOTACONTROL-ABRASF", while the folder mapping
                            ' uses "NOTACONTROL". Plain NOTACONTROL matches the no-validation Case
                            ' further down.
                            Case "ABASE", "AGILI", "AGILI BLUE", "BOA-NOTA", "DSFNET", "DUETO", "EQUIPLANO", "FINTELISS", "FLY-NOTA", "GINFES", "ISISS", "ISSINTEL", "ISSNET", "MODERNA", "NOTACONTROL-ABRASF", "NOTA LEGAL", "PUBLICA", "WEBISS", "SIGISS", "THEMA", "ELOTECH", "FISS-LEX", "GOV-DIGITAL", "BHSISS", "GINFES-FORTALEZA", "SIMPLISS", "DEISS"
                                Dim Arquivo_Origem As String

                                ' The shared consSitNFSe.xml is preferred when it exists.
                                ' Otherwise a per-company and per-branch file is used: company 1
                                ' and branch 2 give consSitNFSe_1_2.xml.
                                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml") Then
                                    Arquivo_Origem = My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml"
                                Else
                                    Arquivo_Origem = My.Application.Info.DirectoryPath & $"\NFSe\consSitNFSe_{Variaveis.Codigo_Empresa}_{Variaveis.Codigo_Filial}.xml"
                                End If

                                ' A failed schema validation ends the handler, so nothing is sent
                                ' to the web service.
                                If c_Documentos_Xml.ValidaXml(Arquivo_Origem, My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Municipio & "\" & Documento_Xsd & ".xsd", Ds_Software_NFSE) = False Then
                                    Exit Sub
                                End If
                            Case "PRÓPRIO DO MUNICÍPIO"
                                Select Case c_Documentos_Xml.Cod_Rais_Municipio
                                    ' These two RAIS codes skip validation. Other municipal
                                    ' systems validate only the shared consSitNFSe.xml path, with
                                    ' no per-company fallback.
                                    Case "3534708", "3534401"
                                    Case Else
                                        If c_Documentos_Xml.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml", My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Municipio & "\" & Documento_Xsd & ".xsd", Ds_Software_NFSE) = False Then
                                            Exit Sub
                                        End If
                                End Select
                            ' These providers send their XML without schema validation.
                            Case "E-TRANSPARENCIA", "IPM WS", "NOTACONTROL"

                        End Select

                    End If

                    ' Sends the consultation using the cached certificate name, provider, document
                    ' number and the endpoint returned by WebService. The launch is then reloaded,
                    ' and this path does not re-check status 5.
                    Call c_Documentos_Xml.WS_Consulta_Situacao(Variaveis.Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, Endereco)

                    Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                    Localizar()
                End If

            End If
        Catch ex As Exception
            ' Logs the message together with the handler name through the shared error routine
            ' instead of letting it reach the UI thread.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region
End Class
