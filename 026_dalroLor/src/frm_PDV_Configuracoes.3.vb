' Saves the PDV configuration shown on this form into TBL_PDV_CONFIGURACOES through the ADODB
' recordset held in TbConfiguracao_Compra. Gravar checks required fields by flagging them on the
' main form's ErrorProvider, refuses a second configuration for the same company and branch when
' creating, then either adds a row or writes into the recordset's current row. After Update it
' adjusts the buttons, and for a new record reads back the identity into lbl_Cod. Any exception
' cancels the pending edit and is passed to Trata_Erros.
Imports ADODB
Partial Public Class frm_PDV_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando 0 makes a successful save also call Controla_Botoes(4); any other value skips it. A
    ''' non-numeric lbl_Cod marks the record as new.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' The save button's enabled state gates every call, so nothing is written while it is
            ' disabled.
            If Not Me.btn_Salvar.Enabled Then Exit Sub

            ' Queues a Tab keystroke to move focus off the current control; it is processed when
            ' messages are pumped, such as by the DoEvents call below.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            If Not IsNumeric(Me.lbl_Cod.Text) Then

                ' Only on creation: a non-empty result means a row already exists for this company
                ' and branch. Val turns a non-numeric code into 0, e.g. an empty branch box
                ' searches CD_FILIAL = 0.
                If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_FILIAL", "TBL_PDV_CONFIGURACOES", "CD_EMPRESA = " & Val(Me.ed_Empresa.Text) & " AND CD_FILIAL = " & Val(Me.ed_Filial.Text), "", "") <> "" Then
                    MsgBox("Já Existe uma Configuração de Compras para a Filial Atual.", MsgBoxStyle.Critical, My.Application.Info.Title)
                    Exit Sub
                End If

            End If

            ' A blank or non-numeric digit count is replaced by 4 before validation, so this field
            ' never blocks the save.
            If Not IsNumeric(txt_NrDigitos_CodBarras.Text) Then txt_NrDigitos_CodBarras.Text = 4

            ' Each missing code is only flagged here; all flags are checked together below, so the
            ' user sees every problem at once.
            If Not IsNumeric(Me.ed_Empresa.Text) Then Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(Me.ed_Filial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(Me.txt_Cliente.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente Padrão é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(Me.txt_FrPagto.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(Me.txt_Impressora.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "Código da Impressora é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Exits before the recordset is touched, after moving focus to a flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            With TbConfiguracao_Compra

                ' When closed, the recordset is opened with the CD_CONFIGURACAO = 0 filter, giving
                ' it the table's fields for AddNew. The dynamic cursor with optimistic locking
                ' allows AddNew and Update.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then

                    Dim strSQL As String = "SELECT * FROM DBO.TBL_PDV_CONFIGURACOES WHERE (CD_CONFIGURACAO = 0)"

                    .Open(strSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                    strSQL = String.Empty

                End If

                ' For an existing code no row is searched for, so the recordset must already sit
                ' on the record being edited. CD_USUARIO is set only on creation, while
                ' CD_USUARIOAT is rewritten on every save.
                If Not IsNumeric(Me.lbl_Cod.Text) Then

                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_EMPRESA").Value = Me.ed_Empresa.Text

                .Fields("CD_FILIAL").Value = Me.ed_Filial.Text

                .Fields("CD_IMPRESSORA").Value = txt_Impressora.Text

                .Fields("CD_CLIENTE_PADRAO").Value = txt_Cliente.Text

                .Fields("CD_FORMA_PAGAMENTO_PADRAO").Value = txt_FrPagto.Text

                .Fields("NR_DIGITOS_CODBARRA_BALANCA").Value = txt_NrDigitos_CodBarras.Text

                ' Combo positions are stored as the codes themselves, so reordering a combo's
                ' items changes the saved meaning; no selection stores -1.
                .Fields("X_PERMITIR_VENDA_FORA_UF").Value = CInt(cmb_Permitir_Venda_Fora_UF.SelectedIndex)

                .Fields("X_PERMACER_TECLA_PESQUISA_PRODUTO").Value = CInt(cmb_Permancer_Tecla_Pesquisa.SelectedIndex)

                .Fields("X_PESQUISAR_CODIGO_IDENTIFICACAO").Value = CInt(cmb_Pesquisa_Detalhamento_Cod_Identificacao.SelectedIndex)

                .Fields("NR_TIPO_PESQUISA_ORCAMENTOS").Value = CInt(cmb_Tipo_Pesquisa_Orcamentos.SelectedIndex)

                .Fields("X_ATUALIZAR_SITUACAO_ORCAMENTO").Value = CInt(cmb_Atualizar_Situacao_Orcamento.SelectedIndex)

                .Fields("X_BLOQUEAR_FORMA_PAGAMENTO_ORCAMENTO").Value = CInt(cmb_Alterar_Forma_Pagamento_Orcamento.SelectedIndex)

                .Fields("NR_MODELO_CARNE").Value = CInt(cmb_Modelo_Impressao_Carne.SelectedIndex)

                .Fields("X_AVISAR_PRODUTO_EM_PROMOCAO_DESCONTO_ITEM").Value = CInt(cmb_Avisar_Produto_Promocao_Desconto_Item.SelectedIndex)

                .Fields("X_UTILIZA_DESCONTO_POR_QUANTIDADE_PDV").Value = CInt(cmb_Utiliza_Desconto_Por_Quantidade_PDV.SelectedIndex)

                .Fields("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO").Value = CInt(cmb_Validar_Melhor_Dia_Forma_Pagamento.SelectedIndex)

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Fields("X_IMPRIMIR_MENSAGEM_REQUISITO_IX_PAFECF_RODAPE_CUPOM").Value = CInt(cmb_Exibir_Mensagem_Conferencia_PAFECF.SelectedIndex)

                .Fields("X_EXIBIR_MSG_PRODUTO_NAO_LOCALIZADO").Value = CInt(cmb_Exibir_Msg_Produto_Nao_Localizado.SelectedIndex)

                .Fields("NR_VALIDACAO_VENDA_ESTOQUE_PDV").Value = CInt(cmb_Validar_Estoque_Venda_PDV.SelectedIndex)

                .Fields("X_IMPRESSAO_RAPIDA_NFCE").Value = CInt(cmb_Impressao_Rapida_NFCE.SelectedIndex)

                .Fields("X_IMPRESSAO_RAPIDA_SATCFE").Value = CInt(cmb_Impressao_Rapida_SATCFE.SelectedIndex)

                .Fields("X_VALIDA_PENDENCIA_FINANCEIRA_ORCAMENTO_IMPORTADO").Value = CInt(cmb_Validar_Pendencias_Financeiras_Orcamento.SelectedIndex)

                .Fields("NR_TIPO_TEF").Value = CInt(cmb_UtilizaTEF.SelectedIndex)

                .Fields("X_RATEAR_DESCONTO_PRODUTO_PROMOCAO").Value = CInt(cmbRatearDescontoProdutosPromocao.SelectedIndex)

                .Fields("DS_OBS_TROCA_MERCADORIA").Value = Me.txt_Mensagem_Troca_Mercadoria.Text

                .Fields("NR_IMPRESSAO_NFCESAT").Value = CInt(cmbTipoImpressao.SelectedIndex)

                .Fields("NR_TIPO_EMISSAO_NFCE").Value = CInt(cmbTipoEmissao.SelectedIndex)

                .Fields("NR_MODO_CONTINGENCIA").Value = CInt(cmbModoContingencia.SelectedIndex)

                ' The advance-payment method and freight code are optional: any non-numeric text
                ' stores NULL.
                If IsNumeric(Me.txt_FrPagtoAdiantamento.Text) Then

                    .Fields("CD_FORMA_PAGAMENTO_ADIANTAMENTO").Value = Me.txt_FrPagtoAdiantamento.Text

                Else

                    .Fields("CD_FORMA_PAGAMENTO_ADIANTAMENTO").Value = DBNull.Value

                End If

                If IsNumeric(Me.txt_Frete.Text) Then

                    .Fields("CD_FRETE").Value = Me.txt_Frete.Text

                Else

                    .Fields("CD_FRETE").Value = DBNull.Value

                End If

                ' Nothing reaches the database until this Update.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Comando = 0 Then Call Controla_Botoes(4)

            ' The new identity is written back so that the next save on this form takes the update
            ' path instead of inserting again.
            If Not IsNumeric(Me.lbl_Cod.Text) Then Me.lbl_Cod.Text = Busca_Identity("TBL_PDV_CONFIGURACOES")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' State 1 is adStateOpen; the pending edit is cancelled only when the recordset is
            ' positioned on a row, leaving it usable for a retry.
            If TbConfiguracao_Compra.State = 1 AndAlso Not TbConfiguracao_Compra.BOF AndAlso Not TbConfiguracao_Compra.EOF Then TbConfiguracao_Compra.CancelUpdate()

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
