' Runs the user-triggered query of an electronic service invoice (NFS-e) batch for the launch
' shown on the invoicing form. A chain of guards checks the series, the launch status, the
' configured validator software, the municipality and a cancellation flag first. When an NFS-e API
' configuration is loaded with UtilizaApi other than 0, the query goes to the integration service
' that number selects; otherwise control jumps to a legacy path. That path either calls
' ConsultarNFSe directly or builds a jalneMex connection and nfse object, resolves a schema
' folder, generates and validates the query XML, and calls the web service. Each path that
' finishes, including the error handler, refreshes the form through Localizar.
Imports System.Data.Linq.Mapping
Imports System.Deployment.Application
Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Xml
Imports ACBrNFSeXLib
Imports MdiRadialMenu.Utils
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Integracoes.NotaFacil
Imports Mivorio.Empresarial.Negocios.Integracoes.TecnoSpeed
Imports Mivorio.Empresarial.Negocios.Integracoes.TalsaRo
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Partial Public Class frm_Notas_Faturamento

    ''' <summary>
    ''' Declared Async Sub so the service calls can be awaited; an exception raised from an awaited
    ''' call is caught by the outer Try below, like any other failure in the handler.
    ''' </summary>
    Private Async Sub cmd_Canc_Nfse_Click(sender As System.Object, e As System.EventArgs)

        Try

            ' The series must be configured for NFS-e before any other check runs.
            If Not X_Serie_NFSE Then

                MsgBox("Série da Nota Fiscal não é Configurada para Emissão de NFS-e",
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)

                Exit Sub

            End If

            ' A non-numeric code means no launch is loaded, so the handler exits silently; this
            ' also guarantees that the value concatenated into the CD_LANCAMENTO filter below is a
            ' number.
            If Not IsNumeric(lbl_Cod.Text) Then

                Exit Sub

            ElseIf {EStatusLancamento.Manifestado, EStatusLancamento.Enviado}.Contains(_statusLancamento) = False Then

                ' Only launches in Manifestado or Enviado status may be queried; any other status
                ' stops here with a warning.
                MsgBox("Status do Lançamento não Permite Consulta da NFS-e. Processo não pode ser Realizado.",
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)

                Exit Sub

            End If
            ' #### VERIFICA SOFTWARE VALIDADOR DA XML #### '

            If Trim(Ds_Software_NFSE) = "" Then

                ' The name is trimmed, so a name made only of spaces is treated the same as no
                ' software configured.
                MsgBox("Software Validador da NFS-e não Configurado!" + vbNewLine +
                       "Verifique o Cadastro da Filial.",
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)

                Exit Sub

            ElseIf Trim(Ds_Software_NFSE) = "WEBISS" OrElse Trim(Ds_Software_NFSE) = "GIAP" Then

                ' WEBISS and GIAP are refused before the API or legacy choice is made, so even an
                ' API configuration cannot query them.
                MsgBox(String.Format("Consulta Lote NFS-e não Disponível para {0}!", Ds_Software_NFSE),
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)

                Exit Sub

            ElseIf cdRaisMunicipio = 4200804 Then

                ' This municipality code is refused whatever software is configured.
                MsgBox("Consulta Lote NFS-e não Disponível para Anchieta - SC!",
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)

                Exit Sub

            ElseIf Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "X_CANCELAMENTO_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text, "", "") Then

                ' If the launch's X_CANCELAMENTO_NFSE column reads as true, the query is abandoned
                ' without any message.
                Exit Sub

            End If

            ' The user must confirm; answering No leaves the form untouched and nothing is sent.
            If MsgBox("Confirma Consulta Nota Fiscal Eletrônica de Serviços?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then

                Exit Sub

            End If

            Codigo_Pesquisado = lbl_Cod.Text

            ' A missing configuration and UtilizaApi = 0 both select the legacy path; the GoTo
            ' skips the API dispatch and its Exit Sub.
            If IsNothing(_configuracaoNfse) OrElse _configuracaoNfse.UtilizaApi = 0 Then
                GoTo ApiLegado
            End If


            frm_Principal.st_Status.Text = "Aguarde... Consultando Lote Nf."

            ' UtilizaApi picks the integration: 1 and 4 share one service, while 2, 3 and 5 each
            ' have their own. Any other nonzero value runs no query but still reaches Localizar
            ' below.
            Select Case _configuracaoNfse.UtilizaApi
                Case 1, 4


                    ' This service gets the certificate from ObterCertificado and is keyed by the
                    ' launch code in lbl_Cod.
                    Await New NfseIntegracaoServico(RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, ObterCertificado).ConsultarLote(lbl_Cod.Text)

                Case 2
                    Await New NotaFiscalEmissaoServico(RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, _configuracaoNfse).ConsultarNotaFiscal(lbl_Cod.Text)

                Case 3

                    Try
                        Codigo_Pesquisado = lbl_Cod.Text
                        ' The TecnoSpeed query is keyed by txt_Codigo.Text rather than
                        ' lbl_Cod.Text. Its own Try reports errors through Trata_Erros without
                        ' leaving the handler, so Localizar below still runs after a failure.
                        Await New TecnoSpeedServico(RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, IoC.Kernel.Get(Of BancoContexto)).CriarTecnoSpeedNfseRequisicoes().ConsultarNotaFiscal(txt_Codigo.Text)
                    Catch ex As Exception
                        Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
                    End Try
                Case 5
                    Codigo_Pesquisado = lbl_Cod.Text
                    ' TalsaRo is also keyed by txt_Codigo.Text. The returned sucesso value is not
                    ' inspected here, so the form refreshes whatever the outcome.
                    Dim sucesso = Await New TalsaRoServico(Codigo_Empresa, Codigo_Filial).ConsultarNotaServico(txt_Codigo.Text)
            End Select


            ' Codigo_Pesquisado was set to the launch code above before this refresh.
            Localizar()
            ' Stops the API path from falling through into the legacy code under the label.
            Exit Sub
ApiLegado:
            ' When integracaoPE is set, the query is handed to ConsultarNFSe with the municipality
            ' code, environment and software name, and the jalneMex path below is skipped
            ' entirely.
            If integracaoPE Then

                ConsultarNFSe(lbl_Cod.Text, cdRaisMunicipio, ambiente, Ds_Software_NFSE, Nothing, DocType.NFSe)

                Codigo_Pesquisado = lbl_Cod.Text

                Localizar()

                ' CancelarDocumentoNfse runs as the last step of this branch, after the form has
                ' been refreshed.
                CancelarDocumentoNfse()
            Else
                ' #### DEFINE CONEXAO #### '
                Dim db As New jalneMex.Conexao

                ' The connection object copies the main form's session state (user, period, UF,
                ' status bar, database connections, company, branch and user codes, menus and
                ' proxy) so the nfse object can work against the same context.
                db.Ds_Usuario = frm_Principal.st_Usuario.Text
                db.Ds_Periodo = frm_Principal.st_Periodo.Text
                db.Ds_UF = frm_Principal.st_UF.Text

                db.st_Status_Principal = frm_Principal.st_Status

                db.Tag_Exportacao = ""
                db.frm_Pai_Principal = frm_Principal

                db.CnBanco_Principal = CnBanco
                db.CnBanco_Log_Principal = CnBanco_Log

                db.X_Database_Log_Principal = X_Database_Log

                db.Codigo_Empresa_Principal = Codigo_Empresa
                db.Codigo_Filial_Principal = Codigo_Filial
                db.Codigo_Usuario_Principal = Codigo_Usuario

                db.ErrorProvider_Principal = frm_Principal.ErrorProvider

                db.img_Menus_Principal = frm_Principal.img_Menus
                db.sta_Menu_Principal = frm_Principal.sta_Menu

                db.Proxy_Principal = Get_Proxy()

                ' The nfse object works through db; the document number and launch code tell it
                ' which invoice to query.
                Dim nfse As New jalneMex.nfse(db)

                nfse.Nr_Documento = ed_Documento.Text
                nfse.Cod_Lancamento = lbl_Cod.Text

                ' These three software names are handled without a certificate name; every other
                ' name needs one before going further.
                If Not Funcoes.Contains(Ds_Software_NFSE, {"SIGISS", "SIMPLISS", "AGILI BLUE - CORE"}) Then

                    If Trim(Ds_Nome_Certificado) = "" Then

                        ' When no name is held yet, Busca_Nome_X509 supplies it and a blank result
                        ' aborts. The value stays in Ds_Nome_Certificado, so later queries skip
                        ' this lookup, and WS_Consulta_Lote below receives it.
                        Ds_Nome_Certificado = nfse.Busca_Nome_X509()

                        If Trim(Ds_Nome_Certificado) = "" Then

                            Exit Sub

                        End If
                    End If

                    nfse.Ds_Nome_Certificado = Ds_Nome_Certificado

                End If

                ' Called before the schema lookup and any XML generation.
                nfse.Ambiente_NFSE()

                frm_Principal.st_Status.Text = "Aguarde... Buscando Schema NFS-e."

                ' DoEvents lets the new status text repaint before the schema lookup runs.
                Application.DoEvents()

                Dim xSchema As String = ""

                Dim Schema As String = ""
                Dim DsSoftware As String = ""

                Dim DS_NOME_PASTA_PROJETO As String = Ds_Software_NFSE

                ' CONSIST e.ISS is the only name refused at this point; every other name continues
                ' to the schema lookup.
                Select Case DS_NOME_PASTA_PROJETO

                    Case "CONSIST e.ISS"

                        MsgBox("Consulta Lote NFS-e não Disponível para CONSIST e.ISS!",
                               MsgBoxStyle.Exclamation,
                               My.Application.Info.Title)

                        Exit Sub

                End Select

                ' #### BUSCA SCHEMA #### '
                If Not nfse.WebService("ConsultarLoteRps", Schema, xSchema, True) Then

                    ' WebService is asked for the ConsultarLoteRps operation and returning False
                    ' ends the query. Schema and xSchema go in empty; Schema is checked right
                    ' after, and xSchema is passed on to WS_Consulta_Lote.
                    Exit Sub

                ElseIf Not Ds_Software_NFSE = "MGM" Then

                    ' MGM skips this whole schema and validation block and goes straight to
                    ' WS_Consulta_Lote, so only the other software requires a non-blank Schema.
                    If Trim(Schema) = "" Then

                        MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Configurado.",
                               MsgBoxStyle.Exclamation,
                               My.Application.Info.Title)

                        Exit Sub

                    End If

                    ' Maps the configured software to its schema folder name, whose spelling must
                    ' match the folder on disk. For example, GINFES and GINFES-FORTALEZA both map
                    ' to Ginfes, and NOTA LEGAL and BHSISS both map to NotaLegal. A name not
                    ' listed leaves DsSoftware empty, so its XSD path has an empty folder segment.
                    Select Case Ds_Software_NFSE

                        Case "ABACO"

                            DsSoftware = "ABACO"

                        Case "ABASE"

                            DsSoftware = "ABASE"

                        Case "AGILI"

                            DsSoftware = "Agili"

                        Case "AGILI BLUE"

                            MsgBox("Consulta Lote NFS-e não Disponível para Agili Blue!",
                                   MsgBoxStyle.Exclamation,
                                   My.Application.Info.Title)

                            Exit Sub

                        Case "AGILI BLUE - CORE"

                            MsgBox("Consulta Lote NFS-e não Disponível para Agili Blue - Core!",
                                   MsgBoxStyle.Exclamation,
                                   My.Application.Info.Title)

                            Exit Sub

                        Case "BOA-NOTA"

                            DsSoftware = "BoaNota"

                        Case "DBSELLER"

                            DsSoftware = "DBSELLER"

                        Case "DSFNET"

                            DsSoftware = "DSFNET"

                        Case "DUETO"

                            DsSoftware = "DUETO"

                        Case "EQUIPLANO"

                            DsSoftware = "EQUIPLANO"

                        Case "E-TRANSPARENCIA"

                            DsSoftware = "E-TRANSPARENCIA"

                        Case "FINTELISS"

                            DsSoftware = "FIntelISS"

                        Case "FLY-NOTA"

                            DsSoftware = "FlyNota"

                        Case "GINFES", "GINFES-FORTALEZA"

                            DsSoftware = "Ginfes"

                        Case "GOVBR"

                            DsSoftware = "GOVBR"

                        Case "GOVERNA"

                            MsgBox("Consulta Lote NFS-e não Disponível para GOVERNA!",
                                   MsgBoxStyle.Exclamation,
                                   My.Application.Info.Title)

                            Exit Sub

                        Case "ISISS"

                            DsSoftware = "ISISS"

                        Case "ISSINTEL"

                            DsSoftware = "IssIntel"

                        Case "ISSNET"

                            DsSoftware = "IssNet"

                        Case "INFISC"

                            DsSoftware = "INFISC"

                        Case "MODERNA"

                            DsSoftware = "MODERNA"

                        Case "NOTACONTROL"

                            DsSoftware = "NotaControl"

                        Case "NOTA LEGAL", "BHSISS"

                            DsSoftware = "NotaLegal"

                        Case "PUBLICA"

                            DsSoftware = "PUBLICA"

                        Case "SIMPLISS"

                            DsSoftware = "SIMPLISS"

                        Case "WEBISS"

                            DsSoftware = "WebIss"

                        Case "SIGISS"

                            DsSoftware = "SIGISS"

                        Case "THEMA"

                            DsSoftware = "THEMA"

                        Case "ELOTECH"

                            DsSoftware = "ELOTECH"

                        Case "FISS-LEX"

                            DsSoftware = "FISS-LEX"

                        Case "GOV-DIGITAL"

                            DsSoftware = "GOV-DIGITAL"

                            '########################################                
                            ' ### CODIGO IBGE DA CIDADE DO EMITENTE ###
                            '########################################                
                        Case "PRÓPRIO DO MUNICÍPIO"

                            ' For software run by the municipality itself, the folder is chosen by
                            ' the municipality code held as a string. Codes 3506508 and 3205002
                            ' are accepted but leave DsSoftware empty, and any code not listed
                            ' aborts with a message.
                            Select Case nfse.Cod_Rais_Municipio

                                Case "3506508"

                                Case "4307005"

                                    DsSoftware = "Erechim_RS"

                                Case "4108304"

                                    DsSoftware = "Foz_Iguacu_PR"

                                Case "5208707"

                                    MsgBox("Consulta Lote NFS-e não Disponível para GOIANIA!",
                                           MsgBoxStyle.Exclamation,
                                           My.Application.Info.Title)

                                    Exit Sub

                                Case "3136702"

                                    DsSoftware = "Juiz_Fora_MG"

                                Case "4115200"

                                    DsSoftware = "Maringa_PR"

                                Case "2408102"

                                    DsSoftware = "Natal_RN"

                                Case "2611606"

                                    DsSoftware = "Recife_PE"

                                Case "2927408"

                                    DsSoftware = "Salvador_BA"

                                Case "1600600"

                                    DsSoftware = "Santana_AP"

                                Case "4318705"

                                    DsSoftware = "Sao_Leopoldo_RS"

                                Case "3205002"

                                Case "3534708"

                                    DsSoftware = "Ourinhos_SP"

                                Case "3550308"

                                    DsSoftware = "Sao_Paulo_SP"

                                Case Else

                                    MsgBox("Consulta Lote NFS-e não Disponível para o Município Atual.!",
                                           MsgBoxStyle.Exclamation,
                                           My.Application.Info.Title)

                                    Exit Sub

                            End Select

                    End Select

                    ' The XSD file must exist except for these three names. For example, software
                    ' GINFES with a Schema of X requires the file at NFSe\Schemas\Ginfes\X.xsd
                    ' under the application folder.
                    Select Case Ds_Software_NFSE

                        Case "ISS ONLINE", "GOVERNA", "E-TRANSPARENCIA"

                        Case Else

                            If Not File.Exists(My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & DsSoftware & "\" & Schema & ".xsd") Then

                                MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e por RPS não Existe.",
                                       MsgBoxStyle.Exclamation,
                                       My.Application.Info.Title)

                                Exit Sub

                            End If

                    End Select

                    ' #### VALIDA XML CONTRA O XSD #### '

                    Select Case Ds_Software_NFSE

                        ' The literal setting NÃO CONFIGURADO is rejected here with the same
                        ' message as an empty name.
                        Case "NÃO CONFIGURADO"
                            MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!",
                                   MsgBoxStyle.Exclamation,
                                   My.Application.Info.Title)

                            Exit Sub

                        Case ""

                            MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!",
                                   MsgBoxStyle.Exclamation,
                                   My.Application.Info.Title)

                            Exit Sub

                        Case Else

                            ' The query XML is generated for every configured software that
                            ' reaches this point, whether or not it is validated next.
                            nfse.XML_Consulta_NFSE_Lote(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                            ' Only the software listed below is validated against its XSD. Others
                            ' that reach here, such as ISS ONLINE or E-TRANSPARENCIA, go to
                            ' sending without validation.
                            Select Case Ds_Software_NFSE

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

                                    ' #### VALIDA O XML #### '
                                    If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml",
                                                          My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & DsSoftware & "\" & Schema & ".xsd",
                                                          Ds_Software_NFSE,
                                                          0) Then
                                        ' A failed validation stops the query before anything is
                                        ' sent.
                                        Exit Sub
                                    End If

                                Case "PRÓPRIO DO MUNICÍPIO"

                                    Select Case nfse.Cod_Rais_Municipio

                                        ' These municipality codes skip validation; every other
                                        ' municipality code is validated like the listed software
                                        ' above.
                                        Case "5208707", "3534708", "3550308"

                                        Case Else

                                            ' Validates the same consSitNFSe.xml file against the
                                            ' same XSD path as the software list above.
                                            If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml",
                                                                  My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & DsSoftware & "\" & Schema & ".xsd",
                                                                  Ds_Software_NFSE,
                                                                  0) Then

                                                Exit Sub

                                            End If

                                    End Select

                            End Select

                    End Select

                End If

                ' Sends the batch query using the certificate name, the document number and the
                ' xSchema returned by WebService. This is reached after MGM, after a passed
                ' validation, or for software that is not validated.
                nfse.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, xSchema, 0)


                ' Codigo_Pesquisado holds the launch code while Localizar refreshes the form.
                Codigo_Pesquisado = lbl_Cod.Text

                Localizar()

            End If

        Catch ex As Exception

            ' The error is reported together with the method name, and Localizar then runs so the
            ' form still reflects the stored data after a failure at any step.
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
            Localizar()

        End Try

    End Sub

End Class
