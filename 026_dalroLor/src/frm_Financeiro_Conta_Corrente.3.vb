' Validates the current-account form and saves it as one row of TBL_FINANCEIRO_CONTA_CORRENTE
' through the ADODB recordset TbUnidade. Gravar first marks each empty required field through the
' main form's ErrorProvider and stops while any mark remains. It then opens the recordset if
' needed, adds a row when lbl_Cod holds no numeric code, copies the controls into fields and calls
' Update. After a save, a new row's identity goes into lbl_Cod and txt_Codigo, and Localizar
' reloads the record through Codigo_Pesquisado.
Imports ADODB

Partial Public Class frm_Financeiro_Conta_Corrente
    Inherits System.Windows.Forms.Form


    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Returns silently while the save button is disabled, so the save runs only when the
            ' form has enabled it.
            If Not btn_Salvar.Enabled Then Exit Sub

            Formata_Campos()
            ' Sends a Tab so focus leaves the active control before the fields are read.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' Lets the status text repaint before the checks run.
            Application.DoEvents()

            ' Each check is independent, so every empty required field gets its own mark before
            ' the summary check below.
            If Trim(txt_Conta.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta, "Nome da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Conta_CTB.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "Nome da Conta Contábil é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Tipo.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Nome do Tipo de Conta é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The DDA agreement number is required only when the second DDA option (index 1) is
            ' selected.
            If cmb_Gera_DDA.SelectedIndex = 1 And Trim(txt_nrConvenioDDA.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_nrConvenioDDA, "Número do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txtEntidadeFinanceira.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txtEntidadeFinanceira, "A Entidade Financeira é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            ' When errors are reported for this form, the user is warned, Seta_Foco_Erro is called
            ' and the method leaves before the recordset is touched.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            With TbUnidade
                ' The filter CD_CONTA_CORRENTE = 0 opens the table without existing rows, giving
                ' an editable column layout. If the recordset is already open, the fields below
                ' are written to whatever row it currently points at.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Dim Buffer As String = "SELECT * FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = 0)"
                    .Open(Buffer, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, CommandTypeEnum.adCmdUnspecified)

                    Buffer = ""
                End If

                ' A non-numeric lbl_Cod means a new record. Only then is the creating user set,
                ' while CD_USUARIOAT is set on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("CD_ENTIDADE").Value = txt_Entidade.Text
                TbUnidade.Fields("CD_ENTIDADE_FINANCEIRA").Value = txtEntidadeFinanceira.Text
                .Fields("CD_CONTA_CTB").Value = txt_Conta_CTB.Text
                .Fields("CD_TIPO").Value = txt_Tipo.Text
                .Fields("DS_CONTA_CORRENTE").Value = txt_Conta.Text
                .Fields("DS_TEXTO_BOLETO").Value = txt_Boleto.Text

                ' Non-numeric optional codes are stored as NULL rather than converted. For
                ' example, a blank txt_Bacen gives a NULL CD_BACEN.
                If IsNumeric(txt_Bacen.Text) Then
                    .Fields("CD_BACEN").Value = txt_Bacen.Text
                Else
                    .Fields("CD_BACEN").Value = DBNull.Value
                End If

                If IsNumeric(txtCodigoVinculado.Text) Then
                    .Fields("CD_VINCULADO").Value = txtCodigoVinculado.Text
                Else
                    .Fields("CD_VINCULADO").Value = DBNull.Value
                End If

                If IsNumeric(txt_NrRede_TEF.Text) Then
                    .Fields("NR_REDE_TEF").Value = txt_NrRede_TEF.Text
                Else
                    .Fields("NR_REDE_TEF").Value = DBNull.Value
                End If

                ' Agency and account numbers keep their text as typed. Only a blank or whitespace
                ' value becomes NULL.
                If Trim(txt_NrAgencia.Text) <> "" Then
                    .Fields("NR_AGENCIA").Value = txt_NrAgencia.Text
                Else
                    .Fields("NR_AGENCIA").Value = DBNull.Value
                End If

                If Trim(txt_NrAgencia_DV.Text) <> "" Then
                    .Fields("NR_AGENCIA_DV").Value = txt_NrAgencia_DV.Text
                Else
                    .Fields("NR_AGENCIA_DV").Value = DBNull.Value
                End If

                If Trim(txt_NrConta.Text) <> "" Then
                    .Fields("NR_CONTACORRENTE").Value = txt_NrConta.Text
                Else
                    .Fields("NR_CONTACORRENTE").Value = DBNull.Value
                End If

                If Trim(txt_NrConta_DV.Text) <> "" Then
                    .Fields("NR_CONTACORRENTE_DV").Value = txt_NrConta_DV.Text
                Else
                    .Fields("NR_CONTACORRENTE_DV").Value = DBNull.Value
                End If

                ' CDbl throws on text it cannot convert, such as an empty box. That path ends in
                ' the Catch block, which cancels the pending changes, so nothing is saved.
                .Fields("PR_MULTA_BOLETO").Value = CDbl(txt_PrMulta.Text)
                .Fields("PR_JUROS_BOLETO").Value = CDbl(txt_PrJuros.Text)
                .Fields("PR_DESC_BOLETO").Value = CDbl(txt_PrDesconto.Text)
                .Fields("VL_ACREC_BOLETO").Value = CDbl(txt_PrAcrescimo.Text)

                If Trim(txt_nrConvenioDDA.Text) <> "" Then
                    .Fields("NR_CONVENIO_DDA").Value = txt_nrConvenioDDA.Text
                Else
                    .Fields("NR_CONVENIO_DDA").Value = DBNull.Value
                End If

                ' Unlike the codes above, a non-numeric day count is stored as 0 instead of NULL.
                If IsNumeric(txt_NrDias_Desconto_Boleto.Text) Then
                    .Fields("NR_DIAS_DESCONTO_BOLETO").Value = txt_NrDias_Desconto_Boleto.Text
                Else
                    .Fields("NR_DIAS_DESCONTO_BOLETO").Value = 0
                End If

                .Fields("VL_LIMITE").Value = CDbl(txt_VlLimite.Text)
                ' Each flag stores the combo's SelectedIndex, so item order defines the stored
                ' value: the second item is saved as 1.
                .Fields("X_ATIVO").Value = cmb_Ativo.SelectedIndex()
                .Fields("X_EXIBIR_TODAS_FILIAIS").Value = cmb_Exibir_Todas_Filiais.SelectedIndex()
                .Fields("X_GERA_MOV").Value = cmb_GeraMovimento.SelectedIndex()
                .Fields("X_EXIBE_FLUXO_CAIXA").Value = cmb_FluxoCaixa.SelectedIndex()
                .Fields("X_TRANSITORIA").Value = cmb_Transitoria.SelectedIndex()
                .Fields("X_CONTA_ADIANTAMENTO").Value = cmb_Conta_Adiantamento.SelectedIndex()
                .Fields("X_CONTA_ADIANTAMENTO_CLIENTE").Value = cmb_Conta_Adiantamento_Cliente.SelectedIndex()
                .Fields("X_CONTA_DDA").Value = cmb_Gera_DDA.SelectedIndex()
                ' Stores the text of the selected layout item. With no selection, Items(-1) throws
                ' and the save goes to the Catch block.
                TbUnidade.Fields("NR_LAYOUT_DDA").Value = cmbLayoutDDA.Items(cmbLayoutDDA.SelectedIndex).ToString

                ' When the text is not numeric, the field is left unchanged, so an existing row
                ' keeps its previous remittance number.
                If IsNumeric(txtNumeroUltimaRemessa.Text) Then
                    TbUnidade.Fields("NR_REMESSA_DDA").Value = txtNumeroUltimaRemessa.Text
                End If

                ' A blank report name falls back to rel_Cheque.lay.
                If Trim(txt_Nome_Relatorio.Text) <> "" Then
                    .Fields("DS_RELATORIO").Value = txt_Nome_Relatorio.Text
                Else
                    .Fields("DS_RELATORIO").Value = "rel_Cheque.lay"
                End If
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Fields("DS_PARAM_MOVIMENTO").Value = txt_param_movimento.Text

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' lbl_Cod is still non-numeric here only for a new row, so the identity is fetched
            ' after Update has inserted it.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE")
                txt_Codigo.Text = lbl_Cod.Text
            End If

            ' Codigo_Pesquisado must be set before Localizar so the reload targets the saved code.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is adStateOpen. CancelUpdate runs only when the cursor is on a record, and
            ' it discards the field changes made by this call.
            If TbUnidade.State = 1 AndAlso Not TbUnidade.BOF AndAlso Not TbUnidade.EOF Then TbUnidade.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
