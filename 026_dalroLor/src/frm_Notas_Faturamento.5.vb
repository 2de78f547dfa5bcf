' Prints or opens the service-invoice (RPS/NFS-e) document for the entry shown on the billing
' form. Relatorio_RPS first stops when lbl_RPS shows a lot that was not received, not processed or
' processed with an error. It then makes sure the entry is saved, records in frm_Chamou whether
' this is an RPS or pre-RPS print, removes stale session PDFs and sets the shared report formula.
' Finally it branches on the NFS-e setup (_configuracaoNfse, integracaoPE, Ds_Software_NFSE) to
' open a stored link or web portal, or to open a .lay report layout through Centra_Relatorio. Any
' exception goes to Trata_Erros with the method name.
Imports ADODB
Imports System.Data.OleDb
Imports System.IO
Imports System.Windows.Forms.MaskedTextBox
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports System.Windows.Interop
Imports System.Xml.Serialization
Imports Newtonsoft.Json
Imports nMivorio.ServicosBancarios.Servico
Imports dalroLor.BD
Imports dalroLor.Entities.NotaFiscal.Entities
Imports Mivorio.Design.Utilitarios
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD.Bibliotecas
Imports Mivorio.Empresarial.BD.Configuracao
Imports Mivorio.Empresarial.Entities.Notas_Fiscais.Entities
Imports Mivorio.Empresarial.Entities.NotaFiscal.Dtos
Imports Mivorio.Empresarial.IntegracaoApiPE.Entidades
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Entities
Imports Mivorio.Empresarial.Negocios.NotaFiscal
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresaria.DBO
Imports Mivorio.Empresarial.Integracao

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

#Region "Blocos de Notas"

    ''' <summary>
    ''' Entry point for printing the RPS of the current entry; the branches below end either in a
    ''' message, a browser or handler launch through Process.Start, or a Centra_Relatorio call.
    ''' </summary>
    Private Sub Relatorio_RPS()

        Try

            ' A Label's ToString returns the type name followed by its Text, so IndexOf finds the
            ' status text. The ElseIf chain is checked in order and the first matching status ends
            ' the method with a message.
            If lbl_RPS.ToString.IndexOf("LOTE NFS-e NÃO RECEBIDO") >= 0 Then

                MsgBox("LOTE NFS-e NÃO RECEBIDO." & vbNewLine & "IMPOSSÍVEL IMPRIMIR RPS!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Exit Sub

            ElseIf lbl_RPS.ToString.IndexOf("LOTE NFS-e NÃO PROCESSADO") >= 0 AndAlso _configuracaoNfse.UtilizaApi <> Enums.Faturamento.ETipoApiNfse.ISSOnlineApi Then

                MsgBox("LOTE NFS-e NÃO PROCESSADO." & vbNewLine & "IMPOSSÍVEL IMPRIMIR RPS!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Exit Sub

            ElseIf lbl_RPS.ToString.IndexOf("LOTE NFS-e NÃO PROCESSADO") >= 0 AndAlso _configuracaoNfse.UtilizaApi = Enums.Faturamento.ETipoApiNfse.ISSOnlineApi Then

                MsgBox("O LOTE NFS-e FOI RECEBIDO MAS AINDA NÃO FOI PROCESSADO. AGUARDE UM MOMENTO E FAÇA UMA CONSULTA DE SITUAÇÃO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Exit Sub

            ElseIf lbl_RPS.ToString.IndexOf("LOTE NFS-e PROCESSADO COM ERRO") >= 0 Then

                MsgBox("LOTE NFS-e PROCESSADO COM ERRO." & vbNewLine & "IMPOSSÍVEL IMPRIMIR RPS!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Exit Sub

            Else

                ' When lbl_Cod holds no numeric code, Gravar(0) is tried once, and the re-check
                ' stops the print if the code is still not numeric. Every filter built later
                ' concatenates lbl_Cod.Text into SQL or report formulas, so it must be numeric
                ' from here on.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
                Else
                    ' With an existing code, saving is only offered when the user's X_ALTERAR
                    ' permission is True and btn_Editar is disabled. Answering No still prints
                    ' from what is already stored.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If Not btn_Editar.Enabled Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            End If
                        End If
                    End If
                End If

                'Apagando arquivo que já existe
                Atualizar_Menu_Status("Aguarde... Configurando Relatório.")

                ' The suffix chosen here is what the later checks against Me.Name & "_RPS" and
                ' Me.Name & "_Pre_RPS" compare with, so it must be set before the provider
                ' dispatch.
                If _statusLancamento = Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.RPS Then
                    frm_Chamou = Me.Name & "_RPS"
                Else
                    frm_Chamou = Me.Name & "_Pre_RPS"
                End If

                ' Each PDF name is keyed by Sessao_ID, so only this session's leftovers are
                ' deleted; for example, Sessao_ID 7 removes "Danfe_7.pdf". The File.Exists check
                ' comes first so that an absent file is simply skipped.
                If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF" & "\" & "Danfe_" & Sessao_ID & ".pdf") Then
                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF" & "\" & "Danfe_" & Sessao_ID & ".pdf")
                End If

                ' Unlike the others, this boleto file lives under \Arquivos and also carries the
                ' entry code, e.g. code 1520 with session 7 gives "Boleto_1520_7.pdf".
                If File.Exists(My.Application.Info.DirectoryPath & $"\Arquivos\Boleto_{lbl_Cod.Text}_" & Sessao_ID & ".pdf") Then
                    System.IO.File.Delete(My.Application.Info.DirectoryPath & $"\Arquivos\Boleto_{lbl_Cod.Text}_" & Sessao_ID & ".pdf")
                End If

                If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF" & "\" & "Dacte_" & Sessao_ID & ".pdf") Then
                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF" & "\" & "Dacte_" & Sessao_ID & ".pdf")
                End If

                If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF" & "\" & "Boleto_" & Sessao_ID & ".pdf") Then
                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF" & "\" & "Boleto_" & Sessao_ID & ".pdf")
                End If

                If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF" & "\" & "Danfe_ONLINE_" & Sessao_ID & ".pdf") Then
                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF" & "\" & "Danfe_ONLINE_" & Sessao_ID & ".pdf")
                End If

                If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF" & "\" & "NFSE_" & Sessao_ID & ".pdf") Then
                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF" & "\" & "NFSE_" & Sessao_ID & ".pdf")
                End If

                ' The formula is set before any branch, so every report path below sees the
                ' current entry; for lbl_Cod "1520" it reads
                ' "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = 1520".
                Ds_Formula_Relatorio = "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & lbl_Cod.Text

                'Verifica Qual Solução de NFS-e está sendo Utilizado.
                If _configuracaoNfse?.UtilizaApi = Enums.Faturamento.ETipoApiNfse.DocFiscais Then
                    ' ObterNotaFiscal may return Nothing; ?. then gives Nothing and IsNullOrEmpty
                    ' is True, so printing falls through to the normal paths when no stored link
                    ' exists.
                    Dim urlNfse = _faturamentoRepositorio.ObterNotaFiscal(txt_Codigo.Text)?.LinkNfse
                    If Not String.IsNullOrEmpty(urlNfse) Then
                        _visualizacaoWebServico.VisualizarNFSeDocFiscais(_bancoContexto.ObterNovaConexao(), lbl_Cod.Text, txt_Cliente.Text, urlNfse, True)
                        Exit Sub
                    End If

                End If

                ' In this branch a stored print link always wins. Only without one does it fall
                ' back to a layout, and it returns without reaching the provider dispatch below.
                If integracaoPE = True Then

                    ' IIf turns an empty Cod_Lancamento_RPS into 0, e.g. company 1 and branch 2
                    ' give "CD_LANCAMENTO = 0 AND CD_EMPRESA = 1 AND CD_FILIAL = 2". That filter
                    ' matches no entry with code 0, so the lookup yields no link.
                    Dim strLink As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_LINK_IMPRESSAO_RPS_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & IIf(Cod_Lancamento_RPS = "", "0", Cod_Lancamento_RPS) & " AND CD_EMPRESA = " & Codigo_Empresa & " AND " & "CD_FILIAL = " & Codigo_Filial, "", "")

                    If Not String.IsNullOrWhiteSpace(Trim(strLink)) Then
                        Process.Start(strLink)
                    Else
                        Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

                        ' For a municipality's own system, the layout name comes from
                        ' cdRaisMunicipio. This differs from the dispatch further down, which
                        ' reads objnFe.Cod_Rais_Municipio.
                        If Ds_Software_NFSE = "PRÓPRIO DO MUNICÍPIO" Then
                            Centra_Relatorio($"rel_RPS_{cdRaisMunicipio}.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                        Else
                            ' The layout name is derived from the software name: for a
                            ' hypothetical "ABC-X 1.0", spaces become "_" giving "ABC-X_1.0", then
                            ' "-" and "." are removed, giving "rel_RPS_ABCX_10.lay". A name
                            ' without a matching layout file only fails inside Centra_Relatorio.
                            Centra_Relatorio("rel_RPS_" & Ds_Software_NFSE.Replace(" ", "_").Replace("-", "").Replace(".", "") & ".lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                        End If
                    End If

                    Exit Sub

                Else
                    Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

                    ' The connection object is filled with the main form's session state (user,
                    ' period, UF, database connections, company, branch, user code, UI elements
                    ' and proxy) so that the nfse object built next works in the same context.
                    Dim DadosConexao As New jalneMex.Conexao

                    DadosConexao.Ds_Usuario = frm_Principal.st_Usuario.Text
                    DadosConexao.Ds_Periodo = frm_Principal.st_Periodo.Text
                    DadosConexao.Ds_UF = frm_Principal.st_UF.Text
                    DadosConexao.st_Status_Principal = frm_Principal.st_Status
                    DadosConexao.Tag_Exportacao = ""
                    DadosConexao.frm_Pai_Principal = frm_Principal
                    DadosConexao.CnBanco_Principal = CnBanco
                    DadosConexao.CnBanco_Log_Principal = CnBanco_Log
                    DadosConexao.X_Database_Log_Principal = X_Database_Log
                    DadosConexao.Codigo_Empresa_Principal = Codigo_Empresa
                    DadosConexao.Codigo_Filial_Principal = Codigo_Filial
                    DadosConexao.Codigo_Usuario_Principal = Codigo_Usuario
                    DadosConexao.ErrorProvider_Principal = frm_Principal.ErrorProvider
                    DadosConexao.img_Menus_Principal = frm_Principal.img_Menus
                    DadosConexao.sta_Menu_Principal = frm_Principal.sta_Menu
                    DadosConexao.Proxy_Principal = Get_Proxy()

                    Dim objnFe As New jalneMex.nfse(DadosConexao)

                    objnFe.Nr_Documento = ed_Documento.Text
                    objnFe.Cod_Lancamento = lbl_Cod.Text

                    ' The certificate is only needed outside the three listed software names and
                    ' when a configuration exists whose API type is not LoteRpsPsNet. AndAlso
                    ' short-circuits, so the Nothing check guards the later dereference.
                    If Not Funcoes.Contains(Ds_Software_NFSE, {"SIGISS", "SIMPLISS", "AGILI BLUE - CORE"}) AndAlso Not IsNothing(_configuracaoNfse) AndAlso _configuracaoNfse.UtilizaApi <> Enums.Faturamento.ETipoApiNfse.LoteRpsPsNet Then
                        ' An empty cached Ds_Nome_Certificado triggers Busca_Nome_X509. A name
                        ' found there stays in the shared variable for later calls, and an empty
                        ' result stops the print without a message.
                        If Trim(Ds_Nome_Certificado) = "" Then
                            Ds_Nome_Certificado = objnFe.Busca_Nome_X509

                            If Trim(Ds_Nome_Certificado) = "" Then
                                Exit Sub
                            End If
                        End If

                        objnFe.Ds_Nome_Certificado = Ds_Nome_Certificado
                    End If

                    Dim r_WebService As String = ""

                    ' The print link is only fetched for a final RPS and the three listed software
                    ' names. On failure r_WebService is reset to empty, so those cases fall back
                    ' to their layout after the warning.
                    If Variaveis.frm_Chamou = Me.Name & "_RPS" Then

                        Select Case Ds_Software_NFSE

                            Case "BOA-NOTA", "FLY-NOTA", "NOTACONTROL"

                                If Not objnFe.WebService("Link Impressão RPS", "", r_WebService, False) Then
                                    r_WebService = ""
                                    MsgBox("URL para Impressão da NFS-e não Configurada!" & vbNewLine & "Será Impresso o Relatório Padrão NFS-e." & vbNewLine & "Verifique as Configurações." & vbNewLine & "[Menu / NFSe / WebServices].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                End If

                        End Select

                    End If

                    ' Main dispatch on the NFS-e software name. Most names map straight to a .lay
                    ' layout, some open a link or portal instead, and a name not listed here opens
                    ' nothing, although the print configuration form was already called above.
                    Select Case Ds_Software_NFSE

                        Case "ABACO"
                            Centra_Relatorio("rel_RPS_ABACO.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "ABASE"
                            Centra_Relatorio("rel_RPS_Santo_Angelo_RS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "AGILI"
                            Centra_Relatorio("rel_RPS_AGILI.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "AGILI BLUE", "AGILI BLUE - CORE"
                            Centra_Relatorio("rel_RPS_AGILI_BLUE.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "BOA-NOTA"

                            ' The layout is used for a pre-RPS, a non-numeric branch CNPJ or an
                            ' empty print link. Only a final RPS with all of these present offers
                            ' the e-mail form and then opens the municipal portal built from the
                            ' CNPJ, Nr_Documento_RPS and Ds_Codigo_RPS.
                            If frm_Chamou = Me.Name & "_Pre_RPS" Then
                                Centra_Relatorio("rel_RPS_BOANOTA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            ElseIf Not IsNumeric(Nr_CNPJ_Filial) Then
                                Centra_Relatorio("rel_RPS_BOANOTA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            ElseIf Trim(r_WebService) = "" Then
                                Centra_Relatorio("rel_RPS_BOANOTA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Else
                                If MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    Centra_Pesquisa_Sem_Maximizar(frm_Email)
                                End If

                                Process.Start("http://isscuritiba.curitiba.pr.gov.br/portalnfse/Default.aspx?doc=" & Nr_CNPJ_Filial & "&num=" & Nr_Documento_RPS & "&cod=" & Ds_Codigo_RPS)
                            End If

                        Case "CENTI"
                            ' ObterNotaFiscal is queried twice: once to test for a link and once
                            ' to open it. When no link is stored, the layout is printed instead.
                            If String.IsNullOrEmpty(_faturamentoRepositorio.ObterNotaFiscal(txt_Codigo.Text)?.LinkNfse) Then
                                Centra_Relatorio("rel_RPS_CENTI.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                            Else
                                Process.Start(_faturamentoRepositorio.ObterNotaFiscal(txt_Codigo.Text).LinkNfse)
                            End If

                        Case "CONSIST e.ISS"

                            ' This uses the same lookup as the integration branch above. A blank
                            ' link ends the method silently, with no report as fallback.
                            Dim strLink As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_LINK_IMPRESSAO_RPS_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & IIf(Cod_Lancamento_RPS = "", "0", Cod_Lancamento_RPS) & " AND CD_EMPRESA = " & Codigo_Empresa & " AND " & "CD_FILIAL = " & Codigo_Filial, "", "")

                            If Trim(strLink) = "" Then Exit Sub

                            Process.Start(strLink)

                        Case "DSFNET"
                            Centra_Relatorio("rel_RPS_DSFNET.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "DUETO"
                            Centra_Relatorio("rel_RPS_DUETO.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "EQUIPLANO"

                            ' The barcode image is only generated when Ds_Codigo_RPS is non-blank.
                            ' It is written to a path keyed by Sessao_ID before the layout opens,
                            ' and the layout is printed either way.
                            If Trim(Ds_Codigo_RPS) <> "" Then
                                Call New nfe().Gera_Codigo_BarraNFSE(lbl_Cod.Text, Ds_Codigo_RPS, My.Application.Info.DirectoryPath & "\NFe\Imagens\Barras_" & Sessao_ID & ".jpeg")
                            End If

                            Centra_Relatorio("rel_RPS_EQUIPLANO.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "FINTELISS"
                            Centra_Relatorio("rel_RPS_FINTELISS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "FLY-NOTA"

                            If frm_Chamou = Me.Name & "_Pre_RPS" Then
                                Centra_Relatorio("rel_RPS_FLYNOTA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            ElseIf Trim(r_WebService) = "" Then
                                Centra_Relatorio("rel_RPS_FLYNOTA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Else
                                ' Setting the status text and calling DoEvents lets the main form
                                ' repaint its status bar before the database lookups and dialogs
                                ' that follow.
                                frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Boleto."
                                System.Windows.Forms.Application.DoEvents()

                                'Imprimir Boleto
                                Dim codigoCliente As Long
                                ' The boleto is only attached when txt_Cliente parses as a Long
                                ' and that client's X_ENVIAR_BOLETO_PDF flag is true. A
                                ' non-numeric client code skips the lookup entirely.
                                If Long.TryParse(txt_Cliente.Text, codigoCliente) AndAlso Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", "X_ENVIAR_BOLETO_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & codigoCliente.ToString(), "", "") = True Then
                                    Abrir_Imagem_Boleto("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text, lbl_Cod.Text)
                                End If

                                If MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    Centra_Pesquisa_Sem_Maximizar(frm_Email)
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Verificando Ambiente NFS-e."
                                System.Windows.Forms.Application.DoEvents()

                                ' NR_AMBIENTE is read per company and branch, and a value other
                                ' than 1 selects the test address. Both addresses receive
                                ' Nr_Documento_RPS and Ds_Codigo_RPS as query values.
                                If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_AMBIENTE", "TBL_NFSE_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND " & "CD_FILIAL = " & Codigo_Filial, "", "") = 1 Then 'Produção
                                    Process.Start("https://e-gov.betha.com.br/e-nota/rel_nfse.faces?iNotas=" & Nr_Documento_RPS & "&numeroVerificacao=" & Ds_Codigo_RPS & "&local=V")
                                Else 'Teste
                                    Process.Start("https://e-gov.betha.com.br/e-nota-test/rel_nfse.faces?iNotas=" & Nr_Documento_RPS & "&numeroVerificacao=" & Ds_Codigo_RPS & "&local=V")
                                End If

                            End If

                        Case "GINFES", "GINFES-FORTALEZA"
                            Centra_Relatorio("rel_RPS_GINFES.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "GOVBR"
                            Centra_Relatorio("rel_RPS_GOVBR.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "GOV-DIGITAL"
                            Centra_Relatorio("rel_RPS_GOV_DIGITAL.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "GOVERNA"
                            Centra_Relatorio("rel_RPS_GOVERNA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "IPM WS"
                            Dim linkWebService As String = String.Empty
                            Dim codigoVerificacao As String = String.Empty
                            ' This reads a fresh configuration from _nfseRepositorio instead of
                            ' using _configuracaoNfse. With API type Nao, the address comes from
                            ' ObterUrlImpressaoIPM; otherwise the branch's web service URL decides
                            ' between the link and a layout.
                            Dim configuracao = _nfseRepositorio.BuscarConfiguracao(Codigo_Empresa, Codigo_Filial)
                            If configuracao.UtilizaApi <> Enums.Faturamento.ETipoApiNfse.Nao Then
                                linkWebService = _filialRepositorio.ObterUrlWebServiceFilial(Codigo_Empresa, Codigo_Filial)

                                If Not String.IsNullOrEmpty(linkWebService) Then
                                    ' The verification code is preferred, and NR_PROTOCOLO_NFSE is
                                    ' only read when that field is empty. Both lookups use the
                                    ' same lancamento, company and branch filter as the other link
                                    ' lookups.
                                    codigoVerificacao = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_VERIFICACAO_NFSE", "TBL_NOTAS_FATURAMENTO", $"CD_LANCAMENTO = {IIf(Cod_Lancamento_RPS = "", "0", Cod_Lancamento_RPS)} AND CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}", "", "")
                                    If String.IsNullOrEmpty(codigoVerificacao) Then
                                        codigoVerificacao = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_PROTOCOLO_NFSE", "TBL_NOTAS_FATURAMENTO", $"CD_LANCAMENTO = {IIf(Cod_Lancamento_RPS = "", "0", Cod_Lancamento_RPS)} AND CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}", "", "")
                                    End If

                                    ' The base URL and the code are joined with no separator, so
                                    ' the configured address must already end where the code
                                    ' belongs.
                                    Process.Start($"{linkWebService}{codigoVerificacao}")
                                Else
                                    ' Without a configured URL, the layout name is taken from the
                                    ' series record's DescricaoNomeNotaVendas for txt_SerieNF, not
                                    ' from a fixed rel_RPS name.
                                    Dim serieNota = _filialRepositorio.ObterSerieNota(txt_SerieNF.Text)
                                    Centra_Relatorio(serieNota.DescricaoNomeNotaVendas, "RPS.", "Relatório de RPS", Nothing, "", 0)
                                End If
                            Else
                                Process.Start(ObterUrlImpressaoIPM(txt_Codigo.Text))
                            End If

                        Case "INFISC"
                            Centra_Relatorio("rel_RPS_INFISC.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "ISSINTEL"
                            Centra_Relatorio("rel_RPS_ISSINTEL.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "ISSNET"
                            Centra_Relatorio("rel_RPS_ISSNET.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "ISS ONLINE"

                            Dim strLink As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_LINK_IMPRESSAO_RPS_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & IIf(Cod_Lancamento_RPS = "", "0", Cod_Lancamento_RPS) & " AND CD_EMPRESA = " & Codigo_Empresa & " AND " & "CD_FILIAL = " & Codigo_Filial, "", "")

                            ' An empty link leaves the Select with no report. Nothing follows the
                            ' Select in this method, so this acts like the Exit Sub used in the
                            ' similar case above.
                            If Trim(strLink) = "" Then Exit Select

                            Process.Start(strLink)

                        Case "MGM"
                            Centra_Relatorio("rel_RPS_MGM.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "MODERNA"
                            Centra_Relatorio("rel_RPS_MODERNO.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "NOTACONTROL"

                            If frm_Chamou = Me.Name & "_Pre_RPS" Then
                                Centra_Relatorio("rel_RPS_NOTACONTROL.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            ElseIf Trim(r_WebService) = "" Then
                                Centra_Relatorio("rel_RPS_NOTACONTROL.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Else
                                If MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    Centra_Pesquisa_Sem_Maximizar(frm_Email)
                                End If

                                ' With a print link present, the link step is handed to
                                ' objnFe.Get_Link_NFSe using the cached certificate name, the
                                ' software name and the fetched address.
                                objnFe.Get_Link_NFSe(Ds_Nome_Certificado, Ds_Software_NFSE, r_WebService, 0)
                            End If

                        Case "NOTA LEGAL", "BHSISS"
                            Centra_Relatorio("rel_RPS_NOTA_LEGAL.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "PUBLICA"
                            Centra_Relatorio("rel_RPS_PUBLICA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "SIMPLISS"
                            Centra_Relatorio("rel_RPS_SIMPLISS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "WEBISS"
                            Centra_Relatorio("rel_RPS_WEBISS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "SIGISS"
                            Centra_Relatorio("rel_RPS_SIG_ISS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "THEMA"
                            Centra_Relatorio("rel_RPS_THEMA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "ELOTECH"
                            Centra_Relatorio("rel_RPS_ELOTECH.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "FISS-LEX"
                            Centra_Relatorio("rel_RPS_FISS_LEX.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "E-TRANSPARENCIA"
                            Centra_Relatorio("rel_rps_ETRANSPARENCIA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "SMARAPD"
                            Centra_Relatorio("rel_RPS_SMARAPD.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "SIAP"
                            Centra_Relatorio("rel_RPS_SIAP.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                        Case "PRÓPRIO DO MUNICÍPIO"
                            ' For a municipality's own system, the layout is chosen by the code
                            ' held in objnFe.Cod_Rais_Municipio. Each listed code has its own
                            ' layout, and an unlisted code opens no report and shows no message.
                            Select Case objnFe.Cod_Rais_Municipio
                                Case "4300406"  '"ALEGRETE - RS"
                                    Centra_Relatorio("rel_RPS_Alegrete_RS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                                Case "3506508"  '"BIRIGUI - SP"
                                    Centra_Relatorio("rel_RPS_Birigui_SP.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                                Case "4307005"  '"ERECHIM - RS"
                                    Centra_Relatorio("rel_RPS_Erechim_RS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                                Case "4108304"  '"FOZ DO IGUAÇU - PR"
                                    Centra_Relatorio("rel_RPS_Foz_Iguacu_PR.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                                Case "5208707"  '"GOIÂNIA - GO"
                                    Centra_Relatorio("rel_RPS_Goiania_GO.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                                Case "3136702"  '"JUIZ DE FORA - MG"
                                    Centra_Relatorio("rel_RPS_Juiz_Fora.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                                Case "4115200"  '"MARINGA - PR"
                                    Centra_Relatorio("rel_RPS_Maringa_PR.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                                Case "2408102"  '"NATAL - RN"
                                    Centra_Relatorio("rel_RPS_Natal_RN.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                                Case "3534401"  '"OSASCO - SP"
                                    Centra_Relatorio("rel_RPS_Osasco_SP.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                                Case "3534708"  '"OURINHOS - SP"
                                    Centra_Relatorio("rel_RPS_Ourinhos_SP.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                                Case "2611606"  '"RECIFE - PE"
                                    Centra_Relatorio("rel_RPS_Recife_PE.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                                Case "1600600"  '"SANTANA - AP"
                                    Centra_Relatorio("rel_RPS_Santana_AP.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                                Case "2927408"  '"SALVADOR - BA"
                                    Centra_Relatorio("rel_RPS_Salvador_BA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                                Case "4318705"  '"SÃO LEOPOLDO"
                                    Centra_Relatorio("rel_RPS_Sao_Leopoldo_RS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                                Case "3205002"  '"SERRA - ES"
                                    Centra_Relatorio("rel_RPS_Serra_ES.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                                Case "3550308"  '"SÃO PAULO"
                                    Centra_Relatorio("rel_RPS_SAO_PAULO_SP.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                            End Select

                    End Select

                End If

            End If

        Catch Ex As Exception
            ' Every exception in the method ends here. The message and the method name are passed
            ' to Trata_Erros, so a failed print does not propagate to the caller.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
