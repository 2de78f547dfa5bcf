' Prints or opens the RPS/NFS-e document for the billing note shown on the form. Relatorio_RPS
' first stops when the RPS status label reports a lote that was not received, not processed or
' processed with an error. It then makes sure the note is saved, sets frm_Chamou to choose between
' the issued RPS and its preview, clears session-scoped PDFs and sets the report formula. Finally
' it either opens a print link stored for the note or renders a .lay layout through
' Centra_Relatorio. The choice depends on _configuracaoNfse.UtilizaApi, the integracaoPE flag and
' the software name in Ds_Software_NFSE, and all errors go to Trata_Erros.
Imports System.IO
Imports System.Windows.Forms
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities.Configuracoes
Imports Mivorio.Empresarial.Entities.Configuracoes.[Enum]
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.TalsaRo.Contratos
Imports Mivorio.Empresarial.TalsaRo.Dto
Imports Mivorio.Empresarial.TalsaRo.Visualizacao
Imports System.Linq

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entry point for printing the RPS. It relies on form fields such as lbl_Cod, txt_Codigo,
    ''' txt_Cliente and txt_SerieNF, and on shared values such as Sessao_ID, Codigo_Empresa,
    ''' Codigo_Filial, Cod_Lancamento_RPS and Ds_Software_NFSE. Every exit is either an early Exit
    ''' Sub after a message, a launched link or a Centra_Relatorio call.
    ''' </summary>
    Private Sub Relatorio_RPS()
        Try
            ' The three status phrases are searched in this order, and the first one found decides
            ' the outcome. Text from lbl_RPS that contains none of them lets printing continue.
            If lbl_RPS.ToString.IndexOf("LOTE NFS-e NÃO RECEBIDO") >= 0 Then
                MsgBox("LOTE NFS-e NÃO RECEBIDO." + vbNewLine + "IMPOSSÍVEL IMPRIMIR RPS!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            ElseIf lbl_RPS.ToString.IndexOf("LOTE NFS-e NÃO PROCESSADO") >= 0 Then
                ' Both branches end the method. A UtilizaApi value of 3 only changes the message,
                ' which asks the user to wait and run a status query instead of saying printing is
                ' impossible.
                If _configuracaoNfse.UtilizaApi <> 3 Then
                    MsgBox("LOTE NFS-e NÃO PROCESSADO." + vbNewLine + "IMPOSSÍVEL IMPRIMIR RPS!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                Else
                    MsgBox("O LOTE NFS-e FOI RECEBIDO MAS AINDA NÃO FOI PROCESSADO. AGUARDE UM MOMENTO E FAÇA UMA CONSULTA DE SITUAÇÃO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            ElseIf lbl_RPS.ToString.IndexOf("LOTE NFS-e PROCESSADO COM ERRO") >= 0 Then
                MsgBox("LOTE NFS-e PROCESSADO COM ERRO." + vbNewLine + "IMPOSSÍVEL IMPRIMIR RPS!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' A non-numeric lbl_Cod means the note has no stored code yet, so Gravar(0) is tried
            ' first. If the code is still not numeric afterwards, printing stops, because the code
            ' is later placed in the report formula and in file names.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes("X_ALTERAR").Value = True AndAlso Not btn_Editar.Enabled Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If
            End If
            ' DoEvents lets the status bar text repaint before the slower file and report work
            ' starts.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            ' The text is compared with the number 2 through VB conversion, so "2" selects the
            ' issued RPS. For a form named frm_Notas_Faturamento_NFSe, frm_Chamou becomes
            ' "frm_Notas_Faturamento_NFSe_RPS"; any other status gives
            ' "frm_Notas_Faturamento_NFSe_Pre_RPS". The later checks on Variaveis.frm_Chamou
            ' compare against these exact strings.
            If ed_Status.Text = 2 Then
                frm_Chamou = Me.Name & "_RPS"
            Else
                frm_Chamou = Me.Name & "_Pre_RPS"
            End If
            ' Output files from earlier prints in this session are removed by name. For example,
            ' with Sessao_ID 17 the name is RelatoriosPDF\Danfe_17.pdf. The boleto under Arquivos
            ' also carries the note code, for example Arquivos\Boleto_125_17.pdf.
            If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
            End If
            If File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\Boleto_" & lbl_Cod.Text & "_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\Arquivos\Boleto_" & lbl_Cod.Text & "_" & Sessao_ID & ".pdf")
            End If
            If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf")
            End If
            If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf")
            End If
            If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf")
            End If
            If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\NFSE_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\NFSE_" & Sessao_ID & ".pdf")
            End If
            ' The selection formula ties the report to this note. For example, lbl_Cod "125" gives
            ' "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = 125". It is set before any branch, so every
            ' layout rendered below gets it.
            Ds_Formula_Relatorio = "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & lbl_Cod.Text

            ' The null-conditional operators make a missing configuration or a missing note end up
            ' as Nothing, and Nothing counts as empty here. When a link exists it is shown through
            ' VisualizarNFSeDocFiscais and the method ends. Otherwise the normal path continues.
            If _configuracaoNfse?.UtilizaApi = 5 Then
                Dim urlNfse = _faturamentoRepositorio.ObterNotaFiscal(txt_Codigo.Text)?.LinkNfse
                If Not String.IsNullOrEmpty(urlNfse) Then
                    _visualizacaoWebServico.VisualizarNFSeDocFiscais(_contexto.ObterNovaConexao(), lbl_Cod.Text, txt_Cliente.Text, urlNfse, True)
                    Exit Sub
                End If
            End If

            ' This path reads the stored print link for Cod_Lancamento_RPS within the current
            ' company and branch. An empty Cod_Lancamento_RPS is replaced by 0 so the WHERE clause
            ' stays valid SQL.
            If integracaoPE Then
                Dim urlNfseRps = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_LINK_IMPRESSAO_RPS_NFSE", "TBL_NOTAS_FATURAMENTO", $"CD_LANCAMENTO = {If(Cod_Lancamento_RPS = "", "0", Cod_Lancamento_RPS)} AND CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}", "", "")
                ' Trim handles a blank stored value, and any non-blank value is launched as is
                ' through the shell.
                If Not String.IsNullOrWhiteSpace(Trim(urlNfseRps)) Then
                    System.Diagnostics.Process.Start(urlNfseRps)
                Else
                    ' The print settings form is shown before either layout is rendered.
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
                    ' This name selects the layout by the municipality code held in
                    ' cdRaisMunicipio.
                    If Ds_Software_NFSE = "PRÓPRIO DO MUNICÍPIO" Then
                        Call Centra_Relatorio("rel_RPS_" & cdRaisMunicipio & ".lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Else
                        ' The layout name is derived from the software name: spaces become "_",
                        ' then "-" and "." are removed. For example, "X Y-Z.1" gives "X_Y-Z.1",
                        ' then "X_YZ.1", then "rel_RPS_X_YZ1.lay". A name such as "A - B" gives
                        ' "A__B", with two underscores.
                        Call Centra_Relatorio("rel_RPS_" & Ds_Software_NFSE.Replace(" ", "_").Replace("-", "").Replace(".", "") & ".lay", "RPS.", "Relatório de RPS", Nothing, "", 0)

                    End If
                End If

            Else
                ' Without that integration, the software name picks the layout or link in the
                ' Select below.
                Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
                ''Instância A Classe Bloco Q
                Dim Bloco_NFSe_Relatorio As jalneMex.nfse
                ' The connection object passes the main form's status bar, user, period, UF,
                ' database connections, company, branch, user code, error provider, menus and
                ' proxy to the nfse object.
                Dim Instancia_Bloco_NFSe_Relatorio = New jalneMex.Conexao With {
                    .Ds_Usuario = frm_Principal.st_Usuario.Text,
                    .Ds_Periodo = frm_Principal.st_Periodo.Text,
                    .Ds_UF = frm_Principal.st_UF.Text,
                    .st_Status_Principal = frm_Principal.st_Status,
                    .Tag_Exportacao = "",
                    .frm_Pai_Principal = frm_Principal,
                    .CnBanco_Principal = CnBanco,
                    .CnBanco_Log_Principal = CnBanco_Log,
                    .X_Database_Log_Principal = X_Database_Log,
                    .Codigo_Empresa_Principal = Codigo_Empresa,
                    .Codigo_Filial_Principal = Codigo_Filial,
                    .Codigo_Usuario_Principal = Codigo_Usuario,
                    .ErrorProvider_Principal = frm_Principal.ErrorProvider,
                    .img_Menus_Principal = frm_Principal.img_Menus,
                    .sta_Menu_Principal = frm_Principal.sta_Menu,
                    .Proxy_Principal = Get_Proxy()
                }
                ' Cod_Lancamento is later converted to Double for the NotasFaturamento lookups, so
                ' it has to hold the numeric code already checked above.
                Bloco_NFSe_Relatorio = New jalneMex.nfse(Instancia_Bloco_NFSe_Relatorio) With {
                    .Nr_Documento = ed_Documento.Text,
                    .Cod_Lancamento = lbl_Cod.Text
                }

                ' The BOA-NOTA, FLY-NOTA and NOTACONTROL branches treat an empty value here as "no print
                ' link" and fall back to the layout. It stays empty in preview mode and is cleared
                ' again when the lookup fails.
                Dim Ds_Senha_NFS As String = ""
                'Se For Mostrar o Relatório do RPS, Deve Verificar se Possui Link de Impressão Web Para Uma Determinada NFS-e.
                '[BOA NOTA, FLY NOTA E NOTACONTROL]
                If Variaveis.frm_Chamou = Me.Name & "_RPS" Then
                    ' This lookup runs only for the issued RPS, so in preview Ds_Senha_NFS stays
                    ' empty and the branches below fall back to their layouts. When WebService
                    ' returns False, the value is reset and the user is told the standard layout
                    ' will be printed.
                    Select Case Ds_Software_NFSE
                        Case "BOA-NOTA", "FLY-NOTA", "NOTACONTROL"
                            If Not Bloco_NFSe_Relatorio.WebService("Link Impressão RPS", "", Ds_Senha_NFS, False) Then
                                Ds_Senha_NFS = ""
                                MsgBox("URL para Impressão da NFS-e não Configurada!" & vbNewLine &
                                "Será Impresso o Relatório Padrão NFS-e." & vbNewLine &
                                "Verifique as Configurações." & vbNewLine &
                                "[Menu / NFSe / WebServices].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            End If
                    End Select
                End If
                ' Dispatch on the exact software name. A name with no matching Case does nothing:
                ' no report, no link and no message.
                Select Case Ds_Software_NFSE
                    Case "ABACO"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_ABACO.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "ABASE"
                        ' This label uses a layout named after a city rather than after the label.
                        Call Centra_Relatorio("rel_RPS_Santo_Angelo_RS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "AGILI"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_AGILI.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    ' Both labels share one layout.
                    Case "AGILI BLUE", "AGILI BLUE - CORE"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_AGILI_BLUE.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "CONSIST e.ISS"
                        ' The stored print link is read as in the integration path. When it is
                        ' blank, Exit Select leaves without printing anything, since there is no
                        ' layout fallback here.
                        Dim urlNfseRps = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_LINK_IMPRESSAO_RPS_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & If(Cod_Lancamento_RPS = "", "0", Cod_Lancamento_RPS) & " AND " &
                        "CD_EMPRESA = " & Codigo_Empresa & " AND " & "CD_FILIAL = " & Codigo_Filial, "", "")
                        If Trim(urlNfseRps) = "" Then
                            Exit Select
                        End If
                        System.Diagnostics.Process.Start(urlNfseRps)
                    Case "DSFNET"
                        Call Centra_Relatorio("rel_RPS_DSFNET.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "DUETO"
                        Call Centra_Relatorio("rel_RPS_DUETO.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "ELOTECH"
                        Call Centra_Relatorio("rel_RPS_ELOTECH.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "E-TRANSPARENCIA"
                        Call Centra_Relatorio("rel_rps_ETRANSPARENCIA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "EQUIPLANO"
                        ' The barcode image is generated only when Ds_Codigo_RPS is not blank. It
                        ' is written to NFe\Imagens\Barras_<Sessao_ID>.jpeg before the layout is
                        ' rendered.
                        If Trim(Ds_Codigo_RPS) <> "" Then
                            Dim Nfe_Cod_Barra As New nfe
                            Call Nfe_Cod_Barra.Gera_Codigo_BarraNFSE(lbl_Cod.Text, Ds_Codigo_RPS, My.Application.Info.DirectoryPath & "\NFe\Imagens\Barras_" & Sessao_ID & ".jpeg")
                        End If
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_EQUIPLANO.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "FINTELISS"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_FINTELISS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "FISS-LEX"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_FISS_LEX.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "FLY-NOTA"
                        'Aqui é Chamado Para Impressão do Layout
                        If Variaveis.frm_Chamou = Me.Name & "_Pre_RPS" Then
                            Call Centra_Relatorio("rel_RPS_FLYNOTA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                        Else
                            If Trim(Ds_Senha_NFS) = "" Then
                                Call Centra_Relatorio("rel_RPS_FLYNOTA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Else
                                frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Boleto."
                                Application.DoEvents()
                                ' X_ENVIAR_BOLETO_PDF is read for the client in txt_Cliente and
                                ' converted implicitly to Boolean. When it is true, the boleto
                                ' image for this note is opened before the email prompt.
                                Dim X_Enviar_Boleto_PDF As Boolean = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_BOLETO_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " + txt_Cliente.Text, "", "")
                                If X_Enviar_Boleto_PDF Then
                                    Call Abrir_Imagem_Boleto("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " + lbl_Cod.Text, CInt(lbl_Cod.Text))
                                End If
                                'Quem Envia as Informações por Email.
                                If MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    Call Centra_Pesquisa_Sem_Maximizar(frm_Email)
                                End If
                                frm_Principal.st_Status.Text = "Aguarde... Verificando Ambiente NFS-e."
                                Application.DoEvents()
                                ' An NR_AMBIENTE of 1 in the branch configuration selects the
                                ' production address, and any other value selects the test
                                ' address. Both take Nr_Documento_RPS and Ds_Codigo_RPS as query
                                ' parameters.
                                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_AMBIENTE", "TBL_NFSE_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND " & "CD_FILIAL = " & Codigo_Filial, "", "") = 1 Then
                                    System.Diagnostics.Process.Start("https://e-gov.betha.com.br/e-nota/rel_nfse.faces?iNotas=" + Nr_Documento_RPS + "&numeroVerificacao=" + Ds_Codigo_RPS + "&local=V")
                                Else
                                    System.Diagnostics.Process.Start("https://e-gov.betha.com.br/e-nota-test/rel_nfse.faces?iNotas=" + Nr_Documento_RPS + "&numeroVerificacao=" + Ds_Codigo_RPS + "&local=V")
                                End If
                            End If
                        End If
                    Case "BOA-NOTA"
                        'Aqui é Chamado Para Impressão do Layout
                        If Trim(Ds_Senha_NFS) = "" Then
                            Call Centra_Relatorio("rel_RPS_BOANOTA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                        Else
                            Bloco_NFSe_Relatorio.Get_Link_NFSe(Ds_Nome_Certificado, Ds_Software_NFSE, Ds_Senha_NFS, 0)
                        End If
                    Case "CENTI"
                        'Aqui é Chamado Para Impressão do Layout
                        If String.IsNullOrEmpty(_faturamentoRepositorio.ObterNotaFiscal(txt_Codigo.Text)?.LinkNfse) Then
                            Call Centra_Relatorio("rel_RPS_CENTI.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                        Else
                            System.Diagnostics.Process.Start(_faturamentoRepositorio.ObterNotaFiscal(txt_Codigo.Text).LinkNfse)
                        End If
                    ' Both labels share one layout.
                    Case "GINFES", "GINFES-FORTALEZA"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_GINFES.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "GOVBR"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_GOVBR.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "GOV-DIGITAL"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_GOV_DIGITAL.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "GOVERNA"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_GOVERNA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "INFISC"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_INFISC.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "IPM WS"
                        ' When UtilizaApi is not 0 and the branch has a web service URL, the link
                        ' is that URL followed by DS_VERIFICACAO_NFSE, or by NR_PROTOCOLO_NFSE
                        ' when the first is empty. For example, base "A/" with "123" gives
                        ' "A/123"; after launching it the method ends. Without a URL, the layout
                        ' named by the series in txt_SerieNF is rendered. When UtilizaApi is 0,
                        ' ObterUrlImpressaoIPM builds the link from txt_Codigo.
                        Dim urlWebService = String.Empty, ultimaParteLinkImpressao = String.Empty

                        ' Verificar se utiliza API
                        If _nfseRepositorio.BuscarConfiguracao(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial).UtilizaApi <> 0 Then
                            urlWebService = _filialRepositorio.ObterUrlWebServiceFilial(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
                            If Not String.IsNullOrEmpty(urlWebService) Then
                                ultimaParteLinkImpressao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_VERIFICACAO_NFSE", "TBL_NOTAS_FATURAMENTO", $"CD_LANCAMENTO = {If(Cod_Lancamento_RPS = "", "0", Cod_Lancamento_RPS)} AND CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}", "", "")
                                If String.IsNullOrEmpty(ultimaParteLinkImpressao) Then
                                    ultimaParteLinkImpressao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_PROTOCOLO_NFSE", "TBL_NOTAS_FATURAMENTO", $"CD_LANCAMENTO = {If(Cod_Lancamento_RPS = "", "0", Cod_Lancamento_RPS)} AND CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}", "", "")
                                End If
                                System.Diagnostics.Process.Start($"{urlWebService}{ultimaParteLinkImpressao}")
                                Exit Sub
                            End If

                            Call Centra_Relatorio(_filialRepositorio.ObterSerieNota(txt_SerieNF.Text).DescricaoNomeNotaVendas, "RPS.", "Relatório de RPS", Nothing, "", 0)
                        Else
                            System.Diagnostics.Process.Start(ObterUrlImpressaoIPM(txt_Codigo.Text))
                        End If

                    Case "ISSINTEL"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_ISSINTEL.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "ISSNET"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_ISSNET.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    ' Same as the earlier link-only case: a blank stored link exits the Select
                    ' without printing anything.
                    Case "ISS ONLINE"
                        Dim urlNfseRps = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_LINK_IMPRESSAO_RPS_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & If(Cod_Lancamento_RPS = "", "0", Cod_Lancamento_RPS) & " AND " &
                        "CD_EMPRESA = " & Codigo_Empresa & " AND " & "CD_FILIAL = " & Codigo_Filial, "", "")
                        If Trim(urlNfseRps) = "" Then
                            Exit Select
                        End If
                        System.Diagnostics.Process.Start(urlNfseRps)
                    ' The layout file name differs from the case label.
                    Case "MODERNA"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_MODERNO.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "NOTACONTROL"
                        'Aqui é Chamado Para Impressão do Layout
                        If Variaveis.frm_Chamou = Me.Name & "_Pre_RPS" Then
                            Call Centra_Relatorio("rel_RPS_NOTACONTROL.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                        Else
                            If Trim(Ds_Senha_NFS) = "" Then
                                Call Centra_Relatorio("rel_RPS_NOTACONTROL.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Else
                                'Aqui é Chamado Para Impressão da NFSe!
                                'Quem Envia as Informações por Email.
                                If MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    Call Centra_Pesquisa_Sem_Maximizar(frm_Email)
                                End If
                                Bloco_NFSe_Relatorio.Get_Link_NFSe(Ds_Nome_Certificado, Ds_Software_NFSE, Ds_Senha_NFS, 0)
                            End If
                        End If
                    ' Both labels share one layout.
                    Case "NOTA LEGAL", "BHSISS"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_NOTA_LEGAL.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "PUBLICA"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_PUBLICA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "SIMPLISS"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_SIMPLISS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "SIGISS"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_SIG_ISS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "THEMA"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_THEMA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "WEBISS"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_WEBISS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "GEFISCO"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_GEFISCO.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "SMARAPD"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_SMARAPD.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "SIAP"
                        'Aqui é Chamado Para Impressão do Layout
                        Call Centra_Relatorio("rel_RPS_SIAP.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Case "NOTA NACIONAL"
                        ' The protocol number is read from the NotasFaturamento record whose
                        ' cdLancamento equals Cod_Lancamento converted to Double. If no record
                        ' exists, ?. yields Nothing and the launched address is only the base.
                        Dim ultimaParteLinkImpressao = IoC.Kernel.Get(Of BancoContexto)().BuscarTodosRegistros(Of NotasFaturamento)(Function(x) x.cdLancamento = CType(Bloco_NFSe_Relatorio.Cod_Lancamento, Double)).FirstOrDefault()?.NumeroProtocoloNfse
                        Dim urlCnpj = String.Empty
                        Dim urlHM = "https://sefin.producaorestrita.nfse.gov.br/SefinNacional/danfse/"
                        Dim urlProd = "https://sefin.nfse.gov.br/sefinnacional/danfse/"

                        Dim configuracao As ConfiguracaoNfse

                        ' The configuration is the first one matching the branch code alone. The
                        ' production Ambiente selects the production base and any other value
                        ' selects the restricted base; in both cases the protocol is appended.
                        configuracao = IoC.Kernel.Get(Of BancoContexto)().BuscarTodosRegistros(Of ConfiguracaoNfse)(Function(x) x.CodigoFilial = Codigo_Filial).FirstOrDefault()

                        If Not configuracao Is Nothing Then
                            If configuracao.Ambiente = Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums.Ambiente.Producao Then
                                urlCnpj = urlProd
                                System.Diagnostics.Process.Start($"{urlCnpj}{ultimaParteLinkImpressao}")
                            Else
                                urlCnpj = urlHM
                                System.Diagnostics.Process.Start($"{urlCnpj}{ultimaParteLinkImpressao}")
                            End If
                        Else
                            ' Without a configuration, nothing is opened and the user only sees
                            ' this message.
                            MsgBox("Configuração NFSe não localizada.", MsgBoxStyle.Question, My.Application.Info.Title)
                        End If
                    ' The municipality code on the nfse object picks a layout for each listed
                    ' code. Any other code prints nothing.
                    Case "PRÓPRIO DO MUNICÍPIO"
                        Select Case Bloco_NFSe_Relatorio.Cod_Rais_Municipio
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
                            Case "3550308"
                                Call Centra_Relatorio("rel_RPS_SAO_PAULO_SP.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Case "3205002"
                                Call Centra_Relatorio("rel_RPS_Serra_ES.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Case "4204202"
                                ' This code and the next two open the
                                ' DescricaoLinkImpressaoRpsNfse stored for the note when it is
                                ' present. Otherwise they render the layout named by the series in
                                ' txt_SerieNF.
                                Dim urlNfse = IoC.Kernel.Get(Of BancoContexto)().BuscarTodosRegistros(Of NotasFaturamento)(Function(x) x.cdLancamento = CType(Bloco_NFSe_Relatorio.Cod_Lancamento, Double)).FirstOrDefault().DescricaoLinkImpressaoRpsNfse

                                If Not String.IsNullOrEmpty(urlNfse) Then
                                    System.Diagnostics.Process.Start($"{urlNfse}")
                                Else
                                    Call Centra_Relatorio(_filialRepositorio.ObterSerieNota(txt_SerieNF.Text).DescricaoNomeNotaVendas, "RPS.", "Relatório de RPS", Nothing, "", 0)
                                End If
                            Case "5300108"
                                ' Same link-or-series-layout rule as the previous code.
                                Dim urlNfse = IoC.Kernel.Get(Of BancoContexto)().BuscarTodosRegistros(Of NotasFaturamento)(Function(x) x.cdLancamento = CType(Bloco_NFSe_Relatorio.Cod_Lancamento, Double)).FirstOrDefault().DescricaoLinkImpressaoRpsNfse

                                If Not String.IsNullOrEmpty(urlNfse) Then
                                    System.Diagnostics.Process.Start($"{urlNfse}")
                                Else
                                    Call Centra_Relatorio(_filialRepositorio.ObterSerieNota(txt_SerieNF.Text).DescricaoNomeNotaVendas, "RPS.", "Relatório de RPS", Nothing, "", 0)
                                End If
                            Case "4106902"
                                ' Same link-or-series-layout rule as the two codes above.
                                Dim urlNfse = IoC.Kernel.Get(Of BancoContexto)().BuscarTodosRegistros(Of NotasFaturamento)(Function(x) x.cdLancamento = CType(Bloco_NFSe_Relatorio.Cod_Lancamento, Double)).FirstOrDefault().DescricaoLinkImpressaoRpsNfse

                                If Not String.IsNullOrEmpty(urlNfse) Then
                                    System.Diagnostics.Process.Start($"{urlNfse}")
                                Else
                                    Call Centra_Relatorio(_filialRepositorio.ObterSerieNota(txt_SerieNF.Text).DescricaoNomeNotaVendas, "RPS.", "Relatório de RPS", Nothing, "", 0)
                                End If
                        End Select
                End Select
            End If
        Catch ex As Exception
            ' Any exception, including failed lookups, file deletions or process starts, is
            ' reported through Trata_Erros with the method name and the form name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
