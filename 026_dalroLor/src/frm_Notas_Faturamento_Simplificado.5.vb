' Shows the RPS for the billing record on the form, using a stored print link, a web page or a
' Crystal Reports layout. The single method stops early when the RPS status label reports a batch
' that was not received, not processed or processed with an error. It then makes sure the record
' has a numeric code, saving it if needed, and deletes this session's leftover PDF files. It sets
' the form-level report filter and caller tag before any layout is opened. Finally it branches on
' integracaoPE and on the NFS-e software name in Ds_Software_NFSE, and passes any exception to
' Trata_Erros.
Imports System.IO
Imports ADODB
Imports System.Net.Mail
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Bibliotecas
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.Empresarial.Utilitarios.Funcoes
Imports Mivorio.Empresarial.Design
Imports Microsoft.Web.WebView2

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits Form

    ''' <summary>
    ''' Takes no arguments; everything comes from form controls and from fields such as
    ''' Ds_Software_NFSE, Sessao_ID, Cod_Lancamento_RPS, Codigo_Empresa and Codigo_Filial, so those
    ''' must already be set when this runs.
    ''' </summary>
    Private Sub Relatorio_RPS()
        Try
            ' The search runs over lbl_RPS.ToString rather than .Text; for a WinForms Label the
            ' string form includes the text, so the phrase matches anywhere in it. Each of these
            ' three checks ends the method before any save, file deletion or report call.
            If lbl_RPS.ToString.IndexOf("LOTE NFS-e NÃO RECEBIDO") >= 0 Then
                MsgBox("LOTE NFS-e NÃO RECEBIDO." + vbCrLf + "IMPOSSÍVEL IMPRIMIR RPS!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If lbl_RPS.ToString.IndexOf("LOTE NFS-e NÃO PROCESSADO") >= 0 Then
                MsgBox("LOTE NFS-e NÃO PROCESSADO." + vbCrLf + "IMPOSSÍVEL IMPRIMIR RPS!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If lbl_RPS.ToString.IndexOf("LOTE NFS-e PROCESSADO COM ERRO") >= 0 Then
                MsgBox("LOTE NFS-e PROCESSADO COM ERRO." + vbCrLf + "IMPOSSÍVEL IMPRIMIR RPS!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' A non-numeric code means the record has no saved code yet. Gravar(0, False) is tried
            ' once, and the method stops if the code is still not numeric, because the report
            ' filter and later CLng/CInt calls use lbl_Cod.Text directly.
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0, False)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                'verifica se disparou a gravação do registro
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    'verifica se quer realmente gravar o registro
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        ' Saving is only offered when the user holds X_ALTERAR permission and
                        ' btn_Editar is disabled. Answering No still goes on to print.
                        Call Gravar(0, False)
                    End If
                End If
            End If

            Dim Status_Menu As String = "Aguarde... Configurando Relatório."
            ' frm_Chamou was just set to the form name plus "_RPS" when _statusLancamento is 2 and
            ' "_Pre_RPS" otherwise. Later it decides, for three providers, between the pre-RPS
            ' layout and the online link.
            Call Atualizar_Menu_Status(Status_Menu)

            'Relatorio RPS
            frm_Chamou = Me.Name & If(_statusLancamento = 2, "_RPS", "_Pre_RPS")

            ' The deletions below remove PDFs named with this Sessao_ID so output from an earlier
            ' document in the same session does not remain. Each path is checked with File.Exists
            ' before File.Delete.
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Danfe_" & Sessao_ID & ".pdf") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Danfe_" & Sessao_ID & ".pdf")
            End If

            ' This file lives under Arquivos rather than RelatoriosPDF and also carries
            ' Cod_Lancamento_RPS in its name. For example, launch 15 gives \Arquivos\Boleto_15_
            ' followed by Sessao_ID and .pdf.
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento_RPS) & Sessao_ID & ".pdf") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento_RPS) & Sessao_ID & ".pdf")
            End If

            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Dacte_" & Sessao_ID & ".pdf") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Dacte_" & Sessao_ID & ".pdf")
            End If

            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Boleto_" & Sessao_ID & ".pdf") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Boleto_" & Sessao_ID & ".pdf")
            End If

            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Danfe_ONLINE_" & Sessao_ID & ".pdf") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Danfe_ONLINE_" & Sessao_ID & ".pdf")
            End If

            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "NFSE_" & Sessao_ID & ".pdf") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "NFSE_" & Sessao_ID & ".pdf")
            End If

            ' Crystal record-selection formula. With lbl_Cod = 123 it reads
            ' {SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = 123. The text is inserted unquoted, which
            ' relies on the numeric checks above.
            Ds_Formula_Relatorio = "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " + lbl_Cod.Text

            ' With integracaoPE, a non-blank DS_LINK_IMPRESSAO_RPS_NFSE stored for this launch,
            ' company and branch is handed to Process.Start and opened by its shell association.
            ' Otherwise a local layout is printed.
            If integracaoPE = True Then
                Dim Arquivo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_LINK_IMPRESSAO_RPS_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " + If(Cod_Lancamento_RPS = "", "0", Cod_Lancamento_RPS) + " AND CD_EMPRESA = " + CStr(Codigo_Empresa) + " AND CD_FILIAL = " + CStr(Codigo_Filial), "", "")
                If Not String.IsNullOrWhiteSpace(Trim(Arquivo)) Then
                    System.Diagnostics.Process.Start(Arquivo)
                Else
                    ' The print configuration form is shown before the layout call, as in the
                    ' non-integrated branch.
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
                    If Ds_Software_NFSE = "PRÓPRIO DO MUNICÍPIO" Then
                        ' Municipality-specific software picks its layout by appending
                        ' cdRaisMunicipio to rel_RPS_.
                        Call Centra_Relatorio("rel_RPS_" & cdRaisMunicipio & ".lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Else
                        ' The layout name comes from the software name: spaces become underscores,
                        ' and hyphens and dots are dropped. For example, "AGILI BLUE - CORE" gives
                        ' rel_RPS_AGILI_BLUE__CORE.lay.
                        Call Centra_Relatorio("rel_RPS_" & Ds_Software_NFSE.Replace(" ", "_").Replace("-", "").Replace(".", "") & ".lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    End If
                End If

            Else
                Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

                ' The Conexao object is filled from the main form's status bar texts, controls,
                ' database connections, company, branch and user codes, and proxy. It is then
                ' passed to the jalneMex.nfse constructor, which does the certificate, web service
                ' and link work below.
                Dim NFSE As New jalneMex.Conexao
                NFSE.Ds_Usuario = frm_Principal.st_Usuario.Text
                NFSE.Ds_Periodo = frm_Principal.st_Periodo.Text
                NFSE.Ds_UF = frm_Principal.st_UF.Text
                NFSE.st_Status_Principal = frm_Principal.st_Status
                NFSE.Tag_Exportacao = ""
                NFSE.frm_Pai_Principal = frm_Principal
                NFSE.CnBanco_Principal = CnBanco
                NFSE.CnBanco_Log_Principal = CnBanco_Log
                NFSE.X_Database_Log_Principal = X_Database_Log
                NFSE.Codigo_Empresa_Principal = Codigo_Empresa
                NFSE.Codigo_Filial_Principal = Codigo_Filial
                NFSE.Codigo_Usuario_Principal = Codigo_Usuario
                NFSE.ErrorProvider_Principal = frm_Principal.ErrorProvider
                NFSE.img_Menus_Principal = frm_Principal.img_Menus
                NFSE.sta_Menu_Principal = frm_Principal.sta_Menu
                NFSE.Proxy_Principal = Get_Proxy()

                Dim Imprime_nfse As New jalneMex.nfse(NFSE)
                Imprime_nfse.Nr_Documento = ed_Documento.Text
                Imprime_nfse.Cod_Lancamento = lbl_Cod.Text

                ' Every provider except the three listed needs a certificate name. If
                ' Ds_Nome_Certificado is blank, Busca_Nome_X509 is asked for one, and a blank
                ' answer ends the print with no message. A name that is found stays in the field,
                ' so later calls skip the lookup.
                If Not Funcoes.Contains(Ds_Software_NFSE, {"SIGISS", "SIMPLISS", "AGILI BLUE - CORE"}) Then
                    If Trim(Ds_Nome_Certificado) = "" Then
                        Ds_Nome_Certificado = Imprime_nfse.Busca_Nome_X509
                        If Trim(Ds_Nome_Certificado) = "" Then
                            Exit Sub
                        End If
                    End If
                    Imprime_nfse.Ds_Nome_Certificado = Ds_Nome_Certificado
                End If
                Dim link As String = ""

                ' Only in final RPS mode do BOA-NOTA, FLY-NOTA and NOTACONTROL ask WebService for
                ' the "Link Impressão RPS" setting. When that call fails, link is cleared and the
                ' user is warned that the standard layout will be printed.
                If frm_Chamou = Me.Name & "_RPS" Then
                    Select Case Ds_Software_NFSE
                        Case "BOA-NOTA", "FLY-NOTA", "NOTACONTROL"
                            If Not Imprime_nfse.WebService("Link Impressão RPS", "", link, False) Then
                                link = ""
                                MsgBox("URL para Impressão da NFS-e não Configurada!" & vbCrLf & "Será Impresso o Relatório Padrão NFS-e." & vbCrLf & "Verifique as Configurações." & vbCrLf & "[Menu / NFSe / WebServices].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            End If

                    End Select
                End If

                ' Each provider name selects a layout file or a web page. There is no Case Else,
                ' so an unlisted name reaches the end without printing anything or showing a
                ' message.
                Select Case Ds_Software_NFSE
                    Case "ABACO"
                        Call Centra_Relatorio("rel_RPS_ABACO.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "ABASE"
                        Call Centra_Relatorio("rel_RPS_Santo_Angelo_RS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "AGILI"
                        Call Centra_Relatorio("rel_RPS_AGILI.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "AGILI BLUE", "AGILI BLUE - CORE"
                        Call Centra_Relatorio("rel_RPS_AGILI_BLUE.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "BOA-NOTA"
                        ' Pre-RPS always uses the local layout. In final mode the local layout is
                        ' also used when Nr_CNPJ_Filial is not numeric or no link was obtained.
                        ' Otherwise the user may open the e-mail form, and the municipal portal is
                        ' opened with the branch CNPJ, Nr_Documento_RPS and Ds_Codigo_RPS in the
                        ' query string.
                        If frm_Chamou = Me.Name & "_Pre_RPS" Then
                            Call Centra_Relatorio("rel_RPS_BOANOTA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                        Else
                            If Not IsNumeric(Nr_CNPJ_Filial) Then
                                Call Centra_Relatorio("rel_RPS_BOANOTA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            ElseIf Trim(link) = "" Then
                                Call Centra_Relatorio("rel_RPS_BOANOTA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Else
                                If MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                                    Call Centra_Pesquisa_Sem_Maximizar(frm_Email)
                                End If
                                System.Diagnostics.Process.Start("http://isscuritiba.curitiba.pr.gov.br/portalnfse/Default.aspx?doc=" & Nr_CNPJ_Filial & "&num=" & Nr_Documento_RPS & "&cod=" & Ds_Codigo_RPS)
                            End If
                        End If
                    Case "CONSIST e.ISS"
                        ' There is no layout fallback here. Without a stored link, the method ends
                        ' silently. An empty Cod_Lancamento_RPS becomes 0 in the filter.
                        Dim Arquivo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_LINK_IMPRESSAO_RPS_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " + If(Cod_Lancamento_RPS = "", "0", Cod_Lancamento_RPS) + " AND CD_EMPRESA = " + CStr(Codigo_Empresa) + " AND CD_FILIAL = " + CStr(Codigo_Filial), "", "")
                        If Trim(Arquivo) = "" Then
                            Exit Sub
                        End If
                        System.Diagnostics.Process.Start(Arquivo)
                    Case "DSFNET"
                        Call Centra_Relatorio("rel_RPS_DSFNET.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "DUETO"
                        Call Centra_Relatorio("rel_RPS_DUETO.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "EQUIPLANO"
                        ' The barcode image is written to NFe\Imagens\Barras_ with Sessao_ID only
                        ' when a verification code exists. The layout is printed either way. CLng
                        ' is valid here because lbl_Cod was checked as numeric earlier.
                        If Trim(Ds_Codigo_RPS) <> "" Then
                            Dim nfe As New nfe
                            Call nfe.Gera_Codigo_BarraNFSE(CLng(lbl_Cod.Text), Ds_Codigo_RPS, My.Application.Info.DirectoryPath & "\NFe\Imagens\Barras_" & Sessao_ID & ".jpeg")
                        End If
                        Call Centra_Relatorio("rel_RPS_EQUIPLANO.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "FINTELISS"
                        Call Centra_Relatorio("rel_RPS_FINTELISS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "FLY-NOTA"
                        ' Same pattern as BOA-NOTA: pre-RPS or an empty link prints the local
                        ' layout, and a link leads to the online page.
                        If frm_Chamou = Me.Name & "_Pre_RPS" Then
                            Call Centra_Relatorio("rel_RPS_FLYNOTA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                        Else
                            If Trim(link) = "" Then
                                Call Centra_Relatorio("rel_RPS_FLYNOTA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Else
                                ' Each status text is followed by DoEvents so the main form
                                ' repaints before the database lookup runs. The client's
                                ' X_ENVIAR_BOLETO_PDF flag decides whether the boleto image is
                                ' opened for this launch. txt_Cliente goes through Val, so blank
                                ' text looks up entity 0.
                                frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Boleto."
                                Application.DoEvents()
                                If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_BOLETO_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & CStr(CLng(Val(txt_Cliente.Text))), "", "")) Then
                                    Call Abrir_Imagem_Boleto("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text, CInt(lbl_Cod.Text))
                                End If
                                If MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                                    Call Centra_Pesquisa_Sem_Maximizar(frm_Email)
                                End If
                                frm_Principal.st_Status.Text = "Aguarde... Verificando Ambiente NFS-e."
                                Application.DoEvents()
                                ' NR_AMBIENTE from the branch's NFS-e configuration chooses the
                                ' address: 1 opens the page without the -test suffix, and any
                                ' other value opens the -test page. Both pass Nr_Documento_RPS and
                                ' Ds_Codigo_RPS.
                                If CDbl(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_AMBIENTE", "TBL_NFSE_CONFIGURACOES", "CD_EMPRESA = " & CStr(Codigo_Empresa) & " AND CD_FILIAL = " & CStr(Codigo_Filial), "", "")) = 1 Then
                                    System.Diagnostics.Process.Start("https://e-gov.betha.com.br/e-nota/rel_nfse.faces?iNotas=" & Nr_Documento_RPS & "&numeroVerificacao=" & Ds_Codigo_RPS & "&local=V")
                                Else
                                    System.Diagnostics.Process.Start("https://e-gov.betha.com.br/e-nota-test/rel_nfse.faces?iNotas=" & Nr_Documento_RPS & "&numeroVerificacao=" & Ds_Codigo_RPS & "&local=V")
                                End If
                            End If
                        End If
                    Case "GINFES", "GINFES-FORTALEZA"
                        Call Centra_Relatorio("rel_RPS_GINFES.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "GOVBR"
                        Call Centra_Relatorio("rel_RPS_GOVBR.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "GOV-DIGITAL"
                        Call Centra_Relatorio("rel_RPS_GOV_DIGITAL.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "GOVERNA"
                        Call Centra_Relatorio("rel_RPS_GOVERNA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "IPM WS"
                        ' Opens the print page directly, using the protocol number from
                        ' ed_NrProtocoloNFE and Cod_Cidade_NFSe. No layout or stored link is
                        ' involved.
                        System.Diagnostics.Process.Start("https://www.nfs-e.net/datacenter/include/nfw/nfw_imprime_notas.php?codauten=" & ed_NrProtocoloNFE.Text & "&cidade_base=" & Cod_Cidade_NFSe)
                    Case "INFISC"
                        Call Centra_Relatorio("rel_RPS_INFISC.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "ISSINTEL"
                        Call Centra_Relatorio("rel_RPS_ISSINTEL.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "ISSNET"
                        Call Centra_Relatorio("rel_RPS_ISSNET.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "ISS ONLINE"
                        ' Behaves like the CONSIST e.ISS case: the link is read from the record,
                        ' and a blank value ends the method without a message.
                        Dim Arquivo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_LINK_IMPRESSAO_RPS_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " + If(Cod_Lancamento_RPS = "", "0", Cod_Lancamento_RPS) + " AND CD_EMPRESA = " + CStr(Codigo_Empresa) + " AND CD_FILIAL = " + CStr(Codigo_Filial), "", "")
                        If Trim(Arquivo) = "" Then
                            Exit Sub
                        End If
                        System.Diagnostics.Process.Start(Arquivo)
                    Case "MGM"
                        Call Centra_Relatorio("rel_RPS_MGM.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "MODERNA"
                        Call Centra_Relatorio("rel_RPS_MODERNO.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "NOTACONTROL" 'NOTACONTROL-ES
                        If frm_Chamou = Me.Name & "_Pre_RPS" Then
                            Call Centra_Relatorio("rel_RPS_NOTACONTROL.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                        Else
                            If Trim(link) = "" Then
                                Call Centra_Relatorio("rel_RPS_NOTACONTROL.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Else
                                ' The e-mail prompt comes before Get_Link_NFSe, which receives the
                                ' certificate name, the software name and the link obtained from
                                ' WebService above.
                                If MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                                    Call Centra_Pesquisa_Sem_Maximizar(frm_Email)
                                End If
                                Call Imprime_nfse.Get_Link_NFSe(Ds_Nome_Certificado, Ds_Software_NFSE, link, 0L)
                            End If
                        End If

                    ' Both providers share one layout.
                    Case "NOTA LEGAL", "BHSISS"
                        Call Centra_Relatorio("rel_RPS_NOTA_LEGAL.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "PUBLICA"
                        Call Centra_Relatorio("rel_RPS_PUBLICA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "SIMPLISS"
                        Call Centra_Relatorio("rel_RPS_SIMPLISS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "WEBISS"
                        Call Centra_Relatorio("rel_RPS_WEBISS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "SIGISS"
                        Call Centra_Relatorio("rel_RPS_SIG_ISS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "THEMA"
                        Call Centra_Relatorio("rel_RPS_THEMA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "ELOTECH"
                        Call Centra_Relatorio("rel_RPS_ELOTECH.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "FISS-LEX"
                        Call Centra_Relatorio("rel_RPS_FISS_LEX.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "E-TRANSPARENCIA"
                        Call Centra_Relatorio("rel_rps_ETRANSPARENCIA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "SMARAPD"
                        Call Centra_Relatorio("rel_RPS_SMARAPD.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "PRÓPRIO DO MUNICÍPIO"
                        ' Matches on the municipality code held by Imprime_nfse, not on
                        ' cdRaisMunicipio as the integracaoPE branch does. A code not listed here
                        ' prints nothing.
                        Select Case Imprime_nfse.Cod_Rais_Municipio
                            Case "3506508"
                                Call Centra_Relatorio("rel_RPS_Birigui_SP.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Case "4307005"
                                Call Centra_Relatorio("rel_RPS_Erechim_RS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Case "4108304"
                                Call Centra_Relatorio("rel_RPS_Foz_Iguacu_PR.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Case "5208707"
                                Call Centra_Relatorio("rel_RPS_Goiania_GO.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Case "3136702"
                                Call Centra_Relatorio("rel_RPS_Juiz_Fora.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Case "4115200"
                                Call Centra_Relatorio("rel_RPS_Maringa_PR.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Case "2408102"
                                Call Centra_Relatorio("rel_RPS_Natal_RN.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Case "3534401"
                                Call Centra_Relatorio("rel_RPS_Osasco_SP.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Case "3534708"
                                Call Centra_Relatorio("rel_RPS_Ourinhos_SP.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Case "2611606"
                                Call Centra_Relatorio("rel_RPS_Recife_PE.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Case "1600600"
                                Call Centra_Relatorio("rel_RPS_Santana_AP.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Case "2927408"
                                Call Centra_Relatorio("rel_RPS_Salvador_BA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Case "4318705"
                                Call Centra_Relatorio("rel_RPS_Sao_Leopoldo_RS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Case "3205002"
                                Call Centra_Relatorio("rel_RPS_Serra_ES.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Case "3550308"
                                Call Centra_Relatorio("rel_RPS_SAO_PAULO_SP.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                        End Select
                End Select
            End If

        Catch Ex As Exception
            ' The message passed to Trata_Erros gets the method name appended. PDFs already
            ' deleted above stay deleted when a later step fails.
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
