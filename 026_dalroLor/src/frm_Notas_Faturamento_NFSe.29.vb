' Runs the form's "consult NFS-e batch" action for the current invoice record, sending the query
' by one of three routes. The first is an API service chosen by `_configuracaoNfse.UtilizaApi`.
' The second is `ConsultarNFSe` when `integracaoPE` is set. Otherwise it uses the older
' `jalneMex.nfse` flow, which builds an XML request, checks it against an XSD schema and calls the
' web service. Before any route runs, a series of guards on municipality, series, record code,
' status, validator configuration and a pending cancellation can stop the action, usually with a
' message. Every path that finishes normally, or fails with an exception, ends by calling
' `Localizar` to reload the form.
Imports System.IO
Imports Mivorio.Empresarial.BD
Imports ADODB
Imports ADODB.FieldAttributeEnum
Imports ADODB.CursorOptionEnum
Imports ADODB.LockTypeEnum

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

#Region "Rotinas de NFSe"

    ''' <summary>
    ''' Because this is an `Async Sub` event handler, the `Await` in the API branch hands control
    ''' back to the UI loop, and the code after it resumes once the remote call completes. Every
    ''' `Exit Try` below jumps past the `Localizar` call at the end of the `Try`, so guard exits
    ''' leave the form as it was.
    ''' </summary>
    Private Async Sub btn_ConsultaLote_Click(sender As Object, e As EventArgs)

        Try

            If cdRaisMunicipio = 4200804 Then ' ANCHIETA - SC
                MsgBox("Consulta Lote NFS-e não Disponível para Anchieta - SC!",
                       MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                       My.Application.Info.Title)
                Exit Try
            End If

            If X_Serie_NFSE = False Then
                MsgBox("Série da Nota Fiscal não é Configurada para Emissão de NFS-e",
                       MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                       My.Application.Info.Title)
                Exit Try
            End If

            ' This exit is silent, which covers a form with no record loaded. A non-numeric
            ' `ed_Status` in the next check makes `CDbl` throw, and the outer `Catch` handles it.
            If IsNumeric(lbl_Cod.Text) = False Then
                Exit Sub
            End If

            'Verifica STATUS da Nota Fiscal
            If CDbl(ed_Status.Text) <> 2 And CDbl(ed_Status.Text) <> 4 Then
                MsgBox("Status do Lançamento não Permite Consulta da NFS-e. Processo não pode ser Realizado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Try
            End If

            If Trim(Ds_Software_NFSE) = "" Then
                MsgBox(String.Format("Software Validador da NFS-e não Configurado!{0}Verifique o Cadastro da Filial.", Environment.NewLine), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Try
            End If

            ' For these three validators, the consult is allowed only when `UtilizaApi` equals 2.
            ' If `_configuracaoNfse` is Nothing the check is skipped, and the record later reaches
            ' the `integracaoPE` branch or the legacy branch.
            If Trim(Ds_Software_NFSE) = "WEBISS" OrElse Trim(Ds_Software_NFSE) = "DEISS" OrElse Trim(Ds_Software_NFSE) = "GIAP" Then
                If Not IsNothing(_configuracaoNfse) AndAlso _configuracaoNfse.UtilizaApi <> 2 Then
                    MsgBox(String.Concat("Consulta Lote NFS-e não Disponível para ", Ds_Software_NFSE, "!"),
                           MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                           My.Application.Info.Title)
                    Exit Try
                End If
            End If

            'Verifica se está Sendo Cancelada (Checagem Interna)
            If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CANCELAMENTO_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text, "", "")) Then
                Exit Try
            End If

            If MsgBox("Confirma Consulta Nota Fiscal Eletrônica de Serviços?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Try
            End If

            ' This stores the record code before any service call. Cases 2, 3 and 5 below assign
            ' it again before or after their own calls.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            ' `UtilizaApi` is used here as a Boolean, so any nonzero value enters the API branch.
            ' A value of 0 falls through to the `integracaoPE` or legacy branches.
            If Not IsNothing(_configuracaoNfse) AndAlso _configuracaoNfse.UtilizaApi Then

                frm_Principal.st_Status.Text = "Aguarde... Consultando Lote Nfse."

                Select Case _configuracaoNfse.UtilizaApi
                    ' Values 1 and 4 share the same service, which is built with the certificate
                    ' from `Funcoes.ObterCertificado`. Exceptions raised here go to the outer
                    ' `Catch`.
                    Case 1, 4
                        Dim servico As New Mivorio.Empresarial.Negocios.Faturamento.NfseIntegracaoServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, Funcoes.ObterCertificado())
                        servico.ConsultarLote(lbl_Cod.Text)
                    Case 2
                        Dim servico As New Mivorio.Empresarial.Negocios.Integracoes.NotaFacil.NotaFiscalEmissaoServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, _configuracaoNfse)
                        servico.ConsultarNotaFiscal(lbl_Cod.Text)
                        Codigo_Pesquisado = lbl_Cod.Text
                    Case 3
                        ' Cases 3 and 5 catch their own errors and report them through
                        ' `Trata_Erros`, so execution still reaches `Localizar` afterwards. Both
                        ' cases pass `txt_Codigo.Text` to the service, not `lbl_Cod.Text`.
                        Try
                            Codigo_Pesquisado = lbl_Cod.Text
                            Dim servico As New Mivorio.Empresarial.Negocios.Integracoes.TecnoSpeed.TecnoSpeedServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, _contexto)
                            servico.CriarTecnoSpeedNfseRequisicoes().ConsultarNotaFiscal(txt_Codigo.Text)
                            ' After the remote consult, the financial data of the record is
                            ' updated by `lbl_Cod` code.
                            AtualizarFinanceiroNFSe(Me.lbl_Cod.Text)
                        Catch ex As Exception
                            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                        End Try
                    Case 5
                        Try
                            Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)
                            Await (New Mivorio.Empresarial.Negocios.Integracoes.TalsaRo.TalsaRoServico(Codigo_Empresa, Codigo_Filial)).ConsultarNotaServico(txt_Codigo.Text)
                        Catch ex As Exception
                            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                        End Try

                End Select

                ' This reloads the form after the API call. The `Localizar` at the end of the
                ' `Try` runs again afterwards.
                Me.Localizar()

            ElseIf integracaoPE Then
                ' After the consult, this re-reads the stored NFS-e status from
                ' `TBL_NOTAS_FATURAMENTO`. When that status is 5 while the form still shows status
                ' 2, `Documento_Cancela` runs.
                ConsultarNFSe(Me.lbl_Cod.Text, cdRaisMunicipio, ambiente, Ds_Software_NFSE, Nothing, 1)

                If retornarValorConsulta(Of Integer)(String.Format("Select CD_STATUS_NFSE from TBL_NOTAS_FATURAMENTO where CD_LANCAMENTO = {0}", Me.lbl_Cod.Text), 0, False) = 5 AndAlso Me.ed_Status.Text = 2 Then
                    Me.Documento_Cancela()
                End If

            Else
                ' Inicio do Processo Antigo de Consulta de Lote (NotaFácil)
                Dim x_Conexao As New jalneMex.Conexao
                ' The connection object is filled with the main form's user, period, state, status
                ' bar, database connections, company, branch and proxy. This gives the `nfse`
                ' helper the same context as the main form.
                x_Conexao.Ds_Usuario = frm_Principal.st_Usuario.Text
                x_Conexao.Ds_Periodo = frm_Principal.st_Periodo.Text
                x_Conexao.Ds_UF = frm_Principal.st_UF.Text
                x_Conexao.st_Status_Principal = frm_Principal.st_Status
                x_Conexao.Tag_Exportacao = ""
                x_Conexao.frm_Pai_Principal = frm_Principal
                x_Conexao.CnBanco_Principal = CnBanco
                x_Conexao.CnBanco_Log_Principal = CnBanco_Log
                x_Conexao.X_Database_Log_Principal = X_Database_Log
                x_Conexao.Codigo_Empresa_Principal = Codigo_Empresa
                x_Conexao.Codigo_Filial_Principal = Codigo_Filial
                x_Conexao.Codigo_Usuario_Principal = Codigo_Usuario
                x_Conexao.ErrorProvider_Principal = frm_Principal.ErrorProvider
                x_Conexao.img_Menus_Principal = frm_Principal.img_Menus
                x_Conexao.sta_Menu_Principal = frm_Principal.sta_Menu
                x_Conexao.Proxy_Principal = Get_Proxy()

                Dim x_nfse As New jalneMex.nfse(x_Conexao)

                x_nfse.Nr_Documento = ed_Documento.Text
                x_nfse.Cod_Lancamento = lbl_Cod.Text

                ' A certificate name is needed by every validator except the three listed.
                ' `Ds_Nome_Certificado` is looked up only when it is blank, and the lookup result
                ' is kept in that variable for later consults. If the lookup also returns blank,
                ' the action stops silently.
                If Not Funcoes.Contains(Ds_Software_NFSE, "SIGISS", "SIMPLISS", "AGILI BLUE - CORE") Then
                    If Trim(Ds_Nome_Certificado) = "" Then
                        Ds_Nome_Certificado = x_nfse.Busca_Nome_X509()
                        If Trim(Ds_Nome_Certificado) = "" Then
                            Exit Try
                        End If
                    End If

                    x_nfse.Ds_Nome_Certificado = Ds_Nome_Certificado
                End If

                x_nfse.Ambiente_NFSE()

                frm_Principal.st_Status.Text = "Aguarde... Buscando Schema NFS-e."
                ' `DoEvents` lets the status bar repaint before the blocking web-service setup
                ' begins.
                Application.DoEvents()

                Dim X_XMLmsg As String = ""
                Dim Schema As String = ""
                Dim Ds_Schema As String = ""

                Select Case Ds_Software_NFSE
                    Case "CONSIST e.ISS"
                        MsgBox("Consulta Lote NFS-e não Disponível para CONSIST e.ISS!",
                               MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                               My.Application.Info.Title)
                        Exit Try

                End Select

                ' `Schema` and `X_XMLmsg` start empty and are read after this call, so this call
                ' is where they get their values for the "ConsultarLoteRps" operation. A False
                ' result stops the action.
                If Not x_nfse.WebService("ConsultarLoteRps", Schema, X_XMLmsg, True) Then
                    Exit Try
                End If

                ' This value skips the schema mapping, the XSD existence check and XML validation,
                ' and goes straight to `WS_Consulta_Lote`.
                If Ds_Software_NFSE <> "MGM" Then


                    If Trim(Schema) = "" Then
                        MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Configurado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        Exit Try
                    End If

                    ' This maps the validator name to its folder under `NFSe\Schemas`. For
                    ' example, "PRÓPRIO DO MUNICÍPIO" with municipality code 2611606 gives
                    ' "Recife_PE", so the schema path becomes
                    ' `<app>\NFSe\Schemas\Recife_PE\<Schema>.xsd`. A name not listed leaves
                    ' `Ds_Schema` empty.
                    Select Case Ds_Software_NFSE
                        Case "ABACO"
                            Ds_Schema = "ABACO"
                        Case "ABASE"
                            Ds_Schema = "ABASE"
                        Case "AGILI"
                            Ds_Schema = "Agili"
                        Case "AGILI BLUE"
                            MsgBox("Consulta Lote NFS-e não Disponível para Agili Blue!",
                                   MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                                   My.Application.Info.Title)
                            Exit Try
                        Case "AGILI BLUE - CORE"
                            MsgBox("Consulta Lote NFS-e não Disponível para Agili Blue - Core!",
                                   MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                                   My.Application.Info.Title)
                            Exit Try
                        Case "BOA-NOTA"
                            Ds_Schema = "BoaNota"
                        Case "DEISS"
                            Ds_Schema = "Deiss"
                        Case "DSFNET"
                            Ds_Schema = "DSFNET"
                        Case "DUETO"
                            Ds_Schema = "DUETO"
                        Case "EQUIPLANO"
                            Ds_Schema = "EQUIPLANO"
                        Case "E-TRANSPARENCIA"
                            Ds_Schema = "E-TRANSPARENCIA"
                        Case "FINTELISS"
                            Ds_Schema = "FIntelISS"
                        Case "FLY-NOTA"
                            Ds_Schema = "FlyNota"
                        Case "GINFES", "GINFES-FORTALEZA"
                            Ds_Schema = "Ginfes"
                        Case "GOVBR"
                            Ds_Schema = "GOVBR"
                        Case "GOVERNA"
                            MsgBox("Consulta Lote NFS-e não Disponível para GOVERNA!",
                                   MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                                   My.Application.Info.Title)
                            Exit Try
                        Case "INFISC"
                            Ds_Schema = "INFISC"
                        Case "ISISS"
                            Ds_Schema = "ISISS"
                        Case "ISSINTEL"
                            Ds_Schema = "IssIntel"
                        Case "ISSNET"
                            Ds_Schema = "IssNet"
                        Case "MODERNA"
                            Ds_Schema = "MODERNA"
                        Case "NOTACONTROL"
                            Ds_Schema = "NotaControl"
                        Case "NOTA LEGAL", "BHSISS"
                            Ds_Schema = "NotaLegal"
                        Case "PUBLICA"
                            Ds_Schema = "PUBLICA"
                        Case "SIMPLISS"
                            Ds_Schema = "SIMPLISS"
                        Case "WEBISS"
                            Ds_Schema = "WebIss"
                        Case "SIGISS"
                            Ds_Schema = "SIGISS"
                        Case "THEMA"
                            Ds_Schema = "THEMA"
                        Case "ELOTECH"
                            Ds_Schema = "ELOTECH"
                        Case "FISS-LEX"
                            Ds_Schema = "FISS-LEX"
                        Case "GOV-DIGITAL"
                            Ds_Schema = "GOV-DIGITAL"
                        Case "PRÓPRIO DO MUNICÍPIO"

                            ' `Cod_Rais_Municipio` is compared as a string here, unlike the
                            ' numeric `cdRaisMunicipio` check at the top.
                            Select Case x_nfse.Cod_Rais_Municipio
                                Case "4307005" 'ERECHIM (RS)
                                    Ds_Schema = "Erechim_RS"
                                Case "4108304" 'FOZ DO IGUAÇU (PR)
                                    Ds_Schema = "Foz_Iguacu_PR"
                                Case "5208707" 'GOIANA (GO)
                                    MsgBox("Consulta Lote NFS-e não Disponível para GOIANIA!",
                                           MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                                           My.Application.Info.Title)
                                    Exit Try
                                Case "3136702" 'JUIZ DE FORA (MG)
                                    Ds_Schema = "Juiz_Fora_MG"
                                Case "4115200" 'MARINGA (PR)
                                    Ds_Schema = "Maringa_PR"
                                Case "2408102" 'NATAL (RN)
                                    Ds_Schema = "Natal_RN"
                                Case "2611606" 'RECIFE (PE)
                                    Ds_Schema = "Recife_PE"
                                Case "2927408" 'SALVADOR (BA)
                                    Ds_Schema = "Salvador_BA"
                                Case "1600600" 'SANTANA (AP)
                                    Ds_Schema = "Santana_AP"
                                Case "4318705" 'SÃO LEOPOLDO (RS)
                                    Ds_Schema = "Sao_Leopoldo_RS"
                                Case "3534708" 'OURINHOS (SP)
                                    Ds_Schema = "Ourinhos_SP"
                                Case "3550308" 'SÃO PAULO (SP)
                                    Ds_Schema = "Sao_Paulo_SP"
                                Case Else
                                    MsgBox("Consulta Lote NFS-e não Disponível para o Município Atual.!",
                                           MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                                           My.Application.Info.Title)
                                    Exit Try
                            End Select

                    End Select

                    ' The three listed names skip the file check. Every other name needs the
                    ' `.xsd` file to exist, so an unmapped name looks under `Schemas\\` with an
                    ' empty folder name.
                    Select Case Ds_Software_NFSE
                        Case "ISS ONLINE", "GOVERNA", "E-TRANSPARENCIA"
                            'Não Verifica Schema XSD pois Utiliza Padrão definido Pelo Proprio WEBSERVICE.
                        Case Else
                            'Verifca se Schema XSD Existe
                            If Not File.Exists(My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Schema & "\" & Schema & ".xsd") Then
                                MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e por RPS não Existe.",
                                       MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                                       My.Application.Info.Title)
                                Exit Try
                            End If
                    End Select

                    ' Listed names continue. "NÃO CONFIGURADO" or an empty name stops the action
                    ' with a configuration message. Any other name matches no case and also
                    ' continues.
                    Select Case Ds_Software_NFSE

                        Case "ABACO", "ABASE", "AGILI", "AGILI BLUE", "AGILI BLUE - CORE", "BOA-NOTA", "DEISS", "DSFNET", "DUETO", "EQUIPLANO", "E-TRANSPARENCIA", "FINTELISS", "FLY-NOTA", "GINFES", "GINFES-FORTALEZA", "GOVBR", "GOVERNA", "INFISC", "ISISS", "ISSINTEL", "ISSNET", "ISS ONLINE", "MODERNA", "NOTACONTROL", "NOTA LEGAL", "BHSISS", "PRÓPRIO DO MUNICÍPIO", "PUBLICA", "SIMPLISS", "WEBISS", "SIGISS", "THEMA", "GOV-DIGITAL"

                        Case "NÃO CONFIGURADO"
                            MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!",
                                   MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                                   My.Application.Info.Title)
                            Exit Try
                        Case ""
                            MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!",
                                   MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                                   My.Application.Info.Title)
                            Exit Try
                    End Select

                    'Verifica XML Consulta Lote Rps
                    x_nfse.XML_Consulta_NFSE_Lote(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                    'Valida XML Consulta NFS-e
                    Select Case Ds_Software_NFSE
                        ' Only these names have their generated XML validated. The names in the
                        ' next case, and any name not listed, go on to the web service without
                        ' validation.
                        Case "ABASE", "AGILI", "AGILI BLUE", "BOA-NOTA", "DSFNET", "DUETO", "EQUIPLANO", "FINTELISS", "FLY-NOTA", "GINFES", "ISISS", "ISSINTEL", "ISSNET", "NOTACONTROL-ABRASF", "NOTA LEGAL", "PUBLICA", "PRÓPRIO DO MUNICÍPIO", "WEBISS", "SIGISS", "THEMA", "ELOTECH", "FISS-LEX", "GOV-DIGITAL", "BHSISS", "GINFES-FORTALEZA", "SIMPLISS", "DEISS"
                            Dim XML As String
                            ' The generic `consSitNFSe.xml` is used whenever it exists. Otherwise
                            ' the per-company, per-branch file is used; for example, company 1 and
                            ' branch 2 give `consSitNFSe_1_2.xml`.
                            If File.Exists(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml") Then
                                XML = My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml"
                            Else
                                XML = My.Application.Info.DirectoryPath & String.Format("\NFSe\consSitNFSe_{0}_{1}.xml", Codigo_Empresa, Codigo_Filial)
                            End If

                            ' Validation uses the same schema path that was checked for existence
                            ' above. A False result stops the action before anything is sent.
                            If Not x_nfse.ValidaXml(XML, My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Schema & "\" & Schema & ".xsd", Ds_Software_NFSE, 0L) Then
                                Exit Try
                            End If
                        Case "E-TRANSPARENCIA", "NOTACONTROL"
                            'Não Verifica Schema XSD pois Utiliza Padrão definido Pelo Proprio WEBSERVICE.
                    End Select

                End If

                ' This sends the batch consult using the certificate name, validator, document
                ' number and the message returned by `WebService`. The MGM path also arrives here
                ' directly.
                x_nfse.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, X_XMLmsg, 0L)

            End If
            Me.Localizar()
        Catch Ex As Exception
            ' After reporting the error, the form is still reloaded so it reflects whatever the
            ' failed call may have changed.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza Do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Localizar()
        End Try

    End Sub
#End Region


End Class
