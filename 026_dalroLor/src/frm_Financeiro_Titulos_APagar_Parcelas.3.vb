' Manages the installments of a payable title: unlocking a row for editing, cancelling edits,
' deleting an installment and saving one through an ADO recordset. Each action first checks the
' matching toolbar button, so a disabled button silently blocks it. Every action also refuses to
' work in a closed accounting/fiscal period. Installment rows read the parent title form
' frm_Financeiro_Titulos_APagar for the branch, issue date, title value, payment form and launch
' code. After deleting or saving, the grid, installment values and totals are rebuilt and the form
' returns to a fresh or reloaded state. Errors in any action are reported through Trata_Erros with
' the failing method's name.
Partial Public Class frm_Financeiro_Titulos_APagar_Parcelas
    Inherits System.Windows.Forms.Form

    'Variaveis para Utilizarmos quando Alteramos a Parcela
    'Variável para controlar o método de recalculo das parcelas

    Private Sub Alterar()
        Try
            ' A disabled edit button means the user may not change the record, so the method
            ' leaves without a message.
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If
            ' Each guard below aborts on its own. The order is the registration-date check, then
            ' the closed-period check, then the day-limit check.
            If Procedures.Verificar_Alterar(lbl_DtCadastro.Text) = False Then
                Exit Sub
            End If
            ' Get_Situacao_Periodo_Contabil_Fiscal returns True when the entry date falls in a
            ' period already closed for this company and branch, which blocks editing.
            If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(CInt(Codigo_Empresa), frm_Financeiro_Titulos_APagar.txt_Filial.Text, ed_DtEntrada.Text) = True Then
                Exit Sub
            End If
            If Procedures.Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) = False Then
                Exit Sub
            End If
            '
            'Liberando Campos para Edição
            Controla_Botoes(3)
            '
            'Passando Foco para o 1º Campo
            If txt_VlParcela.Enabled = True Then txt_VlParcela.Focus()
            ' Runs after the value field's focus call, so when both value fields are enabled the
            ' currency field ends up with the focus.
            If txt_VlParcela_Moeda.Enabled = True Then txt_VlParcela_Moeda.Focus()
            '
            'Status da Barra de Formulário
            st_Status.Text = "Pronto."
            '
            'Mensagens de Erros
        Catch ex As Exception
            ' Each method in this class reports errors the same way, appending its own name from
            ' reflection so the log shows which action failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A numeric installment number means a saved record is on screen. Reloading it through
            ' Localizar discards the unsaved edits.
            If IsNumeric(ed_NrParcela.Text) Then
                Codigo_Pesquisado = CLng(ed_NrParcela.Text)
                Localizar()
            Else
                ' With no saved installment, the form is cleared and the buttons return to mode 1.
                ' The supplier keys are reloaded, presumably so the Pix key list is filled again
                ' after the reset.
                Type_Cast(Me)
                Controla_Botoes(1)
                BuscaChavesFornecedor()
            End If
            '
            'Mensagens de Erros
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            '
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If
            '
            If IsNumeric(ed_NrParcela.Text) = False Then
                MsgBox("Nenhuma Parcela Selecionada. Selecione uma Parcela com 2 cliques na Tabela!", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If
            '
            If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(CInt(Codigo_Empresa), frm_Financeiro_Titulos_APagar.txt_Filial.Text, ed_DtEntrada.Text) = True Then
                Exit Sub
            End If

            '
            st_Status.Text = "Aguarde... Excluíndo Dados."
            ' Lets the status text repaint before the confirmation dialog or database work blocks
            ' the UI thread.
            Application.DoEvents()
            '
            If IsNumeric(ed_Lancamento.Text) Then
                If MsgBox("Confirma Exclusão Parcela Nr. : " & ed_NrParcela.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                Else
                    ' Installments with recorded payments cannot be deleted; Get_Baixa(False)
                    ' returning True signals such payments.
                    If Get_Baixa(False) = True Then
                        MsgBox("Impossível Excluir! O Lançamento Atual Possui Baixas.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    Else
                        '
                        'iniciando loading
                        Procedures.Loading_Inicia(False)
                        '
                        'Excluíndo Dados da Tabela Custos Desdobrados
                        Procedures.Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", "(CD_LANCAMENTO = " & ed_Lancamento.Text & ") AND (NR_PARCELA = " & ed_NrParcela.Text & ") AND (CD_ORIGEM = 14)")
                        '
                        'Excluíndo Dados da Parcelas
                        Procedures.Deleta_Dados("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "(CD_LANCAMENTO = " & ed_Lancamento.Text & ") AND (NR_PARCELA = " & ed_NrParcela.Text & ")")
                        '
                        'Decrementando linha atual
                        Linha_Atual -= 1
                        '
                        'Atualizando Numeração das Parcelas Após a Exclúsão da Parcela Selecionada
                        Call Atualiza_Numero_Parcelas()
                    End If
                End If
            Else
                ' Answering Yes falls through to the same grid reload and reset as a real
                ' deletion, so the form is cleared either way.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            '
            'Carregando Grid de Parcelas
            Carrega_Grid_Parcelas()
            '
            'Atualizando Valor das Parcelas
            Procedures.Atualiza_Valor_Parcelas(Me, ed_Lancamento.Text, "0", frm_Financeiro_Titulos_APagar.txt_VlTitulo.Text, "0", Me.dgv_Detalhamento, st_Status, True, frm_Financeiro_Titulos_APagar.txt_FrPagto.Text)
            '
            'Carregando Totais das Parcelas
            Carrega_Totais_Parcelas()
            '
            'chamando procedimentos de novo cadastro
            Novo(2)
            '
            'Passando Foco para o 1º Campo
            If txt_VlParcela.Enabled = True Then txt_VlParcela.Focus()
            If txt_VlParcela_Moeda.Enabled = True Then txt_VlParcela_Moeda.Focus()
            '
            'Status da Barra de Formulário
            st_Status.Text = "Pronto."
            '
            'Mensagens de Erros
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Save steps in order: permission, field formatting, cross-field checks, error-provider
    ''' summary, payment check, then writing the record through the recordset and reloading it.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            '
            'Permissão de Acesso
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If
            '
            'Formatando Controles
            Formata_Campos()
            '
            'Dispara o Lost Focus do Controle
            SendKeys.Send("{TAB}")
            '
            'Validando Valor INSS + Valor Outras Entidades
            If CDbl(txt_ValorInss.Text) > 0 Or CDbl(txt_ValorOutrasEntidades.Text) > 0 Then
                ' The two parts are added as Decimal before comparing. For example, INSS 100.10
                ' plus other entities 50.20 gives exactly 150.30, which matches an installment of
                ' 150.30 without floating-point drift.
                If (Convert.ToDouble(Convert.ToDecimal(txt_ValorInss.Text) + Convert.ToDecimal(txt_ValorOutrasEntidades.Text))) <> CDbl(txt_VlParcela.Text) Then
                    MsgBox("A Soma dos Campos Valor INSS e Valor Outras Entidades deverá ser Igual ao Valor da Parcela. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            'Validando a Carteira para obrigatoriedade do Pix
            If IsNumeric(ed_Carteira.Text) AndAlso retornarValorConsulta(Of String)($"SELECT CD_CARTEIRA FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = {ed_Carteira.Text} AND DS_FORMA_PAGAMENTO_DDA = 45", Nothing, False) IsNot Nothing Then
                If cmb_ChavePix.Text <> "" And cmb_ChavePix.Text <> "Selecione uma Chave Pix." Then
                    ' A valid key clears any earlier Pix error on the combo, so a stale icon does
                    ' not block the error-provider check further down.
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, cmb_ChavePix, "", ErrorIconAlignment.MiddleLeft)
                Else
                    ' Adicionando a mensagem de erro no ErrorProvider
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, cmb_ChavePix, "Chave Pix obrigatória para a Carteira informada.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            End If
            '
            'Validando Campos Obrigatórios
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            '
            'Validando Valor
            If CDbl(txt_VlParcela.Text) <= 0 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlParcela, "Valor da Parcela deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If
            '
            'Validando Data de Vencimento
            If IsDate(txt_DtVencimento.Text) = False Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "Data de Vencimento Inválida.", ErrorIconAlignment.MiddleLeft)
            End If
            '
            'Validando Data de Entrada caso seja Menor que a Data Atual
            If IsDate(ed_DtEntrada.Text) = True Then
                ' The day-limit rule is applied only when the entry date is a valid date.
                If Verifica_Dias_Alterar_Dados(Me, ed_DtEntrada.Text) = False Then
                    Exit Sub
                End If
            End If
            '
            'Validando Data de Entrada Para Não Permitir lançar Períodos já Contábilizados
            If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(CInt(Codigo_Empresa), frm_Financeiro_Titulos_APagar.txt_Filial.Text, ed_DtEntrada.Text) = True Then
                Exit Sub
            End If
            '
            'Validando Data de Vencimento
            If IsDate(txt_DtVencimento.Text) = True Then
                ' A due date earlier than the parent title's issue date aborts at once, instead of
                ' waiting for the error-provider summary.
                If CDate(txt_DtVencimento.Text) < CDate(frm_Financeiro_Titulos_APagar.txt_DtEmissao.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "A Data de Vencimento não pode ser anterior a Data de Emissão.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            End If
            '
            'Verificando os ErrorProvider
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            '
            'verificando se existe baixas
            If IsNumeric(lbl_ID.Text) Then
                If Get_Baixa(False) Then
                    MsgBox("Impossível Gravar Dados! O Lançamento Atual Possui Baixas.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If
            '
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            '
            'iniciando loading
            Procedures.Loading_Inicia(False)
            '
            'Fechando Recordset
            If TbTitulos_APagarParcelas.State = 1 Then TbTitulos_APagarParcelas.Close()
            '
            'Carregando Próximo Código Disponível para Parcela
            If IsNumeric(ed_NrParcela.Text) = False Then
                'Carregando Próxima Parcela
                ed_NrParcela.Text = Busca_MaxItem("NR_PARCELA", "TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "CD_LANCAMENTO = " & frm_Financeiro_Titulos_APagar.lbl_Cod.Text)
            End If
            '
            'Abrindo Recordset
            Dim s As String
            s = "SELECT CD_LANCAMENTO, CD_USUARIO, CD_USUARIOAT, DS_OBS, DT_ACEITE_BOLETO, DT_CADASTRO, DT_ATUALIZACAO, DT_VENCIMENTO, NR_PARCELA, " &
                "CD_CARTEIRA, VL_PARCELA, VL_PARCELA_MOEDA, DS_CODIGO_BARRA, DS_BORDERO, DS_LINHA_DIGITAVEL, CD_ID_CONTA_ANALISE_CREDITO_DDA, " &
                "DS_CODIGO_RECEITA, DT_PAGAMENTO, CD_LACRE_CONECTIVIDADE, CD_DV, VL_VALOR_INSS, VL_VALOR_OUTRAS_ENTIDADES, CD_CAIXA, DS_CHAVE_PIX " &
                "FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " &
                "WHERE (CD_LANCAMENTO = " & frm_Financeiro_Titulos_APagar.lbl_Cod.Text & ") AND (NR_PARCELA = " & ed_NrParcela.Text & " )"
            ' The dynamic cursor with pessimistic locking locks the matched installment row while
            ' its fields are being written.
            TbTitulos_APagarParcelas.Open(s, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            '
            s = String.Empty
            '
            'Verificando se o Recordset está Vazio
            If TbTitulos_APagarParcelas.RecordCount <= 0 Then
                TbTitulos_APagarParcelas.AddNew()
                '
                'Carregando Próxima Parcela
                ed_NrParcela.Text = Busca_MaxItem("NR_PARCELA", "TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "CD_LANCAMENTO = " & frm_Financeiro_Titulos_APagar.lbl_Cod.Text)
                TbTitulos_APagarParcelas.Fields("NR_PARCELA").Value = ed_NrParcela.Text
                '
                'Gravando Código do Usuário Apenas no INSERT
                TbTitulos_APagarParcelas.Fields("CD_USUARIO").Value = Codigo_Usuario
            End If
            '
            'Gravando Campos da Tabela
            TbTitulos_APagarParcelas.Fields("CD_LANCAMENTO").Value = ed_Lancamento.Text
            TbTitulos_APagarParcelas.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            TbTitulos_APagarParcelas.Fields("DT_VENCIMENTO").Value = txt_DtVencimento.Text
            '
            If CStr(Trim(CStr(txt_DtPagamento.Text <> String.Empty))) Then
                TbTitulos_APagarParcelas.Fields("DT_PAGAMENTO").Value = txt_DtPagamento.Text
            Else
                TbTitulos_APagarParcelas.Fields("DT_PAGAMENTO").Value = DBNull.Value
            End If
            '
            TbTitulos_APagarParcelas.Fields("NR_PARCELA").Value = ed_NrParcela.Text
            If IsNumeric(txtCarteira.Text) Then
                TbTitulos_APagarParcelas.Fields("CD_CARTEIRA").Value = txtCarteira.Text
            Else
                TbTitulos_APagarParcelas.Fields("CD_CARTEIRA").Value = DBNull.Value
            End If
            ' CDbl throws on non-numeric text. The exception goes to the Catch block, which
            ' cancels the pending edit.
            TbTitulos_APagarParcelas.Fields("VL_PARCELA").Value = CDbl(txt_VlParcela.Text)
            TbTitulos_APagarParcelas.Fields("VL_PARCELA_MOEDA").Value = CDbl(txt_VlParcela_Moeda.Text)
            '
            If Trim(txt_CodBarrasBoleto.Text) <> "" Then
                TbTitulos_APagarParcelas.Fields("DS_CODIGO_BARRA").Value = Trim(txt_CodBarrasBoleto.Text)
            Else
                TbTitulos_APagarParcelas.Fields("DS_CODIGO_BARRA").Value = DBNull.Value
            End If
            '
            If IsDate(txt_DtAceite_Boleto.Text) = True Then
                TbTitulos_APagarParcelas.Fields("DT_ACEITE_BOLETO").Value = txt_DtAceite_Boleto.Text
            Else
                TbTitulos_APagarParcelas.Fields("DT_ACEITE_BOLETO").Value = DBNull.Value
            End If
            '
            If Trim(txt_OBS.Text) <> "" Then
                TbTitulos_APagarParcelas.Fields("DS_OBS").Value = txt_OBS.Text
            Else
                TbTitulos_APagarParcelas.Fields("DS_OBS").Value = DBNull.Value
            End If
            '
            TbTitulos_APagarParcelas.Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
            If Trim(txt_NumeroBordero.Text) <> "" Then
                TbTitulos_APagarParcelas.Fields("DS_BORDERO").Value = txt_NumeroBordero.Text
            Else
                TbTitulos_APagarParcelas.Fields("DS_BORDERO").Value = DBNull.Value
            End If
            If Trim(txt_LinhaDigitavel.Text) <> "" Then
                TbTitulos_APagarParcelas.Fields("DS_LINHA_DIGITAVEL").Value = txt_LinhaDigitavel.Text
            Else
                TbTitulos_APagarParcelas.Fields("DS_LINHA_DIGITAVEL").Value = DBNull.Value
            End If
            '
            If Trim(txt_Conta_Corrente_Analise_Credito.Text) <> "" Then
                TbTitulos_APagarParcelas.Fields("CD_ID_CONTA_ANALISE_CREDITO_DDA").Value = txt_Conta_Corrente_Analise_Credito.Text
            Else
                TbTitulos_APagarParcelas.Fields("CD_ID_CONTA_ANALISE_CREDITO_DDA").Value = DBNull.Value
            End If
            '
            If Trim(txtCodReceita.Text) <> "" Then
                TbTitulos_APagarParcelas.Fields("DS_CODIGO_RECEITA").Value = Trim(txtCodReceita.Text)
            Else
                TbTitulos_APagarParcelas.Fields("DS_CODIGO_RECEITA").Value = DBNull.Value
            End If
            '
            If IsNumeric(txtLacreConectividade.Text) Then
                TbTitulos_APagarParcelas.Fields("CD_LACRE_CONECTIVIDADE").Value = txtLacreConectividade.Text
            Else
                TbTitulos_APagarParcelas.Fields("CD_LACRE_CONECTIVIDADE").Value = DBNull.Value
            End If
            '
            If IsNumeric(txtDV.Text) Then
                TbTitulos_APagarParcelas.Fields("CD_DV").Value = txtDV.Text
            Else
                TbTitulos_APagarParcelas.Fields("CD_DV").Value = DBNull.Value
            End If
            '
            If IsNumeric(txtCaixa.Text) Then
                ' The cash code is stored as a number when numeric and as NULL otherwise, like the
                ' other optional codes above.
                TbTitulos_APagarParcelas.Fields("CD_CAIXA").Value = CDbl(txtCaixa.Text)
            Else
                TbTitulos_APagarParcelas.Fields("CD_CAIXA").Value = DBNull.Value
            End If
            TbTitulos_APagarParcelas.Fields("VL_VALOR_INSS").Value = CDbl(txt_ValorInss.Text)
            TbTitulos_APagarParcelas.Fields("VL_VALOR_OUTRAS_ENTIDADES").Value = CDbl(txt_ValorOutrasEntidades.Text)
            '
            If cmb_ChavePix.Text <> "Selecione uma Chave Pix." And cmb_ChavePix.Text <> "" Then
                TbTitulos_APagarParcelas.Fields("DS_CHAVE_PIX").Value = cmb_ChavePix.Text
            Else
                TbTitulos_APagarParcelas.Fields("DS_CHAVE_PIX").Value = DBNull.Value
            End If
            '
            TbTitulos_APagarParcelas.Update()
            '
            'Atualizando Valor das Parcelas
            If IsNumeric(lbl_ID.Text) Then
                ' Runs only for an existing installment. The value it had when it was loaded
                ' (Vl_Parcela_Localizada) is passed so the other installments can be adjusted by
                ' the change against the title value.
                Call Procedures.Atualiza_Valor_Parcelas(Me, ed_Lancamento.Text, ed_NrParcela.Text, frm_Financeiro_Titulos_APagar.txt_VlTitulo.Text, Vl_Parcela_Localizada, Me.dgv_Detalhamento, st_Status, False, frm_Financeiro_Titulos_APagar.txt_FrPagto.Text)
            End If
            '
            'apresentando status do Sistema
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Reloading the saved installment by its number refreshes the screen with what was
            ' actually written.
            Codigo_Pesquisado = ed_NrParcela.Text
            Call Localizar()
            '
            If Nr_Metodo_Recalcular_Parcelas = 1 OrElse (Nr_Metodo_Recalcular_Parcelas = 2 And CBool(If(IsNumeric(ed_FrPagto.Text), Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_VERIFICA_PARCELAS", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", ("CD_FORMA_PAGAMENTO = " & ed_FrPagto.Text), "", ""), False)) = True) Then
                VerificarRecalcularParcelas()
            End If
            '
            'Carregando Totais das Parcelas
            Carrega_Totais_Parcelas()
            '
            If X_Novo_Registro_Item = True Then
                ' When the option to continue with a new item is on, the key mapped to the
                ' new-record command is sent, so the form opens a blank installment after saving.
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If
            '
            'Status da Barra de Formulário
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' If the failure happened while a row was being edited, the pending changes are
            ' discarded so the shared recordset does not keep a half-written record. The BOF/EOF
            ' guards skip this when no current row exists.
            If TbTitulos_APagarParcelas.State = 1 AndAlso Not TbTitulos_APagarParcelas.BOF AndAlso Not TbTitulos_APagarParcelas.EOF Then TbTitulos_APagarParcelas.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
