' Lists invoice notes in dgv_Nota, filtered by branch, entity, wallet, payment method, series,
' region, seller, group, load, dates, values and numbers. From the rows the user ticks, it
' invoices, transmits, queries NFS-e batches, prints, emails and sends e-Doc. Load reads company
' and branch configuration into form fields in a fixed order, and the default series is validated
' once those fields are filled. Code fields share Validar_Codigo, which looks a typed code up with
' a parameterized SQL. Vetor_Falha_NFe holds one failure text per grid row; transmission fills it,
' and the header-click handler writes it back onto the rows by position. The four display filters
' are kept mutually exclusive by their Click handlers.
Imports System.ComponentModel
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Faturamentos.NotaVenda
Imports Mivorio.Empresarial.Repositorio.Financeiro

Partial Public Class frm_Notas_Faturamento_Dinamico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here: services come first, then permissions and layout, then configuration,
    ''' the series check and finally the e-Doc integration. The whole body shares one Catch, so an
    ''' exception at any step reports the error and leaves every later step undone.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Dinamico_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            ' The database context comes from the IoC kernel and is shared by the two search
            ' services built below; the repositories use RepositorioBaseEmpresarial instead.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _nfseRepositorio = New NfseRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            ' NFS-e settings are read once for the logged-in company and branch and kept for the
            ' life of the form.
            _configuracaoNfse = _nfseRepositorio.BuscarConfiguracao(CInt(Codigo_Empresa), CInt(Codigo_Filial))
            _notaVendaRepositorio = New NotaVendaRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _buscaFinanceiroServico = New BuscaFinanceiroServico(_contexto)
            _faturamentoServicoBusca = New FaturamentoServicoBusca(_contexto)
            _repositorioFaturamento = New FaturamentoRepositorio

            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Call Procedures.Dicas_BarraMenu(Me, nav_Bar)
            Alinha_Header()
            Carrega_Imagens()
            Call Procedures.Carrega_Configuracoes_Formulario(Me)

            frm_Principal.st_Status.Text = "Aguarde... Verificando se usa Controle de Entrega."
            ' DoEvents lets the status text paint before the synchronous queries that follow.
            Application.DoEvents()
            ' X_Gera_Creditos takes the branch's X_USA_CONTROLE_ENTREGA column and
            ' Ds_Software_NFSE its DS_SOFTWARE_NFSE column, both from TBL_EMPRESAS_FILIAIS for the
            ' current company and branch.
            X_Gera_Creditos = Funcoes.Busca_Campo_Tabela(CType(System.Reflection.MethodBase.GetCurrentMethod().Name, String), Me.Name, "X_USA_CONTROLE_ENTREGA", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")
            Ds_Software_NFSE = Funcoes.Busca_Campo_Tabela(CType(System.Reflection.MethodBase.GetCurrentMethod().Name, String), Me.Name, "DS_SOFTWARE_NFSE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")

            ' Each configuration set is read from the first row of its first table only. A set
            ' with no table or no row leaves its fields at their previous values.
            Dim Tb_Configuracoes_NFE As DataSet = Get_Configuracoes_NFE()
            If Tb_Configuracoes_NFE.Tables.Count > 0 Then
                If Tb_Configuracoes_NFE.Tables(0).Rows.Count > 0 Then
                    X_Recepcao_NFE_Eventos = Tb_Configuracoes_NFE.Tables(0).Rows(0).Item("X_RECEPCAO_NFE_EVENTOS").ToString
                End If
            End If

            Dim Tb_Configuracoes_NFSE As DataSet = Get_Configuracoes_NFSE()
            If Tb_Configuracoes_NFSE.Tables.Count > 0 Then
                If Tb_Configuracoes_NFSE.Tables(0).Rows.Count > 0 Then
                    X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE = Tb_Configuracoes_NFSE.Tables(0).Rows(0).Item("X_ADICIONA_FORMA_PAGAMENTO_PARCELA_XML_NFSE").ToString
                End If
            End If

            Dim Tb_Configuracoes_Faturamento As DataSet = Get_Configuracoes_Faturamento()
            If Tb_Configuracoes_Faturamento.Tables.Count > 0 Then
                If Tb_Configuracoes_Faturamento.Tables(0).Rows.Count > 0 Then
                    ' Filled before the series check below, which validates this text.
                    txt_SerieNF.Text = Tb_Configuracoes_Faturamento.Tables(0).Rows(0).Item("CD_SERIE_PADRAO_NF").ToString
                    ' Flags are taken as column text through ToString, so a DBNull column arrives
                    ' as an empty string.
                    ajustarDataHora = Tb_Configuracoes_Faturamento.Tables(0).Rows(0).Item("X_AJUSTAR_DATA_HORA_SAIDA_AUTOMATICAMENTE").ToString
                    X_Validar_Melhor_Forma_Pagamento = Tb_Configuracoes_Faturamento.Tables(0).Rows(0).Item("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO").ToString
                    X_Gerar_MSG_Simples_Nacional_Automatico = Tb_Configuracoes_Faturamento.Tables(0).Rows(0).Item("X_GERAR_MENSAGEM_SIMPLES_NACIONAL_AUTOMATICO").ToString
                    X_Deduzir_Desconto_Financeiro = Tb_Configuracoes_Faturamento.Tables(0).Rows(0).Item("X_DEDUZIR_PR_DESCONTO_FINANCEIRO").ToString
                    X_Gera_PDF_DANFE_Tabela_Auxiliar = Tb_Configuracoes_Faturamento.Tables(0).Rows(0).Item("X_GERA_PDF_DANFE_TABELA_AUXILIAR").ToString
                End If
            End If

            ' The validator is called directly with a throwaway CancelEventArgs, so the default
            ' series gets its description and Verifica_Serie_NF runs at load. The Cancel it may
            ' set is never read. A non-numeric default skips this step.
            If IsNumeric(txt_SerieNF.Text) Then
                Dim _Cancel As New CancelEventArgs
                Call txt_SerieNF_Validating(Me, _Cancel)
            End If

            Dim Tb_Configuracoes_Pedidos As DataSet = Get_Configuracoes_Pedidos()
            If Tb_Configuracoes_Pedidos.Tables.Count > 0 Then
                If Tb_Configuracoes_Pedidos.Tables(0).Rows.Count > 0 Then
                    X_Usa_Restricao = Tb_Configuracoes_Pedidos.Tables(0).Rows(0).Item("X_USA_RESTRICAO").ToString
                    X_OBS_Carteira_NF = Tb_Configuracoes_Pedidos.Tables(0).Rows(0).Item("X_OBS_CARTEIRA_NF").ToString
                    X_OBS_FrPagto_NF = Tb_Configuracoes_Pedidos.Tables(0).Rows(0).Item("X_OBS_FORMA_PAGAMENTO_NF").ToString
                    X_OBS_Vendedor_NF = Tb_Configuracoes_Pedidos.Tables(0).Rows(0).Item("X_OBS_VENDEDOR_NF").ToString
                    X_Agrupar = Tb_Configuracoes_Pedidos.Tables(0).Rows(0).Item("X_AGRUPAR_PRODUTOS_IMPORTACAO").ToString
                End If
            End If

            Dim Tb_Configuracoes_Impostos As DataSet = Get_Configuracoes_Impostos()
            If Tb_Configuracoes_Impostos.Tables.Count > 0 Then
                If Tb_Configuracoes_Impostos.Tables(0).Rows.Count > 0 Then
                    ' CInt throws on an empty or non-numeric CD_TRIBUTACAO, which ends the load
                    ' through the Catch.
                    Nr_Tributacao = CInt(Tb_Configuracoes_Impostos.Tables(0).Rows(0).Item("CD_TRIBUTACAO").ToString)
                    Pr_Credito_Simples_Nacional = Tb_Configuracoes_Impostos.Tables(0).Rows(0).Item("PR_CREDITO_SIMPLES_NACIONAL").ToString
                End If
            End If
            ' Anything that is not a number, including a value never loaded, becomes "0".
            If Not IsNumeric(Pr_Credito_Simples_Nacional) Then
                Pr_Credito_Simples_Nacional = "0"
            End If

            ' X_VALIDAR_CLIENTES_FILIAL decides whether the wallet and payment method validators
            ' build their SQL with ValidarFiliais* instead of using the plain active-record query.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' The branch filter starts at the logged-in branch; btn_Limpar_Click repeats these lines.
            txt_Filial.Text = Variaveis.Codigo_Filial
            If IsNumeric(txt_Filial.Text) Then
                lbl_Filial.Text = Funcoes.Busca_Campo_Tabela(CType(System.Reflection.MethodBase.GetCurrentMethod().Name, String), Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")
            End If

            ' Stays hidden until the invoiced-notes filter is ticked, which shows it again.
            btnEnviarEDoc.Visible = False
            configuracoesEmpresa = ObterConfiguracoesEmpresa()

            Dim integracao = New Mivorio.Empresarial.Servico.IntegracaoEDoc()
            ' Integration data for the current branch and user. mnu_Nota_TransmitirNFe reads
            ' integrarAutomaticamente from it.
            dadosIntegracao = integracao.BuscarDadosIntegracao(CInt(Variaveis.Codigo_Filial), CInt(Variaveis.Codigo_Usuario))

            ' Last step: a branch without a RAIS code throws here, after the settings above are loaded.
            CarregarConfiguracoesIntegracao(cdRaisMunicipio, integracaoPE, ambiente)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Notas_Faturamento_Dinamico_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' Field formatting and enabling wait until the form is visible. Mode 1 is the same
            ' mode btn_Limpar_Click uses after clearing.
            Call Formata_Campos()
            Call Procedures.Habilita_Campo(1, Me)
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Notas_Faturamento_Dinamico_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Keys come from the configured codes in Variaveis, and each action fires only without
            ' Shift. Handled stays False, so the key still reaches the focused control.
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Search reloads the grid only on the Notas Fiscais tab; on any other tab the key
                ' does nothing here.
                Select Case tab_Principal.SelectedTab.Text
                    Case "Notas Fiscais"
                        Call Carrega_Grid_Notas("")
                End Select
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "", "")
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Notas_Faturamento_Dinamico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            'PRESSIONAR A TECLA ENTER PARA PASSAR O CURSOS PARA O PRÓXIMO CAMPOS DA TELA
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#Region "Barra de Ferramentas"

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' The toolbar button reuses the keyboard path. The configured exit key is sent as
            ' SendKeys text, so a key named F10 becomes "{F10}", and KeyDown then closes the form.
            System.Windows.Forms.SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Limpar.Click
        Try
            ' Type_Cast runs over the whole form first. Formatting and the branch filter are then
            ' set up exactly as at load, and fields are enabled in mode 1.
            Call Procedures.Type_Cast(Me)
            Call Formata_Campos()
            txt_Filial.Text = Variaveis.Codigo_Filial
            If IsNumeric(txt_Filial.Text) Then
                lbl_Filial.Text = Funcoes.Busca_Campo_Tabela(CType(System.Reflection.MethodBase.GetCurrentMethod().Name, String), Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")
            End If
            Call Procedures.Habilita_Campo(1, Me)
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Same route as the exit button, through the search key handled in KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Todos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Todos.Click
        Try
            ' Ticks X_TRANSMITIR on every row; the invoicing and batch-query loops read that
            ' column. btn_Nenhum_Click is the mirror that unticks every row.
            If dgv_Nota.RowCount <= 0 Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Marcando Registros."
            Application.DoEvents()
            For Item As Integer = 0 To dgv_Nota.RowCount - 1
                dgv_Nota.Rows(Item).Cells("X_TRANSMITIR").Value = True
            Next
            Application.DoEvents()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Nenhum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Nenhum.Click
        Try
            If dgv_Nota.RowCount <= 0 Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Registros."
            Application.DoEvents()
            For Item As Integer = 0 To dgv_Nota.RowCount - 1
                dgv_Nota.Rows(Item).Cells("X_TRANSMITIR").Value = False
            Next
            Application.DoEvents()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Danfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir_Danfe.Click
        ' Relatorio_Danfe reads key, number and code from each ticked row itself.
        Call Relatorio_Danfe("", "", "")
    End Sub

    Private Sub btn_Imprimir_Nota_Fiscal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir_Nota_Fiscal.Click
        Call Relatorio()
    End Sub

    Private Sub btn_Imprimir_Nota_Fiscal_Boleto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir_Nota_Fiscal_Boleto.Click
        Call Relatorio_NF_Boletos()
    End Sub

    Private Sub btn_Email_Click(sender As System.Object, e As System.EventArgs) Handles btn_Email.Click
        Enviar_Email_NFe()
    End Sub

    Private Sub btnEnviarEDoc_Click(sender As Object, e As EventArgs) Handles btnEnviarEDoc.Click
        ' EnviarEDoc returns the problems as text. Nothing is shown when that text is Nothing or
        ' blank.
        Dim resultado As String = EnviarEDoc(0, 0)
        If resultado IsNot Nothing AndAlso resultado.Trim.Length > 0 Then
            MsgBox(String.Format("Ocorreram alguns problemas ao integrar as notas:{0}{1}", Environment.NewLine, resultado), MsgBoxStyle.Information, "Atenção")
        End If
    End Sub

    Private Sub btn_Consulta_Lote_NFS_Click(sender As Object, e As EventArgs) Handles btn_Consulta_Lote_NFS.Click
        Try
            If dgv_Nota.RowCount <= 0 Then Exit Sub
            ' EndEdit commits a checkbox that is still being edited, so the loop sees its tick.
            ' ReDim without Preserve drops the failures of any earlier run.
            dgv_Nota.EndEdit()
            ' One failure slot per grid row, written by Consultar_Nfse_PE with the row index.
            ReDim Vetor_Falha_NFe(dgv_Nota.RowCount - 1)
            For Linha As Integer = 0 To dgv_Nota.RowCount - 1
                ' A row is queried only when ticked and its NR_DOCUMENTO is numeric. DBNull counts
                ' as unticked, and AndAlso keeps CBool from ever seeing it.
                If Not IsDBNull(dgv_Nota.Rows(Linha).Cells("X_TRANSMITIR").Value) AndAlso CBool(dgv_Nota.Rows(Linha).Cells("X_TRANSMITIR").Value) AndAlso
                   IsNumeric(dgv_Nota.Rows(Linha).Cells("NR_DOCUMENTO").Value) Then
                    Consultar_Nfse_PE(CStr(dgv_Nota.Rows(Linha).Cells("NR_DOCUMENTO").Value), CStr(dgv_Nota.Rows(Linha).Cells("CD_LANCAMENTO").Value), Linha)
                End If
            Next
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Faturar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Faturar.Click
        Try
            ' An empty grid, no ticked row, or ticked rows that all have status "100" end the
            ' click before the confirmation.
            If dgv_Nota.RowCount <= 0 Then Exit Sub

            Dim sErro As New System.Text.StringBuilder
            Dim sWhere_NF As String = ""

            dgv_Nota.EndEdit()
            ' Only ticked notes not yet authorized are invoiced.
            For Linha As Integer = 0 To dgv_Nota.RowCount - 1
                If Not IsDBNull(dgv_Nota.Rows(Linha).Cells("X_TRANSMITIR").Value) AndAlso CBool(dgv_Nota.Rows(Linha).Cells("X_TRANSMITIR").Value) AndAlso
                   CStr(dgv_Nota.Rows(Linha).Cells("CD_STATUS_NFE_RETORNO").Value) <> "100" Then
                    ' Rows with codes 7 and 9 build "CD_LANCAMENTO = 7 OR CD_LANCAMENTO = 9".
                    ' Below, this string is only tested for emptiness.
                    If Trim(sWhere_NF) = "" Then
                        sWhere_NF = "CD_LANCAMENTO = " & CLng(dgv_Nota.Rows(Linha).Cells("CD_LANCAMENTO").Value)
                    Else
                        sWhere_NF += " OR CD_LANCAMENTO = " & CLng(dgv_Nota.Rows(Linha).Cells("CD_LANCAMENTO").Value)
                    End If
                End If
            Next
            If Trim(sWhere_NF) = "" Then Exit Sub

            If MsgBox("Confirma Faturar as Notas Fiscais Selecionadas?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            ' The rows that qualify are gathered into a list first. The loop then works on that
            ' fixed set, and the grid is reloaded with Carrega_Grid_Notas only after every row is
            ' done.
            Dim Linhas As New List(Of DataGridViewRow)
            For Each Linha As DataGridViewRow In dgv_Nota.Rows
                If Not IsDBNull(Linha.Cells("X_TRANSMITIR").Value) AndAlso CBool(Linha.Cells("X_TRANSMITIR").Value) AndAlso
                   CStr(Linha.Cells("CD_STATUS_NFE_RETORNO").Value) <> "100" Then
                    Linhas.Add(Linha)
                End If
            Next

            ' Failure slots are reset and sized to the grid before transmission begins, one slot
            ' per row position.
            ReDim Vetor_Falha_NFe(dgv_Nota.RowCount - 1)

            For Each Linha As DataGridViewRow In Linhas
                Dim Cod_Lancamento_NF As String = CStr(Linha.Cells("CD_LANCAMENTO").Value)
                Dim Nr_Documento As String = CStr(Linha.Cells("NR_DOCUMENTO").Value)
                ' These labels hold the code and series of the row being processed.
                lbl_Codigo_Lancamento_NF.Text = Cod_Lancamento_NF
                lbl_Serie_NF.Text = CStr(Linha.Cells("CD_SERIE_NF").Value)

                ' Pending notes get their number, messages and notes, status, postings and
                ' finance; notes already invoiced only go on to transmission.
                If Not VerificarNotaJaFaturada(CInt(Cod_Lancamento_NF)) Then
                    ' A zero from Documento_NotaFiscal_Numero skips the row entirely, transmission
                    ' included, and the loop moves on to the next row.
                    If Documento_NotaFiscal_Numero(X_Serie_NFE, Nr_Documento, CStr(Linha.Cells("CD_FILIAL").Value), CStr(Linha.Cells("CD_SERIE_NF").Value), Cod_Lancamento_NF) = 0 Then
                        Continue For
                    End If
                    ' Messages are generated, and for an NF-e series the DIFAL and FCP-ST notes
                    ' too, before the status moves to 2.
                    Gera_Mensagens(Cod_Lancamento_NF)
                    If X_Serie_NFE Then
                        gerarObservacaoDIFAL(CStr(Linha.Cells("CD_CLIENTE").Value), Cod_Lancamento_NF)
                        gerarObservacaoFCPST(Cod_Lancamento_NF)
                    End If
                    ' CD_STATUS 2 is written with a bound parameter, and the row's MD5 is
                    ' recomputed right after.
                    Executar_Consulta("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS = 2 WHERE CD_LANCAMENTO = ?", CLng(Cod_Lancamento_NF))
                    Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", CLng(Cod_Lancamento_NF)), "TBL_NOTAS_FATURAMENTO", "")
                    If X_Serie_NFSE Then
                        ' Cumulative taxes are recalculated only for an NFS-e series, given the
                        ' entry's existing observation text.
                        CalcularImpostosCumulativos(X_Serie_NFSE, X_Serie_NFE, CInt(Cod_Lancamento_NF), RetornarObservacaoExistente(CInt(Cod_Lancamento_NF)))
                    End If
                    ' Financial titles are generated before the advance, accounting and delivery
                    ' control steps that follow.
                    GerarFinanceiro(CInt(Cod_Lancamento_NF), True)
                    ' A user allowed to settle with advances is offered the client's advance balance.
                    If UsarAdiantamentoNotaVenda(CInt(Codigo_Usuario)) Then
                        UtilizarSaldoAdiantamento(CInt(Cod_Lancamento_NF), CInt(Linha.Cells("CD_CLIENTE").Value), CStr(Linha.Cells("DT_EMISSAO").Value), Nr_Documento)
                    End If
                    Gera_Contabilizacao(Cod_Lancamento_NF, CStr(Linha.Cells("CD_FILIAL").Value), CStr(Linha.Cells("CD_FORMA_PAGAMENTO").Value))
                    Gera_Controle_Entrega(Cod_Lancamento_NF)
                End If

                ' Transmission runs for notes invoiced just now and for notes already invoiced,
                ' provided the number is numeric and the series is NF-e or NFS-e. Problems are
                ' collected in sErro and shown together after the reload.
                If IsNumeric(Nr_Documento) AndAlso (X_Serie_NFE Or X_Serie_NFSE) Then
                    Gera_NFe(Nr_Documento, Cod_Lancamento_NF, False, sErro, Linha)
                End If
            Next

            Carrega_Grid_Notas("")

            ' A non-empty sErro replaces the success message.
            If sErro.ToString().Trim.Length > 0 Then
                MsgBox(sErro.ToString(), vbInformation + vbOKOnly, "Atenção")
            Else
                MsgBox("Notas Fiscais Geradas com Sucesso!" & vbNewLine & "Selecione um Nota e Clique no Botão Imprimir para Gerar a Danfe.", MsgBoxStyle.Information, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Grid"

    Private Sub btn_Abrir_LancamentoSelecionado_Click(sender As Object, e As EventArgs) Handles btn_Abrir_LancamentoSelecionado.Click
        Dim Aba As String = Me.tab_Principal.SelectedTab.Text
        If Aba = "Notas Fiscais" Then
            If dgv_Nota.RowCount > 0 Then
                ' codigo_Pesquisado carries the entry code, and frm_Nome the CHAMOU_CADASTRO
                ' marker, to the invoice entry form that CentraMDIFilho opens. The grid double
                ' click does the same.
                codigo_Pesquisado = dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
                frm_Nome = "CHAMOU_CADASTRO"
                Call CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 1)
            End If
        End If
    End Sub

    Private Sub btn_brirCadastroDaEntidadeSelecionada_Click(sender As Object, e As EventArgs) Handles btn_brirCadastroDaEntidadeSelecionada.Click
        Dim Aba As String = Me.tab_Principal.SelectedTab.Text
        If Aba = "Notas Fiscais" Then
            If dgv_Nota.RowCount > 0 Then
                ' Same handoff with the row's client code, opening the client register instead.
                codigo_Pesquisado = dgv_Nota.CurrentRow.Cells("CD_CLIENTE").Value
                frm_Nome = "CHAMOU_CADASTRO"
                Call CentraMDIFilho(frm_Principal, frm_Clientes, 0)
            End If
        End If
    End Sub

    Private Sub btn_AbrirHistoricoResumidoDaEntidadeSelecionada_Click(sender As Object, e As EventArgs) Handles btn_AbrirHistoricoResumidoDaEntidadeSelecionada.Click
        Dim Aba As String = Me.tab_Principal.SelectedTab.Text
        If Aba = "Notas Fiscais" Then
            If dgv_Nota.RowCount > 0 Then
                codigo_Pesquisado = dgv_Nota.CurrentRow.Cells("CD_CLIENTE").Value
                ' Here frm_Chamou, not frm_Nome, names this form for the client summary history.
                frm_Chamou = Me.Name
                Call CentraMDIFilho(frm_Principal, frm_Historico_Clientes_Resumido, 0)
            End If
        End If
    End Sub

    Private Sub dgv_Nota_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Nota.DoubleClick
        If dgv_Nota.RowCount > 0 Then
            codigo_Pesquisado = dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
            frm_Nome = "CHAMOU_CADASTRO"
            Call CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 1)
        End If
    End Sub

    Private Sub mnu_Nota_TransmitirNFe_Click(sender As Object, e As EventArgs) Handles mnu_Nota_TransmitirNFe.Click
        Dim XmlRetorno As New Text.StringBuilder
        If dgv_Nota.RowCount > 0 Then
            ' Status "100" counts as already transmitted: the user is offered a DANFE print with
            ' No as the default, and the menu stops there. DBNull or any other status transmits
            ' the current row.
            If Not IsDBNull(CType(dgv_Nota.CurrentRow.Cells("CD_STATUS_NFE_RETORNO").Value, Object)) Then
                If CStr(dgv_Nota.CurrentRow.Cells("CD_STATUS_NFE_RETORNO").Value) = "100" Then
                    If MsgBox("NF-e já Trasmitida!" & vbNewLine & "Deseja Imprimir a Danfe?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                        Call Relatorio_Danfe("", "", "")
                    End If
                    Exit Sub
                End If
            End If

            Dim Linha As DataGridViewRow = dgv_Nota.CurrentRow
            Call Gera_NFe(CStr(dgv_Nota.CurrentRow.Cells("NR_DOCUMENTO").Value), CStr(dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value), True, XmlRetorno, Linha)

            ' Returned text is shown as the outcome. With none, success is announced only when
            ' integration runs automatically. When dadosIntegracao is Nothing, ?. yields Nothing,
            ' which the If treats as False.
            If XmlRetorno.ToString().Trim().Length > 0 Then
                MsgBox(XmlRetorno.ToString(), MsgBoxStyle.Information, "Atenção")
            Else
                If dadosIntegracao?.integrarAutomaticamente Then MsgBox("Documentos enviados com sucesso!", MsgBoxStyle.Information, "Sucesso")
            End If
        End If
    End Sub

    Private Sub dgv_Nota_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Nota.CellContentClick
        Try
            ' Header clicks have RowIndex -1 and are ignored.
            If e.RowIndex < 0 Then Exit Sub
            dgv_Nota.EndEdit()
            Dim Nome_Coluna As String = dgv_Nota.Columns(e.ColumnIndex).Name
            If Nome_Coluna = "BTN_VISUALIZAR_FALHA_VALIDACAO" Then
                ' Either failure caption shows the current row's DS_ERRO_VALIDACAO. Any other
                ' caption, such as "-", reports that there is no failure.
                If dgv_Nota.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "Falha NF-e" Then
                    MsgBox(dgv_Nota.CurrentRow.Cells("DS_ERRO_VALIDACAO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ElseIf dgv_Nota.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "Falha NFS-e" Then
                    MsgBox(dgv_Nota.CurrentRow.Cells("DS_ERRO_VALIDACAO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Else
                    MsgBox("Nenhuma Falha de Validação!", MsgBoxStyle.Information, My.Application.Info.Title)
                End If
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Nota_ColumnHeaderMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgv_Nota.ColumnHeaderMouseClick
        Try
            ' Runs on every header click, whatever the column. An empty grid exits before
            ' repainting.
            If dgv_Nota.RowCount <= 0 Then Exit Sub
            ' Sorting repaints rows from their cells and writes failures back by row position.
            PintarLinhasGridLancamentosGerados()
            If Vetor_Falha_NFe.Length > 0 Then
                ' Math.Min bounds the loop to whichever is shorter, the array or the grid. An
                ' array of 5 slots against 3 rows touches rows 0 to 2 only.
                For Controle As Integer = 0 To Math.Min(Vetor_Falha_NFe.Length, dgv_Nota.RowCount) - 1
                    ' Nothing marks a row without a failure, and that row gets "-". The button
                    ' column is shown as soon as one failure exists, and this loop never hides it
                    ' again.
                    If Vetor_Falha_NFe(Controle) <> Nothing Then
                        dgv_Nota.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").Visible = True
                        ' The caption follows the current X_Serie_NFSE for every failed row.
                        dgv_Nota.Rows(Controle).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = IIf(X_Serie_NFSE, "Falha NFS-e", "Falha NF-e")
                        dgv_Nota.Rows(Controle).Cells("DS_ERRO_VALIDACAO").Value = Vetor_Falha_NFe(Controle)
                    Else
                        dgv_Nota.Rows(Controle).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = "-"
                    End If
                Next
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Showing invoiced notes disables invoicing and shows the e-Doc send button.
    ''' </summary>
    Private Sub X_Exibir_NF_Faturadas_CheckStateChanged(sender As Object, e As System.EventArgs) Handles X_Exibir_NF_Faturadas.CheckStateChanged
        If X_Exibir_NF_Faturadas.Checked Then
            btn_Faturar.Enabled = False
            btnEnviarEDoc.Visible = True
            MsgBox("TRANSMISSÃO NF-e FOI DESABILITADA!" & vbNewLine &
                   "OPÇÃO PERMITE APENAS IMPRESSÃO DAS NOTAS FISCAIS SELECIONADAS.", vbExclamation, My.Application.Info.Title)
        Else
            ' Unticking enables invoicing and hides the e-Doc button again, including when another
            ' filter's Click handler clears this box.
            btn_Faturar.Enabled = True
            btnEnviarEDoc.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Service notes without status are already invoiced, so invoicing is off while they are shown.
    ''' </summary>
    Private Sub X_Exibir_Notas_Fiscais_Servico_Sem_Status_CheckStateChanged(sender As Object, e As System.EventArgs) Handles X_Exibir_Notas_Fiscais_Servico_Sem_Status.CheckStateChanged
        btn_Faturar.Enabled = Not X_Exibir_Notas_Fiscais_Servico_Sem_Status.Checked
    End Sub

    ' Carrega_Grid_Notas takes the first ticked filter, so each click clears the others.
    Private Sub X_Exibir_NF_Pendentes_Click(sender As System.Object, e As System.EventArgs) Handles X_Exibir_NF_Pendentes.Click
        ' Each box cleared here raises its own CheckStateChanged handler, so clearing
        ' X_Exibir_NF_Faturadas re-enables invoicing.
        X_Exibir_NF_Faturadas.Checked = False
        X_Exibir_NF_Faturada_E_NaoTransmitida.Checked = False
        X_Exibir_Notas_Fiscais_Servico_Sem_Status.Checked = False
    End Sub

    Private Sub X_Exibir_NF_Faturadas_Click(sender As System.Object, e As System.EventArgs) Handles X_Exibir_NF_Faturadas.Click
        ' The clicked box keeps the state the click gave it and only the other three are cleared,
        ' so all four can end up unticked.
        X_Exibir_NF_Pendentes.Checked = False
        X_Exibir_NF_Faturada_E_NaoTransmitida.Checked = False
        X_Exibir_Notas_Fiscais_Servico_Sem_Status.Checked = False
    End Sub

    Private Sub X_Exibir_NF_Faturada_E_NaoTransmitida_Click(sender As System.Object, e As System.EventArgs) Handles X_Exibir_NF_Faturada_E_NaoTransmitida.Click
        X_Exibir_NF_Pendentes.Checked = False
        X_Exibir_NF_Faturadas.Checked = False
        X_Exibir_Notas_Fiscais_Servico_Sem_Status.Checked = False
    End Sub

    Private Sub X_Exibir_Notas_Fiscais_Servico_Sem_Status_Click(sender As System.Object, e As System.EventArgs) Handles X_Exibir_Notas_Fiscais_Servico_Sem_Status.Click
        X_Exibir_NF_Pendentes.Checked = False
        X_Exibir_NF_Faturadas.Checked = False
        X_Exibir_NF_Faturada_E_NaoTransmitida.Checked = False
    End Sub

#End Region

#Region "Filtros"

    Private Sub txt_Filial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Filial.GotFocus
        ' Each filter field follows the same pattern: GotFocus shows a hint through ComFocus,
        ' LostFocus undoes it with SemFocus, KeyPress filters characters, the lookup key opens a
        ' search form, and Validating looks the code up.
        Call Procedures.ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Filial.LostFocus
        Call Procedures.SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' The typed character is replaced by whatever code NumerosP returns for it. The branch and
        ' entity fields use NumerosP, while the other code fields use Numeros.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' Any other key passes through untouched; only Cd_Campo_Pesq opens the branch search.
            If Not e.KeyCode = Variaveis.Cd_Campo_Pesq Then Exit Sub
            Call btn_Filial_Click(sender, e)
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        ' The typed code fills the first "?" and the company code the second.
        Validar_Codigo(txt_Filial, lbl_Filial, e, "Filial",
                       "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = ? AND CD_EMPRESA = ?", "Nenhuma Filial com este Código", CLng(Variaveis.Codigo_Empresa))
    End Sub

    Private Sub btn_Filial_Click(sender As System.Object, e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome is set to this form's name before the branch search opens. Only this lookup
            ' uses frm_PesqFilial here, so no suffix is added.
            frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call Procedures.ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call Procedures.SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If Not e.KeyCode = Variaveis.Cd_Campo_Pesq Then Exit Sub
            Call btn_Entidade_Click(sender, e)
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        ' When the entity is found, its credit limit in words is appended to the description. A
        ' failed or skipped lookup leaves the label without it.
        If Validar_Codigo(txt_Entidade, lbl_Entidade, e, "Entidade",
                          "SELECT DS_ENTIDADE FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = ?", "Nenhuma Entidade com este Código.") Then
            lbl_Entidade.Text = lbl_Entidade.Text & Get_Limite_Credito_Extenso(txt_Entidade.Text)
        End If
    End Sub

    Private Sub btn_Entidade_Click(sender As System.Object, e As System.EventArgs) Handles btn_Entidade.Click
        Try
            frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            ' Appended after the search closes whether or not a record was chosen, using whatever
            ' txt_Entidade holds at that moment.
            lbl_Entidade.Text &= Get_Limite_Credito_Extenso(txt_Entidade.Text)
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call Procedures.ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call Procedures.SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If Not e.KeyCode = Variaveis.Cd_Campo_Pesq Then Exit Sub
            Call btn_Carteira_Click(sender, e)
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating
        ' With branch validation on and a numeric code, ValidarFiliaisCarteira builds the whole
        ' SQL with the code inside it. Otherwise the plain query finds only active wallets
        ' (X_ATIVO = 1).
        If validarFiliaisCarteiraPagamento AndAlso IsNumeric(txt_Carteira.Text) Then
            Validar_Codigo(txt_Carteira, lbl_Carteira, e, "Carteira", CStr(ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)), "Nenhuma Carteira com este Código.")
        Else
            Validar_Codigo(txt_Carteira, lbl_Carteira, e, "Carteira",
                           "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = ? AND (X_ATIVO = 1)", "Nenhuma Carteira com este Código.")
        End If
    End Sub

    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' frm_PesqPadrao serves several lookups here. The suffix after the form name is what
            ' tells the wallet, payment method, region and group calls apart.
            frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        ' Follows the wallet rule for payment methods: a branch-aware SQL built by
        ' ValidarFiliaisFormaPagamento, or active records only.
        If validarFiliaisCarteiraPagamento AndAlso IsNumeric(txt_FrPagto.Text) Then
            Validar_Codigo(txt_FrPagto, lbl_FrPagto, e, "Forma de Pagamento", CStr(ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)), "Nenhuma Registro com este Código")
        Else
            Validar_Codigo(txt_FrPagto, lbl_FrPagto, e, "Forma de Pagamento",
                           "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = ? AND (X_ATIVO = 1)", "Nenhuma Registro com este Código")
        End If
    End Sub

    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            frm_Nome = Me.Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SerieNF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SerieNF.GotFocus
        Call ComFocus(Me, txt_SerieNF, "Código da Série da NF.", 1)
    End Sub

    Private Sub txt_SerieNF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SerieNF.LostFocus
        Call SemFocus(Me, txt_SerieNF, 1)
    End Sub

    Private Sub txt_SerieNF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SerieNF.KeyPress
        e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SerieNF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SerieNF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_SerieNF_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SerieNF_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SerieNF.Validating
        ' The code, branch and company fill the three markers in that order, and only active
        ' series are found. Load also calls this handler directly.
        Validar_Codigo(txt_SerieNF, lbl_SerieNF, e, "Série Nota Fiscal",
                       "SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = ? AND CD_FILIAL = ? AND CD_EMPRESA = ? AND X_ATIVO = 1", "Nenhum Registro com este Código",
                       CLng(Codigo_Filial), CLng(Codigo_Empresa))
        ' The series decides between the NF-e and NFS-e filters and transmission.
        Verifica_Serie_NF()
    End Sub

    Private Sub btn_SerieNF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SerieNF.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
            ' Verifica_Serie_NF runs after the search form closes, whether or not a series was
            ' picked.
            Verifica_Serie_NF()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Regiao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regiao.GotFocus
        Call ComFocus(Me, txt_Regiao, "Código da Região.", 1)
    End Sub

    Private Sub txt_Regiao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regiao.LostFocus
        Call SemFocus(Me, txt_Regiao, 1)
    End Sub

    Private Sub txt_Regiao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Regiao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Regiao_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Regiao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regiao.KeyPress
        e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Regiao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Regiao.Validating
        ' Unlike the branch and series lookups, the region query takes only the typed code.
        Validar_Codigo(txt_Regiao, lbl_Regiao, e, "Região",
                       "SELECT DS_REGIAO FROM DBO.TBL_REGIAO WHERE CD_REGIAO = ?", "Nenhuma Região com este Código.")
    End Sub

    Private Sub btn_Regiao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Regiao.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Regiao"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Regiao", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 1)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Vendedor_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' For branch 3, the four markers after the code receive "3", "%;3;%", "3;%" and "%;3". These
    ''' match access lists such as "3", "1;3;5", "3;5" and "1;3". Get_Filtro_Entidade_Filial appends
    ''' its own condition text after them.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        ' The seller must be flagged X_VENDEDOR and either have no branch list or include the current branch.
        Validar_Codigo(txt_Vendedor, lbl_Vendedor, e, "Vendedor",
                       "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ? AND X_VENDEDOR = 1" &
                       " AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = ? OR DS_FILIAIS_ACESSO LIKE ? OR DS_FILIAIS_ACESSO LIKE ? OR DS_FILIAIS_ACESSO LIKE ?)" &
                       Get_Filtro_Entidade_Filial(Me), "Nenhum Vendedor com este Código.",
                       CStr(Variaveis.Codigo_Filial), "%;" & Variaveis.Codigo_Filial & ";%", Variaveis.Codigo_Filial & ";%", "%;" & Variaveis.Codigo_Filial)
    End Sub

    Private Sub btn_Vendedor_Click(sender As System.Object, e As System.EventArgs) Handles btn_Vendedor.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Vendedor"
            ' Sellers are searched in the entity search form, told apart by the "_Vendedor" suffix
            ' and the "frm_Vendedor" argument.
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        ' A plain lookup by group code with no active-record filter.
        Validar_Codigo(txt_Grupo, lbl_Grupo_Entidade, e, "Grupo Entidade",
                       "SELECT DS_GRUPO FROM DBO.TBL_ENTIDADES_GRUPO WHERE CD_GRUPO = ?", "Nenhum Registro com este Código.")
    End Sub

    Private Sub btn_Grupo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Grupo.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Grupos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Grupos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCarga_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCarga.Validating
        ' The load field never cancels validation; BuscarNomeCarga only fills the label and clears
        ' the icon.
        BuscarNomeCarga()
    End Sub

    Private Sub txtCarga_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCarga.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btnCarga_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnCarga_Click(sender As System.Object, e As System.EventArgs) Handles btnCarga.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCargas, "", False, False)
            ' The selection flag is cleared at once, so a later search without a pick is not taken
            ' as one. codigos_Pesquisados may hold several codes joined by ";".
            If Variaveis.SelecionouRegistroPesquisa Then
                Variaveis.SelecionouRegistroPesquisa = False
                txtCarga.Text = Variaveis.codigos_Pesquisados
                BuscarNomeCarga()
                Call Provider_Erro(frm_Principal.ErrorProvider, txtCarga, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCarga_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCarga.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub BuscarNomeCarga()
        ' Several codes separated by ";" are not looked up; the label only tells a multiple selection.
        If txtCarga.Text.Contains(";") Then
            lblCarga.Text = "SELEÇÃO MULTIPLA"
            Exit Sub
        End If
        ' A single code is looked up in SEL_CARGAS, reading DS_ROTA by CD_CARGA into lblCarga. The
        ' error icon is cleared only when the lookup reports success.
        If BuscaNomePesquisaSecundaria(txtCarga.Text, "SEL_CARGAS", lblCarga, txtCarga, "DS_ROTA", "CD_CARGA", "", True, False) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtCarga, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

#End Region

#Region "Datas e Valores"

    Private Sub txt_DtEmissao_Inicial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtEmissao_Inicial.GotFocus
        ' Date and value fields pass 0 to ComFocus, where the code fields pass 1.
        Call Procedures.ComFocus(Me, txt_DtEmissao_Inicial, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtEmissao_Inicial_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtEmissao_Inicial.LostFocus
        Call Procedures.SemFocus(Me, txt_DtEmissao_Inicial, 1)
    End Sub

    Private Sub txt_DtEmissao_Inicial_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Inicial.Validating
        ' Start and end dates of each range share the two validators below, with the end message
        ' passed in.
        Validar_Data_Inicial(txt_DtEmissao_Inicial, txt_DtEmissao_Final, e)
    End Sub

    Private Sub txt_DtEmissao_Final_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtEmissao_Final.GotFocus
        Call Procedures.ComFocus(Me, txt_DtEmissao_Final, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtEmissao_Final_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtEmissao_Final.LostFocus
        Call Procedures.SemFocus(Me, txt_DtEmissao_Final, 1)
    End Sub

    Private Sub txt_DtEmissao_Final_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Final.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Final.Validating
        Validar_Data_Final(txt_DtEmissao_Inicial, txt_DtEmissao_Final, e, "A Data de Emissão Final deve ser Maior que a Data de Emissão Inicial.")
    End Sub

    Private Sub txt_DtLancamento_Inicial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtLancamento_Inicial.GotFocus
        Call Procedures.ComFocus(Me, txt_DtLancamento_Inicial, "Data de Lançamento Inicial.", 0)
    End Sub

    Private Sub txt_DtLancamento_Inicial_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtLancamento_Inicial.LostFocus
        Call Procedures.SemFocus(Me, txt_DtLancamento_Inicial, 1)
    End Sub

    Private Sub txt_DtLancamento_Inicial_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtLancamento_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtLancamento_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtLancamento_Inicial.Validating
        Validar_Data_Inicial(txt_DtLancamento_Inicial, txt_DtLancamento_Final, e)
    End Sub

    Private Sub txt_DtLancamento_Final_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtLancamento_Final.GotFocus
        Call Procedures.ComFocus(Me, txt_DtLancamento_Final, "Data de Lançamento Final.", 0)
    End Sub

    Private Sub txt_DtLancamento_Final_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtLancamento_Final.LostFocus
        Call Procedures.SemFocus(Me, txt_DtLancamento_Final, 1)
    End Sub

    Private Sub txt_DtLancamento_Final_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtLancamento_Final.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtLancamento_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtLancamento_Final.Validating
        Validar_Data_Final(txt_DtLancamento_Inicial, txt_DtLancamento_Final, e, "A Data de Lançamento Final deve ser Maior que a Data de Lançamento Inicial.")
    End Sub

    Private Sub txt_VlInicial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlInicial.GotFocus
        Call Procedures.ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)
    End Sub

    Private Sub txt_VlInicial_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlInicial.LostFocus
        Call Procedures.SemFocus(Me, txt_VlInicial, 1)
    End Sub

    ''' <summary>
    ''' One handler serves the value and number range fields. NumerosD also receives the field's
    ''' current text, so its answer can depend on what is already typed.
    ''' </summary>
    Private Sub txt_VlInicial_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlInicial.KeyPress, txt_VlFinal.KeyPress, txt_NrInicial.KeyPress, txt_NrFinal.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), CType(sender, TextBox).Text))
    End Sub

    Private Sub txt_VlInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating
        Try
            ' Leaving the start value copies it into the end value, so 150 makes the range 150 to
            ' 150. Both fields are then formatted and their icons cleared.
            txt_VlFinal.Text = txt_VlInicial.Text
            Call Formata_Campos()
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFinal_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlFinal.GotFocus
        Call Procedures.ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)
    End Sub

    Private Sub txt_VlFinal_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlFinal.LostFocus
        Call Procedures.SemFocus(Me, txt_VlFinal, 1)
    End Sub

    Private Sub txt_VlFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating
        Try
            Call Formata_Campos()
            ' An end below the start only shows the icon, and e.Cancel stays untouched, so focus
            ' can leave the field. CDbl throws on non-numeric text, which lands in the Catch.
            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrInicial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrInicial.GotFocus
        Call Procedures.ComFocus(Me, txt_NrInicial, "Número Inicial da Nota Fiscal.", 0)
    End Sub

    Private Sub txt_NrInicial_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrInicial.LostFocus
        Call Procedures.SemFocus(Me, txt_NrInicial, 1)
    End Sub

    Private Sub txt_NrFinal_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrFinal.GotFocus
        Call Procedures.ComFocus(Me, txt_NrFinal, "Número Final da Nota Fiscal.", 0)
    End Sub

    Private Sub txt_NrFinal_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrFinal.LostFocus
        Call Procedures.SemFocus(Me, txt_NrFinal, 1)
    End Sub

#End Region

#Region "Validações"

    ''' <summary>
    ''' The lookup the code fields share: text equal to txt_DescCampo is left alone; a numeric code
    ''' is looked up with the "?" SQL (the code first, then Extras) and its description shown, or
    ''' the error icon set and focus kept; any other text clears label and icon. True when found.
    ''' </summary>
    Private Function Validar_Codigo(ByVal Campo As TextBox, ByVal Descricao As Label, ByVal e As CancelEventArgs, ByVal Nome As String,
                                    ByVal Sql As String, ByVal Mensagem As String, ByVal ParamArray Extras() As Object) As Boolean
        Try
            ' Text equal to Variaveis.txt_DescCampo returns False and leaves the label and the
            ' icon untouched.
            If Campo.Text = Variaveis.txt_DescCampo Then Return False
            If IsNumeric(Campo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando " & Nome & "."
                Application.DoEvents()
                Dim Valores As New List(Of Object)
                ' A SQL built by ValidarFiliais* carries its own code and takes no markers.
                If Sql.Contains("?") Then Valores.Add(CLng(Campo.Text))
                Valores.AddRange(Extras)
                Dim Tb As ADODB.Recordset = Executar_Consulta(Sql, Valores.ToArray())
                ' Any returned row counts as found. The description comes from the first column of
                ' the first row.
                Dim Achou As Boolean = Tb.RecordCount > 0
                If Not Achou Then
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Campo, Mensagem, ErrorIconAlignment.MiddleLeft)
                    ' Cancel keeps focus in the field until a code that is found, or text that is
                    ' not numeric, is entered.
                    e.Cancel = True
                Else
                    Descricao.Text = Tb.Fields(0).Value
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed on both the found and the not-found paths before
                ' returning.
                Tb.Close()
                Return Achou
            Else
                ' Non-numeric text, an empty field included, clears the description and the icon
                ' without querying.
                Descricao.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        ' Reached for non-numeric text and after any exception.
        Return False
    End Function

    ''' <summary>A valid start date is copied into the end date; clearing it clears the end date.</summary>
    Private Sub Validar_Data_Inicial(ByVal Inicial As TextBox, ByVal Final As TextBox, ByVal e As CancelEventArgs)
        Try
            If Not Trim(Inicial.Text) = String.Empty Then
                ' A start date that Format_Data rejects cancels the move and leaves the end date
                ' and the icons as they were. An accepted start overwrites any end date already
                ' typed.
                If Not Funcoes.Format_Data(Inicial, Inicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    Final.Text = Inicial.Text
                End If
            Else
                Final.Text = ""
            End If
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Inicial, "", ErrorIconAlignment.MiddleLeft)
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>An end date before the start date only shows the error icon, as the siblings do.</summary>
    Private Sub Validar_Data_Final(ByVal Inicial As TextBox, ByVal Final As TextBox, ByVal e As CancelEventArgs, ByVal Mensagem As String)
        Try
            If Not Trim(Final.Text) = String.Empty Then
                ' An end date that Format_Data rejects cancels the move before any comparison.
                If Not Funcoes.Format_Data(Final, Final.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' The order is compared only when the start holds a date.
                If IsDate(Inicial.Text) AndAlso CDate(Final.Text) < CDate(Inicial.Text) Then
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Final, Mensagem, ErrorIconAlignment.MiddleLeft)
                Else
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Inicial, "", ErrorIconAlignment.MiddleLeft)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Final, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' A blank end date takes the start text, which may itself be empty. IsDate is
                ' False on blank text, so this copy happens whenever the end is blank.
                If Not IsDate(Final.Text) Then
                    Final.Text = Inicial.Text
                End If
            End If
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
