' Edits the instalments of one receivable title, reading values from the open
' frm_Financeiro_Titulos_AReceber. Load sets the tab order and field setup and shows or hides the
' cash fields. Shown then does the data work: permissions, recordsets, cost-button rules, a blank
' record, and the title's wallet. After that it either opens the instalment picked from a register
' call or loads the header and totals. Toolbar clicks are turned into shortcut keys, so every
' command runs through the form's KeyDown. Closing checks that the instalments add up to the title
' and offers to save pending edits. The field handlers validate the wallet, cash register, due
' date and values in reais and foreign currency. Enter in the notes box offers to save.
Imports System.ComponentModel
Imports System.Reflection
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities.Financeiro.Enumeradores
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Ninject

Partial Public Class frm_Financeiro_Titulos_AReceber_Parcelas
    Inherits System.Windows.Forms.Form

#Region "Formulário"

    Private Sub frm_Financeiro_Titulos_AReceber_Parcelas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The tab manager is created before the Try, so an error in its constructor is not caught
        ' here.
        Dim tabManagerControl As New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            tabManagerControl.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            Call Cria_TxtFoco(Me)
            Call Configura_Campos(Me)
            ' The cash fields are shown or hidden during Load, before the form first appears.
            Call ExibirCampoCaixa()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Data loading runs in Shown rather than Load, so it happens once the form is already on
    ''' screen.
    ''' </summary>
    Private Sub frm_Financeiro_Titulos_AReceber_Parcelas_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' TbPermissoes is filled here and read in FormClosing for X_ALTERAR.
            Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            ' Cria_TxtFoco also runs in Load, so it is called twice on opening.
            Call Cria_TxtFoco(Me)

            ' Both recordsets are pointed at CnBanco with client-side cursors before Novo(0) and
            ' the loaders below use the form.
            With TbTitulos_AReceberParcelas
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            With TbTitulos_AReceber_Total
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            _contexto = IoC.Kernel.Get(Of BancoContexto)
            Dim Configuracoes As DataSet = Funcoes.Get_Configuracoes_Filial()
            If Configuracoes.Tables().Count > 0 AndAlso Configuracoes.Tables(0).Rows.Count > 0 Then
                ' The text is converted implicitly to the numeric field.
                Nr_Regime_Apuracao_Custo = Configuracoes.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString
            End If

            ' Defaults to False, which disables the cost button when no financial settings row
            ' exists.
            Dim X_DESDOBRAR_CUSTOS_PARCELAS As Boolean = False
            Dim Configuracoes_Financeiras As DataSet = Funcoes.Get_Configuracoes_Financeiras
            If Configuracoes_Financeiras.Tables().Count > 0 AndAlso Configuracoes_Financeiras.Tables(0).Rows.Count > 0 Then
                ' Implicit text-to-Boolean conversion: "True" or "False" convert, while other text
                ' raises and lands in the Catch, skipping the rest of Shown.
                X_DESDOBRAR_CUSTOS_PARCELAS = Configuracoes_Financeiras.Tables(0).Rows(0).Item("X_DESDOBRAR_CUSTOS_PARCELAS").ToString
                Nr_Metodo_Recalcular_Parcelas = Configuracoes_Financeiras.Tables(0).Rows(0).Item("NR_METODO_RECALCULAR_PARCELAS").ToString()
            End If
            ' Unlike the title form, regime 1 also disables the button here, and the button stays
            ' enabled only when costs are split over instalments. For example, regime 3 with
            ' splitting on keeps it enabled, while regime 1 disables it whatever the split
            ' setting.
            If Nr_Regime_Apuracao_Custo = 0 Or Nr_Regime_Apuracao_Custo = 1 Or Nr_Regime_Apuracao_Custo = 2 Then btn_Custos.Enabled = False
            If X_DESDOBRAR_CUSTOS_PARCELAS = False Then btn_Custos.Enabled = False

            ' The blank record is prepared before the title's wallet is copied in.
            Call Novo(0)
            Call Alinha_Header()

            ' The wallet of the title is offered for each new instalment.
            If IsNumeric(frm_Financeiro_Titulos_AReceber.txt_Carteira.Text) Then
                txt_Carteira.Text = frm_Financeiro_Titulos_AReceber.txt_Carteira.Text
                ' The wallet's validation handler is called directly with a fresh CancelEventArgs,
                ' which fills lbl_Carteira, Cod_Carteira and Desc_Carteira; its Cancel result is
                ' not checked.
                Call txt_Carteira_Validating(Me, New CancelEventArgs)
                txt_DescCampo = ""
            End If

            ' When opened from a register call with a pick, Localizar opens that instalment and
            ' Shown returns before loading the header and totals and before maximising the window.
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Call Localizar()
                Exit Sub
            End If

            ' The normal path loads the title header and the instalment totals, then maximises the
            ' window.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Parcelas()
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The cash fields are shown only when the branch checks its cash registers.
    ''' </summary>
    Private Sub ExibirCampoCaixa()
        ' The configuration is read for the current company and branch each time the form loads;
        ' all five cash controls share the one flag.
        Dim configuracaoFinanceiro = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterConfiguracao(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
        Dim visivel = configuracaoFinanceiro.ModoConferenciaCaixa <> ModoConferenciaCaixa.NaoUtiliza
        PanelCaixa.Visible = visivel
        LabelCaixa.Visible = visivel
        txtCaixa.Visible = visivel
        lblCaixa.Visible = visivel
        btnCaixa.Visible = visivel
    End Sub

    ''' <summary>
    ''' Every value box ends up holding a number shown with two decimals, as Gravar reads them with
    ''' CDbl.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            ' Non-numeric boxes become 0 first, so CDbl cannot raise on them. "Standard" format
            ' gives thousands separators and two decimals in the current culture, e.g. 1234,5
            ' becomes "1.234,50" under pt-BR, and CDbl reads that back as 1234.5.
            If Not IsNumeric(ed_VlTotal.Text) Then ed_VlTotal.Text = 0
            If Not IsNumeric(txt_VlParcela.Text) Then txt_VlParcela.Text = 0
            If Not IsNumeric(txt_VlParcela_Moeda.Text) Then txt_VlParcela_Moeda.Text = 0
            txt_VlParcela.Text = Format(CDbl(txt_VlParcela.Text), "Standard")
            txt_VlParcela_Moeda.Text = Format(CDbl(txt_VlParcela_Moeda.Text), "Standard")
            ed_VlTotal.Text = Format(CDbl(ed_VlTotal.Text), "Standard")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Alinha_Header()
        Try
            ' Indexes the first three grid columns, which must already exist. AutoGenerateColumns
            ' is switched off so that binding a data source does not add a column for every field.
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Financeiro_Titulos_AReceber_Parcelas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' ADO State 1 means open: each recordset is closed only when open and then released,
            ' before Libera_Form.
            If TbTitulos_AReceberParcelas.State = 1 Then TbTitulos_AReceberParcelas.Close()
            TbTitulos_AReceberParcelas = Nothing
            If TbTitulos_AReceber_Total.State = 1 Then TbTitulos_AReceber_Total.Close()
            TbTitulos_AReceber_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Financeiro_Titulos_AReceber_Parcelas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' With no instalments, the form closes without any check.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' The instalments must add up to the title, as on the payable side.
            If Verifica_Parcelas(ed_FrPagto.Text) AndAlso CDbl(ed_VlTotal.Text) <> CDbl(frm_Financeiro_Titulos_AReceber.txt_VlTitulo.Text) Then
                MsgBox("Valor da Parcelas não Confere com Total do Título.", vbOKOnly + vbCritical, My.Application.Info.Title)
                st_Status.Text = "Pronto."
                e.Cancel = True
                Exit Sub
            End If

            ' Only users with X_ALTERAR are asked. A disabled btn_Editar is taken as an edit in
            ' progress, the same test btn_Excluir_Multiplo uses after Alterar.
            If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' Cancel is the default button and keeps the form open. Yes saves with
                    ' Gravar(0). No clears the error icons and disposes the form only when the MDI
                    ' parent is closing.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' Reached after Yes or No, or when nothing was pending: e.Cancel takes
                ' Verifica_ErrorProvider's result, so icons left by a failed Gravar keep the form
                ' open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Financeiro_Titulos_AReceber_Parcelas_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Any key held with Shift is ignored, so the shortcuts act only without it.
            If e.Shift Then Exit Sub
            Select Case e.KeyCode
                Case Cd_Novo
                    Call Novo(0)
                    ' Both boxes are focused in turn; when both are enabled the second call wins
                    ' and the currency box gets focus.
                    If txt_VlParcela.Enabled Then txt_VlParcela.Focus()
                    If txt_VlParcela_Moeda.Enabled Then txt_VlParcela_Moeda.Focus()
                Case Cd_Salvar
                    Call Gravar(0)
                Case Cd_Imprimir
                    Call Relatorio()
                Case Cd_Editar
                    Call Alterar()
                Case Cd_Excluir
                    Call Excluir()
                Case Cd_Cancelar
                    ' Focus is moved to the value boxes before Cancelar runs.
                    If txt_VlParcela.Enabled Then txt_VlParcela.Focus()
                    If txt_VlParcela_Moeda.Enabled Then txt_VlParcela_Moeda.Focus()
                    Call Cancelar()
                Case Cd_InfoTab
                    ' Passes the instalment table and its view to Informacao_Tabelas.
                    Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS")
                Case Cd_Sair
                    Me.Close()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Financeiro_Titulos_AReceber_Parcelas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' Every key press on the form goes to Enter_Tab.
        Call Enter_Tab(Me, e)
    End Sub

#End Region

#Region "Botões"

    ''' <summary>
    ''' The toolbar buttons send their shortcut key, so clicks and the keyboard share KeyDown.
    ''' </summary>
    Private Sub btn_Barra_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click, btn_Editar.Click, btn_Excluir.Click, btn_Imprimir.Click, btn_Salvar.Click, btn_Cancelar.Click, btn_Ajuda.Click, btn_Informacao.Click, btn_Sair.Click
        Try
            Dim Tecla As Keys
            ' Select Case True takes the first case whose sender matches; btn_Sair, and any sender
            ' not listed, maps to the exit key.
            Select Case True
                Case sender Is btn_Novo : Tecla = Cd_Novo
                Case sender Is btn_Editar : Tecla = Cd_Editar
                Case sender Is btn_Excluir : Tecla = Cd_Excluir
                Case sender Is btn_Imprimir : Tecla = Cd_Imprimir
                Case sender Is btn_Salvar : Tecla = Cd_Salvar
                Case sender Is btn_Cancelar : Tecla = Cd_Cancelar
                Case sender Is btn_Ajuda : Tecla = Cd_Ajuda
                Case sender Is btn_Informacao : Tecla = Cd_InfoTab
                Case Else : Tecla = Cd_Sair
            End Select
            ' The key's description from Busca_Descricao_Tecla is wrapped in braces, the SendKeys
            ' form for a named key, and the key is then delivered as real keyboard input.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Tecla) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Spreads the title over the days of its payment form when it has no instalment yet.
    ''' </summary>
    Private Sub btn_GerarParcelas_Click(sender As Object, e As EventArgs) Handles btn_GerarParcelas.Click
        Try
            If dgv_Detalhamento.RowCount > 0 Then Exit Sub
            If Not IsNumeric(ed_Lancamento.Text) OrElse Not IsNumeric(ed_FrPagto.Text) Then Exit Sub
            If ToDouble(frm_Financeiro_Titulos_AReceber.txt_VlTitulo.Text, 0) = 0 Then
                MsgBox("Valor Total Igual a Zero.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If
            ' Loading_Inicia(False) is paired with Loading_Fim(False) in Finally, so the indicator
            ' closes even after an error.
            Call Loading_Inicia(False)
            st_Status.Text = "Aguarde... Gerando Parcelas."
            Application.DoEvents()
            ' Instalments are built from the title value and emission date on the parent form,
            ' this form's client, payment form and wallet; the totals are reloaded afterwards.
            Call Funcoes.Gerar_Parcelas_CR(ed_Lancamento.Text, frm_Financeiro_Titulos_AReceber.txt_VlTitulo.Text, 0, ed_Cliente.Text, Nothing, Nothing, False, "",
                                           frm_Financeiro_Titulos_AReceber.txt_DtEmissao.Text, ed_FrPagto.Text, 0, 0, ed_Carteira.Text, 0)
            Call Carrega_Totais_Parcelas()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        Finally
            Call Loading_Fim(False)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Only works once an instalment is loaded, i.e. lbl_ID holds its number.
        If Not IsNumeric(lbl_ID.Text) Then Exit Sub
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub

    Private Sub btn_Custos_Click(sender As Object, e As EventArgs) Handles btn_Custos.Click
        If Not IsNumeric(lbl_ID.Text) Then
            MsgBox("Selecione uma Parcela para Realizar o Desdobramento de Custos!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If
        ' frm_Chamou is set before the cost-split form opens.
        frm_Chamou = Me.Name
        Call Centra_Detalhamento(frm_Custos_Desdobramentos)
    End Sub

    Private Sub btn_Excluir_Multiplo_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplo.Click
        ' Confirmation comes first, outside the Try, with No as the default button.
        If MsgBox("Confirma Exclusão de Todas as Parcelas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
        Try
            Call Loading_Inicia()
            ' Alterar is asked to start an edit; if btn_Editar is still enabled afterwards,
            ' nothing is deleted.
            Call Alterar()
            If btn_Editar.Enabled = True Then Exit Sub
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' Any settlement on the title blocks the whole deletion.
            If Get_Baixa(True) Then
                MsgBox("Impossível Excluir! O Lançamento Atual Possui Baixas.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' The payment-service check is made only for the loaded instalment; a True result ends
            ' the method without a message here.
            If IsNumeric(lbl_ID.Text) AndAlso VerificarParcelaPagarme(ed_Lancamento.Text, lbl_ID.Text, True, True) Then Exit Sub
            If AnyTitulosIntegradosApiMercos(BuscarCodigoLancamentoAgrupado()) Then
                MsgBox("O título possui integração com a Mercos, prossiga com a exclusão do lançamento!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            ' For each grid row, the cost-split rows with origin 15 are deleted first, then the
            ' instalment itself, keyed by title and instalment number. An error stops the loop in
            ' the Catch with the earlier rows already deleted.
            Dim codigoLancamento As Long = CLng(ed_Lancamento.Text)
            For Y As Integer = 0 To dgv_Detalhamento.RowCount - 1
                Dim numeroParcela As Long = CLng(dgv_Detalhamento.Rows(Y).Cells("NR_PARCELA").Value)
                Call Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", "(CD_LANCAMENTO = " & codigoLancamento & ") AND (NR_PARCELA = " & numeroParcela & ") AND (CD_ORIGEM = 15)")
                Call Deleta_Dados("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "(CD_LANCAMENTO = " & codigoLancamento & ") AND (NR_PARCELA = " & numeroParcela & ")")
            Next
            MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' After deleting, the totals are reloaded and Novo(2) prepares the form.
            Call Carrega_Totais_Parcelas()
            Call Novo(2)
            If txt_VlParcela.Enabled Then txt_VlParcela.Focus()
            If txt_VlParcela_Moeda.Enabled Then txt_VlParcela_Moeda.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        Finally
            Call Loading_Fim()
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' The clicked row's instalment number and grid index are stored before Localizar opens
            ' it.
            Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("NR_PARCELA").Value)
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Campos"

    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress, txtCaixa.KeyPress
        ' txtCaixa shares this Numeros filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Carteira_Click(sender, e)
    End Sub

    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating
        Try
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim Tbl As New ADODB.Recordset
                With Tbl
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' Unlike the renegotiation wallet, the third flag passed to ValidarFiliaisCarteira
                ' is True. RecordCount can be tested directly because the cursor is client-side.
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tbl, ValidarFiliaisCarteira(txt_Carteira.Text, False, True))
                If Tbl.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = Tbl.Fields("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    ' A new instalment starts with the wallet last chosen (Controla_Botoes).
                    Cod_Carteira = CLng(txt_Carteira.Text)
                    Desc_Carteira = lbl_Carteira.Text
                End If
                Tbl.Close()
            Else
                ' A non-numeric entry clears the label, but Cod_Carteira and Desc_Carteira keep
                ' their last values.
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try
            ' The "_Carteira" suffix on frm_Nome is set before the search; nothing is read back
            ' here.
            frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txtCaixa_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCaixa.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btnCaixa_Click(sender, e)
    End Sub

    Private Sub txtCaixa_Validating(sender As Object, e As CancelEventArgs) Handles txtCaixa.Validating
        If IsNumeric(txtCaixa.Text) Then
            ' CD_USUARIO puts a user code in the label first; ObterDescricaoCaixa then replaces it
            ' with the register's description.
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtCaixa.Text, "TBL_FINANCEIRO_HISTORICO_CAIXA", lblCaixa, txtCaixa, "CD_USUARIO", "CD_CODIGO", "", True, False)
            lblCaixa.Text = If(txtCaixa.Text <> "", ObterDescricaoCaixa(txtCaixa.Text), "")
        Else
            lblCaixa.Text = ""
        End If
    End Sub

    Private Sub btnCaixa_Click(sender As Object, e As EventArgs) Handles btnCaixa.Click
        Variaveis.frm_Nome = Me.Name
        ' Reset first, so a search closed without a pick leaves 0 and changes nothing.
        Variaveis.Codigo_Pesquisado = 0

        Dim parametros As New ParametrosPesquisa
        With parametros
            .tituloFormulario = "Pesquisa de Caixa"
            .AdicionarColunaGrid("Código", "CD_CODIGO", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            .AdicionarColunaGrid("Operador", "DS_USUARIO", False, 300, True, True, DataGridViewContentAlignment.NotSet)
            .AdicionarColunaGrid("Data de Abertura", "DT_ABERTURA", False, 300, True, True, DataGridViewContentAlignment.NotSet)
            .AdicionarColunaGrid("Data de Fechamento", "DT_FECHAMENTO", False, 300, True, True, DataGridViewContentAlignment.NotSet)
            .tabelaPesquisa = "TBL_FINANCEIRO_HISTORICO_CAIXA"
            .sqlPesquisa =
                "SELECT CAIXA.CD_CODIGO, USUARIO.CD_USUARIO, USUARIO.DS_USUARIO, CAIXA.DT_ABERTURA, CAIXA.DT_FECHAMENTO " +
                "FROM TBL_FINANCEIRO_HISTORICO_CAIXA CAIXA " +
                "LEFT JOIN TBL_USUARIOS USUARIO ON USUARIO.CD_CODUSUARIO = CAIXA.CD_USUARIO"
        End With
        Dim formularioPesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
        formularioPesquisa.ShowDialog()

        If Variaveis.Codigo_Pesquisado > 0 Then
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_FINANCEIRO_HISTORICO_CAIXA", lblCaixa, txtCaixa, "CD_USUARIO", "CD_CODIGO", "", True, False)
            ' The label is replaced only when the lookup left a number (the user code) in it.
            If IsNumeric(lblCaixa.Text) Then lblCaixa.Text = If(txtCaixa.Text <> "", ObterDescricaoCaixa(txtCaixa.Text), "")
        End If
    End Sub

    Private Sub txt_DtVencimento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtVencimento.GotFocus
        Call ComFocus(Me, txt_DtVencimento, "Data de Vencimento da Parcela.", 0)
    End Sub

    Private Sub txt_DtVencimento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtVencimento.LostFocus
        Call SemFocus(Me, txt_DtVencimento, 1)
    End Sub

    Private Sub txt_DtVencimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtVencimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtVencimento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtVencimento.Validating
        Try
            ' An empty date shows the required-field error, but e.Cancel stays False, so focus can
            ' leave.
            If txt_DtVencimento.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "A Data de Vencimento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Format_Data returning False keeps focus. A valid date goes to the picker, whose
            ' ValueChanged writes it back as dd/MM/yyyy.
            If Not Format_Data(txt_DtVencimento, txt_DtVencimento.Text) Then
                e.Cancel = True
                Exit Sub
            End If
            dtp_Vencimento.Value = CDate(txt_DtVencimento.Text)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub dtp_Vencimento_ValueChanged(sender As Object, e As EventArgs) Handles dtp_Vencimento.ValueChanged
        txt_DtVencimento.Text = Format(dtp_Vencimento.Value, "dd/MM/yyyy")
    End Sub

    Private Sub txt_VlParcela_GotFocus(sender As Object, e As EventArgs) Handles txt_VlParcela.GotFocus
        Call ComFocus(Me, txt_VlParcela, "Valor da Parcela.", 0)
    End Sub

    Private Sub txt_VlParcela_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlParcela.KeyPress, txt_VlParcela_Moeda.KeyPress
        ' One handler for both value boxes; NumerosD also receives the sender's current text, so
        ' its answer can depend on what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), CType(sender, TextBox).Text))
    End Sub

    Private Sub txt_VlParcela_LostFocus(sender As Object, e As EventArgs) Handles txt_VlParcela.LostFocus
        Call SemFocus(Me, txt_VlParcela, 1)
    End Sub

    Private Sub txt_VlParcela_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlParcela.Validating
        Try
            If txt_VlParcela.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
            ' The error icon is cleared only for a positive value; zero leaves any existing icon
            ' in place.
            If CDbl(txt_VlParcela.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlParcela, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlParcela_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_VlParcela_Moeda.GotFocus
        Call ComFocus(Me, txt_VlParcela_Moeda, "Valor da Parcela em Moeda.", 0)
    End Sub

    Private Sub txt_VlParcela_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_VlParcela_Moeda.LostFocus
        Call SemFocus(Me, txt_VlParcela_Moeda, 1)
    End Sub

    Private Sub txt_VlParcela_Moeda_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlParcela_Moeda.Validating
        Try
            If txt_VlParcela_Moeda.Text = txt_DescCampo Then Exit Sub
            ' The value in reais follows from the title's exchange rate.
            If IsNumeric(txt_VlParcela_Moeda.Text) Then
                ' The currency value is multiplied by the title's quote, which counts as 0 when
                ' not numeric. For example, 100 × 5,25 gives 525, shown as "525,00" after
                ' Formata_Campos.
                txt_VlParcela.Text = CDbl(txt_VlParcela_Moeda.Text) * ToDouble(frm_Financeiro_Titulos_AReceber.txt_VlCotacao.Text, 0)
            End If
            ' Runs even for a non-numeric entry, which then becomes 0,00.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_NumeroBordero_GotFocus(sender As Object, e As EventArgs) Handles txt_NumeroBordero.GotFocus
        Call ComFocus(Me, txt_NumeroBordero, "Número do Borderô.", 0)
    End Sub

    Private Sub txt_NumeroBordero_LostFocus(sender As Object, e As EventArgs) Handles txt_NumeroBordero.LostFocus
        Call SemFocus(Me, txt_NumeroBordero, 1)
    End Sub

    Private Sub txt_NumeroBordero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NumeroBordero.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Enter in the notes offers to save the instalment; Ctrl+Enter breaks the line.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' Only Control alone returns early; any other combination, Ctrl+Shift included, still
        ' reaches the save prompt, whose default is No.
        If e.Modifiers = Keys.Control Then Return
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If
    End Sub

#End Region

End Class
