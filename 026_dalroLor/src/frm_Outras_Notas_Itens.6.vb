' Saves one item of a note into TBL_NOTAS_EMITIDAS_ITENS from the values on the item form, after a
' chain of stock, sales-rule, discount, lot and required-field checks. Most checks do not stop at
' once. They mark the offending control through frm_Principal.ErrorProvider, and a single
' Verifica_ErrorProvider pass then decides whether to abort. Only a few checks (stock, sales rule,
' apportionment reset, edit-days limit, lot) exit directly. The row is inserted or updated through
' an ADODB Recordset on CnBanco. Follow-up steps for SENAR, FCP, observations, installments, MD5
' and tax recalculation then run against the saved note and item keys in ed_Nota and ed_Item, so
' they must come after the Update.
Imports System.ComponentModel
Imports ADODB
Imports System.Math
Imports Mivorio.Empresarial.Negocios.Fcp.[Enum]
Imports Mivorio.Empresarial.Design.ViewModels.Montagens
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities
Partial Public Class frm_Outras_Notas_Itens
    Inherits Form

    ''' <summary>
    ''' gravacaoAutomaticaLote lets the save run even while btn_Salvar is disabled. It also skips
    ''' the duplicate-item check and is passed on to ValidarLote and ValidarInserirNovoRegistro.
    ''' </summary>
    Private Sub Gravar(Comando As Byte, Optional gravacaoAutomaticaLote As Boolean = False)
        ' The recordset is created before the Try so that Catch can cancel a pending edit on it
        ' and Finally can close it on every exit path, including the early Exit Subs.
        Dim TbNotaEmitidaItens As New Recordset
        Try
            If (btn_Salvar.Enabled = False And gravacaoAutomaticaLote = False) Then Exit Sub

            ' A TAB keystroke is sent to the active control, moving focus off the field being
            ' edited before the field values are read below.
            SendKeys.Send("{TAB}")

            Call Formata_Campos()
            'Verifica Se o Estoque Não Está Negativo
            If frm_Outras_Notas.lbl_Operacao.Text = "SAÍDA" AndAlso IsNumeric(txt_CME.Text) AndAlso IsNumeric(txt_Produto.Text) Then
                ' The stock check runs only for outgoing ("SAÍDA") notes whose nature moves stock,
                ' and it stops the save outright when Verifica_Estoque_Material fails.
                If ValidaMovimentacaoEstoque(txt_CME.Text) = True Then
                    ' The quantity checked is the converted quantity when it is above zero,
                    ' otherwise the typed quantity. For example, a converted value of 12 checks
                    ' 12, while a converted value of 0 checks txt_NrQuantidade. A non-numeric
                    ' label would throw in the implicit comparison and land in Catch.
                    If Verifica_Estoque_Material(txt_CME.Text, txt_Produto.Text, frm_Outras_Notas.ed_Filial.Text, If(lbl_NrQuantidade_Convertida.Text > 0, lbl_NrQuantidade_Convertida.Text, txt_NrQuantidade.Text), txt_Lote.Text, txt_Almoxarifado.Text, True) = False Then
                        Exit Sub
                    End If
                End If
            End If
            'Verifica Se Existe Regra de Venda
            If IsNumeric(txt_CME.Text) And IsNumeric(txt_Produto.Text) Then
                ' A False result from the sales-rule check ends the save before any field
                ' validation runs.
                If Verifica_Regra_Venda(CInt(txt_Produto.Text), CInt(txt_CME.Text)) = False Then
                    Exit Sub
                End If
            End If
            'Zerar Valores do Rateio
            If Zerar_Valores_Rateio(True) = False Then
                ' The apportionment values must reset successfully before anything else is
                ' validated or written.
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents lets the status text repaint and lets pending UI events run before the
            ' lookups that follow.
            Application.DoEvents()

            'Validacao de Preenchimento de Campos Obrigatórios
            If IsNumeric(txt_Produto.Text) = False Then
                ' Provider_Erro only marks the control. Errors accumulate here and are acted on
                ' together by Verifica_ErrorProvider further down.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsNumeric(txt_CME.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsNumeric(txt_Vendedor.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsDate(ed_DtEmissao.Text) = True Then
                ' The edit-days limit is checked only when the emission date parses. Failing it
                ' ends the save immediately.
                If Verifica_Dias_Alterar_Dados(Me, ed_DtEmissao.Text) = False Then
                    Exit Sub
                End If
            End If

            If VerificarNotaSaida() Then
                'Validação para só fazer baixa do lote em vendas, caso esteja como sim no cadastro de lote.
                If txt_Lote.Enabled AndAlso txt_Lote.Text <> "" AndAlso ValidaMovimentacaoEstoque(txt_CME.Text) Then
                    Dim msg As String = String.Empty

                    ' msg is passed ByRef so the lot service can return the reason, which is then
                    ' shown on the lot field.
                    If (_loteServico.VerificarLote(CInt(frm_Outras_Notas.txt_Codigo.Text), txt_Produto.Text, txt_Lote.Text, msg, CInt(txt_CME.Text)) = False) Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, msg, ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If

            ' These three flags come from the note's document type, each through its own lookup.
            ' CLng throws into Catch if txt_TipoDoc is not numeric.
            Dim X_Credito_Icms As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CREDITO_ICMS", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & CLng(frm_Outras_Notas.txt_TipoDoc.Text))
            Dim X_Credito_IPI As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CREDITO_IPI", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & CLng(frm_Outras_Notas.txt_TipoDoc.Text))
            Dim X_Simples_Remessa As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_SIMPLES_REMESSA", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & CLng(frm_Outras_Notas.txt_TipoDoc.Text))
            ' The discount ceiling applies only when the user has a limit above zero. With a zero
            ' limit, any discount passes this step.
            If Pr_Maximo_Desconto_Usuario > 0 Then
                If CDbl(txt_PrDesconto.Text) > CDbl(Pr_Maximo_Desconto_Usuario) Then
                    ' For example, with a limit of 10 and a typed discount of 15, the user is
                    ' asked whether to authorize. Answering No leaves the field in error.
                    If MsgBox("DESCONTO SUPERIOR AO PERMITIDO PARA O USUÁRIO ATUAL!" & vbNewLine & vbNewLine & "DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        frm_Chamou = Me.Name & "_Desconto_Maximo"
                        ' The authorization form is opened, and X_Autorizou_Credito is read only
                        ' after it returns. frm_Chamou tells that form which caller it is serving.
                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If X_Autorizou_Credito = False Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                        Else
                            ' An empty message clears any earlier discount error once
                            ' authorization was given.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If

            ' The text fields and flag strings are compared to 1 and False through implicit
            ' conversion. When the purpose is 1 and none of the ICMS credit, IPI credit or
            ' simple-shipment flags is set, quantity and unit price must be positive. For the
            ' other document types, the branch below clears those errors so zero values are
            ' accepted.
            If frm_Outras_Notas.txt_Finalidade_NFe.Text = 1 And X_Credito_Icms = False And X_Simples_Remessa = False And X_Credito_IPI = False Then
                If txt_NrQuantidade.Text <= 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
                End If
                If txt_VlUnitario.Text <= 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Lot and warehouse codes are required only while their fields are enabled.
            If txt_Lote.Enabled = True Then
                If IsNumeric(txt_Lote.Text) = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            If txt_Almoxarifado.Enabled = True Then
                If IsNumeric(txt_Almoxarifado.Text) = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' The reason text is required only while its field is visible, which ties it to the
            ' unit-price-below-minimum case.
            If txt_Motivo_VlUnitario.Visible = True Then
                If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo do Valor Unitário Abaixo do Valor Mínimo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' Each X_Obrigatorio_ flag turns its matching code into a required numeric field. When
            ' a flag is off, the field is not checked here.
            If X_Obrigatorio_Tipo_Acesso = True Then
                If IsNumeric(txt_Tipo_Acesso.Text) = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Acesso, "Código do tipo de acesso é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            If X_Obrigatorio_Finalidade_Saida = True Then
                If IsNumeric(txt_Finalidade_Saida.Text) = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Finalidade_Saida, "Código da Finalidade de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            If X_Obrigatorio_Tecnico = True Then
                If IsNumeric(txt_Tecnico.Text) = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "Código do Técnico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            If X_Obrigatorio_Protocolo_ISP = True Then
                If IsNumeric(txt_Protocolo_ISP.Text) = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Protocolo_ISP, "Código do Protocolo ISP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' The IBS/CBS adjustment check runs only when all three panels are visible. At least
            ' one adjustment must be positive, so CBS 0 with IBS 5 passes. When it passes, both
            ' errors are cleared directly on the ErrorProvider.
            If layCompetenciaApuracao.Visible AndAlso layValorAjusteCBS.Visible AndAlso layValorAjusteIBS.Visible Then
                If txtValorAjusteCBS.Text <= 0 AndAlso txtValorAjusteIBS.Text <= 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtValorAjusteIBS, "Informe ao menos um valor de Ajuste (IBS ou CBS).", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txtValorAjusteCBS, "Informe ao menos um valor de Ajuste (IBS ou CBS).", ErrorIconAlignment.MiddleLeft)
                Else
                    frm_Principal.ErrorProvider.SetError(txtValorAjusteIBS, String.Empty)
                    frm_Principal.ErrorProvider.SetError(txtValorAjusteCBS, String.Empty)
                End If
                If String.IsNullOrWhiteSpace(txtDataCompetenciaApuracao.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtDataCompetenciaApuracao, "A Data de Competência de Apuração é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' The refund values follow the same at-least-one rule: both at zero or below marks
            ' both fields, and any positive value clears both.
            If pnlEstornoIBS.Visible AndAlso pnlEstornoCBS.Visible Then
                If txtEstornoIbs.Text <= 0 AndAlso txtEstornoCbs.Text <= 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtEstornoIbs, "O Valor de Estorno IBS é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txtEstornoCbs, "O Valor de Estorno CBS é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    frm_Principal.ErrorProvider.SetError(txtEstornoIbs, String.Empty)
                    frm_Principal.ErrorProvider.SetError(txtEstornoCbs, String.Empty)
                End If
            End If
            ' The transfer values follow the same rule: IBS 0 with CBS 3 clears both errors, while
            ' 0 and 0 marks both.
            If layValorTransferenciaIBS.Visible AndAlso layValorTransferenciaCBS.Visible Then
                If txtValorTransferenciaIBS.Text <= 0 AndAlso txtValorTransferenciaCBS.Text <= 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtValorTransferenciaIBS, "O Valor de Transferência de IBS deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txtValorTransferenciaCBS, "O Valor de Transferência de CBS deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
                Else
                    frm_Principal.ErrorProvider.SetError(txtValorTransferenciaIBS, String.Empty)
                    frm_Principal.ErrorProvider.SetError(txtValorTransferenciaCBS, String.Empty)
                End If
            End If

            ' One CancelEventArgs is shared by both handlers. The Validating handlers are called
            ' directly so that blank description labels get filled, or errors get marked, before
            ' the final check.
            Dim e As New CancelEventArgs
            'Verificacao de Produto
            If Trim(lbl_Produto.Text) = "" Then
                Call txt_Produto_Validating(Me, e)
            End If
            If Trim(lbl_CME.Text) = "" Then
                Call txt_CME_Validating(Me, e)
            End If
            'Verificação de Unidade de Conversão
            If IsNumeric(txt_Unidade_Conversao.Text) Then
                If IsNumeric(txt_Produto.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Unidade de Conversão."
                    Application.DoEvents()

                    ' The conversion unit must differ from the unit registered on the product.
                    ' Otherwise the field is marked in error.
                    Dim Unidade_Estoque As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_UNIDADE", "TBL_MATERIAIS", "CD_MATERIAL = " & CLng(txt_Produto.Text))

                    If Unidade_Estoque = txt_Unidade_Conversao.Text Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "Unidade de Conversão não Pode ser Igual ao do Cadastro do Produto.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If

            'Verificacao da Gravacao
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' Any error marked above, by this method or by the Validating handlers, stops the
                ' save here. Focus then moves to the first field in error.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Lot validation happens only for outgoing notes with purpose 1 or 4 whose nature
            ' moves stock.
            If (frm_Outras_Notas.lbl_Operacao.Text = "SAÍDA" AndAlso (frm_Outras_Notas.txt_Finalidade_NFe.Text = 1 Or frm_Outras_Notas.txt_Finalidade_NFe.Text = 4)) AndAlso ValidaMovimentacaoEstoque(txt_CME.Text) Then

                btn_Editar.Enabled = True
                btn_Editar.Enabled = True

                If ValidarLote(gravacaoAutomaticaLote) = False Then
                    Exit Sub
                End If
            End If
            ' The duplicate-item check runs only for interactive saves. Batch lot saves bypass it.
            If gravacaoAutomaticaLote = False Then
                'Verifica Se Permite Item Duplicado
                Call Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Produto, "CD_MATERIAL", dgv_Detalhamento)
            End If
            Call ValidaAlteraçãoClassificacaoCabecalho(frm_Outras_Notas.txt_Entidade.Text, frm_Outras_Notas.txtUltimaClassificacao.Text)

            ' A zero total makes AlteraValorItem recompute the item value before VL_TOTAL is read
            ' into the row.
            If ed_VlTotal.Text = 0 Then
                AlteraValorItem()
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Dim Busca As String = ""
            With TbNotaEmitidaItens

                ' A client-side cursor is set before opening. Any open state is closed first so
                ' Open can be called on the same object.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If TbNotaEmitidaItens.State = ObjectStateEnum.adStateOpen Then
                    TbNotaEmitidaItens.Close()
                End If

                ' A non-numeric ID means a new item. Filtering on CD_NOTA = 0 opens the table's
                ' columns, and AddNew appends the row to them. The next item number is taken from
                ' Busca_MaxItem for the note in frm_Outras_Notas.lbl_Cod.
                If IsNumeric(lbl_ID.Text) = False Then
                    Busca = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_ITENS WHERE (CD_NOTA = 0)"
                    Call TbNotaEmitidaItens.Open(Busca, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Call TbNotaEmitidaItens.AddNew()
                    ' CD_USUARIO is written only on insert, while CD_USUARIOAT below is written on
                    ' every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_EMITIDAS_ITENS", "CD_NOTA = " & CLng(frm_Outras_Notas.lbl_Cod.Text))
                Else
                    ' An existing item is located by the note number and item number shown on the
                    ' form.
                    Busca = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_ITENS WHERE (CD_NOTA = " & CLng(ed_Nota.Text) & " AND CD_ITEM = " & CLng(ed_Item.Text) & ")"
                    Call TbNotaEmitidaItens.Open(Busca, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                End If

                ' ed_Nota and ed_Item become the key of the row, and every step after Update
                ' addresses the item by these two values.
                .Fields("CD_NOTA").Value = ed_Nota.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL").Value = txt_Produto.Text
                .Fields("DS_MATERIAL").Value = lbl_Produto.Text
                .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                .Fields("CD_CME").Value = txt_CME.Text
                .Fields("DS_CME").Value = lbl_CME.Text
                .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                ' CDbl throws on blank or non-numeric text. The exception reaches Catch, which
                ' cancels the pending edit.
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                .Fields("NR_QUANTIDADE_REAL").Value = CDbl(txtQuantidadeReal.Text)
                .Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
                .Fields("NR_QUANTIDADE_CONVERTIDA").Value = CDbl(lbl_NrQuantidade_Convertida.Text)
                .Fields("VL_UNITARIO_CONVERTIDO").Value = CDbl(lbl_VlUnitario_Convertido.Text)
                .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
                .Fields("AL_IPI").Value = CDbl(txt_AliquotaIPI.Text)
                .Fields("PR_REDUCAO").Value = CDbl(txt_PrReducao.Text)
                .Fields("PR_REDUCAO_ST").Value = CDbl(txt_PrReducaoST.Text)
                .Fields("VL_ADUANEIRO").Value = CDbl(txt_VlAduaneiro.Text)
                .Fields("VL_IOF").Value = CDbl(txt_IOF.Text)
                .Fields("AL_ICMS").Value = CDbl(txt_Aliquota_ICMS.Text)
                .Fields("AL_ICMS_SUBST").Value = CDbl(txt_AliquotaICMS_ST.Text)
                .Fields("AL_MARGEM_SUBST").Value = CDbl(txt_PrMargem_ST.Text)
                .Fields("AL_FUNRURAL").Value = CDbl(txt_AliquotaFunrural.Text)
                .Fields("VL_DESCONTO_ITEM").Value = CDbl(txt_VlDesconto.Text)
                .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
                .Fields("VL_CUSTO_UNITARIO_PRE_CALCULO").Value = CDbl(lbl_VlCusto_Unitario_PreCalculo.Text)
                .Fields("AL_PIS").Value = CDbl(AliquotaPIS)
                .Fields("AL_COFINS").Value = CDbl(AliquotaCOFINS)
                .Fields("VL_BASE_ICMS_SUBST_RETIDO").Value = CDbl(txtValorBaseICMSSubstRetido.Text)
                .Fields("VL_ICMS_SUBST_RETIDO").Value = CDbl(txtValorICMSSubstRetido.Text)
                .Fields("AL_SENAR").Value = CDbl(txtAliquotaSenar.Text)
                .Fields("AL_ICMS_ST_RETIDO").Value = CDbl(txtAliquotaICMSStRetido.Text)
                .Fields("VL_CUSTO_COMPLEMENTAR").Value = CDbl(txtVlCustoComplementar.Text)
                ' VL_IPI is written as zero here regardless of the IPI rate stored in AL_IPI.
                .Fields("VL_IPI").Value = 0
                .Fields("VL_TRANSFERENCIA_IBS").Value = CDbl(txtValorTransferenciaIBS.Text)
                .Fields("VL_TRANSFERENCIA_CBS").Value = CDbl(txtValorTransferenciaCBS.Text)
                .Fields("VL_AJUSTE_CBS").Value = CDbl(txtValorAjusteCBS.Text)
                .Fields("VL_AJUSTE_IBS").Value = CDbl(txtValorAjusteIBS.Text)
                ' The competence is expected as month/year. For example, "03/2025" splits into
                ' "03" and "2025" and becomes New Date(2025, 3, 1), stored as "2025-03-01". Any
                ' other shape is stored as null. A month such as 13 makes the Date constructor
                ' throw into Catch.
                Dim splitedText As String() = txtDataCompetenciaApuracao.Text.Trim().Split("/")
                If (splitedText.Length = 2 AndAlso IsNumeric(splitedText(0)) AndAlso IsNumeric(splitedText(1))) Then
                    Dim stringDate = New Date(CInt(splitedText(1)), CInt(splitedText(0)), 1).ToString("yyyy-MM-dd")
                    If IsDate(stringDate) Then
                        .Fields("DT_COMPETENCIA_APURACAO").Value = stringDate
                    Else
                        .Fields("DT_COMPETENCIA_APURACAO").Value = DBNull.Value
                    End If
                Else
                    .Fields("DT_COMPETENCIA_APURACAO").Value = DBNull.Value
                End If

                ' Optional codes are stored only when numeric; blank or non-numeric text becomes a
                ' database null.
                If IsNumeric(txt_Unidade_Conversao.Text) Then
                    .Fields("CD_UNIDADE_CONVERSAO").Value = txt_Unidade_Conversao.Text
                Else
                    .Fields("CD_UNIDADE_CONVERSAO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Lote.Text) Then
                    .Fields("CD_LOTE").Value = txt_Lote.Text
                Else
                    .Fields("CD_LOTE").Value = DBNull.Value
                End If
                If IsNumeric(txt_Almoxarifado.Text) Then
                    .Fields("CD_ALMOXARIFADO").Value = txt_Almoxarifado.Text
                Else
                    .Fields("CD_ALMOXARIFADO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Almoxarifado_Destino.Text) Then
                    .Fields("CD_ALMOFARIDAO_DESTINO").Value = txt_Almoxarifado_Destino.Text
                Else
                    .Fields("CD_ALMOFARIDAO_DESTINO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Obra.Text) Then
                    .Fields("CD_OBRA").Value = txt_Obra.Text
                Else
                    .Fields("CD_OBRA").Value = DBNull.Value
                End If
                If IsNumeric(txt_TabelaContabil.Text) Then
                    .Fields("CD_TABELA_CONTABIL").Value = txt_TabelaContabil.Text
                Else
                    .Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
                End If
                ' The additional NF-e information is trimmed before storage, and whitespace-only
                ' text is stored as null.
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_INFO_ADICIONAL_NFE").Value = txt_OBS.Text.Trim
                Else
                    .Fields("DS_INFO_ADICIONAL_NFE").Value = DBNull.Value
                End If
                If Trim(txt_Motivo_VlUnitario.Text) <> "" Then
                    .Fields("DS_MOTIVO_VL_UNITARIO").Value = txt_Motivo_VlUnitario.Text
                Else
                    .Fields("DS_MOTIVO_VL_UNITARIO").Value = DBNull.Value
                End If
                If Trim(txt_NrFCI.Text) <> "" Then
                    ' Mid keeps at most the first 50 characters of the import record number.
                    .Fields("NR_FICHA_IMPORTACAO").Value = Mid(txt_NrFCI.Text, 1, 50)
                Else
                    .Fields("NR_FICHA_IMPORTACAO").Value = DBNull.Value
                End If
                ' The promotion flag is stored as 1 or 0.
                If X_Produto_Promocao = False Then
                    .Fields("X_PROMOCAO").Value = 0
                Else
                    .Fields("X_PROMOCAO").Value = 1
                End If

                ' Promocao is created when missing so the three reads below cannot fail on
                ' Nothing. Values that are not numeric or not dates are written as nulls.
                If Promocao Is Nothing Then
                    Promocao = New Promocao()
                End If

                If IsNumeric(Promocao.CodigoPromocao) Then
                    .Fields("CD_NOME_PROMOCAO").Value = Promocao.CodigoPromocao
                Else
                    .Fields("CD_NOME_PROMOCAO").Value = DBNull.Value
                End If
                If IsDate(Promocao.DataInicio) Then
                    .Fields("DT_INICIO_PROMOCAO").Value = Promocao.DataInicio
                Else
                    .Fields("DT_INICIO_PROMOCAO").Value = DBNull.Value
                End If
                If IsDate(Promocao.DataFim) Then
                    .Fields("DT_FIM_PROMOCAO").Value = Promocao.DataFim
                Else
                    .Fields("DT_FIM_PROMOCAO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Tipo_Acesso.Text) Then
                    .Fields("CD_TIPO_ACESSO").Value = txt_Tipo_Acesso.Text
                Else
                    .Fields("CD_TIPO_ACESSO").Value = DBNull.Value
                End If
                If IsNumeric(txt_Finalidade_Saida.Text) Then
                    .Fields("CD_FINALIDADE_SAIDA").Value = txt_Finalidade_Saida.Text
                Else
                    .Fields("CD_FINALIDADE_SAIDA").Value = DBNull.Value
                End If
                If IsNumeric(txt_Tecnico.Text) Then
                    .Fields("CD_TECNICO").Value = txt_Tecnico.Text
                Else
                    .Fields("CD_TECNICO").Value = DBNull.Value
                End If
                .Fields("NR_PROTOCOLO_ISP").Value = txt_Protocolo_ISP.Text
                ' The update timestamp comes from the server clock, not the workstation.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Fields("NR_ITEM_ORDEM_COMPRA").Value = BuscarMaterialFornecedor(frm_Outras_Notas.txt_Entidade.Text, txt_Produto.Text)
                ' Dimension fields are written only when Metragem is flagged for update, and each
                ' only when numeric. Metragem is cleared afterwards so the next save does not
                ' reuse these values.
                If Metragem.Atualizar Then
                    If IsNumeric(Metragem.Quantidade) Then
                        .Fields("NR_QUANTIDADE_METRAGEM").Value = Metragem.Quantidade
                    End If
                    If IsNumeric(Metragem.Comprimento) Then
                        .Fields("NR_COMPRIMENTO").Value = Metragem.Comprimento
                    End If
                    If IsNumeric(Metragem.Largura) Then
                        .Fields("NR_LARGURA").Value = Metragem.Largura
                    End If
                    If IsNumeric(Metragem.Espessura) Then
                        .Fields("NR_ESPESSURA").Value = Metragem.Espessura
                    End If
                    If IsNumeric(Metragem.Altura) Then
                        .Fields("NR_ALTURA").Value = Metragem.Altura
                    End If
                    If IsNumeric(Metragem.IndicePeso) Then
                        .Fields("NR_INDICE_PESO").Value = Metragem.IndicePeso
                    End If
                    If IsNumeric(Metragem.Densidade) Then
                        .Fields("NR_DENSIDADE").Value = Metragem.Densidade
                    End If
                    If IsNumeric(Metragem.Corte) Then
                        .Fields("NR_CORTE").Value = Metragem.Corte
                    End If
                    Metragem.Clear()
                End If

                .Fields("AL_IMPOSTO_SELETIVO").Value = Me.PercentualImpostoSeletivo

                ' A blank nature is filled from the tax-reform service for the entity, branch and
                ' product. txt_CME itself is updated, so later steps that read txt_CME see the
                ' same code.
                Dim codigoNatureza = txt_CME.Text
                If String.IsNullOrWhiteSpace(codigoNatureza) Then
                    txt_CME.Text = _reformaTributariaServico.BuscarNatureza(ed_Entidade.Text, Codigo_Filial, txt_Produto.Text).Value
                    codigoNatureza = txt_CME.Text
                End If

                ' The classification lookup uses the nature typed or just found above.
                Dim classificacao As ClassificacaoTributaria = _classificacaoTributariaServico.ObterClassificacaoTributaria(codigoNatureza)

                ' The IBS/CBS CST and classification are written only when a classification is
                ' found. Otherwise those columns keep their current values.
                If Not classificacao Is Nothing Then
                    .Fields("CD_CST_IBS_CBS").Value = classificacao.CodigoCstIbsCbs
                    .Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value = classificacao.CodigoClassificacaoTributaria
                End If
                ' The combo's SelectedIndex is stored as the donation indicator, which is -1 when
                ' nothing is selected.
                .Fields("X_INDICADOR_DOACAO").Value = cmbIndicadorDoacao.SelectedIndex
                .Fields("VL_ESTORNO_IBS").Value = CDbl(txtEstornoIbs.Text)
                .Fields("VL_ESTORNO_CBS").Value = CDbl(txtEstornoCbs.Text)
                ' Update commits the row. Everything below works on the saved item and needs it to
                ' exist.
                Call TbNotaEmitidaItens.Update()
            End With

            ' The ICMS ST exemption recalculation runs on the stored item, so it must follow the
            ' Update.
            _outrasNotasServico.RecalcularDesoneradoIcmsSt(ed_Nota.Text, ed_Item.Text)

            'Verifica Regras de Impostos
            Call Verifica_Regra_Impostos(Me, ed_Nota.Text, 2)

            ' SENAR is derived from the SENAR rate and the item total, then written with a direct
            ' UPDATE on the same note and item key. The value is formatted as "#,##0.00" and
            ' passed through FormatDecimalValue before it goes into the SQL text.
            Dim valorCalculadoSenar = CalcularValorSenar(CDec(txtAliquotaSenar.Text), CDec(ed_VlTotal.Text))

            CnBanco.Execute($"UPDATE TBL_NOTAS_EMITIDAS_ITENS SET VL_SENAR = {FormatDecimalValue(Format(valorCalculadoSenar, "#,##0.00"))} WHERE CD_NOTA =  {CLng(ed_Nota.Text)} AND CD_ITEM = {CLng(ed_Item.Text)}")

            frm_Principal.st_Status.Text = "Aguarde... Calculando FCP."
            Application.DoEvents()

            ' The FCP calculation receives the nature code as an integer, with 0 when txt_CME is
            ' not numeric, and is tagged as coming from OutrasNotas.
            _fcpServico.CalcularImpostosFcpFcpSt(ed_Nota.Text, ed_Item.Text, txt_Produto.Text, ToInteger(txt_CME.Text, 0), ed_Entidade.Text, OrigemLancamento.OutrasNotas)


            'REGRAS ADICIONAIS
            Dim R_OBS_NF_Item As String = Get_Regra_OBS_NF_Item(ed_Nota.Text, ed_Item.Text, txt_OBS.Text.Trim(), 2)
            ' The rule's observation text is added only when it is non-blank and not already
            ' contained in txt_OBS. The user is asked first unless
            ' X_Gerar_Observacao_Regra_Automatico is set, and the default button is No.
            If Trim(R_OBS_NF_Item) <> "" Then
                If txt_OBS.Text.IndexOf(R_OBS_NF_Item) < 0 Then
                    If X_Gerar_Observacao_Regra_Automatico = False Then
                        If MsgBox("Atualizar Observações de Acordo com a Regra?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then
                            AtualizarObservacaoNota(R_OBS_NF_Item)
                        End If
                    Else
                        AtualizarObservacaoNota(R_OBS_NF_Item)
                    End If
                End If
            End If

            AtualizarObservacaoLojasFranca()

            ' Installments are generated only when the note number is filled.
            If ed_Nota.Text <> "" Then
                GerarParcelasValidandoContasAPagarContasAReceberNoTipoDocumento()
            End If

            ' The MD5 is recorded over all items of the note, not only the one just saved.
            Call GravarMD5(String.Format("CD_NOTA = {0}", CLng(ed_Nota.Text)), "TBL_NOTAS_EMITIDAS_ITENS")

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Unless a product-lot batch is running, the form reloads the saved item. For a new
            ' row, CD_ID is read from the still-open recordset after Update, because Finally
            ' closes it only later.
            If X_Gravar_Produto_Lote = False Then
                If IsNumeric(lbl_ID.Text) = False Then
                    lbl_ID.Text = TbNotaEmitidaItens.Fields("CD_ID").Value
                    Codigo_Pesquisado = ed_Item.Text
                    Call Localizar()
                Else
                    Codigo_Pesquisado = ed_Item.Text
                    Call Localizar()
                End If
            End If

            ' For products under serial-number control, at least one serial must exist, and the
            ' loop below then requires the whole-number part of the quantity. For example, a
            ' quantity of 3.7 needs 3 serials.
            If ValidarProdutoControleArmamento(txt_Produto.Text) Then
                If (RetornarNumeroSerie(ed_Nota.Text, txt_Produto.Text, ed_Item.Text).Count = 0) Then
                    MsgBox("Produto com controle de número de série. Necessário informá-lo.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    frm_Nome = Me.Name
                    Centra_Detalhamento(frm_Outras_Notas_Itens_Numero_Serie, 1)

                    ' Each pass recounts the stored serials. Declining to enter more deletes the
                    ' item's serials and the item itself, reloads the grid, resets the form with
                    ' Novo(0) and leaves the loop.
                    Do While RetornarNumeroSerie(ed_Nota.Text, txt_Produto.Text, ed_Item.Text).Count < Convert.ToInt32(Math.Floor(Convert.ToDecimal(txt_NrQuantidade.Text)))
                        If MsgBox(String.Format("Para o produto {0}, é obrigatório o preenchimento total dos números de série. Deseja inseri-lo?", txt_Produto.Text), MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Centra_Detalhamento(frm_Outras_Notas_Itens_Numero_Serie, 1)
                        Else
                            ExcluirItensNumeroSerie(ed_Nota.Text, ed_Item.Text, txt_Produto.Text)
                            ExcluirItem(ed_Nota.Text, ed_Item.Text, txt_Produto.Text)
                            Carrega_Grid_Itens()
                            Novo(0)
                            Exit Do
                        End If
                    Loop

                    ' After the item has been deleted and the form reset, txt_Produto may no
                    ' longer be numeric. This guard skips writing serials into the observation in
                    ' that case.
                    If IsNumeric(txt_Produto.Text) Then
                        AdicionarNumerosSerieObservacaoItem(RetornarNumeroSerie(ed_Nota.Text, txt_Produto.Text, ed_Item.Text), ed_Nota.Text, ed_Item.Text)
                    End If
                End If
            End If

            ' The tax-reform taxes and then the item taxes are recalculated on the stored row,
            ' using the nature code that was possibly filled in above.
            _reformaTributariaServico.CalcularImpostos("TBL_NOTAS_EMITIDAS_ITENS", ed_Nota.Text, ed_Entidade.Text, txt_Produto.Text, ed_Item.Text, txt_CME.Text)

            Call _outrasNotasServico.CalcularImpostosItem(ed_Nota.Text, ed_Item.Text)

            If X_Gravar_Produto_Lote = False Then
                If X_Novo_Registro_Item = True Then
                    ' When configured, the shortcut key for "new" is sent so the form opens a
                    ' fresh item after an interactive save.
                    SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
                End If
            End If
            ' When an item was reached through a search, the ID is cleared.
            If Codigo_Item_Pesquisado <> 0 Then
                lbl_ID.Text = ""
            End If
            ValidarInserirNovoRegistro(gravacaoAutomaticaLote)
            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is adStateOpen. A pending edit is cancelled only when the recordset is
            ' positioned on a row, and the error is then reported with the method name.
            If TbNotaEmitidaItens.State = 1 AndAlso Not TbNotaEmitidaItens.BOF AndAlso Not TbNotaEmitidaItens.EOF Then TbNotaEmitidaItens.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        Finally
            ' Finally closes the recordset on success, on every early Exit Sub and after any
            ' error.
            Fechar_Recordset(TbNotaEmitidaItens)
        End Try
    End Sub

End Class
