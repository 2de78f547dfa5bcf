' Maintains the installment rows of one purchase entry, stored in
' TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS and keyed by CD_ENTRADA plus NR_PARCELA. The rows are
' read through the SEL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS view. Localizar loads one row into the
' form and leaves the shared ADO recordset TbNFEntradaParcelas open on it, so a later Gravar edits
' that row; when the recordset is closed, Gravar reopens it and appends a new installment. Excluir
' deletes a row, then calls Novo(2), which closes the recordset before clearing the form. Every
' action reads the parent form frm_NotaFiscal_Entrada for its status, total, emission date and
' entry code.
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_NotaFiscal_Entrada_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Switches the form into edit mode for the loaded installment, unless the parent entry is
    ''' finalized, the edit button is disabled, or Verifica_Dias_Alterar_Dados rejects the
    ''' registration date.
    ''' </summary>
    Private Sub Alterar()
        Try

            ' Status 2 or 99 on the parent entry blocks any change; Novo applies the same test but
            ' exits without a message.
            If frm_NotaFiscal_Entrada.ed_Status.Text = 2 Or
                frm_NotaFiscal_Entrada.ed_Status.Text = 99 Then
                MsgBox("Atenção... Nota Fiscal Nr. " + frm_NotaFiscal_Entrada.txt_Documento.Text +
                       " FINALIZADA." + vbCr +
                       "IMPOSSÍVEL FAZER ALTERAÇÕES.",
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                Exit Sub
            End If
            If btn_Editar.Enabled = False Then Exit Sub
            If Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) = False Then Exit Sub
            Call Controla_Botoes(3)
            ' When both value fields are enabled, the second Focus call wins, so focus ends on the
            ' currency-value field.
            If txt_VlParcela.Enabled Then txt_VlParcela.Focus()
            If txt_VlParcela_Moeda.Enabled Then txt_VlParcela_Moeda.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved edits: a numeric installment number means a stored row exists, so it is
    ''' reloaded through Localizar; otherwise the form is reset and the buttons return to state 1.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(ed_NrParcela.Text) = True Then
                Codigo_Pesquisado = CLng(ed_NrParcela.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected installment, then rebuilds the grid, the installment values and the
    ''' totals, and leaves the form blank for a new entry.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            If IsNumeric(ed_NrParcela.Text) = False Then
                MsgBox("Nenhuma Parcela Selecionada. Selecione uma Parcela com 2 cliques na " +
                       "Tabela!",
                       MsgBoxStyle.Critical,
                       My.Application.Info.Title)
                Exit Sub
            End If
            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            ' A numeric ed_Entrada means the row exists in the database and is deleted. Otherwise
            ' the user only confirms cancelling, nothing is deleted, and execution falls through
            ' to the same refresh steps.
            If IsNumeric(ed_Entrada.Text) = True Then
                If MsgBox("Confirma Exclusão Parcela Nr. : " + ed_NrParcela.Text + "?",
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                          My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Call Loading_Inicia(False)
                ' The filter is built from the text of both fields, which the IsNumeric checks
                ' above (ed_NrParcela) and on this branch (ed_Entrada) have already accepted as
                ' numbers.
                Deleta_Dados(CStr("TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS"),
                             CStr("(CD_ENTRADA = " + ed_Entrada.Text + ") AND (NR_PARCELA = " +
                                  ed_NrParcela.Text + ")"))

                Linha_Atual = Linha_Atual - 1
                Call Atualiza_Numero_Parcelas()
            Else
                If MsgBox("Cancelar Cadastro?",
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                          My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            End If
            Call Carrega_Grid_Parcelas()
            ' Passing "0" as both the installment number and the previously located value, with
            ' the flag True, recalculates the remaining installments against the parent's invoice
            ' total after the removal.
            Call Atualiza_Valor_Parcelas(Me, ed_Entrada.Text, "0",
                                         frm_NotaFiscal_Entrada.ed_VlTotalNF.Text, "0",
                                         dgv_Detalhamento, st_Status, True,
                                         frm_NotaFiscal_Entrada.txt_FrPagto.Text)
            Call Carrega_Totais_Parcelas()
            ' Comando 2 makes Novo close the recordset, so the next Gravar reopens it and appends
            ' instead of editing a row that no longer exists.
            Call Novo(2)

            If txt_VlParcela.Enabled Then txt_VlParcela.Focus()
            If txt_VlParcela_Moeda.Enabled Then txt_VlParcela_Moeda.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the fields, writes the installment through TbNFEntradaParcelas (updating the
    ''' located row or adding a new one), redistributes values for existing rows, and reloads the
    ''' saved row.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub


            ' Sends a Tab keystroke so that focus leaves the field currently being typed in before
            ' the values are formatted and read.
            SendKeys.Send("{TAB}")
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()
            ' CDbl throws on non-numeric text, which lands in the Catch. A value of zero or less
            ' only flags the field; the accumulated errors stop the save at the
            ' Verifica_ErrorProvider check below.
            If CDbl(txt_VlParcela.Text) <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlParcela,
                                   "Valor da Parcela deve ser Maior que Zero.",
                                   ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsDate(txt_DtVencimento.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento,
                                   "Data de Vencimento Inválida.",
                                   ErrorIconAlignment.MiddleLeft)
            End If
            If IsDate(ed_DtEntrada.Text) Then
                If Verifica_Dias_Alterar_Dados(Me, ed_DtEntrada.Text) = False Then Exit Sub
            End If

            ' AndAlso keeps CDate from running on invalid text. A due date two days before the
            ' parent's emission date is flagged and stops the save at once, without waiting for
            ' the later error check.
            If IsDate(txt_DtVencimento.Text) AndAlso
                CDate(txt_DtVencimento.Text) < CDate(frm_NotaFiscal_Entrada.txt_DtEmissao.Text) _
            Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento,
                                   "A Data de Vencimento não pode ser anterior a Data de " +
                                   "Emissão.",
                                   ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)


            Dim SQL As String
            Dim Vl_Parcela As Double
            Dim Vl_Retencao_Entrada As Double

            With TbNFEntradaParcelas
                ' State 0 means closed, so the recordset is opened on every installment of the
                ' parent entry. If Localizar left it open, it is still positioned on the loaded
                ' row, and the assignments below overwrite that row.
                If .State = 0 Then
                    SQL = "SELECT CD_ENTRADA, " +
                          "CD_USUARIO, " +
                          "CD_USUARIOAT, " +
                          "DT_CADASTRO, " +
                          "DT_ATUALIZACAO, " +
                          "DT_ACEITE_BOLETO, " +
                          "DT_VENCIMENTO, " +
                          "NR_PARCELA, " +
                          "CD_CARTEIRA, " +
                          "VL_PARCELA, " +
                          "VL_PARCELA_MOEDA, " +
                          "DS_CODIGO_BARRA, " +
                          "DS_LINHA_DIGITAVEL " +
                          "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS " +
                          "WHERE (CD_ENTRADA = " + CStr(CLng(frm_NotaFiscal_Entrada.lbl_Cod.Text)) + ")"
                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If

                ' A blank installment number marks a new row. The next number comes from
                ' Busca_MaxItem, limited to this entry's CD_ENTRADA, and the creating user is
                ' recorded only here.
                If IsNumeric(ed_NrParcela.Text) = False Then
                    .AddNew()
                    ed_NrParcela.Text =
                        Busca_MaxItem(CStr("NR_PARCELA"),
                                      CStr("TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS"),
                                      CStr("CD_ENTRADA = " + CStr(CLng(frm_NotaFiscal_Entrada.lbl_Cod.Text))))
                    .Fields("NR_PARCELA").Value = ed_NrParcela.Text
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_ENTRADA").Value = ed_Entrada.Text

                ' Optional fields (wallet, acceptance date, bar code, typed line) are stored as
                ' DBNull when empty or invalid, so the row never receives blank text.
                If IsNumeric(txtCarteira.Text) Then
                    .Fields("CD_CARTEIRA").Value = txtCarteira.Text
                Else
                    .Fields("CD_CARTEIRA").Value = DBNull.Value
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DT_VENCIMENTO").Value = txt_DtVencimento.Text
                .Fields("NR_PARCELA").Value = ed_NrParcela.Text
                .Fields("VL_PARCELA").Value = CDbl(txt_VlParcela.Text)
                .Fields("VL_PARCELA_MOEDA").Value = CDbl(txt_VlParcela_Moeda.Text)

                If IsDate(txt_DtAceite_Boleto.Text) Then
                    .Fields("DT_ACEITE_BOLETO").Value = txt_DtAceite_Boleto.Text
                Else
                    .Fields("DT_ACEITE_BOLETO").Value = DBNull.Value
                End If

                ' The update timestamp comes from the database server through
                ' Busca_DataHora_Servidor rather than from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                If String.IsNullOrEmpty(txt_CodBarrasBoleto.Text) Then
                    .Fields("DS_CODIGO_BARRA").Value = DBNull.Value
                Else
                    .Fields("DS_CODIGO_BARRA").Value = txt_CodBarrasBoleto.Text
                End If

                If String.IsNullOrEmpty(txt_LinhaDigitavel.Text) Then
                    .Fields("DS_LINHA_DIGITAVEL").Value = DBNull.Value
                Else
                    .Fields("DS_LINHA_DIGITAVEL").Value = txt_LinhaDigitavel.Text
                End If

                .Update()
            End With

            ' lbl_ID holds a number only after Localizar loaded CD_ID, so only edits to existing
            ' rows redistribute values. Vl_Parcela_Localizada holds the value as it was before
            ' this edit.
            If IsNumeric(lbl_ID.Text) = True Then
                Call Atualiza_Valor_Parcelas(Me, ed_Entrada.Text, ed_NrParcela.Text,
                                             frm_NotaFiscal_Entrada.ed_VlTotalNF.Text,
                                             Vl_Parcela_Localizada, dgv_Detalhamento,
                                             st_Status, False,
                                             frm_NotaFiscal_Entrada.txt_FrPagto.Text)
            End If

            ' Starts from the parent's gross invoice total. Retention is subtracted only when
            ' X_Descontar_Retidos is set and the payment-method flags ask for it.
            Vl_Parcela = CDbl(frm_NotaFiscal_Entrada.ed_VlTotalNF.Text)

            If X_Descontar_Retidos Then

                Dim descontarRetencaoFornecedorTotalNota As Boolean =
                    _buscaEntidadeServico.BuscarEntidade(
                        CInt(frm_NotaFiscal_Entrada.txt_Fornecedor.Text)).DescontarRetencaoFornecedorTotalNota
                Dim descontarRetencaoParcelas As Boolean =
                    faturamentoRepositorio.ObterFormaPagamento(CInt(ed_FrPagto.Text)).DescontarRetencaoParcelas
                Dim descontarRetencaoPrimeiraParcela As Boolean =
                    faturamentoRepositorio.ObterFormaPagamento(CInt(ed_FrPagto.Text)).DescontarRetencaoPrimeiraParcela
                ' Sums the tax retentions recorded for this entry, read through the billing
                ' repository.
                Vl_Retencao_Entrada =
                    faturamentoRepositorio.RetornarValorTotalImpostosEntrada(CInt(ed_Entrada.Text))

                If Not IsNumeric(Vl_Retencao_Entrada) Then
                    Vl_Retencao_Entrada = "0"
                End If

                ' The supplier flag takes precedence and keeps the gross total. For example, with
                ' a total of 1000 and retention of 150, the supplier flag gives 1000, and either
                ' payment-method flag alone gives 850.
                If descontarRetencaoFornecedorTotalNota Then
                    Vl_Parcela = CDbl(frm_NotaFiscal_Entrada.ed_VlTotalNF.Text)

                ElseIf descontarRetencaoParcelas = True Or
                        descontarRetencaoPrimeiraParcela = True Then

                    Vl_Parcela = Vl_Parcela - Vl_Retencao_Entrada

                End If


            End If

            ' Second redistribution for existing rows, this time against the retention-adjusted
            ' total computed above.
            If IsNumeric(lbl_ID.Text) = True Then
                Call Atualiza_Valor_Parcelas(Me, ed_Entrada.Text, ed_NrParcela.Text,
                                             CStr(Vl_Parcela), Vl_Parcela_Localizada,
                                             dgv_Detalhamento, st_Status, False,
                                             frm_NotaFiscal_Entrada.txt_FrPagto.Text)
            End If

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Reloads the saved row by its number so the form shows stored values, the view's
            ' login columns and CD_ID, and sets lbl_ID for the next save.
            Codigo_Pesquisado = CLng(ed_NrParcela.Text)
            Call Localizar()
            Call Carrega_Totais_Parcelas()
            ' When X_Novo_Registro_Item is set, sends the configured "new" shortcut key so the
            ' form is ready for the next installment.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
            End If
            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Discards pending field assignments on the open recordset when it is positioned on a
            ' record, so a failed save does not leave an edit buffer behind.
            If TbNFEntradaParcelas.State = 1 AndAlso
                Not TbNFEntradaParcelas.BOF AndAlso Not TbNFEntradaParcelas.EOF Then _
                TbNFEntradaParcelas.CancelUpdate()
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the installment whose number is in Codigo_Pesquisado for the current entry, and leaves
    ''' the recordset open on it for Gravar.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Zero means no search is pending; Codigo_Pesquisado is reset after each query, so a
            ' repeated call without a new number does nothing.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)

            Dim SQL As String

            With TbNFEntradaParcelas
                ' The recordset is closed before it is reopened with a query filtered by the
                ' installment number and the entry code.
                If .State = 1 Then .Close()
                SQL =
                    "SELECT CD_ENTRADA, " +
                        "CD_USUARIO, " +
                        "DS_LOGIN, " +
                        "CD_ID, " +
                        "CD_USUARIOAT, " +
                        "DS_LOGINAT, " +
                        "DT_ACEITE_BOLETO, " +
                        "DT_CADASTRO, " +
                        "DT_ATUALIZACAO, " +
                        "DT_VENCIMENTO, " +
                        "NR_PARCELA, " +
                        "VL_PARCELA, " +
                        "VL_PARCELA_MOEDA, " +
                        "CD_CARTEIRA, " +
                        "DS_CODIGO_BARRA, " +
                        "DS_LINHA_DIGITAVEL " +
                        "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS " +
                        " WHERE (NR_PARCELA= " + CStr(Codigo_Pesquisado) + ") AND (CD_ENTRADA = " +
                        CStr(CLng(ed_Entrada.Text)) + ")"

                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = 0
                SQL = String.Empty

                ' When no row comes back, the buttons are set to state 4 and loading ends without
                ' filling any field.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Each column is copied only when it holds a valid number or date, so a NULL
                ' column leaves the control as Type_Cast left it.
                If IsNumeric(.Fields("CD_ID").Value) = True Then _
                    lbl_ID.Text = CStr(.Fields("CD_ID").Value)

                If IsNumeric(.Fields("NR_PARCELA").Value) = True Then _
                    ed_NrParcela.Text = CStr(.Fields("NR_PARCELA").Value)

                If IsNumeric(.Fields("CD_CARTEIRA").Value) = True Then
                    txtCarteira.Text = CStr(.Fields("CD_CARTEIRA").Value)
                End If


                If IsNumeric(.Fields("CD_CARTEIRA").Value) = True Then
                    lblCarteira.Text = If(txtCarteira.Text <> "",
                                           ObterDescricaoCarteira(CStr(.Fields("CD_CARTEIRA").Value)), "")
                End If
                If IsNumeric(.Fields("VL_PARCELA").Value) = True Then _
                    txt_VlParcela.Text = CStr(.Fields("VL_PARCELA").Value)
                If IsNumeric(.Fields("VL_PARCELA_MOEDA").Value) = True Then _
                    txt_VlParcela_Moeda.Text = CStr(.Fields("VL_PARCELA_MOEDA").Value)
                If IsDate(.Fields("DT_VENCIMENTO").Value) = True Then _
                    txt_DtVencimento.Text = CStr(.Fields("DT_VENCIMENTO").Value)
                If IsDate(.Fields("DT_ACEITE_BOLETO").Value) = True Then _
                    txt_DtAceite_Boleto.Text = CStr(.Fields("DT_ACEITE_BOLETO").Value)
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then _
                    lbl_DtCadastro.Text = CStr(.Fields("DT_CADASTRO").Value)
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then _
                    lbl_DtAtualizacao.Text = CStr(.Fields("DT_ATUALIZACAO").Value)

                ' Bar code and typed line are cleared explicitly when NULL, so they never keep
                ' text from a previously loaded installment.
                If Not IsDBNull(.Fields("DS_CODIGO_BARRA").Value) Then
                    txt_CodBarrasBoleto.Text = CStr(.Fields("DS_CODIGO_BARRA").Value)

                Else
                    txt_CodBarrasBoleto.Text = ""

                End If

                If Not IsDBNull(.Fields("DS_LINHA_DIGITAVEL").Value) Then
                    txt_LinhaDigitavel.Text = CStr(.Fields("DS_LINHA_DIGITAVEL").Value)

                Else
                    txt_LinhaDigitavel.Text = ""

                End If

                ' Remembers the loaded value so Gravar can pass the pre-edit amount to
                ' Atualiza_Valor_Parcelas.
                Vl_Parcela_Localizada = txt_VlParcela.Text
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then _
                    lbl_Usuario.Text = CStr(.Fields("DS_LOGIN").Value)
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then _
                    lbl_UsuarioAt.Text = CStr(.Fields("DS_LOGINAT").Value)
            End With
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares a blank installment. Comando 0 is the user-initiated path, which offers to save a
    ''' pending edit first; Comando 2 also closes the recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            If frm_NotaFiscal_Entrada.ed_Status.Text = 2 Or
                frm_NotaFiscal_Entrada.ed_Status.Text = 99 Then
                Exit Sub
            End If
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled edit button is treated as an edit in progress; answering Yes saves it
                ' through Gravar before the form is cleared.
                If btn_Editar.Enabled = False AndAlso
                    MsgBox("Salvar Registro?",
                           MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                           My.Application.Info.Title) = MsgBoxResult.Yes _
                Then Call Gravar(0)
            End If
            ' Only Comando 2 closes the recordset. With Comando 0 it may stay open, but Gravar
            ' still appends because the cleared installment number triggers AddNew.
            If Comando = 2 Then If TbNFEntradaParcelas.State = 1 Then TbNFEntradaParcelas.Close()
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
