' Validates the form and writes one row of TBL_TIPO_DOCUMENTOS through the form-level ADODB
' recordset TbTipoDoc. Gravar flags missing required fields on the main form's shared
' ErrorProvider and stops if any error remains on the form. Otherwise it adds a new row or updates
' the current one, copying combo indices and optional numeric codes into columns. For a new row it
' then reads the identity, shows it in the code fields and calls Localizar. Any exception cancels
' pending recordset edits and goes to Trata_Erros.
Imports ADODB
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Tipo_Documentos
    Inherits System.Windows.Forms.Form

    Private Sub Gravar(ByVal Comando As Byte)
        Dim Chave As String

        Try
            ' Returns at once when the save button is disabled, so saving happens only in the
            ' states where the form enables that button.
            If btn_Salvar.Enabled = False Then Return

            ' Moves focus off the current control so any leave or validating handler on it runs
            ' before the field values below are read.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' Lets the status bar repaint before the checks run on the UI thread.
            Application.DoEvents()

            ' A name made only of spaces counts as empty, because the text is trimmed before the
            ' comparison.
            If Trim(txt_TipoDoc.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Nome do Tipo de Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' IsNumeric rejects both empty text and mixed text such as "12a", so either one flags
            ' the field.
            If IsNumeric(txt_CME.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "O Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Empresa.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "O Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'CME Transf
            If cmb_Transferencia.SelectedIndex = 1 Then
                ' The transfer code is required only when the transfer combo is at index 1.
                If IsNumeric(txt_CME_Transferencia.Text) = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Transferencia, "O Código da Natureza de Transferência é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Clears the transfer field's error with an empty message, so an error left from
                ' an earlier attempt does not block this save once transfer is off.
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Transferencia, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Errors set in this pass and errors already on other controls both stop the save;
            ' focus is then moved to a control that has an error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbTipoDoc

                Chave = ""
                ' A closed recordset (State 0) is opened here with a filter on code 0, giving a
                ' dynamic, pessimistically locked cursor to append to. An already open recordset
                ' is reused, so its current row is the one updated.
                If .State = 0 Then
                    Chave = "SELECT * FROM DBO.TBL_TIPO_DOCUMENTOS " &
                        "WHERE (CD_TIPODOCUMENTO = 0)"
                    .Open(Chave, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)
                    Chave = String.Empty
                End If

                ' A non-numeric code label means the record has never been saved, so a new row is
                ' added. The creator column is set only here, while CD_USUARIOAT is set on every
                ' save.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_TIPODOCUMENTO").Value = txt_TipoDoc.Text
                ' Each flag stores the combo's SelectedIndex as is, so the stored value depends on
                ' item order; a combo with no selection stores -1.
                .Fields("X_ATIVO").Value = cmb_Ativo.SelectedIndex
                .Fields("X_GERA_FIN_CP").Value = cmb_Gera_Financeiro_CP.SelectedIndex
                .Fields("X_GERA_FIN_CR").Value = cmb_Gera_Financeiro_CR.SelectedIndex
                .Fields("X_CREDITO_CIAP").Value = cmb_Credito_CIAP.SelectedIndex
                .Fields("X_GERA_DEBITO_ENTREGA").Value = cmb_X_Gera_Debito_Entrega.SelectedIndex
                .Fields("X_TRANSFERENCIA").Value = cmb_Transferencia.SelectedIndex
                .Fields("X_CUPOM_REFERENCIADO").Value = cmb_CupomFiscal_Referenciado.SelectedIndex
                .Fields("X_CREDITO_ICMS").Value = cmb_CreditoICMS.SelectedIndex
                .Fields("NR_VALOR_UNITARIO").Value = cmb_Valor_Unitario.SelectedIndex
                .Fields("X_BUSCA_CST_MATERIAL").Value = cmb_Busca_CST_Natureza_Produto.SelectedIndex
                .Fields("X_CREDITO_IPI").Value = cmb_Credito_IPI.SelectedIndex
                .Fields("X_NOTA_IMPORTACAO").Value = cmb_Nota_Importacao.SelectedIndex
                .Fields("X_NOTA_EXPORTACAO").Value = cmb_Nota_Exportacao.SelectedIndex
                .Fields("X_ESTOQUE_FUTURO").Value = cmb_Estoque_Futuro.SelectedIndex
                .Fields("X_NOTA_COMPRA").Value = cmbNotaCompra.SelectedIndex
                .Fields("X_ALTERAR_VALOR_TOTAL_ITEM").Value = cmb_Altera_Valor_Total_Item.SelectedIndex
                ' The operation is stored one-based: the first item (index 0) is saved as 1.
                .Fields("CD_OPERACAO").Value = cmb_Operacao.SelectedIndex + 1
                .Fields("CD_TIPO_DEVOLUCAO").Value = cmb_Tipo_Devolucao.SelectedIndex
                .Fields("X_CONTRA_NOTA_PRODUTOR").Value = cmb_Produtor_Rural.SelectedIndex
                .Fields("X_SIMPLES_REMESSA").Value = cmb_Simples_Remessa.SelectedIndex
                .Fields("X_BLOQUEAR_EDICAO_DADOS").Value = cmb_Bloquear_Edicao_Dados.SelectedIndex
                .Fields("X_EXIBIR_CONFERENCIA_ENTREGA").Value = cmb_Exibir_Conferencia_Entrega.SelectedIndex
                .Fields("X_CONFERENCIA_PRODUTO").Value = cmb_Conferencia_Produtos.SelectedIndex
                .Fields("X_UTILIZA_GRADE_TRIBUTARIA").Value = cmb_Grade_Tributaria.SelectedIndex
                .Fields("X_VERIFICAR_DOCUMENTO_REFERENCIADO").Value = cmb_Verificar_Documento_Referenciado.SelectedIndex
                .Fields("X_BUSCAR_FORMA_PAGAMENTO_ENTIDADE").Value = cmb_Buscar_Forma_Pagamento_Entidade.SelectedIndex
                .Fields("X_BUSCAR_CARTEIRA_ENTIDADE").Value = cmb_Buscar_Carteira_Entidade.SelectedIndex
                ' The company text is written as it is typed; the numeric check above is what
                ' keeps it valid.
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                .Fields("X_VALOR_UNITARIO_RATEIO").Value = cmb_Exibe_Valor_Rateio.SelectedIndex
                .Fields("NR_FINALIDADE_NFE").Value = cmb_Finalidade_NFE.SelectedIndex
                .Fields("NR_TIPO_FINALIDADE_NFE").Value = cmbTipoNotaFinalidade.SelectedIndex
                .Fields("NR_FINALIDADE_NFCOM").Value = cmbFinalidadeNFCom.SelectedIndex
                .Fields("X_UTILIZAR_GRADE_TRIBUTARIA_TRANSFERENCIA_ENTRADA").Value = cmb_Grade_Tributaria_Entrada_Transferencia.SelectedIndex
                .Fields("X_UTILIZA_ABREVIATURA_UNIDADE_CONVERSAO").Value = cmb_Utiliza_Abreviatura_Unidade_Conversao.SelectedIndex
                .Fields("X_ATUALIZA_DATA_ULTIMA_COMPRA").Value = cmb_Atualiza_Data_Ultima_Compra.SelectedIndex
                .Fields("X_OBRIGATORIO_INSERIR_MOTIVO_DEVOLUCAO").Value = cmb_Obriga_Informar_Motivo_Devolocao.SelectedIndex
                .Fields("NR_TIPO_ENTREGA_FUTURA").Value = cmb_Tipo_Entrega_Futura.SelectedIndex
                .Fields("X_ZERAR_FRETE_DOCUMENTO_ORIGEM").Value = cmb_Zerar_Valor_Frete_Documento_Origem.SelectedIndex
                .Fields("X_SOMA_FRETE_ADIANTAMENTO").Value = cmb_Somar_Frete_Adiantamento.SelectedIndex
                .Fields("X_TRANSFERENCIA_COMPRA_PROPRIA_FILIAL").Value = cmb_Transferencia_Compra_Propria_Filial.SelectedIndex
                .Fields("X_ATUALIZA_FICHA_TECNICA").Value = cmb_Atualiza_Ficha_Tecnica.SelectedIndex
                .Fields("NR_FORMA_EMISSAO").Value = cmbFormaEmissao.SelectedIndex
                .Fields("X_GERA_DIFAL").Value = cmbGeraDifal.SelectedIndex
                .Fields("X_SELO_IPI").Value = cmbControlaSeloIPIRole.SelectedIndex
                .Fields("X_GERA_NOTA_VENDA_PRODUTO_INDUSTRIALIZADO").Value = cmbGerarNotaVendaProdutoIndustrializado.SelectedIndex
                .Fields("X_EXIBIR_REL_FATURAMENTO").Value = cmbExibirRelatorioFaturamento.SelectedIndex
                .Fields("NR_SITUACAO_ARMAMENTO").Value = cmbSituacaoArmamento.SelectedIndex

                ' Optional codes follow one rule: numeric text is stored, and anything else,
                ' including empty text, becomes NULL. For example, "" saves NULL and "3" saves 3.
                If IsNumeric(txt_Serie_Padrao_NF.Text) Then
                    .Fields("CD_SERIE_NF").Value = txt_Serie_Padrao_NF.Text
                Else
                    .Fields("CD_SERIE_NF").Value = DBNull.Value
                End If

                If IsNumeric(txt_CME.Text) Then
                    .Fields("CD_CME").Value = txt_CME.Text
                Else
                    .Fields("CD_CME").Value = DBNull.Value
                End If

                ' The transfer code is saved whenever it is numeric, even when the transfer combo
                ' is not at index 1.
                If IsNumeric(txt_CME_Transferencia.Text) Then
                    .Fields("CD_CME_TRANSFERENCIA").Value = txt_CME_Transferencia.Text
                Else
                    .Fields("CD_CME_TRANSFERENCIA").Value = DBNull.Value
                End If

                If IsNumeric(txt_CME_Cupom_Referenciado.Text) Then
                    .Fields("CD_CME_CUPOM_REFERENCIADO").Value = txt_CME_Cupom_Referenciado.Text
                Else
                    .Fields("CD_CME_CUPOM_REFERENCIADO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Cod_Operacao_Fiscal.Text) Then
                    .Fields("CD_OPERACAO_COM_FISCAL").Value = txt_Cod_Operacao_Fiscal.Text
                Else
                    .Fields("CD_OPERACAO_COM_FISCAL").Value = DBNull.Value
                End If

                If IsNumeric(txt_Carteira.Text) Then
                    .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                Else
                    .Fields("CD_CARTEIRA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Forma_Pagamento.Text) Then
                    .Fields("CD_FORMA_PAGAMENTO").Value = txt_Forma_Pagamento.Text
                Else
                    .Fields("CD_FORMA_PAGAMENTO").Value = DBNull.Value
                End If

                If IsNumeric(txt_OBSSped.Text) Then
                    .Fields("CD_MENSAGEM").Value = txt_OBSSped.Text
                Else
                    .Fields("CD_MENSAGEM").Value = DBNull.Value
                End If

                ' Text made only of spaces is stored as NULL; any other text is stored untrimmed.
                If Trim(txt_Regra_OBS_NF.Text) <> "" Then
                    .Fields("DS_REGRA_OBSERVACAO_DEVOLUCAO").Value = txt_Regra_OBS_NF.Text
                Else
                    .Fields("DS_REGRA_OBSERVACAO_DEVOLUCAO").Value = DBNull.Value
                End If

                ' The update timestamp is the value returned by Busca_DataHora_Servidor, not the
                ' local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                TbTipoDoc.Fields("X_IMPORTAR_OBS_DOCUMENTOS_DEVOLVIDOS").Value = cmb_ImportarObsDocumentosDevolvidos.SelectedIndex
                .Fields("X_NOTA_USO_CONSUMO").Value = cmbNotaUsoConsulmo.SelectedIndex
                .Fields("X_EXIBIR_PAINEL_GERENCIAL").Value = cmbExibePainelGerencial.SelectedIndex

                ' Writes the new or changed row to the table through the cursor opened above.
                .Update()


            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Only a new record fetches its identity after Update. An existing record keeps its
            ' code, and both code fields end up showing the same value.
            If IsNumeric(lbl_Cod.Text) = False Then lbl_Cod.Text = Busca_Identity("TBL_TIPO_DOCUMENTOS")
            txt_Codigo.Text = lbl_Cod.Text

            ' The saved code is stored in Codigo_Pesquisado before Localizar runs.
            Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' CancelUpdate runs only when the recordset is open (State 1) and positioned on a row.
            ' This discards a half-filled AddNew or edit so the next save attempt starts clean.
            If TbTipoDoc.State = 1 AndAlso Not TbTipoDoc.BOF AndAlso Not TbTipoDoc.EOF Then TbTipoDoc.CancelUpdate()
            ' The error text is combined with the current method's name before it is passed to
            ' Trata_Erros with the form name.
            Call Trata_Erros(ex.Message & vbNewLine &
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                            Me.Name, Nothing)

        End Try
    End Sub

End Class
