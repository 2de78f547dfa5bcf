' Saves the budget (orçamento) configuration for one company and branch from this form into
' TBL_CONFIGURACOES_ORCAMENTOS through the ADODB recordset TbConfiguracao_Pedidos. Gravar first
' flags each missing required field and stops if any error marker is set. For a new record it then
' refuses a second configuration for the same company and branch. It copies every control into the
' recordset fields and saves the row with Update. Finally it takes the record code and reloads the
' screen through Localizar. Whether the save inserts or edits depends on whether lbl_Cod holds a
' number.
Imports ADODB
Partial Public Class frm_Orcamentos_Configuracoes
    Inherits System.Windows.Forms.Form

    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' A disabled save button ends the routine here with no validation, status change or
            ' save; Exit Try jumps past the whole Try block.
            If Not btn_Salvar.Enabled = True Then
                Exit Try
            End If

            ' The queued TAB moves focus off the control being edited, and the DoEvents below lets
            ' it be processed, so any Leave or Validating handler on that control runs before its
            ' text is read.
            SendKeys.Send("{TAB}")

            ' Each status text is followed by DoEvents so the status bar repaints before the
            ' slower work that follows.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Formata_Campos runs before the checks, so they see the text as it leaves it.
            Call Formata_Campos()

            ' None of these checks exits on its own; each only marks its control, so every missing
            ' field is flagged in one pass before the combined test below.
            If Not IsNumeric(txt_Empresa.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Filial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Status_Padrao.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Padrao, "Código do Status Padrão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Validade.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Validade, "Validade Padrão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Impostos.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Impostos, "Impostos Padrão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Leaves before Loading_Inicia and before the recordset is touched, so a failed
            ' validation writes nothing and needs no cleanup.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The duplicate check runs only for a new record. With company 1 and branch 2 the
            ' filter becomes "CD_EMPRESA = 1 AND CD_FILIAL = 2", and any non-empty result counts
            ' as an existing configuration.
            If Not IsNumeric(lbl_Cod.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração para a Filial."
                Application.DoEvents()

                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FILIAL", "TBL_CONFIGURACOES_ORCAMENTOS", "CD_EMPRESA = " & txt_Empresa.Text & " AND CD_FILIAL = " & txt_Filial.Text, "", "") <> "" Then
                    MsgBox("Já Existe uma Configuração de Orçamentos para a Filial Atual.", vbCritical, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' Every field assignment below goes to the current row of this shared recordset. A new
            ' row is created by AddNew; otherwise the row already loaded is edited in place.
            With TbConfiguracao_Pedidos
                Dim SqlPesquisa As String = ""
                ' State 0 is adStateClosed. In that case the recordset is opened with a dynamic
                ' cursor and pessimistic locking so its Fields can be assigned and saved with
                ' Update.
                If .State = 0 Then
                    SqlPesquisa = "SELECT * FROM DBO.TBL_CONFIGURACOES_ORCAMENTOS WHERE (CD_CONFIGURACAO = 0)"
                    .Open(SqlPesquisa, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SqlPesquisa = String.Empty
                End If

                ' CD_USUARIO is set only when a row is inserted, while CD_USUARIOAT is written on
                ' every save, so an edit leaves the first value as it was.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("CD_STATUS_PADRAO").Value = txt_Status_Padrao.Text

                ' Optional numeric codes are stored as typed when numeric and as NULL otherwise.
                ' For example, "3" stores 3 and a blank box stores NULL.
                If IsNumeric(txt_Serie_Padrao_NF.Text) Then
                    .Fields("CD_SERIE_PADRAO_NF").Value = txt_Serie_Padrao_NF.Text
                Else
                    .Fields("CD_SERIE_PADRAO_NF").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Serie_Padrao_NFS.Text) Then
                    .Fields("CD_SERIE_PADRAO_NFS").Value = txt_Serie_Padrao_NFS.Text
                Else
                    .Fields("CD_SERIE_PADRAO_NFS").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Status_Padrao.Text) Then
                    .Fields("CD_STATUS_PADRAO").Value = txt_Status_Padrao.Text
                Else
                    .Fields("CD_STATUS_PADRAO").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Status_Situacao.Text) Then
                    .Fields("CD_STATUS_SITUACAO").Value = txt_Status_Situacao.Text
                Else
                    .Fields("CD_STATUS_SITUACAO").Value = System.DBNull.Value
                End If

                ' These two counters fall back to 0 rather than NULL when the box is blank or not
                ' numeric.
                If IsNumeric(txt_NrDias_Validar_Vencimento.Text) Then
                    .Fields("NR_DIAS_PADRAO_VENCIMENTO").Value = txt_NrDias_Validar_Vencimento.Text
                Else
                    .Fields("NR_DIAS_PADRAO_VENCIMENTO").Value = 0
                End If

                If IsNumeric(txt_NrRegistros_Ultimas_Vendas_Orcamentos.Text) Then
                    .Fields("NR_REGISTROS_HISTORICO_ULTIMAS_VENDAS_ORCAMENTOS").Value = txt_NrRegistros_Ultimas_Vendas_Orcamentos.Text
                Else
                    .Fields("NR_REGISTROS_HISTORICO_ULTIMAS_VENDAS_ORCAMENTOS").Value = 0
                End If

                ' Each combo is stored as its SelectedIndex, so the column holds the item's
                ' position in the list. Reordering or inserting combo items changes what saved
                ' values mean, and a combo with no selection stores -1.
                TbConfiguracao_Pedidos.Fields("X_VALIDA_ESTOQUE").Value = cmb_Validar_Estoque.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_VALIDAR_ESTOQUE_GERAR_PEDIDO").Value = cmb_Validar_Estoque_Gerar_Pedido.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_EMITIR_SOM_ALERTA_ORCAMENTO_PENDENTE").Value = cmb_Alerta_Sonoro.SelectedIndex
                ' Both text fields are stored as typed; the checks above guarantee they are not
                ' blank.
                TbConfiguracao_Pedidos.Fields("DS_VALIDADE_PADRAO").Value = txt_Validade.Text
                TbConfiguracao_Pedidos.Fields("DS_IMPOSTOS_PADRAO").Value = txt_Impostos.Text
                TbConfiguracao_Pedidos.Fields("NR_TELA_ORCAMENTO_ABRIR").Value = cmb_Abre_Orcamentos.SelectedIndex
                TbConfiguracao_Pedidos.Fields("NR_METODO_FATURAMENTO_VALOR_UNITARIO").Value = cmbMetodoFaturamentoValorUnitario.SelectedIndex
                TbConfiguracao_Pedidos.Fields("NR_METODO_DESCONTO_RATEADO").Value = cmbMetodoDescontoRateado.SelectedIndex

                TbConfiguracao_Pedidos.Fields("X_SUGERIR_OBS_NF_PRODUTO").Value = cmb_Sugerir_OBS_NF.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_EXIBIR_ITENS_PESQUISA").Value = cmb_Exibir_Itens_Pesquisa.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_OBRIGAR_INFORMAR_SITUACAO").Value = cmb_Obrigar_Informar_Situacao.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_OBS_CARTEIRA_NF").Value = cmb_Gerar_Carteira_Obs_NF.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_OBS_FORMA_PAGAMENTO_NF").Value = cmb_Gerar_FrPagto_Obs_NF.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_OBS_VENDEDOR_NF").Value = cmb_Gerar_Vendedor_Obs_NF.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_GRAVAR_ITENS_PESQUISA").Value = cmb_Grava_Itens_Pesquisa.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_VALIDAR_CARTEIRA_FORMA_PAGAMENTO").Value = cmb_Validar_Carteira_Forma_Pagamento.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_ATUALIZAR_VALORES_TABELA_PRECO_ALTERAR_FR_PAGTO").Value = cmb_Atualizar_Valores_Alterar_FrPagto.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_FINALIZAR_ORCAMENTO_GERAR_PEDIDO").Value = cmb_Finalizar_Orcamento_Gerar_Pedido.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_FINALIZAR_ORCAMENTO_GERAR_ORDEM_SERVICO").Value = cmb_Finalizar_Orcamento_Gerar_Ordem_Servico.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_VALIDAR_VENCIMENTO").Value = cmb_Validar_Vencimento.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_ATUALIZAR_VALORES_FATURAR_ORCAMENTO_VENCIDO").Value = cmb_Atualizar_Valor_Orcamento_Vencido.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_VALIDAR_VENDAS_APRAZO").Value = cmb_Validar_Vendas_APrazo.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_HABILITAR_DESCONTO_JANELA_GRAVAR_ITENS").Value = cmb_Habilitar_PrDesconto_Janela_Gravar_Item.SelectedIndex
                ' CDbl raises an exception for empty or non-numeric text, so these two amounts
                ' must hold a number. Otherwise control passes to the Catch block with the row
                ' still pending.
                TbConfiguracao_Pedidos.Fields("VL_SERVICOS_AVISTA").Value = CDbl(txt_VlServicos_AVista.Text)
                TbConfiguracao_Pedidos.Fields("VL_FRETE").Value = CDbl(txt_VlPadrao_Frete.Text)
                TbConfiguracao_Pedidos.Fields("X_EXIBIR_CONSULTA_ESTOQUE_LOTES").Value = cmb_Exibir_Consulta_Estoque_Lote.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_GERAR_CODIGO_NOME_CLIENTE_OBS_NF").Value = cmb_Gerar_Codigo_Nome_Cliente_OBS_NF.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_STATUS_SITUACAO_FATURAMENTO_LIMITE_CREDITO_DISPONIVEL").Value = cmb_Ultimo_Status_Cliente_Limite_Credito.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_ATUALIZA_VALOR_ORCAMENTO_VENCIMENTO").Value = cmb_Atualiza_Valor_Orcamento_Vencido.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_FATURAMENTO_RAPIDO").Value = cmb_Faturamento_Rapido.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_ATUALIZA_REGRA_OBS_GERAR_NF").Value = cmb_Regra_Obs_Gerar_NF.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_UTILIZAR_VL_CUSTO_DIGITADO").Value = cmb_Utilizar_VlCusto_Digitado.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_HABILITAR_COMISSAO").Value = cmb_Habilitar_Comissao.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_OBRIGATORIO_INFORMAR_TIPO_ORCAMENTO").Value = cmb_Obrigatorio_Informar_Tipo_Orcamento.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO").Value = cmb_Validar_Melhor_Dia_Forma_Pagamento.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_METODO_CALCULO_MARGEM").Value = cmb_Metodo_Calculo_Margens_Orcamento.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_VALIDAR_COMISSAO_TABELA_PRECO").Value = cmb_Validar_Comissao_Valor_Venda_Tabela.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_CANCELAR_NOTA_FISCAL_VINCULADA").Value = cmb_CancelarNF_Vinculada.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_OBRIGAR_INDICADOR_VENDA").Value = cmb_Obrigar_Indicador_Venda.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_EXIBIR_ADIANTAMENTO_CLIENTE").Value = cmb_Adiantamento_Cliente.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_PONTO_RETIRADA_OBRIGATORIO").Value = cmb_PontoRetirada.SelectedIndex

                ' Same rule as the other optional codes: a numeric entry is stored, and anything
                ' else becomes NULL.
                If IsNumeric(txt_Frete.Text) Then
                    .Fields("CD_FRETE").Value = txt_Frete.Text
                Else
                    .Fields("CD_FRETE").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Carteira.Text) Then
                    .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                Else
                    .Fields("CD_CARTEIRA").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_FrPagto.Text) Then
                    .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                Else
                    .Fields("CD_FORMA_PAGAMENTO").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Tipo_Orcamento_Padrao.Text) Then
                    .Fields("CD_TIPO_ORCAMENTO_PADRAO").Value = txt_Tipo_Orcamento_Padrao.Text
                Else
                    .Fields("CD_TIPO_ORCAMENTO_PADRAO").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_filialOrigemTransferencia.Text) Then
                    .Fields("CD_FILIAL_ORIGEM_TRANSFERENCIA").Value = txt_filialOrigemTransferencia.Text
                Else
                    .Fields("CD_FILIAL_ORIGEM_TRANSFERENCIA").Value = System.DBNull.Value
                End If

                ' Text that is blank or only spaces becomes NULL. Other text is stored untrimmed,
                ' with its original spacing.
                If Trim(txt_Regra_Lucro.Text) <> "" Then
                    .Fields("DS_REGRA_LUCRO").Value = txt_Regra_Lucro.Text
                Else
                    .Fields("DS_REGRA_LUCRO").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Margem.Text) <> "" Then
                    .Fields("DS_REGRA_MARGEM").Value = txt_Regra_Margem.Text
                Else
                    .Fields("DS_REGRA_MARGEM").Value = System.DBNull.Value
                End If

                TbConfiguracao_Pedidos.Fields("X_METODO_GLOBAL_CALCULO_MARGEM").Value = cmb_MetodoCalculoMargem.SelectedIndex
                TbConfiguracao_Pedidos.Fields("X_IMPORTAR_OBSERVACAO_ORCAMENTO_NFCE").Value = cmbImportarObservacaoOrcamento.SelectedIndex
                ' The update timestamp comes from Busca_DataHora_Servidor rather than from the
                ' local clock.
                TbConfiguracao_Pedidos.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' Update writes the inserted or edited row. All field assignments above must be
                ' complete before this call.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' A new record's code is read only after Update has inserted the row, by asking
            ' Busca_Identity for the table's identity value.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Funcoes.Busca_Identity("TBL_CONFIGURACOES_ORCAMENTOS")
            End If
            ' Codigo_Pesquisado carries the saved code into Localizar, which reloads the form from
            ' the stored row.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' A pending edit is cancelled only when the recordset is open (State 1) and positioned
            ' on a row. Calling CancelUpdate with BOF or EOF true would itself raise an error
            ' inside the handler.
            If TbConfiguracao_Pedidos.State = 1 AndAlso Not TbConfiguracao_Pedidos.BOF AndAlso Not TbConfiguracao_Pedidos.EOF Then TbConfiguracao_Pedidos.CancelUpdate()
            ' The error report includes the method name, taken through reflection, and the form
            ' name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

End Class
