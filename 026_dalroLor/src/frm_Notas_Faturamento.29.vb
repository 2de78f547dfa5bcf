' Checks with the municipal service where a service invoice (NFS-e) for the open launch record
' stands, then reloads the form. A series of guard checks runs first (series setup, numeric launch
' code, launch status, validator software, municipality, API mode, cancellation flag), and any
' failing check ends the handler. After the guards, one of three paths runs. When the branch NFS-e
' configuration has a nonzero API mode, a service class chosen by that mode does the query. With
' the integracaoPE flag, ConsultarNFSe does it. Otherwise the jalneMex nfse component builds a
' query XML, checks it against an XSD found by software name, and calls the web service. Each path
' sets Codigo_Pesquisado (API modes 2, 3 and 5, the PE path and the component path) before calling
' Localizar, and the API and PE paths then call CancelarDocumentoNfse.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Xml
Imports System.Security.Cryptography.X509Certificates
Imports System.Data.SqlClient
Imports System.IO
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Entities
Imports jalneMex
Imports dalroLor_DDA
Imports Mivorio.Empresarial.DBO.DAO
Imports System.Math
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.FormBase.Entidades
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.Negocios.Logistica
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.ViaCep
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.ConsultasCplus
Imports System.Management
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.MercosMobile
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Entidades
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.IntegracaoDUIMP.BasesInterop.DUIMP_Server
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Integracoes.NotaFacil
Imports Mivorio.Empresarial.Negocios.Integracoes.TecnoSpeed
Imports Mivorio.Empresarial.Negocios.Integracoes.TalsaRo
Imports Mivorio.Empresarial.BD
Imports Ninject


Partial Public Class frm_Notas_Faturamento
    Inherits Form

    ''' <summary>
    ''' Async Sub, so only modes 3 and 5 wait on the service, and they do it inside the inner Try
    ''' blocks. Any other exception reaches the outer Catch blocks at the end.
    ''' </summary>
    Private Async Sub bt_Consulta_NFSe_Click(sender As Object, e As EventArgs) Handles btn_ConsultaSituacaoNFSe.Click
        Try
            ' The NFS-e series check comes first, so a series that does not emit NFS-e gets no
            ' other checks.
            If X_Serie_NFSE = False Then
                MsgBox("Série da Nota Fiscal não é Configurada para Emissão de NFS-e", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Every later CInt/CLng of lbl_Cod.Text depends on this check. A blank or non-numeric
            ' code, such as on an unsaved record, ends the handler with no message.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Only launch statuses 2 and 4 are accepted. Any other value, for example 1, shows the
            ' message and stops.
            If Not New EStatusLancamento() {2, 4}.Contains(_statusLancamento) Then
                MsgBox("Status do Lançamento não Permite Consulta da NFS-e. Processo não pode ser Realizado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Trim makes a blank or whitespace-only software name count as not configured.
            If Trim(Ds_Software_NFSE) = "" Then
                MsgBox(String.Format("Software Validador da NFS-e não Configurado!{0}Verifique o Cadastro da Filial.", Environment.NewLine), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' This municipality code is refused before any integration path runs, with the message
            ' shown.
            If cdRaisMunicipio = 4200804 Then
                MsgBox("Consulta Situação NFS-e não Disponível para Anchieta - SC!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' WEBISS and GIAP may only query through API mode 2. If no NFS-e configuration is
            ' loaded, this check lets them continue to the later paths.
            If Trim(Ds_Software_NFSE) = "WEBISS" OrElse Trim(Ds_Software_NFSE) = "GIAP" Then
                If Not IsNothing(_configuracaoNfse) Then
                    If _configuracaoNfse.UtilizaApi <> 2 Then
                        MsgBox(String.Format("Consulta Situação NFS-e não Disponível para {0}!", Ds_Software_NFSE), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                End If

            End If

            ' Reads X_CANCELAMENTO_NFSE for this launch. When it converts to True, the handler
            ' stops silently. A value CBool cannot convert throws and is reported by the last
            ' Catch.
            If CBool(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, "X_CANCELAMENTO_NFSE",
                                        "TBL_NOTAS_FATURAMENTO",
                                        "CD_LANCAMENTO = " & lbl_Cod.Text, "", "")) = True Then
                Exit Sub
            End If

            ' The API path runs only when a configuration exists and UtilizaApi is nonzero. Its
            ' Exit Sub keeps the PE and component paths from also running.
            If IsNothing(_configuracaoNfse) = False AndAlso _configuracaoNfse.UtilizaApi <> 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Consultando Situação Nf."

                ' Modes 1 and 4 share the certificate-based lot query, 2 uses the emission service
                ' with the configuration, 3 uses TecnoSpeed and 5 uses TalsaRo. A mode with no
                ' Case runs no query but still reloads and calls CancelarDocumentoNfse.
                Select Case _configuracaoNfse.UtilizaApi
                    Case 1, 4
                        Dim repositorioServico As New NfseIntegracaoServico(RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, ObterCertificado())
                        repositorioServico.ConsultarLote(CInt(lbl_Cod.Text))
                    Case 2
                        Dim repositorioServico As New NotaFiscalEmissaoServico(RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, _configuracaoNfse)
                        repositorioServico.ConsultarNotaFiscal(CInt(lbl_Cod.Text))
                        ' Localizar reloads the record named by Codigo_Pesquisado, so it is set
                        ' before the reload. Modes 1 and 4 do not set it here.
                        Codigo_Pesquisado = CLng(lbl_Cod.Text)
                    Case 3
                        Try
                            Codigo_Pesquisado = CLng(lbl_Cod.Text)
                            ' The Kernel supplies the BancoContexto. Errors in modes 3 and 5 are
                            ' reported here and do not stop the handler, so Localizar and
                            ' CancelarDocumentoNfse still run after a failed query.
                            Dim repositorioServico = New TecnoSpeedServico(RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, IoC.Kernel.Get(Of BancoContexto)())
                            repositorioServico.CriarTecnoSpeedNfseRequisicoes().ConsultarNotaFiscal(CInt(txt_Codigo.Text))

                        Catch ex As Exception
                            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
                        End Try
                    Case 5
                        Try
                            Codigo_Pesquisado = CLng(lbl_Cod.Text)
                            Dim repositorioServico = New TalsaRoServico(Codigo_Empresa, Codigo_Filial)
                            ' The UI thread keeps running while this call is awaited. A failure is
                            ' caught by the inner Catch below, not the outer one.
                            Await repositorioServico.ConsultarNotaServico(CInt(txt_Codigo.Text))
                        Catch ex As Exception
                            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
                        End Try
                End Select
                Localizar()
                ' DoEvents lets the reloaded form repaint before CancelarDocumentoNfse runs.
                Application.DoEvents()
                CancelarDocumentoNfse()
                Exit Sub
            End If

            ' PE integration is used only when no API mode applied. It passes the municipality,
            ' environment and software name, then reloads and calls CancelarDocumentoNfse like the
            ' API path.
            If integracaoPE Then
                Call ConsultarNFSe(CInt(lbl_Cod.Text), cdRaisMunicipio, ambiente, Ds_Software_NFSE, Nothing, 1)
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Localizar()
                CancelarDocumentoNfse()
                Exit Sub
            End If
            ' The Conexao object carries the main form's session into the nfse component: user,
            ' period, UF, status bar, both database connections, company/branch/user codes, menu
            ' resources and proxy.
            Dim Rotinas As New jalneMex.Conexao
            Rotinas.Ds_Usuario = frm_Principal.st_Usuario.Text
            Rotinas.Ds_Periodo = frm_Principal.st_Periodo.Text
            Rotinas.Ds_UF = frm_Principal.st_UF.Text
            Rotinas.st_Status_Principal = frm_Principal.st_Status
            Rotinas.Tag_Exportacao = ""
            Rotinas.frm_Pai_Principal = frm_Principal
            Rotinas.CnBanco_Principal = ConexaoBd.CnBanco
            Rotinas.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
            Rotinas.X_Database_Log_Principal = X_Database_Log
            Rotinas.Codigo_Empresa_Principal = Codigo_Empresa
            Rotinas.Codigo_Filial_Principal = Codigo_Filial
            Rotinas.Codigo_Usuario_Principal = Codigo_Usuario
            Rotinas.ErrorProvider_Principal = frm_Principal.ErrorProvider
            Rotinas.img_Menus_Principal = frm_Principal.img_Menus
            Rotinas.sta_Menu_Principal = frm_Principal.sta_Menu
            Rotinas.Proxy_Principal = Get_Proxy()

            ' The component receives the document number and launch code as text.
            Dim NFSE As New jalneMex.nfse(Rotinas)
            NFSE.Nr_Documento = ed_Documento.Text
            NFSE.Cod_Lancamento = lbl_Cod.Text
            ' SIMPLISS and AGILI BLUE - CORE skip the certificate lookup. For the others, a
            ' certificate name already held in Ds_Nome_Certificado is reused. Only a blank one is
            ' looked up, and if the lookup is also blank the handler stops silently. A found name
            ' stays in the field for the next click.
            If Not Funcoes.Contains(Ds_Software_NFSE, {"SIMPLISS", "AGILI BLUE - CORE"}) Then
                'pega Certificado Digital
                If Trim(Ds_Nome_Certificado) = "" Then
                    Ds_Nome_Certificado = NFSE.Busca_Nome_X509
                    If Ds_Nome_Certificado.Trim.Equals("") Then
                        Exit Sub
                    End If
                End If
            End If
            'PEGAR NOME DO CERTIFICADO DIGITAL INSTALADO NO COMPUTADOR
            NFSE.Ds_Nome_Certificado = Ds_Nome_Certificado
            ' Ambiente_NFSE is called on the component before WebService is asked for the schema
            ' and version.
            NFSE.Ambiente_NFSE()


            frm_Principal.st_Status.Text = "Aguarde... Buscando Schema NFS-e."
            Application.DoEvents()

            Dim Versao = ""
            Dim Ds_Caminho_Schema = ""
            Dim Ds_Schema = ""
            ' Ds_Schema and Versao start empty here, and the schema checks and the final call read
            ' them after this call. A False result ends the handler.
            If NFSE.WebService("ConsultarSituacaoLoteRps", Ds_Schema, Versao, True) = False Then Exit Sub

            ' MGM skips all schema lookup and validation and goes straight to the web-service
            ' call.
            If Ds_Software_NFSE <> "MGM" Then
                ' CONSIST e.ISS, IPM WS and E-TRANSPARENCIA may have no schema name. Every other
                ' software needs one.
                If Ds_Software_NFSE <> "CONSIST e.ISS" AndAlso
                   Ds_Software_NFSE <> "IPM WS" AndAlso
                   Ds_Software_NFSE <> "E-TRANSPARENCIA" AndAlso
                   Trim(Ds_Schema) = "" Then
                    MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Configurado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
                ' Maps the software name to a folder under NFSe\Schemas. Example: GINFES or
                ' GINFES-FORTALEZA gives NFSe\Schemas\Ginfes\<Ds_Schema>.xsd, and NOTA LEGAL and
                ' BHSISS share NotaLegal. ISS ONLINE and GOVERNA are refused. Names with no Case
                ' leave the folder empty, so their path becomes NFSe\Schemas\\<Ds_Schema>.xsd.
                Select Case Ds_Software_NFSE

                    Case "ABACO"
                        Ds_Caminho_Schema = "ABACO"
                    Case "ABASE"
                        Ds_Caminho_Schema = "ABASE"
                    Case "AGILI"
                        Ds_Caminho_Schema = "Agili"
                    Case "AGILI BLUE"
                        Ds_Caminho_Schema = "AGILI BLUE"
                    Case "AGILI BLUE - CORE"
                        Ds_Caminho_Schema = "AGILI BLUE - CORE"
                    Case "BOA-NOTA"
                        Ds_Caminho_Schema = "BoaNota"
                    Case "DBSELLER"
                        Ds_Caminho_Schema = "DBSELLER"
                    Case "DSFNET"
                        Ds_Caminho_Schema = "DSFNET"
                    Case "DUETO"
                        Ds_Caminho_Schema = "DUETO"
                    Case "EQUIPLANO"
                        Ds_Caminho_Schema = "EQUIPLANO"
                    Case "E-TRANSPARENCIA"
                        Ds_Caminho_Schema = "E-TRANSPARENCIA"
                    Case "FINTELISS"
                        Ds_Caminho_Schema = "FIntelISS"
                    Case "FLY-NOTA"
                        Ds_Caminho_Schema = "FlyNota"
                    Case "INFISC"
                        Ds_Caminho_Schema = "INFISC"
                    Case "ISISS"
                        Ds_Caminho_Schema = "ISISS"
                    Case "ISSINTEL"
                        Ds_Caminho_Schema = "IssIntel"
                    Case "ISSNET"
                        Ds_Caminho_Schema = "IssNet"
                    Case "ISS ONLINE"
                        MsgBox("Consulta Situação NFS-e não Disponível para ISS ONLINE!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    Case "GINFES",
                        "GINFES-FORTALEZA"
                        Ds_Caminho_Schema = "Ginfes"
                    Case "GOVBR"
                        Ds_Caminho_Schema = "GOVBR"
                    Case "GOVERNA"
                        MsgBox("Consulta Situação NFS-e não Disponível para GOVERNA!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    Case "MODERNA"
                        Ds_Caminho_Schema = "MODERNA"
                    Case "NOTACONTROL"
                        Ds_Caminho_Schema = "NotaControl"
                    Case "NOTA LEGAL",
                         "BHSISS"
                        Ds_Caminho_Schema = "NotaLegal"
                    Case "PUBLICA"
                        Ds_Caminho_Schema = "PUBLICA"
                    Case "SIMPLISS"
                        Ds_Caminho_Schema = "SIMPLISS"
                    Case "WEBISS"
                        Ds_Caminho_Schema = "WebIss"
                    Case "SIGISS"
                        Ds_Caminho_Schema = "SIGISS"
                    Case "THEMA"
                        Ds_Caminho_Schema = "THEMA"
                    Case "ELOTECH"
                        Ds_Caminho_Schema = "ELOTECH"
                    Case "FISS-LEX"
                        Ds_Caminho_Schema = "FISS-LEX"
                    Case "GOV-DIGITAL"
                        Ds_Caminho_Schema = "GOV-DIGITAL"
                    Case "PRÓPRIO DO MUNICÍPIO"
                        ' For a municipality's own system, the folder is chosen by
                        ' Cod_Rais_Municipio compared as text. Codes not listed are refused with a
                        ' message.
                        Select Case NFSE.Cod_Rais_Municipio
                            Case "4307005" : Ds_Caminho_Schema = "Erechim_RS"
                            Case "4108304" : Ds_Caminho_Schema = "Foz_Iguacu_PR"
                            Case "5208707" : Ds_Caminho_Schema = "Goiania_GO"
                            Case "3136702" : Ds_Caminho_Schema = "Juiz_Fora_MG"
                            Case "4115200" : Ds_Caminho_Schema = "Maringa_PR"
                            Case "2408102" : Ds_Caminho_Schema = "Natal_RN"
                            Case "2611606" : Ds_Caminho_Schema = "Recife_PE"
                            Case "2927408" : Ds_Caminho_Schema = "Salvador_BA"
                            Case "1600600" : Ds_Caminho_Schema = "Santana_AP"
                            Case "4318705" : Ds_Caminho_Schema = "Sao_Leopoldo_RS"
                            Case "3534708" : Ds_Caminho_Schema = "Ourinhos_SP"
                            Case "3550308" : Ds_Caminho_Schema = "Sao_Paulo_SP"
                            Case Else
                                MsgBox("Consulta NFS-e não Disponível para o Município Atual.!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Exit Sub
                        End Select
                End Select
                ' The XSD must exist under the application directory, except for the three
                ' software names exempt from needing a schema.
                If Ds_Software_NFSE <> "CONSIST e.ISS" AndAlso
                   Ds_Software_NFSE <> "IPM WS" AndAlso
                   Ds_Software_NFSE <> "E-TRANSPARENCIA" AndAlso
                   File.Exists(My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Caminho_Schema & "\" & Ds_Schema & ".xsd") = False Then
                    MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Existe.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
                ' A software name of NÃO CONFIGURADO stops with the setup message. Every other
                ' name builds the query and may validate it.
                Select Case Ds_Software_NFSE
                    Case "NÃO CONFIGURADO"
                        MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    Case ""
                        MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    Case Else
                        ' This builds the situation query for this launch and document. The
                        ' validation below then reads NFSe\consSitNFSe.xml from the application
                        ' directory.
                        NFSE.XML_Consulta_NFSE_Situacao(CInt(lbl_Cod.Text), ed_Documento.Text, Ds_Software_NFSE)
                        Select Case Ds_Software_NFSE
                            ' Each software named here has its query XML checked against the XSD
                            ' chosen above before anything is sent.
                            Case "ABACO",
                                 "ABASE",
                                 "AGILI",
                                 "AGILI BLUE",
                                 "BOA-NOTA",
                                 "DBSELLER",
                                 "DSFNET",
                                 "DUETO",
                                 "EQUIPLANO",
                                 "FINTELISS",
                                 "FLY-NOTA",
                                 "GINFES",
                                 "ISISS",
                                 "ISSINTEL",
                                 "ISSNET",
                                 "MODERNA",
                                 "NOTACONTROL-ABRASF",
                                 "NOTA LEGAL",
                                 "PUBLICA",
                                 "WEBISS",
                                 "SIGISS",
                                 "THEMA",
                                 "ELOTECH",
                                 "FISS-LEX",
                                 "GOV-DIGITAL",
                                 "BHSISS",
                                 "GINFES-FORTALEZA",
                                 "SIMPLISS"
                                ' A query that fails validation is never sent.
                                If NFSE.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml",
                                                          My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Caminho_Schema & "\" & Ds_Schema & ".xsd",
                                                          Ds_Software_NFSE, 0) = False Then
                                    Exit Sub
                                End If
                            Case "PRÓPRIO DO MUNICÍPIO"
                                Select Case NFSE.Cod_Rais_Municipio
                                    ' Ourinhos and São Paulo send their query without XSD
                                    ' validation. The other municipalities are validated.
                                    Case "3534708" : 'OURINHOS
                                    Case "3550308" : 'SÃO PAULO
                                    Case Else
                                        If NFSE.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml",
                                                          My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Caminho_Schema & "\" & Ds_Schema & ".xsd",
                                                          Ds_Software_NFSE, 0) = False Then
                                            Exit Sub
                                        End If
                                End Select
                            ' These three send their query with no validation step.
                            Case "E-TRANSPARENCIA",
                                 "IPM WS",
                                 "NOTACONTROL"
                        End Select
                End Select
            End If
            ' Sends the query with the certificate name, software, document number and the version
            ' from WebService, then reloads the record.
            NFSE.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, Versao, 0)
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()
        Catch ex As ApiNotaFacilExcecao
            ' Runs of &nbsp; in the service message are shown as line breaks.
            MsgBox(ex.Message.Replace("&nbsp;&nbsp;&nbsp;&nbsp;", String.Format("{0}", vbNewLine)), MsgBoxStyle.Exclamation, My.Application.Info.Title)
            ' When the NotaFacil API raises its own exception, the message is shown first. The
            ' note's status is then set to 1 for this launch, company and branch, and the record
            ' is reloaded.
            Dim nfseRepositorio As New NfseRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            nfseRepositorio.AtualizarStatusNota(CInt(lbl_Cod.Text), Codigo_Empresa, Codigo_Filial, 1)
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()
        Catch ex As Exception
            ' Any other failure, including bad conversions and service errors outside the inner
            ' blocks, is reported with the method name as the event.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
