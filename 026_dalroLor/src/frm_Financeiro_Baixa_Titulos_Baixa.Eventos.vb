' Event handlers of the settlement form: closing, keyboard shortcuts, buttons that open search and
' detail forms, and the focus, key filtering and validation of each field. Before calling
' Centra_Pesquisa or Centra_Detalhamento, handlers write this form's name into the shared frm_Nome
' or Variaveis.frm_Chamou, sometimes with a suffix, so the opened form knows its caller and target
' field. Saving always goes through Gravar(0), whether from the close prompt, the save shortcut or
' Enter in the notes. The first two characters of lab_Origem choose between the payables tables
' ("CP") and the receivables tables (anything else). Most handlers catch exceptions and pass them
' to Trata_Erros with the method's name.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa

#Region "Formulário"

    ''' <summary>
    ''' Any recordset still open (ADODB State 1 is adStateOpen) is closed before Libera_Form runs,
    ''' so no open cursor outlives the form.
    ''' </summary>
    Private Sub frm_Financeiro_Baixa_Titulos_Baixa_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbFinanceiroBaixaTitulos.State = 1 Then TbFinanceiroBaixaTitulos.Close()
            If TbFinanceiroBaixaTitulos_Total.State = 1 Then TbFinanceiroBaixaTitulos_Total.Close()
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A settlement being edited (Edit disabled) is offered for saving before the form closes.
    ''' </summary>
    Private Sub frm_Financeiro_Baixa_Titulos_Baixa_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' AndAlso short-circuits, so the permission field is read only when TbPermissoes is
            ' open; without the X_ALTERAR permission, or with btn_Salvar disabled, the form closes
            ' with no prompt.
            If TbPermissoes.State = 1 AndAlso TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Salvar.Enabled Then
                ' vbDefaultButton3 makes Cancel the default answer, so pressing Enter on the
                ' prompt keeps the form open.
                Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                    ' Cancel leaves before the error provider check below, so the form stays open
                    ' whatever errors are shown.
                    Case vbCancel
                        e.Cancel = True
                        Exit Sub
                    Case vbYes
                        ' When the save leaves an error on the provider, the check below cancels
                        ' the close, keeping the form open with the unsaved data.
                        Call Gravar(0)
                    Case vbNo
                        ' Clearing the errors first lets the check below allow the close; while
                        ' the MDI parent is closing, the form is also disposed.
                        frm_Principal.ErrorProvider.Clear()
                        If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                End Select
                ' Runs after Yes or No: any error still on the shared provider cancels the close.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Baixa_Titulos_Baixa_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Any Shift combination is ignored, so none of the shortcut keys below fire with Shift
            ' held.
            If e.Shift Then Exit Sub
            Select Case e.KeyCode
                Case Cd_Novo
                    Call Novo(0)
                Case Cd_Salvar
                    Call Gravar(0)
                Case Cd_Imprimir
                    Call Relatorio_Recibo()
                Case Cd_Editar
                    Call Alterar()
                Case Cd_Cancelar
                    Call Cancelar()
                Case Cd_InfoTab
                    ' A "CP" origin shows the payables settlement table and view; every other
                    ' origin shows the receivables ones.
                    If Mid(lab_Origem.Text, 1, 2) = "CP" Then
                        Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS", "SEL_FINANCEIRO_TITULOS_APAGAR_BAIXAS_BAIXA_TITULOS")
                    Else
                        Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS_BAIXA_TITULOS")
                    End If
                Case Cd_Sair
                    Me.Close()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Baixa_Titulos_Baixa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Call Enter_Tab(Me, e)
    End Sub

#End Region

#Region "Botões"

    Private Sub btn_Recibo_Click(sender As Object, e As EventArgs) Handles btn_Recibo.Click
        Call Relatorio_Recibo()
    End Sub

    Private Sub btn_Custos_Click(sender As Object, e As EventArgs) Handles btn_Custos.Click
        ' The cost breakdown needs a loaded settlement; ed_Item holds no number until one is
        ' selected or saved.
        If Not IsNumeric(ed_Item.Text) Then
            MsgBox("Selecione a baixa para Realizar o Desdobramento de Custos!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If
        ' The shared frm_Chamou records this form as the caller before the breakdown form opens.
        Variaveis.frm_Chamou = Me.Name
        Call Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change log is opened only for a record with a numeric ID.
        If Not IsNumeric(lbl_ID.Text) Then Exit Sub
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' An empty grid is ignored.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' The selected row's CD_ITEM goes to Codigo_Pesquisado for Localizar, and its index to
            ' Linha_Atual, which Carrega_Pagamentos uses to reselect the same row after a reload.
            Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_CTB_Click(sender As Object, e As EventArgs) Handles btn_Conta_CTB.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Corrente_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            ' The "_FrPagto" suffix sets this search apart from the history search, which also
            ' opens frm_PesqPadrao, with the suffix "_Historicos".
            frm_Nome = Me.Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Campos"

    Private Sub txt_Conta_CTB_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB.GotFocus
        Call ComFocus(Me, txt_Conta_CTB, "Código da Conta Contábil.", 1)
    End Sub

    Private Sub txt_Conta_CTB_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB.LostFocus
        Call SemFocus(Me, txt_Conta_CTB, 1)
    End Sub

    Private Sub txt_Conta_CTB_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_CTB.KeyDown
        ' The search key in the field opens the same search as the button beside it.
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Conta_CTB_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The code fields take letters too: a name typed in them opens the search (see their Validating).
    ''' </summary>
    Private Sub txt_Conta_CTB_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_CTB.KeyPress, txt_Conta_Corrente.KeyPress, txt_Historico.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.GotFocus
        Call ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 1)
    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub

    Private Sub txt_Conta_Corrente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Conta_Corrente_Click(sender, e)
    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_FrPagto_Click(sender, e)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' Unlike the other code fields, the payment form field keeps digits only, so a name cannot
        ' be typed into it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Historico_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico.GotFocus
        Call ComFocus(Me, txt_Historico, "Código do Histórico.", 1)
    End Sub

    Private Sub txt_Historico_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico.LostFocus
        Call SemFocus(Me, txt_Historico, 1)
    End Sub

    Private Sub txt_Historico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' Same shared search form as the payment form, told apart by the "_Historicos"
                ' suffix and the historico table name.
                frm_Nome = Me.Name & "_Historicos"
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Enter in the notes offers to save the settlement; Ctrl+Enter breaks the line.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        If e.Modifiers = Keys.Control Then Return
        ' Enter offers to save only while btn_Salvar is enabled; DefaultButton2 makes No the
        ' default, so a second Enter does not save.
        If e.KeyCode = Keys.Enter AndAlso btn_Salvar.Enabled Then
            If MsgBox("Confirma Gravar a Baixa?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If
    End Sub

    Private Sub txt_VlMulta_GotFocus(sender As Object, e As EventArgs) Handles txt_VlMulta.GotFocus
        Call ComFocus(Me, txt_VlMulta, "Valor da Multa.", 0)
    End Sub

    Private Sub txt_VlMulta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlMulta.KeyPress, txt_VlCotacao.KeyPress
        ' One handler serves the fine and the quote: NumerosD gets the key together with the text
        ' already in the field that raised the event.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), CType(sender, TextBox).Text))
    End Sub

    Private Sub txt_VlMulta_LostFocus(sender As Object, e As EventArgs) Handles txt_VlMulta.LostFocus
        Call SemFocus(Me, txt_VlMulta, 1)
    End Sub

    Private Sub txt_VlMulta_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlMulta.Validating
        ' Text equal to Variaveis.txt_DescCampo is left as it is; any other value is reformatted.
        If txt_VlMulta.Text = Variaveis.txt_DescCampo Then Exit Sub
        Call Formata_Campos()
    End Sub

    Private Sub txt_VlCotacao_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCotacao.GotFocus
        Call ComFocus(Me, txt_VlCotacao, "Valor da Cotação da Moeda.", 0)
    End Sub

    Private Sub txt_VlCotacao_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCotacao.LostFocus
        Call SemFocus(Me, txt_VlCotacao, 1)
    End Sub

    ''' <summary>
    ''' A new quote changes the exchange variation of the payment.
    ''' </summary>
    Private Sub txt_VlCotacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCotacao.Validating
        Try
            If txt_VlCotacao.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' The variation is worked out from the new quote first, and Formata_Campos runs only
            ' after it.
            Call BuscarVariacaoMoeda()
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
