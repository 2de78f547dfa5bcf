' Edits, saves and deletes rows of TBL_FINANCEIRO_ACERTO_FINANCEIRO_CAIXA_CONTA that belong to the
' parent record whose code is read from frmAcertoFinanceiro.lbl_Cod; that form also supplies the
' branch, the entity and, through txtLote, whether editing is allowed at all. On Shown the form
' reads that context and the default codes, then opens either the row named in Codigo_Pesquisado
' in edit mode or a blank record filled with defaults. Choosing an operation copies its currency,
' current account, history, accounting table and accounting account into the fields, and four of
' them are then locked. ControlarBotoes switches between new, edit and view modes, and a disabled
' btn_Editar is the marker that Novo and the closing check read as unsaved work. Gravar inserts or
' updates through an ADODB recordset and then reloads the row with Localizar, which returns the
' form to view mode.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Negocios

''' <summary>
''' Shared state is the parent form frmAcertoFinanceiro and module-level values such as
''' Codigo_Pesquisado, Codigo_Empresa, Codigo_Usuario and Cod_Grupo_Usuario, which several methods
''' here read and overwrite.
''' </summary>
Public Class frmAcertoFinanceiroContaCaixa


#Region " Declarações "

    ''' <summary>
    ''' Code of the parent record, read from frmAcertoFinanceiro.lbl_Cod when the form loads and 0
    ''' when that label is not numeric. Every saved row is bound to it, and both lookups by id
    ''' filter on it, so with 0 they find nothing.
    ''' </summary>
    Private _codigoAcertoFinanceiro As Long
    ''' <summary>
    ''' Default codes and descriptions, loaded once by CarregarConfiguracoesFinanceiras and copied
    ''' into the fields by CarregarDadosPadroes on each new record. A code left at 0 means no
    ''' default, and that field is left as Type_Cast left it.
    ''' </summary>
    Private _codigoContaContabilPadrao As Long
    Private _codigoContaCorrentePadrao As Long
    Private _codigoFilial As Long
    Private _codigoHistoricoPadrao As Long
    Private _codigoMoedaPadrao As Long
    ''' <summary>
    ''' Default accounting table, handled like the other defaults above; it is applied only when
    ''' greater than 0.
    ''' </summary>
    Private _codigoTabelaContabil As Long
    ''' <summary>
    ''' True when the user's group, or the user when Cod_Grupo_Usuario is not numeric, has any row
    ''' in the account access tables. ObterDescricaoContaCorrente uses it to also accept accounts
    ''' flagged for all branches.
    ''' </summary>
    Private _controlarContaCorrente As Boolean
    Private _descricaoContaContabilPadrao As String
    Private _descricaoContaCorrentePadrao As String
    Private _descricaoHistoricoPadrao As String
    Private _descricaoMoedaPadrao As String
    Private _descricaoTabelaContabil As String
    ''' <summary>
    ''' Read from X_VALIDAR_CLIENTES_FILIAL in TBL_CONFIGURACOES_PADRAO_SISTEMA. When True the
    ''' payment-method check uses the query built by ValidarFiliaisFormaPagamento instead of the
    ''' fixed sale-only query.
    ''' </summary>
    Private _validarFiliaisFormaPagamento As Boolean
    ''' <summary>
    ''' Latest quote of the default currency, rounded to two places, or 0 when the currency has no
    ''' quote.
    ''' </summary>
    Private _valorUltimaCotacaoMoedaPadrao As Double

    ''' <summary>
    ''' Mode codes for ControlarBotoes. Its Select Case tests the literals 1, 3 and 4, so these
    ''' values must stay in step with it.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 3
    Private Const LOCALIZAR_REGISTRO As Byte = 4

#End Region

#Region " Eventos Form "

    ''' <summary>
    ''' Libera_Form(Me) runs only once FormClosing has let the close go ahead.
    ''' </summary>
    Private Sub frmAcertoFinanceiroContaCaixa_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Call Libera_Form(Me)

    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps the form open. ValidarFecharFormulario decides from btn_Editar
    ''' whether there is unsaved work to ask about.
    ''' </summary>
    Private Sub frmAcertoFinanceiroContaCaixa_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        e.Cancel = ValidarFecharFormulario()

    End Sub

    ''' <summary>
    ''' Every shortcut key goes through ExecutarAcaoTeclaAtalho, which ignores combinations that
    ''' include Shift.
    ''' </summary>
    Private Sub frmAcertoFinanceiroContaCaixa_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)

    End Sub

    Private Sub frmAcertoFinanceiroContaCaixa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Call Enter_Tab(Me, e)

    End Sub

    ''' <summary>
    ''' Loading runs on Shown, so the parent form's controls are read at the moment this window
    ''' first appears.
    ''' </summary>
    Private Sub frmAcertoFinanceiroContaCaixa_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        CarregarFormulario()

    End Sub

#End Region

#Region " Eventos ToolBar "

    ''' <summary>
    ''' Alterar, Excluir, Gravar and Novo(True) each check their own button's Enabled state, so the
    ''' shortcut for a disabled button does nothing. Cancelar and Informacao make no such check.
    ''' </summary>
    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click

        Call Cancelar()

    End Sub

    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click

        Call Alterar()

    End Sub

    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click

        Call Excluir()

    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click

        Call Informacao()

    End Sub

    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click

        ' True makes Novo offer to save unsaved work before clearing the form.
        Call Novo(True)

    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click

        ' Closing passes through FormClosing, so the user is still asked about unsaved work.
        Me.Close()

    End Sub

    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click

        Call Gravar()

    End Sub


#End Region

#Region " Eventos Componentes "

    ''' <summary>
    ''' After the search form returns, SendKeys queues a TAB keystroke so focus moves on to the next
    ''' control.
    ''' </summary>
    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click

        PesquisarFormaPagamento()

        SendKeys.Send("{TAB}")

    End Sub

    ''' <summary>
    ''' Same pattern as btn_FrPagto_Click, for the accounting table.
    ''' </summary>
    Private Sub btn_TabelaContabil_Click(sender As Object, e As EventArgs) Handles btn_TabelaContabil.Click

        PesquisarTabelaContabil()

        SendKeys.Send("{TAB}")

    End Sub

    Private Sub btnOperacao_Click(sender As Object, e As EventArgs) Handles btnOperacao.Click

        ' The search lists only CaixaContaCorrente operations. The chosen code arrives in the
        ' shared Codigo_Pesquisado, the variable Localizar reads, so any later Localizar call must
        ' set it first; Cancelar, Excluir and Gravar do.
        frmAcertoFinanceiroOperacoes.ChamarFormularioPesquisa(True, TipoMovimentacao.CaixaContaCorrente, "")

        If Variaveis.SelecionouRegistroPesquisa Then

            txtOperacao.Text = Codigo_Pesquisado

            ' The code is checked and its description shown before CarregarDadosOperacao
            ' overwrites the dependent fields from that operation.
            AcertoFinanceiro.Biblioteca.VerificarOperacaoInformada(txtOperacao, lblOperacao, TipoMovimentacao.CaixaContaCorrente, True)

            CarregarDadosOperacao()

        End If

    End Sub

    ''' <summary>
    ''' Runs whenever focus leaves txtOperacao, so retyping the code reloads the currency, account,
    ''' history and accounting table. CarregarDadosOperacao does nothing unless the text is numeric.
    ''' </summary>
    Private Sub txtOperacao_Validating(sender As Object, e As CancelEventArgs) Handles txtOperacao.Validating

        AcertoFinanceiro.Biblioteca.VerificarOperacaoInformada(txtOperacao, lblOperacao, TipoMovimentacao.CaixaContaCorrente, True)

        CarregarDadosOperacao()

    End Sub

    Private Sub txt_Operacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOperacao.KeyPress

        ' Each keystroke is replaced by the character Numeros returns for its code. The same
        ' filter is used on txt_Codigo, txt_FrPagto and txt_TabelaContabil.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtOperacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtOperacao.KeyDown

        ' F5 opens the operation search here, while the other lookup fields use the key held in
        ' Cd_Campo_Pesq.
        If e.KeyCode = Keys.F5 Then btnOperacao.PerformClick()

    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus

        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)

    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus

        Call SemFocus(Me, txt_Codigo, 1)

    End Sub

    ''' <summary>
    ''' Looks up a typed id and loads it. This field only searches, and its text is never written to
    ''' the database as the id.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating

        Try

            ' When the text equals Variaveis.txt_DescCampo, nothing is looked up. The same guard
            ' opens every Validating handler in this form.
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Empty or non-numeric text skips the lookup and leaves the current record on screen.
            If IsNumeric(txt_Codigo.Text) Then

                Dim RSLocalizar As New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()

                Dim Consulta As String

                With RSLocalizar
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                    ' Existence is checked by id with the same settlement filter Localizar adds,
                    ' so an id from another settlement is reported as not found.
                    Consulta = String.Format("SELECT CD_ID FROM DBO.TBL_FINANCEIRO_ACERTO_FINANCEIRO_CAIXA_CONTA WHERE (CD_ID = {0}) AND (CD_ACERTO_FINANCEIRO = {1})", txt_Codigo.Text, _codigoAcertoFinanceiro)
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RSLocalizar, Consulta)

                    Consulta = String.Empty
                    If (.RecordCount > 0) Then
                        ' The found id passes through Codigo_Pesquisado because Localizar takes
                        ' its key only from there.
                        Codigo_Pesquisado = .Fields("CD_ID").Value

                        Call Localizar()

                    Else
                        ' On a miss the field is cleared and Novo(True) starts a new record. Novo
                        ' first offers to save if btn_Editar is disabled.
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Codigo.Enabled Then
                            txt_Codigo.Focus()
                        End If
                        txt_Codigo.Text = ""

                        Novo(True)
                    End If

                    .Close()
                End With

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus

        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)

    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown

        If e.KeyCode = Cd_Campo_Pesq Then PesquisarFormaPagamento()

    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus

        Call SemFocus(Me, txt_FrPagto, 1)

    End Sub

    ''' <summary>
    ''' The payment method is optional. A blank or non-numeric code clears its label and error, and
    ''' Gravar then stores DBNull.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating

        Try

            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                System.Windows.Forms.Application.DoEvents()

                Dim RSLocalizar As New ADODB.Recordset

                With RSLocalizar
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                    Dim Consulta As String

                    ' The system setting decides which query defines a valid method. When it is
                    ' set, ValidarFiliaisFormaPagamento builds the query; otherwise only active
                    ' methods flagged X_SOMENTE_VENDA qualify.
                    If _validarFiliaisFormaPagamento Then
                        Consulta = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), True, False)
                    Else
                        Consulta = String.Format("SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {0} AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)", txt_FrPagto.Text)
                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RSLocalizar, Consulta)

                    Consulta = String.Empty
                    ' Setting e.Cancel holds focus in the field until a valid code is entered or
                    ' the text is cleared. The error left on frm_Principal.ErrorProvider is what
                    ' ValidarDadosInformados passes to Verifica_ErrorProvider before saving.
                    If (.RecordCount = 0) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        txt_FrPagto.SelectAll()
                        e.Cancel = True
                    Else
                        lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
            Else
                lbl_FrPagto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.GotFocus

        Call ComFocus(Me, txt_OBS, "Observações da Baixa do Título.", 0)

    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown

        ' Enter in the observations asks whether to save, with No as the default button, so a
        ' stray Enter does not save.
        If ((e.KeyCode = Keys.Enter) AndAlso (MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes)) Then

            Call Gravar()

        End If

    End Sub

    Private Sub txt_OBS_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_OBS.LostFocus

        Call SemFocus(Me, txt_OBS, 1)

    End Sub

    Private Sub txt_TabelaContabil_GotFocus(sender As Object, e As EventArgs) Handles txt_TabelaContabil.GotFocus

        Call ComFocus(Me, txt_TabelaContabil, "Tabela Contábil.", 1)

    End Sub

    Private Sub txt_TabelaContabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_TabelaContabil.KeyDown

        If e.KeyCode = Cd_Campo_Pesq Then PesquisarTabelaContabil()

    End Sub

    Private Sub txt_TabelaContabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_TabelaContabil.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_TabelaContabil_LostFocus(sender As Object, e As EventArgs) Handles txt_TabelaContabil.LostFocus

        Call SemFocus(Me, txt_TabelaContabil, 1)

    End Sub

    ''' <summary>
    ''' Only accounting tables with NR_METODO_USO_MULTIPLA_CONTABILIZACAO 0 or 2 are accepted. A
    ''' blank code is stored as DBNull by Gravar, although ValidarCamposDependentesOperacao flags a
    ''' blank value once an operation is loaded.
    ''' </summary>
    Private Sub txt_TabelaContabil_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_TabelaContabil.Validating

        Try

            If txt_TabelaContabil.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_TabelaContabil.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                System.Windows.Forms.Application.DoEvents()

                Dim RSLocalizar As New ADODB.Recordset

                With RSLocalizar
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                    Dim Consulta As String
                    Consulta = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_TabelaContabil.Text & " AND (NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 0 OR NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 2) "
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RSLocalizar, Consulta)

                    Consulta = String.Empty
                    If (.RecordCount = 0) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        txt_TabelaContabil.SelectAll()
                        e.Cancel = True
                    Else
                        lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
            Else
                lbl_TabelaContabil.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlCotacao_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCotacao.GotFocus

        Call ComFocus(Me, txt_VlCotacao, "Valor da Cotação da Moeda.", 0)

    End Sub

    Private Sub txt_VlCotacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCotacao.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub

    Private Sub txt_VlCotacao_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCotacao.LostFocus

        Call SemFocus(Me, txt_VlCotacao, 1)

    End Sub

    ''' <summary>
    ''' A new rate refreshes the converted-value label, and then FormatarCampos rewrites both value
    ''' fields in Standard format.
    ''' </summary>
    Private Sub txt_VlCotacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlCotacao.Validating

        Try

            If txt_VlCotacao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            CarregarInformacaoCotacaoMoeda()

            FormatarCampos()

        Catch ex As Exception
            Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlRecebido_GotFocus(sender As Object, e As EventArgs) Handles txt_VlRecebido.GotFocus

        Call ComFocus(Me, txt_VlRecebido, "Valor do Lançamento/Pagamento.", 0)

    End Sub

    Private Sub txt_VlRecebido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlRecebido.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub

    Private Sub txt_VlRecebido_LostFocus(sender As Object, e As EventArgs) Handles txt_VlRecebido.LostFocus

        Call SemFocus(Me, txt_VlRecebido, 1)

    End Sub

    ''' <summary>
    ''' A value of zero or less, including text that ToDecimal reads as 0, gets an error icon but
    ''' focus is not held. ValidarDadosInformados repeats the check when saving.
    ''' </summary>
    Private Sub txt_VlRecebido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlRecebido.Validating

        Try

            If txt_VlRecebido.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If ToDecimal(txt_VlRecebido.Text, 0) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlRecebido, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlRecebido, "Valor Informado é Inválido.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            FormatarCampos()

            CarregarInformacaoCotacaoMoeda()

        Catch ex As Exception
            Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region " Métodos "

    ''' <summary>
    ''' Switches to edit mode only while btn_Editar is enabled. In this form only view mode enables
    ''' it, after a record has been located.
    ''' </summary>
    Private Sub Alterar()

        If btn_Editar.Enabled Then
            Try
                Call ControlarBotoes(ALTERAR_REGISTRO)

                ' In mode 3, DesabilitarCamposOperacao turns txt_Moeda off, so this check guards
                ' the Focus call.
                If txt_Moeda.Enabled Then
                    txt_Moeda.Focus()
                End If

                frm_Principal.st_Status.Text = "Pronto."

            Catch ex As Exception
                Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' A saved record, one whose lbl_Cod is numeric, is reloaded from the database, which discards
    ''' edits and returns to view mode. An unsaved record is cleared and refilled with defaults
    ''' through mode 1.
    ''' </summary>
    Private Sub Cancelar()

        If IsNumeric(lbl_Cod.Text) Then
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()
        Else
            Call Type_Cast(Me)

            Call ControlarBotoes(ADICIONAR_REGISTRO)
        End If

    End Sub

    ''' <summary>
    ''' Loads default codes for a new record from one TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO row,
    ''' joined to its currency, history, accounting account and accounting table.
    ''' </summary>
    Private Sub CarregarConfiguracoesFinanceiras()

        Dim SqlSelect As New Text.StringBuilder

        Dim RsConfiguracoesFinanceiras As New ADODB.Recordset

        SqlSelect.Append("SELECT TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_MOEDA, TBL_FINANCEIRO_MOEDAS.DS_MOEDA, " &
                         "TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CONTA_CORRENTE, TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_HISTORICO_CONTABIL," &
                         "TBL_CONTABIL_HISTORICO.DS_HISTORICO, TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CONTA_CONTABIL, " &
                         "TBL_CONTABIL_PLANO_CONTAS.DS_CONTA, TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_TABELA_CONTABIL, " &
                         "TBL_CONTABIL_TABELA_CONTABIL.DS_TABELA_CONTABIL ")
        SqlSelect.Append("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO ")
        SqlSelect.Append("INNER JOIN TBL_FINANCEIRO_MOEDAS ON TBL_FINANCEIRO_MOEDAS.CD_MOEDA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_MOEDA ")
        SqlSelect.Append("INNER JOIN TBL_CONTABIL_HISTORICO ON TBL_CONTABIL_HISTORICO.CD_HISTORICO = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_HISTORICO_CONTABIL ")
        SqlSelect.Append("INNER JOIN TBL_CONTABIL_PLANO_CONTAS ON TBL_CONTABIL_PLANO_CONTAS.CD_CONTA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CONTA_CONTABIL and ")
        SqlSelect.Append("                                        TBL_CONTABIL_PLANO_CONTAS.CD_EMPRESA =  TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_EMPRESA ")
        SqlSelect.Append("INNER JOIN TBL_CONTABIL_TABELA_CONTABIL ON TBL_CONTABIL_TABELA_CONTABIL.CD_TABELA_CONTABIL = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_TABELA_CONTABIL ")
        ' The interpolated {0} is the constant 0, so the row read is the operation with
        ' CD_OPERACAO 0. Every join is INNER, so a missing currency, history, account or table row
        ' for it yields no row, and every default stays 0.
        SqlSelect.Append($"WHERE TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO = {0}")

        Try

            With RsConfiguracoesFinanceiras
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                .Open(SqlSelect.ToString, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                If .RecordCount > 0 Then

                    If Not IsDBNull(.Fields("CD_MOEDA").Value) Then
                        ' The currency default also fetches its latest quote, so
                        ' CarregarDadosPadroes can fill the rate without another query.
                        _codigoMoedaPadrao = .Fields("CD_MOEDA").Value
                        _descricaoMoedaPadrao = .Fields("DS_MOEDA").Value

                        _valorUltimaCotacaoMoedaPadrao = ObterValorCotacaoMoeda(_codigoMoedaPadrao)
                    End If

                    If Not IsDBNull(.Fields("CD_CONTA_CORRENTE").Value) Then
                        _codigoContaCorrentePadrao = .Fields("CD_CONTA_CORRENTE").Value
                        ' The description comes from ObterDescricaoContaCorrente, so the access
                        ' and branch rules apply here too. It needs _codigoFilial and
                        ' _controlarContaCorrente to be set already, which CarregarFormulario does
                        ' first.
                        _descricaoContaCorrentePadrao = ObterDescricaoContaCorrente(_codigoContaCorrentePadrao)
                    End If

                    If Not IsDBNull(.Fields("CD_HISTORICO_CONTABIL").Value) Then
                        _codigoHistoricoPadrao = .Fields("CD_HISTORICO_CONTABIL").Value
                        _descricaoHistoricoPadrao = .Fields("DS_HISTORICO").Value
                    End If

                    If Not IsDBNull(.Fields("CD_CONTA_CONTABIL").Value) Then
                        _codigoContaContabilPadrao = .Fields("CD_CONTA_CONTABIL").Value
                        _descricaoContaContabilPadrao = .Fields("DS_CONTA").Value
                    End If

                    If Not IsDBNull(.Fields("CD_TABELA_CONTABIL").Value) Then
                        _codigoTabelaContabil = .Fields("CD_TABELA_CONTABIL").Value
                        _descricaoTabelaContabil = .Fields("DS_TABELA_CONTABIL").Value
                    End If

                End If
            End With

        Catch ex As Exception
            ' An error is reported and loading continues with whatever defaults were read. Finally
            ' closes the recordset in either case.
            Call Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento:  {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        Finally
            If RsConfiguracoesFinanceiras.State = ADODB.ObjectStateEnum.adStateOpen Then RsConfiguracoesFinanceiras.Close()
            RsConfiguracoesFinanceiras = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Fills a fresh record from the defaults, one field at a time. A default of 0 leaves that
    ''' field untouched. ControlarBotoes calls this in mode 1, before DesabilitarCamposOperacao
    ''' locks four of these fields.
    ''' </summary>
    Private Sub CarregarDadosPadroes()

        If (_codigoMoedaPadrao > 0) Then
            txt_Moeda.Text = _codigoMoedaPadrao.ToString()
            lbl_Moeda.Text = _descricaoMoedaPadrao
            ' Uses the quote fetched at load time, not a new one. A quote added while the form is
            ' open therefore appears only after an operation is chosen.
            txt_VlCotacao.Text = _valorUltimaCotacaoMoedaPadrao.ToString()
        End If

        If (_codigoContaCorrentePadrao > 0) Then
            txt_Conta_Corrente.Text = _codigoContaCorrentePadrao.ToString()
            lbl_Conta_Corrente.Text = _descricaoContaCorrentePadrao
        End If

        If _codigoHistoricoPadrao > 0 Then
            txt_Historico.Text = _codigoHistoricoPadrao.ToString()
            lbl_Historico.Text = _descricaoHistoricoPadrao
        End If

        If _codigoContaContabilPadrao > 0 Then
            txt_Conta_CTB.Text = _codigoContaContabilPadrao.ToString()
            lbl_Conta_CTB.Text = _descricaoContaContabilPadrao
        End If

        If _codigoTabelaContabil > 0 Then
            txt_TabelaContabil.Text = _codigoTabelaContabil
            lbl_TabelaContabil.Text = _descricaoTabelaContabil
        End If

    End Sub

    ''' <summary>
    ''' Order matters here. The parent-form values and _controlarContaCorrente must be set before
    ''' CarregarConfiguracoesFinanceiras, whose account-description query filters on _codigoFilial
    ''' and branches on _controlarContaCorrente.
    ''' </summary>
    Private Sub CarregarFormulario()

        Dim tabOrderManager As New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            'Carrega Ordem de TAB das telas do Sistema
            tabOrderManager.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Configuracoes_Formulario(Me)
            Call CarregarIconeBotoes()

            ' Values that fail to convert become 0.
            _codigoAcertoFinanceiro = ToLong(frmAcertoFinanceiro.lbl_Cod.Text, 0)
            _controlarContaCorrente = IsControlarContaCorrente()
            _codigoFilial = ToLong(frmAcertoFinanceiro.txtFilial.Text, 0)
            _validarFiliaisFormaPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            Call CarregarConfiguracoesFinanceiras()

            ' A positive Codigo_Pesquisado, left by whatever opened this form, opens that row
            ' straight in edit mode; otherwise a new record starts with defaults. If the row is
            ' not found, Localizar leaves the buttons as they were, and Alterar acts only when
            ' btn_Editar is enabled.
            If Codigo_Pesquisado > 0 Then
                Call Localizar()
                Alterar()
            Else
                Novo(True)
            End If

        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf}Natureza Do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Icons are taken by fixed position from frm_Principal.img_Menus, and positions 3 and 4 are
    ''' not used here. Reordering that list changes these buttons.
    ''' </summary>
    Private Sub CarregarIconeBotoes()

        Me.bar_Menu.ImageList = frm_Principal.img_Menus
        Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
        Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
        Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
        Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
        Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
        Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
        Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
        Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)

    End Sub

    ''' <summary>
    ''' Shows the payment converted at the rate: the value divided by the rate, rounded to two
    ''' places away from zero. For example, 1000 at a rate of 5.25 gives 190.476…, shown as 190.48.
    ''' A rate of 0, or text ToDecimal reads as 0, hides the label and avoids dividing by zero.
    ''' </summary>
    Private Sub CarregarInformacaoCotacaoMoeda()

        If ToDecimal(txt_VlCotacao.Text, 0) = 0 Then
            lbl_Info_Cotacao.Text = ""
            lbl_Info_Cotacao.Visible = False
            Exit Sub
        End If

        lbl_Info_Cotacao.Text = $"Valor em moeda estrangeira: {Format(Decimal.Round(ToDecimal(txt_VlRecebido.Text, 0) / ToDecimal(txt_VlCotacao.Text, 0), 2, MidpointRounding.AwayFromZero), "Standard")}"
        lbl_Info_Cotacao.Visible = True

    End Sub

    ''' <summary>
    ''' Sets the mode: 1 is a new record, 3 is edit and 4 is view. Whenever
    ''' frmAcertoFinanceiro.txtLote is disabled, any request becomes view mode, so nothing can be
    ''' added or edited while the parent form is in that state.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            If Not frmAcertoFinanceiro.txtLote.Enabled Then
                Comando = LOCALIZAR_REGISTRO
            End If

            Select Case Comando
                ' New record: defaults are written, values are formatted and the operation-driven
                ' fields are locked. btn_Editar is disabled, which elsewhere in the form means
                ' unsaved work.
                Case 1
                    Call Habilita_Campo(1, Me)

                    btn_Cancelar.Enabled = True
                    btn_Editar.Enabled = False
                    btn_Excluir.Enabled = True
                    btn_Novo.Enabled = True
                    btn_Salvar.Enabled = True

                    Call CarregarDadosPadroes()
                    Call FormatarCampos()
                    DesabilitarCamposOperacao()

                    frm_Principal.ErrorProvider.Clear()
                ' Edit mode leaves btn_Novo as it was and neither reloads defaults nor clears
                ' errors, so the loaded values and any error icons remain.
                Case 3
                    Call Habilita_Campo(1, Me)

                    btn_Cancelar.Enabled = True
                    btn_Editar.Enabled = False
                    btn_Excluir.Enabled = True
                    btn_Salvar.Enabled = True

                    DesabilitarCamposOperacao()

                ' View mode enables btn_Editar, which Novo and ValidarFecharFormulario read as
                ' nothing unsaved. It disables btn_Excluir, so Excluir runs only from modes 1 and
                ' 3.
                Case 4
                    Call Habilita_Campo(2, Me)

                    btn_Cancelar.Enabled = False
                    btn_Editar.Enabled = True
                    btn_Excluir.Enabled = False
                    btn_Novo.Enabled = True
                    btn_Salvar.Enabled = False

                    frm_Principal.ErrorProvider.Clear()

            End Select

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' For a saved record, deletes the shown row after confirmation; for an unsaved record, only
    ''' asks whether to cancel. Both paths end in Novo(False), which clears the form without
    ''' offering to save.
    ''' </summary>
    Private Sub Excluir()

        If btn_Excluir.Enabled Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox($"Confirma Exclusão do lançamento Número {lbl_Cod.Text}?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                ' Reloading before the delete refreshes lbl_Cod from the database. Localizar also
                ' switches to view mode, but btn_Excluir was already checked above.
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()

                Call Loading_Inicia(False)

                Try
                    ' The row is removed by CD_ID alone. If Deleta_Dados throws, the error is
                    ' reported and Novo(False) still clears the form.
                    Call Deleta_Dados("TBL_FINANCEIRO_ACERTO_FINANCEIRO_CAIXA_CONTA", $"CD_ID = {lbl_Cod.Text}")
                    Call Loading_Fim(False)
                Catch ex As Exception
                    Call Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
                End Try

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            Call Novo(False)
        End If

    End Sub

    ''' <summary>
    ''' Copies an operation's currency, current account, history, accounting table and accounting
    ''' account into the fields. The LEFT JOINs keep the operation row when a related row is
    ''' missing, and each null becomes an empty field. Nothing happens when txtOperacao is not
    ''' numeric.
    ''' </summary>
    Private Sub CarregarDadosOperacao()

        Dim RsConfiguracoesFinanceiras As New ADODB.Recordset

        If IsNumeric(txtOperacao.Text) Then

            Dim SqlSelect As New System.Text.StringBuilder(1287)

            SqlSelect.AppendLine("SELECT TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_MOEDA, TBL_FINANCEIRO_MOEDAS.DS_MOEDA," & vbTab & vbTab)
            SqlSelect.AppendLine(vbTab & "   TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE, TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE,     ")
            SqlSelect.AppendLine(vbTab & "   HISTORICO_CONTABIL.CD_HISTORICO,HISTORICO_CONTABIL.DS_HISTORICO, ")
            SqlSelect.AppendLine(vbTab & "   TABELA_CONTABIL.CD_TABELA_CONTABIL, TABELA_CONTABIL.DS_TABELA_CONTABIL,")
            SqlSelect.AppendLine(vbTab & "   TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CONTA_CONTABIL,CONTA_CONTABIL.DS_CONTA")
            SqlSelect.AppendLine("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO ")
            SqlSelect.AppendLine("LEFT JOIN TBL_FINANCEIRO_MOEDAS ON TBL_FINANCEIRO_MOEDAS.CD_MOEDA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_MOEDA")
            SqlSelect.AppendLine("LEFT JOIN TBL_FINANCEIRO_CONTA_CORRENTE ON TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CONTA_CORRENTE")
            SqlSelect.AppendLine("LEFT JOIN TBL_CONTABIL_HISTORICO AS HISTORICO_CONTABIL ON HISTORICO_CONTABIL.CD_HISTORICO = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_HISTORICO_CONTABIL")
            SqlSelect.AppendLine("LEFT JOIN TBL_CONTABIL_TABELA_CONTABIL AS TABELA_CONTABIL ON TABELA_CONTABIL.CD_TABELA_CONTABIL = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_TABELA_CONTABIL")
            ' The accounting account description is matched for the session company
            ' Codigo_Empresa. CarregarConfiguracoesFinanceiras instead matches on the operation's
            ' own CD_EMPRESA.
            SqlSelect.AppendLine($"LEFT JOIN TBL_CONTABIL_PLANO_CONTAS as CONTA_CONTABIL ON CONTA_CONTABIL.CD_CONTA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CONTA_CONTABIL AND CONTA_CONTABIL.CD_EMPRESA = {Codigo_Empresa}")
            SqlSelect.AppendLine($"WHERE TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO = {txtOperacao.Text}")

            Try
                With RsConfiguracoesFinanceiras
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    .Open(SqlSelect.ToString, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                    If .RecordCount > 0 Then
                        txt_Historico.Text = If(IsDBNull(.Fields("CD_HISTORICO").Value), "", .Fields("CD_HISTORICO").Value)
                        lbl_Historico.Text = If(IsDBNull(.Fields("DS_HISTORICO").Value), "", .Fields("DS_HISTORICO").Value)

                        txt_TabelaContabil.Text = If(IsDBNull(.Fields("CD_TABELA_CONTABIL").Value), "", .Fields("CD_TABELA_CONTABIL").Value)
                        lbl_TabelaContabil.Text = If(IsDBNull(.Fields("DS_TABELA_CONTABIL").Value), "", .Fields("DS_TABELA_CONTABIL").Value)

                        txt_Conta_Corrente.Text = If(IsDBNull(.Fields("CD_CONTA_CORRENTE").Value), "", .Fields("CD_CONTA_CORRENTE").Value)
                        lbl_Conta_Corrente.Text = If(IsDBNull(.Fields("DS_CONTA_CORRENTE").Value), "", .Fields("DS_CONTA_CORRENTE").Value)

                        txt_Moeda.Text = If(IsDBNull(.Fields("CD_MOEDA").Value), "", .Fields("CD_MOEDA").Value)
                        lbl_Moeda.Text = If(IsDBNull(.Fields("DS_MOEDA").Value), "", .Fields("DS_MOEDA").Value)

                        If Not txtOperacao.Text = "" Then
                            ' The rate is replaced by the latest quote of the new currency. A
                            ' currency with no quote gives 0, which hides the converted-value
                            ' label.
                            txt_VlCotacao.Text = ObterValorCotacaoMoeda(ToLong(txt_Moeda.Text, 0))
                            CarregarInformacaoCotacaoMoeda()
                        End If

                        ' When the operation has no accounting account, BuscarContaContabil
                        ' supplies one. Its string result is converted to Integer here, so a
                        ' result of "0" leaves the field empty, and on this path the description
                        ' label is not set.
                        If IsDBNull(.Fields("CD_CONTA_CONTABIL").Value) = False Then
                            txt_Conta_CTB.Text = .Fields("CD_CONTA_CONTABIL").Value
                            lbl_Conta_CTB.Text = .Fields("DS_CONTA").Value
                        Else
                            Dim ContaContabil As Integer = BuscarContaContabil()

                            txt_Conta_CTB.Text = If(ContaContabil = 0, "", ContaContabil.ToString())
                        End If


                    End If
                End With
            Catch ex As Exception
                Call Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento:  {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
            Finally
                If RsConfiguracoesFinanceiras.State = ADODB.ObjectStateEnum.adStateOpen Then RsConfiguracoesFinanceiras.Close()
                RsConfiguracoesFinanceiras = Nothing
            End Try

            ' Runs even after a query error, and flags whichever of the five dependent fields is
            ' still non-numeric.
            Call ValidarCamposDependentesOperacao()

        End If

    End Sub

    ''' <summary>
    ''' Returns the branch and company default from TBL_FINANCEIRO_CONFIGURACOES, using the session
    ''' Codigo_Filial rather than _codigoFilial. When that value is 0 or missing, it falls back to
    ''' PesquisarContaContabil, choosing the lookup by the company's X_GERA_CONTA_CTB_AUTOMATICA
    ''' flag. The result is "0" when neither finds an account.
    ''' </summary>
    Public Function BuscarContaContabil() As String

        Dim ContaContabil As Integer = 0

        ContaContabil = retornarValorConsulta(Of Integer)($"SELECT CD_CONTA_CONTABIL_PADRAO FROM TBL_FINANCEIRO_CONFIGURACOES WHERE CD_FILIAL = {Codigo_Filial} AND CD_EMPRESA = {Codigo_Empresa}", 0, False)

        Return If(ContaContabil = 0, PesquisarContaContabil(retornarValorConsulta(Of Boolean)($"SELECT X_GERA_CONTA_CTB_AUTOMATICA FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Codigo_Empresa}", False, False)), ContaContabil.ToString())

    End Function

    ''' <summary>
    ''' Sets or clears a required-field error on each of the five fields an operation fills,
    ''' according to whether the text is numeric. These errors then count in the check
    ''' ValidarDadosInformados makes before saving.
    ''' </summary>
    Public Sub ValidarCamposDependentesOperacao()

        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, If(IsNumeric(txt_Historico.Text), "", "Campo Obrigatório"), System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, If(IsNumeric(txt_TabelaContabil.Text), "", "Campo Obrigatório"), System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, If(IsNumeric(txt_Conta_Corrente.Text), "", "Campo Obrigatório"), System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, If(IsNumeric(txt_Moeda.Text), "", "Campo Obrigatório"), System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, If(IsNumeric(txt_Conta_CTB.Text), "", "Campo Obrigatório"), System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

    End Sub

    ''' <summary>
    ''' Cases are tested in order and the first match wins. Escape closes the form just as Cd_Sair
    ''' does.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As System.Windows.Forms.Keys, Shift As Boolean)

        If Shift Then Exit Sub

        Select Case KeyCode
            Case Cd_Cancelar
                Call Cancelar()
            Case Cd_Editar
                Call Alterar()
            Case Cd_Excluir
                Call Excluir()
            Case Cd_InfoTab
                Call Informacao()
            Case Cd_Novo
                Call Novo(True)
            Case Cd_Sair, Keys.Escape
                Me.Close()
            Case Cd_Salvar
                Call Gravar()
        End Select

    End Sub

    ''' <summary>
    ''' Non-numeric text becomes 0 before formatting, so a blank amount shows as 0 in Standard
    ''' format, with thousands separators and two decimals in the current culture.
    ''' </summary>
    Private Sub FormatarCampos()

        If Not IsNumeric(txt_VlRecebido.Text) Then
            txt_VlRecebido.Text = 0
        End If

        If Not IsNumeric(txt_VlCotacao.Text) Then
            txt_VlCotacao.Text = 0
        End If

        txt_VlRecebido.Text = Format(txt_VlRecebido.Text, "Standard")
        txt_VlCotacao.Text = Format(CDbl(txt_VlCotacao.Text), "Standard")

    End Sub

    ''' <summary>
    ''' Saves only when btn_Salvar is enabled and ValidarDadosInformados passes.
    ''' </summary>
    Private Sub Gravar()

        If btn_Salvar.Enabled Then
            If ValidarDadosInformados() Then

                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                System.Windows.Forms.Application.DoEvents()

                Call Loading_Inicia(False)

                ' For a new record lbl_Cod is not numeric, so ToLong gives 0 and the new row is
                ' added to the recordset opened on that id. For a saved record the recordset holds
                ' that row for update.
                Dim Consulta As String = $"SELECT * FROM dbo.TBL_FINANCEIRO_ACERTO_FINANCEIRO_CAIXA_CONTA WHERE CD_ID = {ToLong(lbl_Cod.Text, 0)}"

                Dim RSGravar As New ADODB.Recordset

                Try
                    With RSGravar

                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
                        .Open(Consulta, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                        If Not IsNumeric(lbl_Cod.Text) Then
                            .AddNew()
                            ' The creating user is set only on insert, while CD_USUARIOAT and
                            ' DT_ATUALIZACAO are rewritten on every save.
                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                        End If

                        ' Every save binds the row to the current parent code, so an edited row
                        ' stays under _codigoAcertoFinanceiro.
                        .Fields("CD_ACERTO_FINANCEIRO").Value = _codigoAcertoFinanceiro
                        .Fields("CD_CONTA_CONTABIL").Value = txt_Conta_CTB.Text
                        .Fields("CD_CONTA_CORRENTE").Value = txt_Conta_Corrente.Text
                        .Fields("CD_HISTORICO").Value = txt_Historico.Text
                        .Fields("CD_MOEDA").Value = txt_Moeda.Text
                        .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                        .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                        .Fields("VL_COTACAO").Value = CDbl(txt_VlCotacao.Text)
                        .Fields("VL_PAGAMENTO").Value = CDbl(txt_VlRecebido.Text)
                        .Fields("CD_OPERACAO").Value = txtOperacao.Text

                        ' The payment method and accounting table are optional and stored as
                        ' DBNull when blank. The observation is trimmed, and one that is all blank
                        ' also becomes DBNull.
                        If IsNumeric(txt_FrPagto.Text) Then
                            .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                        Else
                            .Fields("CD_FORMA_PAGAMENTO").Value = DBNull.Value
                        End If

                        If IsNumeric(txt_TabelaContabil.Text) Then
                            .Fields("CD_TABELA_CONTABIL").Value = txt_TabelaContabil.Text
                        Else
                            .Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
                        End If

                        If Not String.IsNullOrEmpty(txt_OBS.Text.Trim) Then
                            .Fields("DS_OBS").Value = txt_OBS.Text.Trim
                        Else
                            .Fields("DS_OBS").Value = DBNull.Value
                        End If

                        .Update()

                        frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                        ' After Update, the new row's CD_ID is read back into lbl_Cod and
                        ' txt_Codigo, so a second save updates the row instead of inserting
                        ' another.
                        If Not IsNumeric(lbl_Cod.Text) Then
                            lbl_Cod.Text = .Fields("CD_ID").Value
                            txt_Codigo.Text = lbl_Cod.Text
                        End If

                        Codigo_Pesquisado = lbl_Cod.Text

                        ' Reloading switches to view mode and enables btn_Editar, which
                        ' ValidarFecharFormulario treats as a successful save. On failure the
                        ' Catch leaves the mode unchanged, so the record still counts as unsaved.
                        Call Localizar()
                    End With
                Catch ex As Exception
                    Call Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
                    frm_Principal.st_Status.Text = "Pronto."
                Finally
                    If RSGravar.State = ADODB.ObjectStateEnum.adStateOpen Then RSGravar.Close()
                    RSGravar = Nothing
                End Try
            End If
        End If

    End Sub

    Private Sub Informacao()

        Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_CAIXA_CONTA", "")

    End Sub

    ''' <summary>
    ''' True when the user's group has any row in TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE, or, for
    ''' a user without a numeric group, when the user has any row in
    ''' TBL_USUARIOS_ACESSOS_CONTA_CORRENTE. TOP(1) 1 returns a value only when a row exists; with
    ''' none, the default False is used.
    ''' </summary>
    Private Function IsControlarContaCorrente() As Boolean

        Dim Consulta As String

        If IsNumeric(Cod_Grupo_Usuario) Then
            Consulta = $"SELECT TOP(1) 1 FROM TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE WHERE CD_GRUPO = {Cod_Grupo_Usuario}"
        Else
            Consulta = $"SELECT TOP(1) 1 FROM TBL_USUARIOS_ACESSOS_CONTA_CORRENTE WHERE CD_CODUSUARIO = {Codigo_Usuario}"
        End If

        Return retornarValorConsulta(Of Boolean)(Consulta, False, False)

    End Function

    ''' <summary>
    ''' Loads the row whose CD_ID is Codigo_Pesquisado and whose parent is _codigoAcertoFinanceiro,
    ''' fills every field and switches to view mode. A Codigo_Pesquisado of 0 does nothing.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            ' The form is cleared first, so a row that is not found leaves blank fields and the
            ' buttons in their previous mode.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Dim SqlSelect As New System.Text.StringBuilder
            Dim Rs As New ADODB.Recordset


            SqlSelect.Append("SELECT ACERTO_FINANCEIRO_CAIXA_CONTA.*, ")
            SqlSelect.Append("       CONTA_CONTABIL.DS_CONTA AS DS_CONTA_CONTABIL, CONTA_CORRENTE.DS_CONTA_CORRENTE, ")
            SqlSelect.Append("       FORMAS_PAGAMENTO.DS_FORMA_PAGAMENTO, HISTORICO.DS_HISTORICO, MOEDAS.DS_MOEDA, TABELA_CONTABIL.DS_TABELA_CONTABIL, ")
            ' DS_LOGINAT holds the updating user's DS_USUARIO, while DS_LOGIN is the creating
            ' user's login.
            SqlSelect.Append("       USUARIO_CADASTRO.DS_LOGIN, USUARIO_ATUALIZACAO.DS_USUARIO AS DS_LOGINAT,TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO, TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.DS_DESCRICAO as DS_OPERACAO ")
            SqlSelect.Append("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_CAIXA_CONTA ACERTO_FINANCEIRO_CAIXA_CONTA ")
            ' Plain JOINs on the current account, history, currency and both users mean a row that
            ' refers to a missing one of these is not found at all. The operation, accounting
            ' account, payment method and accounting table are LEFT JOINs and may be absent.
            SqlSelect.Append("JOIN dbo.TBL_FINANCEIRO_CONTA_CORRENTE CONTA_CORRENTE ON ACERTO_FINANCEIRO_CAIXA_CONTA.CD_CONTA_CORRENTE = CONTA_CORRENTE.CD_CONTA_CORRENTE ")
            SqlSelect.Append("JOIN dbo.TBL_CONTABIL_HISTORICO HISTORICO ON ACERTO_FINANCEIRO_CAIXA_CONTA.CD_HISTORICO = HISTORICO.CD_HISTORICO ")
            SqlSelect.Append("LEFT JOIN TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO ON TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO = ACERTO_FINANCEIRO_CAIXA_CONTA.CD_OPERACAO ")
            SqlSelect.Append("JOIN dbo.TBL_FINANCEIRO_MOEDAS MOEDAS ON ACERTO_FINANCEIRO_CAIXA_CONTA.CD_MOEDA = MOEDAS.CD_MOEDA ")
            SqlSelect.Append("JOIN TBL_USUARIOS USUARIO_ATUALIZACAO ON ACERTO_FINANCEIRO_CAIXA_CONTA.CD_USUARIOAT = USUARIO_ATUALIZACAO.CD_CODUSUARIO ")
            SqlSelect.Append("JOIN TBL_USUARIOS USUARIO_CADASTRO ON ACERTO_FINANCEIRO_CAIXA_CONTA.CD_USUARIO = USUARIO_CADASTRO.CD_CODUSUARIO ")
            SqlSelect.Append("LEFT JOIN dbo.TBL_CONTABIL_PLANO_CONTAS CONTA_CONTABIL ON ACERTO_FINANCEIRO_CAIXA_CONTA.CD_CONTA_CONTABIL = CONTA_CONTABIL.CD_CONTA AND ")
            SqlSelect.Append($"                                                         CONTA_CONTABIL.CD_EMPRESA = {Codigo_Empresa} ")
            SqlSelect.Append("LEFT JOIN dbo.TBL_FINANCEIRO_FORMAS_PAGAMENTO FORMAS_PAGAMENTO ON ACERTO_FINANCEIRO_CAIXA_CONTA.CD_FORMA_PAGAMENTO = FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO ")
            SqlSelect.Append("LEFT JOIN dbo.TBL_CONTABIL_TABELA_CONTABIL TABELA_CONTABIL ON ACERTO_FINANCEIRO_CAIXA_CONTA.CD_TABELA_CONTABIL = TABELA_CONTABIL.CD_TABELA_CONTABIL ")
            SqlSelect.Append($"WHERE ACERTO_FINANCEIRO_CAIXA_CONTA.CD_ID = {Codigo_Pesquisado} AND ")
            SqlSelect.Append($"      ACERTO_FINANCEIRO_CAIXA_CONTA.CD_ACERTO_FINANCEIRO = {_codigoAcertoFinanceiro}")

            Try
                With Rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
                    .Open(SqlSelect.ToString, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                    If .RecordCount > 0 Then
                        txt_Codigo.Text = .Fields("CD_ID").Value
                        lbl_Cod.Text = .Fields("CD_ID").Value
                        txt_Conta_Corrente.Text = .Fields("CD_CONTA_CORRENTE").Value
                        txt_Historico.Text = .Fields("CD_HISTORICO").Value
                        txt_Moeda.Text = .Fields("CD_MOEDA").Value
                        txt_VlCotacao.Text = .Fields("VL_COTACAO").Value
                        txt_VlRecebido.Text = .Fields("VL_PAGAMENTO").Value

                        If Not IsDBNull(.Fields("CD_CONTA_CONTABIL").Value) Then
                            txt_Conta_CTB.Text = .Fields("CD_CONTA_CONTABIL").Value
                        End If

                        If Not IsDBNull(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                            txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                        End If

                        If Not IsDBNull(.Fields("CD_TABELA_CONTABIL").Value) Then
                            txt_TabelaContabil.Text = .Fields("CD_TABELA_CONTABIL").Value
                        End If

                        If Not IsDBNull(.Fields("DS_OBS").Value) Then
                            txt_OBS.Text = .Fields("DS_OBS").Value
                        End If

                        If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                            lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                        End If

                        If IsDate(.Fields("DT_CADASTRO").Value) Then
                            lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                        System.Windows.Forms.Application.DoEvents()

                        ' The current-account label is rebuilt by ObterDescricaoContaCorrente
                        ' instead of taking DS_CONTA_CORRENTE from the join. It therefore follows
                        ' the access and branch rules and carries the accounting-account suffix,
                        ' and an account the user cannot see gives an empty label.
                        lbl_Conta_Corrente.Text = ObterDescricaoContaCorrente(ToLong(txt_Conta_Corrente.Text, 0))
                        lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value

                        If Not IsDBNull(.Fields("DS_CONTA_CONTABIL").Value) Then
                            lbl_Conta_CTB.Text = .Fields("DS_CONTA_CONTABIL").Value
                        End If

                        If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then
                            lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        End If

                        If Not IsDBNull(.Fields("DS_TABELA_CONTABIL").Value) Then
                            lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                        End If

                        If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                            lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                        End If

                        If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                            lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                        End If

                        txtOperacao.Text = If(IsDBNull(.Fields("CD_OPERACAO").Value), "", .Fields("CD_OPERACAO").Value)
                        lblOperacao.Text = If(IsNumeric(txtOperacao.Text), .Fields("DS_OPERACAO").Value, "")

                        ' With a numeric operation, CarregarDadosOperacao then overwrites the
                        ' currency, current account, history, accounting table and rate from that
                        ' operation. The rate shown becomes the latest quote rather than the
                        ' stored VL_COTACAO.
                        CarregarDadosOperacao()
                        CarregarInformacaoCotacaoMoeda()

                        ' The literal 4 is LOCALIZAR_REGISTRO, the view mode.
                        Call ControlarBotoes(4)

                        Call FormatarCampos()

                    End If

                    Call Loading_Fim(False)
                End With
            Catch ex As Exception
                Call Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
                frm_Principal.st_Status.Text = "Pronto."
            Finally
                If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
                Rs = Nothing
            End Try

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros($"{Ex.Message}{vbCrLf}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Starts a blank record in mode 1. With ValidarSalvarRegistro True, it does nothing while
    ''' btn_Novo is disabled, and it offers to save when btn_Editar is disabled; the form is cleared
    ''' whether or not that save succeeds.
    ''' </summary>
    Private Sub Novo(ByVal ValidarSalvarRegistro As Boolean)

        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        System.Windows.Forms.Application.DoEvents()

        If ValidarSalvarRegistro Then
            If Not btn_Novo.Enabled Then Exit Sub

            If Not btn_Editar.Enabled AndAlso MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar()
            End If
        End If

        Call Type_Cast(Me)

        Call ControlarBotoes(ADICIONAR_REGISTRO)

        frm_Principal.st_Status.Text = "Pronto."

    End Sub

    ''' <summary>
    ''' Returns the description of an active current account for this branch and company under one
    ''' of four access rules, or an empty string when the account is not visible. For example, a
    ''' visible account "Caixa" with accounting account 1105 "Caixa Geral" returns "Caixa - 1105:
    ''' Caixa Geral".
    ''' </summary>
    Private Function ObterDescricaoContaCorrente(CodigoContaCorrente As Long) As String

        Dim Consulta As String

        ' A user with no rows in TBL_USUARIOS_ACESSOS_CONTA_CORRENTE, or with no user code, sees
        ' any active account of the branch. A user with rows there is restricted by one of the
        ' branches below.
        If Codigo_Usuario = Nothing OrElse Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", $" CD_CODUSUARIO = {Codigo_Usuario} ") = 0 Then
            Consulta = $"SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = {CodigoContaCorrente}) AND (CD_FILIAL = {_codigoFilial}) AND (CD_EMPRESA = {Codigo_Empresa})"
        ElseIf _controlarContaCorrente Then
            ' The account must belong to the company, and to the branch unless it is flagged
            ' X_EXIBIR_TODAS_FILIAIS for any branch.
            Consulta = $"SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = {CodigoContaCorrente}) AND (CD_FILIAL = {_codigoFilial} OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = {Codigo_Empresa})"
        ElseIf IsNumeric(Cod_Grupo_Usuario) Then
            ' Group rule: the account must be granted to the user's group. This branch is reached
            ' only when the user has rows in the user access table and _controlarContaCorrente is
            ' False.
            Consulta = $"SELECT dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = {Cod_Grupo_Usuario}) AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = {CodigoContaCorrente}) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = {_codigoFilial}) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = {Codigo_Empresa})"
        Else
            Consulta = $"SELECT dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = {Codigo_Usuario}) AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = {CodigoContaCorrente}) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = {_codigoFilial}) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = {Codigo_Empresa})"
        End If

        ' Unless X_Permitir_Baixar_Adto is set, the text appended to the end of the WHERE clause
        ' excludes accounts flagged X_CONTA_ADIANTAMENTO_CLIENTE.
        Dim DescricaoContaCorrente As String = retornarValorConsulta(Of String)($"{Consulta}{IIf(X_Permitir_Baixar_Adto, "", " AND (X_CONTA_ADIANTAMENTO_CLIENTE = 0)")}", "", False)

        If Not String.IsNullOrEmpty(DescricaoContaCorrente) Then
            Dim DescricaoContaContabil As String = retornarValorConsulta(Of String)($"SELECT CONVERT(VARCHAR(12), CD_CONTA_CTB) + ': ' + DS_CONTA FROM SEL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = {CodigoContaCorrente}", "", False)

            ' The suffix is added only when both parts exist; otherwise the plain description,
            ' possibly empty, is returned.
            If Not String.IsNullOrEmpty(DescricaoContaContabil) Then Return $"{DescricaoContaCorrente} - {DescricaoContaContabil}"

        End If

        Return DescricaoContaCorrente

    End Function

    ''' <summary>
    ''' Takes the latest quote by DT_COTACAO, rounded to two places away from zero: 5.4567 becomes
    ''' 5.46 and 2.345 becomes 2.35. A currency with no quote gives 0.
    ''' </summary>
    Private Function ObterValorCotacaoMoeda(CodigoMoeda As Long) As Decimal

        Return Decimal.Round(retornarValorConsulta(Of Decimal)($"SELECT TOP(1) VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE CD_MOEDA = {CodigoMoeda} ORDER BY DT_COTACAO DESC", 0, False), 2, MidpointRounding.AwayFromZero)

    End Function

    ''' <summary>
    ''' Finds an accounting account for the entity in frmAcertoFinanceiro.txtEntidade. With cliente
    ''' True, it matches the chart-of-accounts row by the client's NR_CPFCNPJ; otherwise it reads
    ''' CD_CONTA_CTB_CLI for the entity and company. No match returns "0".
    ''' </summary>
    Private Function PesquisarContaContabil(ByVal cliente As Boolean) As String

        Dim SqlSelect As New Text.StringBuilder

        If cliente Then
            SqlSelect.AppendLine("SELECT CD_CONTA FROM SEL_CONTABIL_PLANO_CONTAS ")
            SqlSelect.AppendLine("INNER JOIN SEL_CLIENTES ON SEL_CLIENTES.NR_CPFCNPJ = SEL_CONTABIL_PLANO_CONTAS.NR_CPFCNPJ")
            SqlSelect.AppendLine($"WHERE SEL_CLIENTES.CD_ENTIDADE = {ToLong(frmAcertoFinanceiro.txtEntidade.Text, 0)}")
        Else
            SqlSelect.AppendLine("SELECT CD_CONTA_CTB_CLI FROM SEL_ENTIDADES_CONTA_CONTABEIS ")
            SqlSelect.AppendLine($"WHERE CD_ENTIDADE = {ToLong(frmAcertoFinanceiro.txtEntidade.Text, 0)} AND CD_EMPRESA = {Variaveis.Codigo_Empresa}")
        End If

        Return retornarValorConsulta(Of Integer)(SqlSelect.ToString, 0, False)

    End Function

    ''' <summary>
    ''' The suffix on frm_Nome tells this search apart from PesquisarTabelaContabil, which sets
    ''' frm_Nome the same way before opening its own search.
    ''' </summary>
    Private Sub PesquisarFormaPagamento()

        Variaveis.frm_Nome = $"{Me.Name}FormaPagamento"

        Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
    End Sub

    Private Sub PesquisarTabelaContabil()

        Variaveis.frm_Nome = $"{Me.Name}TabelaContabil"

        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Financeiro_Baixa_Titulos_Baixa", False, False)
    End Sub

    ''' <summary>
    ''' Marks each missing or invalid field with an error icon, then refuses to save if any error
    ''' remains on frm_Principal.ErrorProvider, including errors set earlier by the Validating
    ''' handlers. It does not clear old errors itself.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean

        If Not IsNumeric(txt_Conta_Corrente.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_Conta_CTB.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "Código da Conta Contábil é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_Historico.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_Moeda.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Código da Moeda é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

        If ToDecimal(txt_VlRecebido.Text, 0) <= 0 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlRecebido, "O Valor do Recebimento deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txtOperacao.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtOperacao, "Campo Obrigatório", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

        ' The entry account must differ from the accounting account configured on the chosen
        ' current account. For example, current account 3 with CD_CONTA_CTB 1105 and txt_Conta_CTB
        ' 1105 is rejected. A current account without CD_CONTA_CTB yields 0 and never matches a
        ' positive code.
        If IsNumeric(txt_Conta_Corrente.Text) AndAlso IsNumeric(txt_Conta_CTB.Text) AndAlso ToDecimal(txt_VlRecebido.Text, 0) > 0 Then

            Dim ContaCtbSaida = retornarValorConsulta(Of Long)($"SELECT CD_CONTA_CTB FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = {txt_Conta_Corrente.Text}", 0, False)

            If ToLong(txt_Conta_CTB.Text, 0) = ContaCtbSaida Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "Conta Contábil de Entrada não pode ser Igual à Conta Contábil Configurada na Conta Corrente!", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        End If

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

            Return False
        End If

        ' The per-user limit is checked only after every field error is gone. A limit of 0 means
        ' no limit; with a limit of 5000, an amount of 6000 is refused and 5000 is allowed.
        Dim VlLimiteUsuario = retornarValorConsulta(Of Double)($"SELECT VL_MAXIMO_BAIXA_TITULOS_CR FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {Codigo_Usuario}", 0, False)

        If VlLimiteUsuario > 0 AndAlso ToDouble(txt_VlRecebido.Text, 0) > VlLimiteUsuario Then
            MsgBox("Valor do Lançamento Superior ao Limite Configurado para o Usuário!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns True to keep the form open, and a disabled btn_Editar marks unsaved work. Cancel
    ''' keeps the form open. Yes saves and stays open unless the save succeeded. No closes
    ''' without saving.
    ''' </summary>
    Private Function ValidarFecharFormulario() As Boolean

        If Not btn_Editar.Enabled Then
            Select Case MsgBox($"{Me.Text} não salvo.{ControlChars.Cr}Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                Case MsgBoxResult.Cancel
                    Return True
                Case MsgBoxResult.Yes
                    Call Gravar()

                    Return Not btn_Editar.Enabled
            End Select
        End If

        Return False

    End Function

    ''' <summary>
    ''' These four fields are filled by the operation, so modes 1 and 3 turn them off after
    ''' Habilita_Campo. txt_TabelaContabil is also filled by the operation but is not turned off
    ''' here.
    ''' </summary>
    Private Sub DesabilitarCamposOperacao()

        txt_Moeda.Enabled = False
        txt_Conta_Corrente.Enabled = False
        txt_Historico.Enabled = False
        txt_Conta_CTB.Enabled = False

    End Sub

#End Region

End Class
