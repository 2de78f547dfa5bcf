' Saves an import pre-calculation record from this form's fields into TBL_PRE_CALCULO_IMPORTACAO
' through the ADODB recordset TbPreCalculo. Gravar first flags missing required fields on the
' ErrorProvider shared with frm_Principal and stops if any error remains. It then opens the
' recordset if needed, inserts or edits the row, writes every field and calls Update. New rows get
' their identity copied into lbl_Cod and txt_Codigo. Last, Localizar reloads the saved record, and
' the status text on frm_Principal reports each stage.
Imports ADODB

Partial Public Class frm_Pre_Calculo_Importacao
    Inherits System.Windows.Forms.Form

#Region "Declaração de Variaveis"

#End Region

#Region "Funorm Gravar"

    ''' <summary>
    ''' Runs the whole save in one Try block, so any failure from validation through Update ends in
    ''' the Catch below.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' The save button's enabled state also gates this method, so any caller is refused
            ' while the button is off.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            Formata_Campos()
            ' SendKeys queues a Tab keystroke so focus leaves the control being edited; DoEvents
            ' then lets the status text repaint before the checks run.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            'Validação de Campos com provider
            If Not IsNumeric(txt_Fornecedor.Text) Then
                ' Each check marks its own control without exiting, so every missing field is
                ' flagged in one pass before the shared check below.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_FrPagto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_Produto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_Moeda.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Código da Moeda é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(ed_Ordem_Compra.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Ordem_Compra, "Código da Ordem de Compra é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtLancamento.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' If the form still has any control flagged on the shared ErrorProvider, the user is
            ' warned, focus is moved with Seta_Foco_Erro and nothing is written to the database.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbPreCalculo

                ' State 0 is adStateClosed. The WHERE CD_PRE_CALCULO = 0 filter opens the table's
                ' structure with an empty result, ready for AddNew. If the recordset is already
                ' open, the fields below are written to whatever row is current.
                If .State = 0 Then 'Fechado ?
                    'Define String de SQL com Where para trazer Registros Vazios
                    Dim SqlTb As String
                    SqlTb = "SELECT * FROM DBO.TBL_PRE_CALCULO_IMPORTACAO WHERE (CD_PRE_CALCULO = 0)"
                    .Open(SqlTb, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SqlTb = ""
                End If

                ' A non-numeric lbl_Cod marks a new record. Only inserts set the creating user
                ' CD_USUARIO, while CD_USUARIOAT is overwritten on every save.
                If Not IsNumeric(lbl_Cod.Text) Then 'É Novo ?
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL").Value = txt_Produto.Text
                .Fields("CD_FORNECEDOR").Value = txt_Fornecedor.Text
                .Fields("CD_MOEDA").Value = txt_Moeda.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                .Fields("DT_LANCAMENTO").Value = txt_DtLancamento.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                ' CDbl parses with the current culture and throws on empty or non-numeric text.
                ' That jumps to the Catch, which cancels the pending row, so every numeric box
                ' must hold a value.
                .Fields("VL_FRETE_INTERNACIONAL").Value = CDbl(txt_VlFrete_Internacional.Text)
                .Fields("VL_FRETE_NACIONAL").Value = CDbl(txt_VlFrete_Nacional.Text)

                .Fields("VL_COTACAO").Value = CDbl(txt_VlCotacao.Text)
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                .Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
                .Fields("VL_TOTAL").Value = CDbl(txt_VlTotal.Text)
                .Fields("VL_UNITARIO_MOEDA").Value = CDbl(txt_VlUnitario_Moeda.Text)
                .Fields("VL_TOTAL_MOEDA").Value = CDbl(txt_VlTotal_Moeda.Text)

                .Fields("AL_II").Value = CDbl(txt_PrII.Text)
                .Fields("VL_II").Value = CDbl(txt_VlII.Text)
                .Fields("AL_IPI").Value = CDbl(txt_PrIPI.Text)
                .Fields("VL_IPI").Value = CDbl(txt_VlIPI.Text)
                .Fields("VL_BASE_PIS_COFINS").Value = CDbl(txt_VlBase_Pis_Cofins.Text)
                .Fields("AL_PIS").Value = CDbl(txt_PrPis.Text)
                .Fields("VL_PIS").Value = CDbl(txt_VlPis.Text)
                .Fields("AL_COFINS").Value = CDbl(txt_PrCofins.Text)
                .Fields("VL_COFINS").Value = CDbl(txt_VlCofins.Text)
                .Fields("VL_DESPESAS_BANCARIAS").Value = CDbl(txt_VlDespesas_Bancarias.Text)
                .Fields("VL_SEGURO").Value = CDbl(txt_VlSeguro.Text)
                .Fields("VL_OUTRAS").Value = CDbl(txt_VlOutras.Text)
                .Fields("VL_DESPESAS_LICENCAS_IMPORTACAO").Value = CDbl(txt_VlLicenca_Importacao.Text)
                .Fields("AL_CORRETAGEM").Value = CDbl(txt_PrCorretagem.Text)
                .Fields("VL_CORRETAGEM").Value = CDbl(txt_VlCorretagem.Text)
                .Fields("VL_LOCACAO").Value = CDbl(txt_VlLocacao.Text)
                .Fields("VL_DESPESAS_DPF").Value = CDbl(txt_Despesas_DPF.Text)
                .Fields("VL_DESPESAS_ALFANDEGA").Value = CDbl(txt_VlDespesas_Alfandega.Text)
                .Fields("VL_AFRMM").Value = CDbl(txt_VlAFRMM.Text)
                .Fields("VL_COMISSAO").Value = CDbl(txt_VlComissao.Text)
                .Fields("VL_ARMAZENAGEM").Value = CDbl(txt_VlArmazenagem.Text)
                .Fields("VL_THC").Value = CDbl(txt_VlTHC.Text)
                .Fields("VL_EXPED").Value = CDbl(txt_VlTaxa_Exped.Text)
                .Fields("VL_SISCOMEX").Value = CDbl(txt_VlTaxa_Siscomex.Text)
                .Fields("VL_LIBERACAO").Value = CDbl(txt_VlLiberacao.Text)
                .Fields("VL_TOTAL_SEM_ICMS").Value = CDbl(txt_VlTotal_Sem_ICMS.Text)
                .Fields("AL_ICMS").Value = CDbl(txt_PrICMS.Text)
                .Fields("VL_ICMS").Value = CDbl(txt_VlICMS.Text)
                .Fields("VL_TRANSFERENCIA_CREDITO_ICMS").Value = CDbl(txt_VlTransferencia_Credito_ICMS.Text)
                .Fields("VL_CUSTO_UNITARIO").Value = CDbl(txt_VlCusto_Unitario.Text)
                .Fields("VL_CUSTO_UNITARIO_MOEDA").Value = CDbl(txt_VlCusto_Unitario_Moeda.Text)
                ' VL_OUTROS_CUSTOS has no box of its own and is derived as unit cost minus PIS,
                ' COFINS and IPI. For example, 100 - 1.65 - 7.6 - 10 stores 80.75.
                .Fields("VL_OUTROS_CUSTOS").Value = CDbl(txt_VlCusto_Unitario.Text) - CDbl(txt_VlPis.Text) - CDbl(txt_VlCofins.Text) - CDbl(txt_VlIPI.Text)
                .Fields("VL_FRETE_INTERNO").Value = CDbl(txt_VlFrete_Interno.Text)

                .Fields("AL_ICMS_DEBITO").Value = CDbl(txt_PrICMS_Debito.Text)
                .Fields("VL_ICMS_DEBITO").Value = CDbl(txt_VlICMS_Debito.Text)
                .Fields("VL_CREDITO_TRANSFERENCIA").Value = CDbl(txt_VlCredito_Transferencia.Text)
                .Fields("VL_SERVICOS_TERCEIROS").Value = CDbl(txt_VlServicos_Terceiros.Text)

                .Fields("CD_ORDEM_COMPRA").Value = ed_Ordem_Compra.Text
                ' The item code comes from the form variable Cod_Item_Ordem_Compra, not from a
                ' control, so it must be set before saving.
                .Fields("CD_ITEM_ORDEM_COMPRA").Value = Cod_Item_Ordem_Compra

                ' Optional text fields that are blank or only spaces are stored as NULL rather
                ' than as empty strings.
                If Trim(txt_Pais_Origem.Text) <> "" Then
                    .Fields("DS_PAIS_ORIGEM").Value = txt_Pais_Origem.Text
                Else
                    .Fields("DS_PAIS_ORIGEM").Value = DBNull.Value
                End If

                If Trim(txt_Origem_Mercadoria.Text) <> "" Then
                    .Fields("DS_ORIGEM_MERCADORIA").Value = txt_Origem_Mercadoria.Text
                Else
                    .Fields("DS_ORIGEM_MERCADORIA").Value = DBNull.Value
                End If

                If Trim(txt_Porto_Origem.Text) <> "" Then
                    .Fields("DS_PORTO_ORIGEM").Value = txt_Porto_Origem.Text
                Else
                    .Fields("DS_PORTO_ORIGEM").Value = DBNull.Value
                End If

                If Trim(txt_NrFatura.Text) <> "" Then
                    .Fields("NR_FATURA").Value = txt_NrFatura.Text
                Else
                    .Fields("NR_FATURA").Value = DBNull.Value
                End If

                ' Optional dates are written only when IsDate accepts the text; anything else,
                ' including an empty box, becomes NULL.
                If IsDate(txt_DtEmbarque.Text) = True Then
                    .Fields("DT_EMBARQUE").Value = txt_DtEmbarque.Text
                Else
                    .Fields("DT_EMBARQUE").Value = DBNull.Value
                End If

                If IsDate(txt_DtChegada.Text) = True Then
                    .Fields("DT_CHEGADA").Value = txt_DtChegada.Text
                Else
                    .Fields("DT_CHEGADA").Value = DBNull.Value
                End If

                ' DT_ATUALIZACAO is set from Busca_DataHora_Servidor on inserts and edits alike.
                ' Update then commits the row under the pessimistic lock chosen when the recordset
                ' was opened.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ''Joga o ID criado para o campo lbl_Cod caso seja uma Inclusão.
            If Not IsNumeric(lbl_Cod.Text) Then
                ' Busca_Identity runs only after Update has inserted the row. lbl_Cod is still
                ' non-numeric at this point, so this branch fires only for inserts.
                lbl_Cod.Text = Busca_Identity("DBO.TBL_PRE_CALCULO_IMPORTACAO")
                txt_Codigo.Text = lbl_Cod.Text
            End If


            ' CLng needs lbl_Cod to be numeric here, which holds after either branch above.
            ' Localizar is then called with Codigo_Pesquisado set to the saved code.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()

            ' When the form was opened from frm_Compras_Ordem_Compra_Itens, the save ends by
            ' clearing txt_DescCampo and closing the form, so the "Pronto." status is skipped. Any
            ' other value falls through.
            If frm_Detalhamento <> "" Then
                Select Case frm_Detalhamento
                    Case "frm_Compras_Ordem_Compra_Itens"
                        txt_DescCampo = ""
                        Close()
                        Exit Sub
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' State 1 is adStateOpen. CancelUpdate runs only when the recordset sits on a record,
            ' so a pending AddNew or edit is discarded. The error text passed to Trata_Erros
            ' includes the current method's name.
            If TbPreCalculo.State = 1 AndAlso Not TbPreCalculo.BOF AndAlso Not TbPreCalculo.EOF Then TbPreCalculo.CancelUpdate()
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

#End Region


End Class
