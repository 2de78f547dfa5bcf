' Saves one service line of an invoice from this form and then refreshes everything that depends
' on it. Gravar first checks the inputs. Each failed check only marks a control on the shared
' ErrorProvider, and the save stops only after all the checks have run. It then writes the line
' into the form-level ADODB recordset on TBL_NOTAS_FATURAMENTO_SERVICOS, either as a new row or as
' the existing row keyed by lançamento and item. After the row is committed it chains tax-base
' generation, rule recalculation, tax calculation, totalizers, commission and payment generation,
' and reloads the grid. Two helpers supply the ISSQN deduction flag for the nature (CME) and
' default header fields taken from the service's material.
Imports ADODB
Imports Ninject
Imports nMivorio.Tools
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Servico.RegrasImpostoServico
Imports Mivorio.Empresarial.Servico.RegrasImpostoServico.Interfaces
Imports Mivorio.Empresarial.IntegracaoNps

Imports NegociosFaturamento = Mivorio.Empresarial.Negocios.Faturamento

Partial Public Class frm_Notas_Faturamento_Servicos
    Inherits System.Windows.Forms.Form

    Private Sub Gravar(Comando As Byte)
        Try
            ' Stops when saving is not enabled, so a save started by a keyboard shortcut cannot
            ' bypass the button state.
            If Not btn_Salvar.Enabled Then Exit Sub
            SendKeys.Send("{TAB}")
            Formata_Campos()
            ' A False result from the apportionment reset aborts the save before any validation or
            ' database work.
            If Not Zerar_Valores_Rateio(True) Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' None of these checks exits. Each one only sets an error on its control, and the
            ' decision is made later by Verifica_ErrorProvider, so the user sees every problem at
            ' once.
            If Not IsNumeric(txt_Servico.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_CME.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Vendedor.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' CDbl throws on non-numeric text, and such an exception skips the remaining steps and
            ' goes to the Catch block.
            If CDbl(txt_VlUnitario.Text) <= 0 Then Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            If CDbl(txt_NrQuantidade.Text) <= 0 Then Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            ' Compares the discount with the item total, and caps the percentage at 100.
            If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.", ErrorIconAlignment.MiddleLeft)
            If CDbl(txt_PrDesconto.Text) > 100 Then Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto não pode ser Maior que 100%.", ErrorIconAlignment.MiddleLeft)

            ' The days-allowed check runs only when the header emission date parses as a date, and
            ' a False result cancels the save.
            If IsDate(Dados_Cabecalho.Dt_Emissao.Text) Then
                If Not Verifica_Dias_Alterar_Dados(Me, Dados_Cabecalho.Dt_Emissao.Text) Then
                    Exit Sub
                End If
            End If

            ' Clears any previous error on the foreign-currency unit price, so that error is
            ' raised again only when a currency applies.
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)

            ' A currency applies when either invoice header form has a numeric currency code. Or
            ' evaluates both sides.
            If (IsNumeric(frm_Notas_Faturamento.txt_Moeda.Text) = True) Or (IsNumeric(frm_Notas_Faturamento_NFSe.txt_Moeda.Text) = True) Then
                If CDbl(txt_VlUnitario_Moeda.Text) <= 0.0 Then Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "O Valor Unitário Moeda deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Runs before the ErrorProvider is inspected, so the ErrorProvider check below comes
            ' after it.
            Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Servico, "CD_SERVICO", dgv_Detalhamento, False)

            ' If any control still carries an error, the user is told, focus moves to the first
            ' marked control, and nothing is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' When the unit-price motive box is visible, the minimum-price check is skipped, and
            ' the motive text is stored in DS_MOTIVO_VL_UNITARIO further down.
            If Not txt_Motivo_VlUnitario.Visible AndAlso Not Get_Valor_Minimo_Venda(True) Then
                Exit Sub
            End If

            Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)


            ' A line with no numeric identity in lbl_ID is treated as a new record throughout the
            ' method.
            Dim X_Novo = Not IsNumeric(lbl_ID.Text)
            Dim SQLEmpresa As String

            ' A new line queries with keys 0 and 0 only to open an updatable recordset before
            ' AddNew. For example, lançamento 1520 and item 3 give WHERE CD_LANCAMENTO = 1520 AND
            ' CD_ITEM = 3.
            SQLEmpresa = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS " &
                         String.Format("WHERE CD_LANCAMENTO = {0} AND CD_ITEM = {1}",
                                       If(X_Novo, 0, ed_Lancamento.Text.ToLongNew()),
                                       If(X_Novo, 0, ed_Item.Text.ToInt()))

            ' The recordset is a form-level field that may still be open from a previous save. ADO
            ' raises an error when Open is called on an open recordset, so it is closed first.
            If TbNotaFaturamentoServicos.State = ObjectStateEnum.adStateOpen Then TbNotaFaturamentoServicos.Close()
            ' Uses a dynamic cursor with pessimistic locking, so the edited row is locked until
            ' Update.
            TbNotaFaturamentoServicos.Open(SQLEmpresa, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            If X_Novo Then
                TbNotaFaturamentoServicos.AddNew()
                ' CD_USUARIO is set only when the row is inserted, while CD_USUARIOAT below is
                ' rewritten on every save.
                TbNotaFaturamentoServicos.Fields("CD_USUARIO").Value = Codigo_Usuario
                ' The next item number is taken from the header's lançamento and placed in ed_Item
                ' before the fields are written, so CD_ITEM below receives it.
                ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_FATURAMENTO_SERVICOS", "CD_LANCAMENTO = " & Dados_Cabecalho.Cod_Lancamento.Text.ToLongNew())
            End If

            TbNotaFaturamentoServicos.Fields("CD_LANCAMENTO").Value = ed_Lancamento.Text
            TbNotaFaturamentoServicos.Fields("CD_ITEM").Value = ed_Item.Text
            TbNotaFaturamentoServicos.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            TbNotaFaturamentoServicos.Fields("CD_SERVICO").Value = txt_Servico.Text
            TbNotaFaturamentoServicos.Fields("DS_SERVICO").Value = lbl_Servico.Text
            TbNotaFaturamentoServicos.Fields("CD_CME").Value = txt_CME.Text
            TbNotaFaturamentoServicos.Fields("DS_CME").Value = lbl_CME.Text
            TbNotaFaturamentoServicos.Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
            TbNotaFaturamentoServicos.Fields("DS_UNIDADE").Value = lbl_Unidade.Text
            TbNotaFaturamentoServicos.Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
            TbNotaFaturamentoServicos.Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
            TbNotaFaturamentoServicos.Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
            TbNotaFaturamentoServicos.Fields("AL_ISS").Value = CDbl(txt_AliquotaISS.Text)
            TbNotaFaturamentoServicos.Fields("AL_INSS").Value = CDbl(txt_AliquotaINSS.Text)
            TbNotaFaturamentoServicos.Fields("AL_IRRF").Value = CDbl(txt_AliquotaIRRF.Text)
            TbNotaFaturamentoServicos.Fields("AL_CSLL").Value = CDbl(txt_AliquotaCSLL.Text)
            TbNotaFaturamentoServicos.Fields("PR_COMISSAO").Value = CDbl(txt_PrComissao.Text)
            ' Sums the five deduction amounts that can reduce the ISSQN base.
            Dim totalDeducoes = (CDbl(txt_VlCusto_Alimentacao.Text) + CDbl(txt_VlTransporte.Text) + CDbl(txt_VlSubContratado.Text) + CDbl(txtValorAssistenciaMedica.Text) + CDbl(txtValorMateriais.Text))
            ' For example, a total of 1000 with deductions of 150 and 50 gives a base of 800 when
            ' the CME is flagged, and 1000 otherwise.
            Dim baseIssqn = CDbl(ed_VlTotal.Text) - If(IsDescontarDeducoesIssqn(txt_CME.Text.ToInt()), totalDeducoes, 0)
            TbNotaFaturamentoServicos.Fields("VL_BASE_ISS").Value = baseIssqn
            ' The adjustment base repeats the ISS base only for credit or debit notes, and is 0
            ' for every other invoice.
            TbNotaFaturamentoServicos.Fields("VL_AJUSTE_BASE_ISS").Value = If(IsNotaFiscalCreditoDebito(), baseIssqn, 0)
            ' The INSS base is always the full item total and ignores the deductions.
            TbNotaFaturamentoServicos.Fields("VL_BASE_INSS").Value = CDbl(ed_VlTotal.Text)
            TbNotaFaturamentoServicos.Fields("NR_PERCENTUAL_RED_ISS").Value = CDbl(txt_PrRed_ISS.Text)
            TbNotaFaturamentoServicos.Fields("VL_REDUCAO_TRANSPORTE").Value = CDbl(txt_VlTransporte.Text)
            TbNotaFaturamentoServicos.Fields("VL_REDUCAO_ALIMENTACAO").Value = CDbl(txt_VlCusto_Alimentacao.Text)
            TbNotaFaturamentoServicos.Fields("VL_REDUCAO_ASSISTENCIAMEDICA").Value = CDbl(txtValorAssistenciaMedica.Text)
            TbNotaFaturamentoServicos.Fields("VL_REDUCAO_MATERIAIS").Value = CDbl(txtValorMateriais.Text)
            ' The combo's SelectedValue is stored as it is, with no numeric conversion.
            TbNotaFaturamentoServicos.Fields("NR_TIPO_AJUSTE").Value = cmb_TipoAjuste.SelectedValue
            TbNotaFaturamentoServicos.Fields("VL_REDUCAO_SUBCONTRATADO").Value = CDbl(txt_VlSubContratado.Text)
            TbNotaFaturamentoServicos.Fields("VL_DESCONTO_ITEM").Value = CDbl(txt_VlDesconto.Text)
            TbNotaFaturamentoServicos.Fields("PR_DESCONTO_ITEM").Value = CDbl(txt_PrDesconto.Text)
            TbNotaFaturamentoServicos.Fields("VL_UNITARIO_MOEDA").Value = CDbl(txt_VlUnitario_Moeda.Text)
            TbNotaFaturamentoServicos.Fields("VL_TOTAL_MOEDA").Value = CDbl(ed_VlTotal_Moeda.Text)
            TbNotaFaturamentoServicos.Fields("VL_OUTRAS_RETENCOES").Value = CDbl(txtOutrasRetencoes.Text)

            ' The optional fields below store DBNull, not an empty string or zero, when they are
            ' blank or non-numeric.
            If Trim(txt_Motivo_VlUnitario.Text) <> "" Then
                TbNotaFaturamentoServicos.Fields("DS_MOTIVO_VL_UNITARIO").Value = txt_Motivo_VlUnitario.Text
            Else
                TbNotaFaturamentoServicos.Fields("DS_MOTIVO_VL_UNITARIO").Value = DBNull.Value
            End If

            If IsNumeric(txt_Centro_Custo_Venda.Text) Then
                TbNotaFaturamentoServicos.Fields("CD_CENTRO_CUSTO").Value = txt_Centro_Custo_Venda.Text
            Else
                TbNotaFaturamentoServicos.Fields("CD_CENTRO_CUSTO").Value = DBNull.Value
            End If

            If IsNumeric(txt_Conta_Gerencial_Saida.Text) Then
                TbNotaFaturamentoServicos.Fields("CD_CONTA_GERENCIAL").Value = txt_Conta_Gerencial_Saida.Text
            Else
                TbNotaFaturamentoServicos.Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
            End If

            If IsNumeric(lbl_Tabela_Preco.Text) Then
                TbNotaFaturamentoServicos.Fields("CD_TABELA_PRECO").Value = lbl_Tabela_Preco.Text
            Else
                TbNotaFaturamentoServicos.Fields("CD_TABELA_PRECO").Value = DBNull.Value
            End If

            ' Cod_Vendedor_Indicador is a form-level value, not a control.
            If IsNumeric(Cod_Vendedor_Indicador) Then
                TbNotaFaturamentoServicos.Fields("CD_VENDEDOR_INDICADOR").Value = Cod_Vendedor_Indicador
            Else
                TbNotaFaturamentoServicos.Fields("CD_VENDEDOR_INDICADOR").Value = DBNull.Value
            End If

            If IsNumeric(txt_Obra.Text) Then
                TbNotaFaturamentoServicos.Fields("CD_OBRA").Value = txt_Obra.Text
            Else
                TbNotaFaturamentoServicos.Fields("CD_OBRA").Value = DBNull.Value
            End If

            If IsNumeric(txt_TabelaContabil.Text) Then
                TbNotaFaturamentoServicos.Fields("CD_TABELA_CONTABIL").Value = txt_TabelaContabil.Text
            Else
                TbNotaFaturamentoServicos.Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
            End If

            ' The observation is stored trimmed.
            If Trim(txt_OBS.Text) <> "" Then
                TbNotaFaturamentoServicos.Fields("DS_INFO_ADICIONAL_NFE").Value = txt_OBS.Text.Trim
            Else
                TbNotaFaturamentoServicos.Fields("DS_INFO_ADICIONAL_NFE").Value = DBNull.Value
            End If

            ' IBS/CBS codes are filled only when a service code exists. If the CME is blank, the
            ' nature is looked up from the client, branch and service. When no configuration is
            ' found, both fields keep their previous values.
            If Not String.IsNullOrWhiteSpace(txt_Servico.Text) Then
                Dim codigoNatureza = txt_CME.Text
                If String.IsNullOrWhiteSpace(codigoNatureza) Then
                    Dim codigoNaturezaServico = _classificacaoTributariaServico.BuscarNaturezaServico(ed_Cliente.Text, CStr(Variaveis.Codigo_Filial), txt_Servico.Text)
                    codigoNatureza = CStr(codigoNaturezaServico.Value)
                End If
                Dim configuracaoTributaria = _classificacaoTributariaServico.ObterClassificacaoTributaria(codigoNatureza)
                If configuracaoTributaria IsNot Nothing Then
                    TbNotaFaturamentoServicos.Fields("CD_CST_IBS_CBS").Value = configuracaoTributaria.CodigoCstIbsCbs
                    TbNotaFaturamentoServicos.Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value = configuracaoTributaria.CodigoClassificacaoTributaria
                End If
            End If

            ' The update timestamp comes from the database server rather than the local clock.
            TbNotaFaturamentoServicos.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            ' Commits the row. Every step below assumes the item already exists in the table.
            TbNotaFaturamentoServicos.Update()

            If X_Novo Then
                ' Runs only for a new line, and fills the header's defaults from the service's
                ' material when they are still unset.
                CarregarMaterialInformacoesExteriorPadrao(ed_Lancamento.Text, txt_Servico.Text)
            End If

            Dim LancamentoImposto = New LancamentoImpostoServico(Mivorio.Empresarial.Enumerador.TipoLancamentoImpostoServico.NotaFiscal)

            ' The item number is read back from the recordset after Update, not from the text box.
            LancamentoImposto.GerarBaseCalculoImpostosServicos(CInt(Funcoes.ToLong(ed_Lancamento.Text, 0L)), CInt(TbNotaFaturamentoServicos.Fields("CD_ITEM").Value))

            ' The rule recalculation runs after the tax bases are generated and before the
            ' reform-tax calculation, so each step works on the previous one's results.
            Dim NegocioFaturamento = New NegociosFaturamento.NotaFiscalVendaServico(RepositorioBaseEmpresarial.ObterInstancia, IoC.Kernel.Get(Of BancoContexto)())
            NegocioFaturamento.RecalcularRegraServico(CInt(ed_Lancamento.Text), CInt(ed_Item.Text))
            _reformaTributariaServico.CalcularImpostos("TBL_NOTAS_FATURAMENTO_SERVICOS", ed_Lancamento.Text, CInt(ed_Cliente.Text),
                                                       txt_Servico.Text,
                                                       ed_Item.Text, txt_CME.Text, False, False)
            ' The retained IRRF of the whole lançamento is reprocessed only when the form-level
            ' flag is set.
            If X_Reprocessar_IRRF_NF Then Reprocessar_IRRF_Retido(ed_Lancamento.Text)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Both branches reload the grid on the saved item. A new line first fetches its
            ' identity, which must happen right after the insert.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_NOTAS_FATURAMENTO_SERVICOS")
                Codigo_Pesquisado = ed_Item.Text
                Atualiza_Observacao()
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Atualiza_Observacao()
                Localizar()
            End If

            ' Item totals and both invoice totalizers run after all the tax steps, so they include
            ' the new values.
            Carrega_Totais_Itens()
            _financeiroRepositorio.ExecutarTotalizadorNotasFaturamento(ed_Lancamento.Text)
            _faturamentoRepositorio.ExecutarTotalizaNotaFaturamento(CInt(ed_Lancamento.Text))
            ' Commission is regrouped only when a numeric salesperson code is present.
            If IsNumeric(txt_Vendedor.Text) Then Comissao_Vendedor_Agrupado()


            ' Payment generation needs an item number, so it is skipped when ed_Item is empty.
            If ed_Item.Text <> "" Then
                GerarPagamentoAutomaticamente()
            End If

            Codigo_Pesquisado = ed_Item.Text
            Localizar()

            ' When continuous entry is on, the key mapped to Cd_Novo is sent so the form opens a
            ' blank item.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If
            st_Status.Text = "Pronto."

            ' The salesperson controls return to the state allowed by X_Permite_Alterar_Vendedor
            ' after each save.
            txt_Vendedor.Enabled = X_Permite_Alterar_Vendedor
            btn_Vendedor.Enabled = X_Permite_Alterar_Vendedor

        Catch X_Exception As Exception
            ' State 1 is adStateOpen. Pending field changes are cancelled only when the recordset
            ' is positioned on a record. Steps already committed, such as Update or the tax
            ' calculations, are not undone here.
            If TbNotaFaturamentoServicos.State = 1 AndAlso Not TbNotaFaturamentoServicos.BOF AndAlso Not TbNotaFaturamentoServicos.EOF Then TbNotaFaturamentoServicos.CancelUpdate()
            ' The error text is given the name of the running method, obtained through reflection,
            ' before it is handed to the form's error handler.
            Trata_Erros(X_Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the CME code is positive and the X_DESCONTAR_DEDUCOES_ISSQN column of
    ''' that TBL_CME row converts to True. For a code of 0, AndAlso skips the lookup and returns
    ''' False.
    ''' </summary>
    Private Function IsDescontarDeducoesIssqn(codigoCme As Integer) As Boolean
        Return codigoCme > 0 AndAlso CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "X_DESCONTAR_DEDUCOES_ISSQN", "TBL_CME", $"CD_CME = {codigoCme}", "", ""))
    End Function

    ''' <summary>
    ''' Copies the goods-movement type, service category and object type from the material whose
    ''' code matches the service onto the invoice header. This happens only while the header's
    ''' movement type is still 0, and only when that material exists. Otherwise the header is left
    ''' unchanged.
    ''' </summary>
    Private Sub CarregarMaterialInformacoesExteriorPadrao(codigoLancamento As String, codigoServico As String)
        ' CInt throws on non-numeric text, so both codes must already be valid numbers when this
        ' is called.
        Dim notaFiscal = _contexto.BuscarUmRegistro(Of NotaFiscal)(Function(x) x.Codigo = CInt(codigoLancamento))

        If notaFiscal IsNot Nothing AndAlso notaFiscal.NumeroTipoMovimentacaoBens = 0 Then
            Dim servicoMaterial = _contexto.BuscarUmRegistro(Of Material)(Function(x) x.Codigo = CInt(codigoServico))
            If servicoMaterial IsNot Nothing Then
                notaFiscal.NumeroTipoMovimentacaoBens = servicoMaterial.NumeroTipoMovimentacaoBens
                notaFiscal.NumeroCategoriaServico = servicoMaterial.NumeroCategoriaServico
                notaFiscal.NumeroTipoObjeto = servicoMaterial.NumeroTipoObjeto
                _contexto.Atualizar(notaFiscal)
            End If
        End If
    End Sub

End Class
