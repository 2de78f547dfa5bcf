' Manages the installments of a receivable title: switching the form between entry, edit and view
' modes, printing, editing, cancelling, deleting and saving a single installment. It reads several
' values from the parent form frm_Financeiro_Titulos_AReceber: currency, branch, issue date, title
' value and payment form. Controla_Botoes sets field and button availability from the permission
' flags in TbPermissoes, and in view mode it snapshots the screen so changes can be recorded
' against the previous snapshot. Gravar validates and writes through the shared ADODB recordset
' TbTitulos_AReceberParcelas, then reloads the installment through Localizar. Cancelar and Excluir
' reuse Localizar, Novo and the grid and total reload routines to bring the screen back to a
' consistent state.
Imports System.Globalization
Imports ADODB

Partial Public Class frm_Financeiro_Titulos_AReceber_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando 1 prepares a new installment, 3 opens the loaded one for editing, and 4 returns to
    ''' read-only view; any other value only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' With none of the include, delete or alter permissions, every field is locked and all
            ' four action buttons are disabled, whatever Comando was passed; btn_Cancelar is left
            ' as it was.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Both snapshot arrays are cut to length 1, so the Length > 1 test in Case
                        ' 4 skips the change log until a real snapshot has been stored as the
                        ' previous one.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' The foreign-currency value field is enabled only when the parent title
                        ' carries a numeric currency code; the same rule is repeated in Case 3.
                        If IsNumeric(frm_Financeiro_Titulos_AReceber.txt_Moeda.Text) Then
                            txt_VlParcela_Moeda.Enabled = True
                            lab_VlParcela_Moeda.Enabled = True
                        Else
                            txt_VlParcela_Moeda.Enabled = False
                            lab_VlParcela_Moeda.Enabled = False
                        End If
                        ed_NrParcela.Text = ""
                        Call Formata_Campos()
                        Call Carrega_Dados_Cabecalho()
                        ' A numeric Cod_Carteira is applied as the default wallet for the new
                        ' installment, together with its description.
                        If IsNumeric(Cod_Carteira) Then
                            txt_Carteira.Text = Cod_Carteira
                            lbl_Carteira.Text = Desc_Carteira
                        End If
                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without alter permission Case 3 changes nothing, so the form stays in
                        ' whatever mode it was in.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            ' Delete is offered while editing only if the user also holds delete
                            ' permission.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                            If IsNumeric(frm_Financeiro_Titulos_AReceber.txt_Moeda.Text) Then
                                txt_VlParcela_Moeda.Enabled = True
                                lab_VlParcela_Moeda.Enabled = True
                            Else
                                txt_VlParcela_Moeda.Enabled = False
                                lab_VlParcela_Moeda.Enabled = False
                            End If
                        End If
                    Case 4
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        ' The current screen values become the new snapshot. When a previous
                        ' snapshot with more than one element exists, Grava_Vetor_Dados_Tela
                        ' receives both snapshots and the record id in lbl_ID. The current array
                        ' is then kept as the previous one for the next pass; arrays are reference
                        ' types, so both variables point to the same array after the assignment.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
            Exit Sub
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub Relatorio()
        Try
            ' An installment not yet saved under a title is saved first; if the number is still
            ' not numeric afterwards, the save did not complete and no report is produced.
            If Not IsNumeric(ed_Lancamento.Text) Then
                Call Gravar(0)
                If Not IsNumeric(ed_Lancamento.Text) Then
                    Exit Sub
                End If
            Else
                ' A disabled Edit button together with alter permission means the record is open
                ' for editing, so the user is offered a save before printing.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report selection formula restricts the output to the current title's lancamento
            ' number, which is numeric at this point.
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_TITULOS_ARECEBER_APAGAR.CD_LANCAMENTO} = " & ed_Lancamento.Text
            Call Centra_Relatorio("rel_Financeiro_TitulosReceber_Parcelas.lay", "DADOS DAS PARCELAS DO TITULO A RECEBER.", "Relatório Financeiro de Titulos a Receber")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The checks run in order and any one can stop the edit: the Edit button must be enabled, the
    ''' registration date must pass Verificar_Alterar, and the accounting or fiscal period must not
    ''' be reported as closed (a True result blocks). Finally the day limit for changes must not be
    ''' exceeded.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            If Verificar_Alterar(lbl_DtCadastro.Text) = False Then Exit Sub
            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, frm_Financeiro_Titulos_AReceber.txt_Filial.Text, ed_DtEntrada.Text) Then Exit Sub
            If Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_Carteira.Enabled = True Then
                txt_Carteira.Focus()
            End If
            st_Status.Text = "Pronto."
            Exit Sub
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' With a saved installment number, the installment is reloaded from the database through
    ''' Codigo_Pesquisado and Localizar, discarding unsaved edits. Otherwise the fields are cleared
    ''' and the form returns to new-entry mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(ed_NrParcela.Text) Then
                Codigo_Pesquisado = CLng(ed_NrParcela.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
            Exit Sub
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            ' Only a title with a numeric lancamento has rows to delete; without one, the branch
            ' below merely confirms abandoning the entry, defaulting to No.
            If IsNumeric(ed_Lancamento.Text) Then
                If Not IsNumeric(ed_NrParcela.Text) Then
                    MsgBox("Nenhuma Parcela Selecionada. Selecione uma Parcela com 2 cliques na Tabela!", MsgBoxStyle.Critical, My.Application.Info.Title)
                    Exit Sub
                End If
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, frm_Financeiro_Titulos_AReceber.txt_Filial.Text, ed_DtEntrada.Text) Then Exit Sub
                If Not IsMensagemConfirmada($"Confirma Exclusão Parcela Nr. : {ed_NrParcela.Text}?") Then Exit Sub
                AtualizarStatusProcessamento("Aguarde... Validando exclusão.")
                ' Installments of a title that has any payment registered cannot be deleted.
                If Get_Baixa(False) Then
                    MsgBox("Não é possível excluir a parcela, pois o Lançamento Atual Possui Baixas.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If
                ' The Pagarme check runs only for an installment with a database id and cancels
                ' the delete when it returns True.
                If IsNumeric(lbl_ID.Text) AndAlso Me.VerificarParcelaPagarme(Me.ed_Lancamento.Text, Me.lbl_ID.Text, True, False) Then Exit Sub
                Dim codigoLancamentoAgrupado As Integer = Me.BuscarCodigoLancamentoAgrupado()
                ' Any positive grouping code blocks single-installment deletion; the user must
                ' delete several installments or the whole title instead.
                If codigoLancamentoAgrupado > 0 Then
                    MsgBox("O lançamento atual possui um agrupamento, prossiga com a exclusão múltipla ou do lançamento!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If
                If AnyTitulosIntegradosApiMercos(codigoLancamentoAgrupado) Then
                    MsgBox("O título possui integração com a Mercos, prossiga com a exclusão múltipla ou do lançamento!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If
                AtualizarStatusProcessamento("Aguarde... Excluíndo Dados.")
                Call Loading_Inicia(False)
                ' The installment is stamped with the server time and the current user before it
                ' is removed. Both key values are concatenated into the SQL text and have already
                ' passed the IsNumeric checks above.
                ConexaoBd.CnBanco.Execute("UPDATE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DT_ATUALIZACAO = GETDATE(), CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_LANCAMENTO = " & ed_Lancamento.Text & " AND NR_PARCELA = " & ed_NrParcela.Text)
                ' Cost-split rows for this installment with origin 15 are deleted before the
                ' installment row itself.
                Call Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", "(CD_LANCAMENTO = " & ed_Lancamento.Text & ") AND (NR_PARCELA = " & ed_NrParcela.Text & ") AND (CD_ORIGEM = 15)")
                Call Deleta_Dados("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "(CD_LANCAMENTO = " & ed_Lancamento.Text & ") AND (NR_PARCELA = " & ed_NrParcela.Text & ")")
                ' The grid row pointer moves back one row to account for the removed installment.
                Linha_Atual -= 1
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            ' Both branches end here: the grid is reloaded, and installment values are
            ' redistributed against the title value with "0" passed as installment and value.
            ' Totals are then recomputed and the form reset through Novo(2).
            Call Carrega_Grid_Parcelas()
            Call Atualiza_Valor_Parcelas(Me, ed_Lancamento.Text, "0", frm_Financeiro_Titulos_AReceber.txt_VlTitulo.Text, "0", dgv_Detalhamento, st_Status, True, frm_Financeiro_Titulos_AReceber.txt_FrPagto.Text)
            Call Carrega_Totais_Parcelas()
            Call Novo(2)
            If txt_Carteira.Enabled = True Then
                txt_Carteira.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Comando is not read in this routine; Relatorio calls it with 0.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            Call Formata_Campos()
            ' A Tab keystroke is queued so focus leaves the field being typed in before validation
            ' runs.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' CDbl raises on non-numeric text, which goes to the Catch block. Failures here are
            ' only flagged in the ErrorProvider and are collected by the check further down.
            If CDbl(txt_VlParcela.Text) <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlParcela, "Valor da Parcela deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsDate(txt_DtVencimento.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "Data de Vencimento Inválida.", ErrorIconAlignment.MiddleLeft)
            End If
            ' The day limit for changes applies only when the entry date is a valid date, but the
            ' closed-period check runs regardless.
            If IsDate(ed_DtEntrada.Text) Then
                If Verifica_Dias_Alterar_Dados(Me, ed_DtEntrada.Text) = False Then Exit Sub
            End If
            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, frm_Financeiro_Titulos_AReceber.txt_Filial.Text, ed_DtEntrada.Text) Then Exit Sub
            If IsDate(txt_DtVencimento.Text) Then
                ' Unlike the other validations, a due date before the parent title's issue date
                ' stops the save immediately.
                If CDate(txt_DtVencimento.Text) < CDate(frm_Financeiro_Titulos_AReceber.txt_DtEmissao.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "A Data de Vencimento não pode ser anterior a Data de Emissão.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            End If
            ' Any message still set in the ErrorProvider blocks the save, and focus is moved to
            ' the first flagged field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            ' An already saved installment (numeric lbl_ID) cannot be changed once the title has
            ' payments.
            If IsNumeric(lbl_ID.Text) Then
                If Get_Baixa(False) Then
                    MsgBox("Impossível Gravar Dados! O Lançamento Atual Possui Baixas.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If
            End If
            If IsNumeric(lbl_ID.Text) AndAlso Me.VerificarParcelaPagarme(Me.ed_Lancamento.Text, Me.lbl_ID.Text, False, False) Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Dim Sql As String
            With TbTitulos_AReceberParcelas
                ' The recordset is opened once, with a filter that returns no rows, using a
                ' dynamic cursor and pessimistic locking (2, 2). Later saves reuse it while it
                ' stays open.
                If .State = 0 Then
                    Sql = "SELECT CD_LANCAMENTO, CD_USUARIO, CD_USUARIOAT, " & _
                          "DS_OBS, CD_CARTEIRA, DT_CADASTRO, DT_ATUALIZACAO, " & _
                          "DT_VENCIMENTO, NR_PARCELA, VL_PARCELA, VL_PARCELA_MOEDA, " & _
                          "DS_BORDERO, X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO, CD_CAIXA FROM " & _
                          "DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE (CD_LANCAMENTO = 0)"
                    .Open(Sql, , 2, 2)
                    Sql = String.Empty
                End If
                ' Without an installment number a new row is added and numbered through
                ' Busca_MaxItem, scoped to the parent title code. Otherwise the fields below are
                ' written to the row the recordset is currently positioned on.
                If Not IsNumeric(ed_NrParcela.Text) Then
                    .AddNew()
                    ed_NrParcela.Text = Busca_MaxItem("NR_PARCELA", "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO = " & frm_Financeiro_Titulos_AReceber.lbl_Cod.Text)
                    .Fields("NR_PARCELA").Value = ed_NrParcela.Text
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                ' The change-of-due-date flag is set only when all three hold: a bank remittance
                ' was generated, the stored due date formatted as dd/MM/yyyy differs from the
                ' typed text, and the user answers Yes. For example, a stored 10/05/2024 against a
                ' typed 15/05/2024 triggers the question.
                If X_Gerou_Remessa_Parcelas = True AndAlso Dt_Vencimento_Parcelas.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) <> txt_DtVencimento.Text AndAlso MsgBox("Título com Remessa Gerada, Gerar Ocorrência de Alteração de Vencimento?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    .Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = Convert.ToInt32(1)
                End If
                .Fields("CD_LANCAMENTO").Value = ed_Lancamento.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DT_VENCIMENTO").Value = txt_DtVencimento.Text
                .Fields("NR_PARCELA").Value = ed_NrParcela.Text
                .Fields("VL_PARCELA").Value = CDbl(txt_VlParcela.Text)
                .Fields("VL_PARCELA_MOEDA").Value = CDbl(txt_VlParcela_Moeda.Text)
                ' The cash box, wallet, notes and bordero fields store NULL when their text is not
                ' numeric or is blank.
                If IsNumeric(txtCaixa.Text) Then
                    .Fields("CD_CAIXA").Value = CDbl(txtCaixa.Text)
                Else
                    .Fields("CD_CAIXA").Value = DBNull.Value
                End If
                If IsNumeric(txt_Carteira.Text) Then
                    .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                Else
                    .Fields("CD_CARTEIRA").Value = DBNull.Value
                End If
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If
                ' The update time comes from the database server clock rather than the local
                ' machine.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                If Trim(txt_NumeroBordero.Text) <> "" Then
                    .Fields("DS_BORDERO").Value = txt_NumeroBordero.Text
                Else
                    .Fields("DS_BORDERO").Value = DBNull.Value
                End If
                .Update()
            End With
            ' For an edited installment, the installments are rebalanced against the title value,
            ' using the value held before the edit in Vl_Parcela_Localizada.
            If IsNumeric(lbl_ID.Text) Then
                Call Atualiza_Valor_Parcelas(Me, ed_Lancamento.Text, ed_NrParcela.Text, frm_Financeiro_Titulos_AReceber.txt_VlTitulo.Text, Vl_Parcela_Localizada, dgv_Detalhamento, st_Status, False, frm_Financeiro_Titulos_AReceber.txt_FrPagto.Text)
            End If
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' The saved installment is reloaded so the screen reflects the stored row.
            Codigo_Pesquisado = CLng(ed_NrParcela.Text)
            Call Localizar()
            ' And binds tighter than OrElse, so method 1 always triggers the recheck, and method 2
            ' triggers it only when the payment form has X_VERIFICA_PARCELAS set. And does not
            ' short-circuit, so with method 3 the payment-form lookup still runs even though the
            ' result is False.
            If Nr_Metodo_Recalcular_Parcelas = 1 OrElse Nr_Metodo_Recalcular_Parcelas = 2 And CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_VERIFICA_PARCELAS", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & ed_FrPagto.Text)) Then Me.VerificarRecalcularParcelas()
            Call Carrega_Totais_Parcelas()
            ' When continuous item entry is on, the key mapped to the New action is sent so the
            ' next installment starts immediately.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' If the recordset is open on a valid row, any pending AddNew or edit is cancelled, so
            ' a failed Update does not leave the shared recordset in edit mode for the next save.
            If TbTitulos_AReceberParcelas.State = 1 AndAlso Not TbTitulos_AReceberParcelas.BOF AndAlso Not TbTitulos_AReceberParcelas.EOF Then TbTitulos_AReceberParcelas.CancelUpdate()
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
