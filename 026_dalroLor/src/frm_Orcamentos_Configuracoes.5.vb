' Loads one quotation configuration record into this form's controls, using the record code left
' in the shared variable Codigo_Pesquisado. Localizar opens the recordset TbConfiguracao_Pedidos
' on the SEL_CONFIGURACOES_ORCAMENTOS view and copies numeric codes, dates, free text and flag
' columns into text boxes, labels and combo boxes. Each code column has a matching DS_ description
' column that fills a label. Codigo_Pesquisado is reset to 0 right after the query, so a value
' must be stored there before each call. Once the fields are filled, the button state and field
' formatting are refreshed, and any exception is passed to Trata_Erros.
Imports ADODB
Imports System.Data.SqlClient
Imports dalroLor.Procedures
Imports dalroLor.Variaveis
Imports System.Linq
Imports System.IO.Ports

Partial Public Class frm_Orcamentos_Configuracoes
    Inherits Form

    ''' <summary>
    ''' Fills the form from the configuration whose code is in Codigo_Pesquisado. It does not clear
    ''' the controls first, so a control whose column is null or fails its check keeps whatever it
    ''' showed before.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Zero means no record was chosen, so the method leaves without touching the form or
            ' the recordset.
            If Codigo_Pesquisado = 0 Then

                Exit Sub
            End If

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint with the waiting message before the blocking
            ' query runs.
            Application.DoEvents()

            Loading_Inicia(False)

            With TbConfiguracao_Pedidos

                Dim SQL As String = ""

                ' A State of 1 is adStateOpen. The recordset is closed first because calling Open
                ' on an already open ADODB recordset raises an error.
                If .State = 1 Then .Close()

                ' The code is concatenated as a number. For example, Codigo_Pesquisado = 5
                ' produces "... WHERE (CD_CONFIGURACAO = 5)", which selects at most the rows
                ' carrying that configuration code.
                SQL = "SELECT * FROM DBO.SEL_CONFIGURACOES_ORCAMENTOS WHERE (CD_CONFIGURACAO = " & Codigo_Pesquisado & ")"

                ' It is opened with a dynamic cursor and pessimistic locking, and it is not closed
                ' at the end of this method, so the loaded row stays open in
                ' TbConfiguracao_Pedidos afterwards.
                TbConfiguracao_Pedidos.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' The code is cleared before the empty check. Even a search that finds nothing
                ' consumes it, and the next call exits at the zero test unless a new code is
                ' stored.
                Codigo_Pesquisado = 0

                SQL = String.Empty

                ' ADO reports -1 when it cannot determine the count. That value is treated here
                ' the same as zero, as "no record".
                If TbConfiguracao_Pedidos.RecordCount <= 0 Then

                    ' On this early exit the status bar keeps its "Aguarde" text, because
                    ' "Pronto." is only set on the success path.
                    Loading_Fim(False)

                    Exit Sub
                End If

                ' The IsNumeric guards skip nulls and non-numeric values, leaving those text boxes
                ' unchanged.
                If IsNumeric(TbConfiguracao_Pedidos.Fields("CD_CONFIGURACAO").Value) Then lbl_Cod.Text = TbConfiguracao_Pedidos.Fields("CD_CONFIGURACAO").Value
                If IsNumeric(TbConfiguracao_Pedidos.Fields("CD_EMPRESA").Value) Then txt_Empresa.Text = TbConfiguracao_Pedidos.Fields("CD_EMPRESA").Value
                If IsNumeric(TbConfiguracao_Pedidos.Fields("CD_FILIAL").Value) Then txt_Filial.Text = TbConfiguracao_Pedidos.Fields("CD_FILIAL").Value
                If IsNumeric(TbConfiguracao_Pedidos.Fields("CD_STATUS_PADRAO").Value) Then txt_Status_Padrao.Text = TbConfiguracao_Pedidos.Fields("CD_STATUS_PADRAO").Value
                If IsNumeric(TbConfiguracao_Pedidos.Fields("CD_SERIE_PADRAO_NF").Value) Then txt_Serie_Padrao_NF.Text = TbConfiguracao_Pedidos.Fields("CD_SERIE_PADRAO_NF").Value
                If IsNumeric(TbConfiguracao_Pedidos.Fields("CD_SERIE_PADRAO_NFS").Value) Then txt_Serie_Padrao_NFS.Text = TbConfiguracao_Pedidos.Fields("CD_SERIE_PADRAO_NFS").Value
                If IsNumeric(TbConfiguracao_Pedidos.Fields("CD_STATUS_SITUACAO").Value) Then txt_Status_Situacao.Text = TbConfiguracao_Pedidos.Fields("CD_STATUS_SITUACAO").Value
                If IsNumeric(TbConfiguracao_Pedidos.Fields("VL_SERVICOS_AVISTA").Value) Then txt_VlServicos_AVista.Text = TbConfiguracao_Pedidos.Fields("VL_SERVICOS_AVISTA").Value
                If IsNumeric(TbConfiguracao_Pedidos.Fields("VL_FRETE").Value) Then txt_VlPadrao_Frete.Text = TbConfiguracao_Pedidos.Fields("VL_FRETE").Value
                If IsNumeric(TbConfiguracao_Pedidos.Fields("NR_DIAS_PADRAO_VENCIMENTO").Value) Then txt_NrDias_Validar_Vencimento.Text = TbConfiguracao_Pedidos.Fields("NR_DIAS_PADRAO_VENCIMENTO").Value
                If IsNumeric(TbConfiguracao_Pedidos.Fields("NR_REGISTROS_HISTORICO_ULTIMAS_VENDAS_ORCAMENTOS").Value) Then txt_NrRegistros_Ultimas_Vendas_Orcamentos.Text = TbConfiguracao_Pedidos.Fields("NR_REGISTROS_HISTORICO_ULTIMAS_VENDAS_ORCAMENTOS").Value
                If IsNumeric(TbConfiguracao_Pedidos.Fields("CD_TIPO_ORCAMENTO_PADRAO").Value) Then txt_Tipo_Orcamento_Padrao.Text = TbConfiguracao_Pedidos.Fields("CD_TIPO_ORCAMENTO_PADRAO").Value
                ' Dates are shown through Visual Basic's default date-to-string conversion, which
                ' depends on the current culture.
                If IsDate(TbConfiguracao_Pedidos.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = TbConfiguracao_Pedidos.Fields("DT_CADASTRO").Value
                If IsDate(TbConfiguracao_Pedidos.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = TbConfiguracao_Pedidos.Fields("DT_ATUALIZACAO").Value
                ' Free text columns are checked only for DBNull, so an empty string is still
                ' copied into the box.
                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("DS_VALIDADE_PADRAO").Value) Then txt_Validade.Text = TbConfiguracao_Pedidos.Fields("DS_VALIDADE_PADRAO").Value
                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("DS_IMPOSTOS_PADRAO").Value) Then txt_Impostos.Text = TbConfiguracao_Pedidos.Fields("DS_IMPOSTOS_PADRAO").Value

                ' Flag columns become combo indexes: True converts to 1 and False to 0.
                ' Convert.ToInt32 throws on DBNull, and an index outside the combo's items throws
                ' ArgumentOutOfRangeException. Either one jumps to the Catch and leaves the
                ' remaining controls unfilled.
                cmb_Sugerir_OBS_NF.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_SUGERIR_OBS_NF_PRODUTO").Value)
                ' These numeric columns are assigned straight to SelectedIndex through late-bound
                ' conversion. The stored number must fall within the combo's item range.
                cmb_Abre_Orcamentos.SelectedIndex = TbConfiguracao_Pedidos.Fields("NR_TELA_ORCAMENTO_ABRIR").Value
                cmbMetodoFaturamentoValorUnitario.SelectedIndex = TbConfiguracao_Pedidos.Fields("NR_METODO_FATURAMENTO_VALOR_UNITARIO").Value
                cmbMetodoDescontoRateado.SelectedIndex = TbConfiguracao_Pedidos.Fields("NR_METODO_DESCONTO_RATEADO").Value
                cmb_Exibir_Itens_Pesquisa.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_EXIBIR_ITENS_PESQUISA").Value)
                cmb_Obrigar_Informar_Situacao.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_OBRIGAR_INFORMAR_SITUACAO").Value)
                cmb_Gerar_Carteira_Obs_NF.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_OBS_CARTEIRA_NF").Value)
                cmb_Gerar_FrPagto_Obs_NF.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_OBS_FORMA_PAGAMENTO_NF").Value)
                cmb_Gerar_Vendedor_Obs_NF.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_OBS_VENDEDOR_NF").Value)
                cmb_Grava_Itens_Pesquisa.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_GRAVAR_ITENS_PESQUISA").Value)
                cmb_Validar_Estoque.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_VALIDA_ESTOQUE").Value)
                cmb_Validar_Estoque_Gerar_Pedido.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_VALIDAR_ESTOQUE_GERAR_PEDIDO").Value)
                cmb_Alerta_Sonoro.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_EMITIR_SOM_ALERTA_ORCAMENTO_PENDENTE").Value)
                cmb_Validar_Carteira_Forma_Pagamento.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_VALIDAR_CARTEIRA_FORMA_PAGAMENTO").Value)
                cmb_Atualizar_Valores_Alterar_FrPagto.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_ATUALIZAR_VALORES_TABELA_PRECO_ALTERAR_FR_PAGTO").Value)
                cmb_Finalizar_Orcamento_Gerar_Pedido.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_FINALIZAR_ORCAMENTO_GERAR_PEDIDO").Value)
                cmb_Finalizar_Orcamento_Gerar_Ordem_Servico.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_FINALIZAR_ORCAMENTO_GERAR_ORDEM_SERVICO").Value)
                cmb_Validar_Vencimento.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_VALIDAR_VENCIMENTO").Value)
                cmb_Atualizar_Valor_Orcamento_Vencido.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_ATUALIZAR_VALORES_FATURAR_ORCAMENTO_VENCIDO").Value)
                cmb_Validar_Vendas_APrazo.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_VALIDAR_VENDAS_APRAZO").Value)
                cmb_Habilitar_PrDesconto_Janela_Gravar_Item.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_HABILITAR_DESCONTO_JANELA_GRAVAR_ITENS").Value)
                cmb_Exibir_Consulta_Estoque_Lote.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_EXIBIR_CONSULTA_ESTOQUE_LOTES").Value)
                cmb_Gerar_Codigo_Nome_Cliente_OBS_NF.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_GERAR_CODIGO_NOME_CLIENTE_OBS_NF").Value)
                cmb_Ultimo_Status_Cliente_Limite_Credito.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_STATUS_SITUACAO_FATURAMENTO_LIMITE_CREDITO_DISPONIVEL").Value)
                cmb_Atualiza_Valor_Orcamento_Vencido.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_ATUALIZA_VALOR_ORCAMENTO_VENCIMENTO").Value)
                cmb_Faturamento_Rapido.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_FATURAMENTO_RAPIDO").Value)
                cmb_Regra_Obs_Gerar_NF.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_ATUALIZA_REGRA_OBS_GERAR_NF").Value)
                cmb_Utilizar_VlCusto_Digitado.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_UTILIZAR_VL_CUSTO_DIGITADO").Value)
                cmb_Habilitar_Comissao.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_HABILITAR_COMISSAO").Value)
                cmb_Obrigatorio_Informar_Tipo_Orcamento.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_OBRIGATORIO_INFORMAR_TIPO_ORCAMENTO").Value)
                cmb_Validar_Melhor_Dia_Forma_Pagamento.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO").Value)
                cmb_Metodo_Calculo_Margens_Orcamento.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_METODO_CALCULO_MARGEM").Value)
                cmb_Validar_Comissao_Valor_Venda_Tabela.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_VALIDAR_COMISSAO_TABELA_PRECO").Value)
                cmb_Obrigar_Indicador_Venda.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_OBRIGAR_INDICADOR_VENDA").Value)
                cmb_Adiantamento_Cliente.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_EXIBIR_ADIANTAMENTO_CLIENTE").Value)
                cmb_PontoRetirada.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_PONTO_RETIRADA_OBRIGATORIO").Value)

                ' The wallet code and its description are filled together, and only when the code
                ' is not null.
                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("CD_CARTEIRA").Value) Then
                    txt_Carteira.Text = TbConfiguracao_Pedidos.Fields("CD_CARTEIRA").Value
                    lbl_Carteira.Text = TbConfiguracao_Pedidos.Fields("DS_CARTEIRA").Value
                End If

                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("CD_FORMA_PAGAMENTO").Value) Then
                    txt_FrPagto.Text = TbConfiguracao_Pedidos.Fields("CD_FORMA_PAGAMENTO").Value
                    lbl_FrPagto.Text = TbConfiguracao_Pedidos.Fields("DS_FORMA_PAGAMENTO").Value
                End If

                ' The freight pair uses IsNumeric rather than IsDBNull, so a non-numeric code also
                ' skips both the text box and the label.
                If IsNumeric(TbConfiguracao_Pedidos.Fields("CD_FRETE").Value) Then
                    txt_Frete.Text = TbConfiguracao_Pedidos.Fields("CD_FRETE").Value
                    lbl_Frete.Text = TbConfiguracao_Pedidos.Fields("DS_FRETE").Value
                End If

                ' Only the origin branch code is set here. Its description label is filled in the
                ' relationship block below.
                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("CD_FILIAL_ORIGEM_TRANSFERENCIA").Value) Then
                    txt_filialOrigemTransferencia.Text = TbConfiguracao_Pedidos.Fields("CD_FILIAL_ORIGEM_TRANSFERENCIA").Value
                End If

                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("DS_REGRA_LUCRO").Value) Then txt_Regra_Lucro.Text = TbConfiguracao_Pedidos.Fields("DS_REGRA_LUCRO").Value
                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("DS_REGRA_MARGEM").Value) Then txt_Regra_Margem.Text = TbConfiguracao_Pedidos.Fields("DS_REGRA_MARGEM").Value
                ' This flag follows the same True-to-1, False-to-0 index rule and the same failure
                ' behaviour as the combos above.
                cmb_CancelarNF_Vinculada.SelectedIndex = Convert.ToInt32(TbConfiguracao_Pedidos.Fields("X_CANCELAR_NOTA_FISCAL_VINCULADA").Value)

                ' The second status message marks the point where description labels for the
                ' related codes are filled.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' User and audit labels are filled only when the login columns are not null, so a
                ' record without them keeps the previous labels.
                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = TbConfiguracao_Pedidos.Fields("DS_LOGIN").Value
                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = TbConfiguracao_Pedidos.Fields("DS_LOGINAT").Value
                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = TbConfiguracao_Pedidos.Fields("DS_LOGIN").Value
                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("DS_EMPRESA").Value) Then lbl_Empresa.Text = TbConfiguracao_Pedidos.Fields("DS_EMPRESA").Value
                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = TbConfiguracao_Pedidos.Fields("DS_FILIAL").Value
                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("DS_STATUS_PADRAO").Value) Then lbl_Status_Padrao.Text = TbConfiguracao_Pedidos.Fields("DS_STATUS_PADRAO").Value
                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("DS_SERIE_PADRAO_NF").Value) Then lbl_Serie_Padrao_NF.Text = TbConfiguracao_Pedidos.Fields("DS_SERIE_PADRAO_NF").Value
                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("DS_SERIE_PADRAO_NFS").Value) Then lbl_Serie_Padrao_NFS.Text = TbConfiguracao_Pedidos.Fields("DS_SERIE_PADRAO_NFS").Value
                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("DS_STATUS_SITUACAO").Value) Then lbl_Status_Situacao.Text = TbConfiguracao_Pedidos.Fields("DS_STATUS_SITUACAO").Value
                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("DS_TIPO_ORCAMENTO_PADRAO").Value) Then lbl_Tipo_Orcamento_Padrao.Text = TbConfiguracao_Pedidos.Fields("DS_TIPO_ORCAMENTO_PADRAO").Value
                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("DS_FILIAL_ORIGEM_TRANSFERENCIA").Value) Then lbl_filialOrigemTransferencia.Text = TbConfiguracao_Pedidos.Fields("DS_FILIAL_ORIGEM_TRANSFERENCIA").Value

                ' A null global margin method selects index 0. Otherwise True selects 1 and False
                ' selects 0, so null and False show the same way.
                If IsDBNull(TbConfiguracao_Pedidos.Fields("X_METODO_GLOBAL_CALCULO_MARGEM").Value) Then
                    cmb_MetodoCalculoMargem.SelectedIndex = 0
                Else
                    cmb_MetodoCalculoMargem.SelectedIndex = CInt(IIf(TbConfiguracao_Pedidos.Fields("X_METODO_GLOBAL_CALCULO_MARGEM").Value = True, 1, 0))
                End If

                ' Unlike the margin method above, a null here leaves the combo's current selection
                ' untouched instead of resetting it to 0.
                If Not IsDBNull(TbConfiguracao_Pedidos.Fields("X_IMPORTAR_OBSERVACAO_ORCAMENTO_NFCE").Value) Then
                    cmbImportarObservacaoOrcamento.SelectedIndex = If(TbConfiguracao_Pedidos.Fields("X_IMPORTAR_OBSERVACAO_ORCAMENTO_NFCE").Value = True, 1, 0)
                End If

            End With

            ' The focused control's text is captured after all fields are loaded, so txt_DescCampo
            ' holds the loaded value rather than the value shown before the search.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' The button mode and field formatting run only after every field has been filled
            ' without error. An exception skips both, and it also skips the "Pronto." status.
            Controla_Botoes(4)
            Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The error text is sent to Trata_Erros together with this method's name and the form
            ' name. A failure partway through leaves the form partly filled, and the status bar
            ' keeps its last "Aguarde" message.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
