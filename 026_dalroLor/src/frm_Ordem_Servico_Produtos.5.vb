' Saves one product line of a service order from this form and then refreshes everything that
' depends on it. Gravar first runs its checks, most of which only mark controls through the main
' form's ErrorProvider; a single check of that provider then decides whether to stop. Next comes
' an optional stock check against the warehouse, the lot and other open orders. Only then is the
' row written through the shared ADO recordset TbOrdem_ServicoItens. After the write it reloads
' the item, applies observation rules and technical-sheet items, refreshes totals and payments,
' and recomputes the MD5 records of the order header and items. Valor_Codigo turns text codes into
' invariant integer text for the SQL strings built here.
Imports ADODB
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento.Ordens
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Faturamento
Imports Mivorio.Empresarial.Negocios.Materiais
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.BD.Tabelas.Materiais
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Entities.Excecoes
Partial Public Class frm_Ordem_Servico_Produtos
    Inherits System.Windows.Forms.Form

    Private Sub Gravar(ByVal Comando As Byte)
        Try

            ' A disabled save button means saving is not allowed in the current state, so the
            ' keystroke shortcut that calls this does nothing.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sends a Tab keystroke so the field being edited loses focus before its value is read
            ' below.
            SendKeys.Send("{TAB}")

            Formata_Campos()

            ' A True result means the order's situation or the user's permission blocks saving.
            If ValidarGravacaoPermissaoSituacao("GRAVAR") Then
                Exit Sub
            End If

            ' When Verifica_Desconto reports True, the header discount is set to zero in the
            ' database and its MD5 record is recomputed. If the header form opened this one, its
            ' discount boxes are also set to zero so that form shows the stored values.
            If Verifica_Desconto() Then
                frm_Principal.st_Status.Text = "Aguarde... Zerando Descontos."
                Application.DoEvents()

                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET VL_DESCONTO = 0, PR_DESCONTO = 0 WHERE CD_ORDEM = " & Valor_Codigo(ed_Ordem.Text))
                Procedures.GravarMD5(String.Format("CD_ORDEM = {0}", Valor_Codigo(ed_Ordem.Text)), "TBL_ORDEM_SERVICO", "")
                If frm_Chamou_Item = "frm_Ordem_Servico" Then
                    frm_Ordem_Servico.txt_VlDesconto.Text = "0,00"
                    frm_Ordem_Servico.txt_PrDesconto.Text = "0,00"
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' This warning does not stop the save; the ErrorProvider entry for the same field
            ' below is what blocks it. These comparisons convert the text to a number, so text
            ' that cannot be converted raises an exception that the general Catch handles.
            If Not X_Visualiza_Valor_OS Then
                If txt_VlUnitario.Text <= 0 Then
                    MsgBox("Valor Unitário deve ser Maior que Zero.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
            End If

            ' These checks only attach messages to their controls; they build up and are judged
            ' together by Verifica_ErrorProvider further down.
            If Not IsNumeric(txt_Produto.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Tecnico.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "Código do Técnico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If txt_VlUnitario.Text <= 0 Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            If txt_NrQuantidade.Text <= 0 Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)

            ' The limit on days allowed for changes is checked only when the header's emission
            ' date parses as a date.
            If IsDate(frm_Ordem_Servico.txt_DtEmissao.Text) Then
                If Not Procedures.Verifica_Dias_Alterar_Dados(Me, frm_Ordem_Servico.txt_DtEmissao.Text) Then Exit Sub
            End If

            If Not Funcoes.ValidarAlmoxarifado(txt_Produto, txtAlmoxarifado, CDec(CDbl(txt_NrQuantidade.Text))) Then Exit Sub

            ' Passes an empty message for the currency unit price so an error left by an earlier
            ' attempt does not remain when no currency applies.
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vl_Unitario_Moeda, "", ErrorIconAlignment.MiddleLeft)

            ' The currency price is required only when either header form holds a numeric currency
            ' code. Or evaluates both sides, so both forms' text boxes are read.
            If IsNumeric(frm_Ordem_Servico.txt_Moeda.Text) Or IsNumeric(frm_Ordem_Servico_Simplificado.txt_Moeda.Text) Then
                If txt_Vl_Unitario_Moeda.Text <= 0 Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vl_Unitario_Moeda, "O Valor Unitário Moeda deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            Validar_Desconto_Maximo_Saidas_Usuario()

            If txt_Motivo_VlUnitario.Visible Then
                If Trim(txt_Motivo_VlUnitario.Text) = "" Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo do Valor Unitário Abaixo do Valor Mínimo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Checks the grid for another row with the same CD_MATERIAL; lbl_ID tells it whether
            ' the current item is new or being edited.
            Funcoes.Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Produto, "CD_MATERIAL", dgv_Detalhamento, False)

            If X_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega Then
                If Not IsDate(txt_DtEntrega.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, "A Data de Entrega é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Nothing has been written at this point, so leaving here after focusing the first
            ' marked control changes no data.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The minimum-price check is skipped for promotional products. It is also skipped when
            ' the reason field is visible, since a below-minimum price then only needs the reason
            ' checked above.
            If Not X_Produto_Promocao Then
                If txt_Motivo_VlUnitario.Visible = False Then
                    If Not Get_Valor_Minimo_Venda(True) Then
                        Exit Sub
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            ' The stock-failure exits below call Loading_Fim to close this loading indicator
            ' before returning.
            Procedures.Loading_Inicia(False)

            Dim Ds_SQL As String

            If X_Valida_Estoque Then
                Funcoes.ValidarEstoqueAlmoxarifadoLote(txt_Produto.Text, txtAlmoxarifado.Text, txtLote.Text, txt_NrQuantidade.Text, False)

                Dim oDs As New DataSet
                ' With no numeric lot, stock is read for the product in the current branch; with a
                ' lot, it is read for that lot. Only the first row's NR_ESTOQUE is compared.
                If Not IsNumeric(txtLote.Text) Then
                    oDs = Funcoes.Get_Estoque_Produto(txt_Produto.Text, Variaveis.Codigo_Filial, "")
                Else
                    oDs = Funcoes.Get_Estoque_Produto_Lotes(txt_Produto.Text, txtLote.Text, False)
                End If

                If oDs.Tables.Count > 0 Then
                    If oDs.Tables.Item(0).Rows.Count > 0 Then
                        ' Starts from the quantity typed in. For a new item, the quantities
                        ' already in the grid for the same product are added. Example: typing 3
                        ' with grid rows of 2 and 1 for that product gives 6. For an existing item
                        ' only the typed quantity counts.
                        Dim Nr_Qt_Soma As String = txt_NrQuantidade.Text

                        If dgv_Detalhamento.RowCount > 0 Then
                            For i = 0 To dgv_Detalhamento.RowCount - 1
                                If Not IsNumeric(lbl_ID.Text) Then
                                    If dgv_Detalhamento.Rows(i).Cells.Item("CD_MATERIAL").Value = txt_Produto.Text Then
                                        Nr_Qt_Soma = CDbl(Nr_Qt_Soma) + CDbl(dgv_Detalhamento.Rows(i).Cells.Item("NR_QUANTIDADE").Value)
                                    End If
                                End If
                            Next
                        End If

                        ' Optionally also counts the product in other orders of this company and
                        ' branch, leaving out status 2 and 4 and this order. Example: stock 10,
                        ' this order 6, other orders 5 gives 11 > 10, so the save stops and shows
                        ' 5 as the permitted quantity.
                        If X_Validar_Estoque_Ordem_Serviço_Anterior Then
                            Dim Nr_Qt_Outras_OSs As String = ""
                            Nr_Qt_Outras_OSs = Funcoes.Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_ORDEM_SERVICO_ITENS", "CD_MATERIAL = " & Valor_Codigo(txt_Produto.Text) & " AND CD_STATUS <> 2 AND CD_STATUS <> 4 AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_ORDEM <> " & Valor_Codigo(ed_Ordem.Text))

                            ' When no rows match, the sum comes back as text that is not numeric
                            ' and is treated as zero.
                            If Not IsNumeric(Nr_Qt_Outras_OSs) Then
                                Nr_Qt_Outras_OSs = "0"
                            End If

                            If (CDbl(Nr_Qt_Soma) + CDbl(Nr_Qt_Outras_OSs)) > CDbl(oDs.Tables.Item(0).Rows(0).Item("NR_ESTOQUE").ToString) Then
                                MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & Chr(13) & Chr(10) &
                                       "Quantidade Disponível: " & Format(CDbl(oDs.Tables.Item(0).Rows(0).Item("NR_ESTOQUE").ToString), "Standard") & Chr(13) & Chr(10) &
                                       "Outras OS: " & Format(CDbl(Nr_Qt_Outras_OSs), "Standard") & Chr(13) & Chr(10) &
                                       "Quantidade Permitida: " & Format((CDbl(oDs.Tables.Item(0).Rows(0).Item("NR_ESTOQUE").ToString) - CDbl(Nr_Qt_Outras_OSs)), "Standard") & Chr(13) & Chr(10) &
                                       "Quantidade Solicitada: " & Format(CDbl(Nr_Qt_Soma), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                txt_NrQuantidade.Focus()
                                Procedures.Loading_Fim(False)
                                Exit Sub
                            End If
                        Else
                            If CDbl(Nr_Qt_Soma) > CDbl(oDs.Tables.Item(0).Rows(0).Item("NR_ESTOQUE").ToString) Then
                                MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & Chr(13) & Chr(10) &
                                       "Quantidade Disponível: " & Format(CDbl(oDs.Tables.Item(0).Rows(0).Item("NR_ESTOQUE").ToString), "Standard") & Chr(13) & Chr(10) &
                                       "Quantidade Solicitada: " & Format(CDbl(Nr_Qt_Soma), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                txt_NrQuantidade.Focus()
                                Procedures.Loading_Fim(False)

                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If

            ' Records this form as the caller before the technical-sheet routine receives it; a
            ' True result from that routine ends the save here.
            frm_Chamou = Name

            If Procedures.Gerar_Produtos_Ficha_Tecnica_Ordem_Servico(Me) Then Exit Sub

            Ds_SQL = ""

            ' A closed recordset, or any new item, is reopened on a filter with no matching rows,
            ' in dynamic mode with pessimistic locking, so AddNew starts from an empty set. An
            ' open recordset for an existing item is kept, and its current row is the one updated.
            With TbOrdem_ServicoItens
                If .State = 0 Then
                    Ds_SQL = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE (CD_ORDEM = 0)"
                    .Open(Ds_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Ds_SQL = String.Empty
                ElseIf Not IsNumeric(lbl_ID.Text) Then   ' Caso Seja um Novo Registro
                    .Close()
                    Ds_SQL = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE (CD_ORDEM = 0)"
                    .Open(Ds_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Ds_SQL = String.Empty
                End If

                ' A new row gets its creating user and the next item number inside this order from
                ' Busca_MaxItem; the item number is shown in ed_Item and written just below.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & Valor_Codigo(ed_Ordem.Text))
                End If

                ' CD_USUARIOAT is set on every save, so it holds the last user who changed the
                ' row.
                .Fields("CD_ORDEM").Value = ed_Ordem.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL").Value = txt_Produto.Text
                .Fields("CD_TECNICO").Value = txt_Tecnico.Text
                .Fields("DS_MATERIAL").Value = lbl_Produto.Text
                .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                .Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
                .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)

                .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
                .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
                .Fields("PR_COMISSAO").Value = CDbl(txt_PrComissao.Text)

                ' Optional fields are stored as NULL when their boxes are blank, are not numeric,
                ' or do not hold a valid date.
                If IsDate(txt_DtEntrega.Text) Then
                    .Fields("DT_ENTREGA").Value = txt_DtEntrega.Text
                Else
                    .Fields("DT_ENTREGA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Marca.Text) Then
                    .Fields("CD_MARCA").Value = txt_Marca.Text
                Else
                    .Fields("CD_MARCA").Value = DBNull.Value
                End If
                If IsNumeric(txt_Modelo.Text) Then
                    .Fields("CD_MODELO").Value = txt_Modelo.Text
                Else
                    .Fields("CD_MODELO").Value = DBNull.Value
                End If
                If IsNumeric(lbl_Tabela_Preco.Text) Then
                    .Fields("CD_TABELA_PRECO").Value = lbl_Tabela_Preco.Text
                Else
                    .Fields("CD_TABELA_PRECO").Value = DBNull.Value
                End If
                If IsNumeric(txt_Departamento.Text) Then
                    .Fields("CD_DEPARTAMENTO").Value = txt_Departamento.Text
                Else
                    .Fields("CD_DEPARTAMENTO").Value = DBNull.Value
                End If
                If IsNumeric(txt_SubDepartamento.Text) Then
                    .Fields("CD_SUBDEPARTAMENTO").Value = txt_SubDepartamento.Text
                Else
                    .Fields("CD_SUBDEPARTAMENTO").Value = DBNull.Value
                End If
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                If Trim(txt_Motivo_VlUnitario.Text) <> "" Then
                    .Fields("DS_MOTIVO_VL_UNITARIO").Value = txt_Motivo_VlUnitario.Text
                Else
                    .Fields("DS_MOTIVO_VL_UNITARIO").Value = DBNull.Value
                End If

                If X_Produto_Promocao = False Then
                    .Fields("X_PROMOCAO").Value = 0
                Else
                    .Fields("X_PROMOCAO").Value = 1
                End If

                ' Unlike the fields above, the currency values are only written when numeric. On
                ' an existing row a non-numeric box leaves the stored value unchanged.
                If IsNumeric(txt_Vl_Unitario_Moeda.Text) Then
                    .Fields("VL_UNITARIO_MOEDA").Value = CDbl(txt_Vl_Unitario_Moeda.Text)
                End If

                If IsNumeric(ed_Vl_Total_Item_Moeda.Text) Then
                    .Fields("VL_TOTAL_MOEDA").Value = CDbl(ed_Vl_Total_Item_Moeda.Text)
                End If

                ' An empty Promocao is created when none is set, so its properties can be read
                ' below; its values then fail the checks and are stored as NULL.
                If Promocao Is Nothing Then
                    Promocao = New Promocao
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

                ' The average cost at the moment of saving is stored with the item.
                .Fields("VL_CUSTO_MEDIO").Value = Busca_Valor_Custo_Medio()

                ' Warehouse and lot are only written when numeric, so an existing row keeps its
                ' earlier values when these boxes are blank.
                If IsNumeric(txtAlmoxarifado.Text) Then
                    .Fields("CD_ALMOXARIFADO").Value = txtAlmoxarifado.Text
                End If

                If IsNumeric(txtLote.Text) Then
                    .Fields("CD_LOTE").Value = txtLote.Text
                End If

                ' The update time comes from the database server, not from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)

                If IsNumeric(txt_obra.Text) Then
                    .Fields("CD_OBRA").Value = txt_obra.Text
                Else
                    .Fields("CD_OBRA").Value = DBNull.Value
                End If

                ' Measurement values are copied only when Metragem is flagged for update. They are
                ' cleared afterwards so a later save does not apply them again.
                If Metragem.Atualizar Then
                    If IsNumeric(Metragem.Quantidade) Then
                        TbOrdem_ServicoItens.Fields("NR_QUANTIDADE_METRAGEM").Value = Metragem.Quantidade
                    End If
                    If IsNumeric(Metragem.Comprimento) Then
                        TbOrdem_ServicoItens.Fields("NR_COMPRIMENTO").Value = Metragem.Comprimento
                    End If
                    If IsNumeric(Metragem.Largura) Then
                        TbOrdem_ServicoItens.Fields("NR_LARGURA").Value = Metragem.Largura
                    End If
                    If IsNumeric(Metragem.Espessura) Then
                        TbOrdem_ServicoItens.Fields("NR_ESPESSURA").Value = Metragem.Espessura
                    End If
                    If IsNumeric(Metragem.Altura) Then
                        TbOrdem_ServicoItens.Fields("NR_ALTURA").Value = Metragem.Altura
                    End If
                    If IsNumeric(Metragem.IndicePeso) Then
                        TbOrdem_ServicoItens.Fields("NR_INDICE_PESO").Value = Metragem.IndicePeso
                    End If
                    If IsNumeric(Metragem.Densidade) Then
                        TbOrdem_ServicoItens.Fields("NR_DENSIDADE").Value = Metragem.Densidade
                    End If
                    If IsNumeric(Metragem.Corte) Then
                        TbOrdem_ServicoItens.Fields("NR_CORTE").Value = Metragem.Corte
                    End If

                    Metragem.Clear()
                End If

                ' Writes the row. From here on the item exists in the database even if a later
                ' step exits early.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If X_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega Then
                ' A failed agenda note stops the follow-up steps, but the item row is already
                ' saved.
                If Not Gravar_Anotacao_Agenda_Produto_Individual(txt_Produto.Text) Then Exit Sub
            End If

            Dim osServico = New OrdemServicosServico(Variaveis.Codigo_Usuario, Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa)

            Dim ListaProdutosFichaTecnica = osServico.BuscarDadosMaterialFichaTecnica(txt_Produto.Text)

            ' Technical-sheet consumption items are generated only when the product has any and
            ' the user agrees.
            If ListaProdutosFichaTecnica.Count > 0 Then
                If MsgBox("Gerar Produtos de Consumo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    osServico.GerarFichaTecnica(ListaProdutosFichaTecnica, ed_Ordem.Text, ed_Item.Text)
                End If
            End If

            Dim Atualiza_Item = False

            ' For a new item the CD_ID given by the database after Update is read back from the
            ' recordset. Both paths reload through Localizar using the item number. Atualiza_Item
            ' is True only for edits and is used in the final Atualiza_Registro_D4 call.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = TbOrdem_ServicoItens.Fields("CD_ID").Value
                Variaveis.Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Atualiza_Item = True
                Variaveis.Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If

            ' The additional-data form is opened only once the item has a numeric ID.
            If X_Usa_Dados_Adicionais Then
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
                Procedures.Centra_Detalhamento(frm_Ordem_Servico_Produtos_Dados_Adicionais, 1)
            End If

            ' The observation built from the order rule is offered only when it is not already
            ' part of the typed observation. The default answer is No, and single quotes are
            ' doubled for the SQL literal.
            If Trim(Ds_Regra_OS) <> "" Then
                Dim Ds_OBS_Regra = Funcoes.Get_Regra_OBS_Ordem_Itens(ed_Ordem.Text, ed_Item.Text, txt_OBS.Text, Ds_Regra_OS)

                If Trim(Ds_OBS_Regra) <> "" Then
                    If txt_OBS.Text.IndexOf(Ds_OBS_Regra) < 0 Then
                        If MsgBox("Atualizar Observações de Acordo com a Regra?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                            Application.DoEvents()
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO_ITENS SET DS_OBS = '" & Replace(Ds_OBS_Regra, "'", "''") & "' WHERE CD_ORDEM = " & Valor_Codigo(ed_Ordem.Text) & " AND CD_ITEM = " & Valor_Codigo(ed_Item.Text))
                            Procedures.Atualiza_Registro_D4(ed_Ordem.Text, ed_Item.Text, "ORDEM_SERVICO_ITEM", IsNumeric(ed_Item.Text), If(IsNumeric(ed_Item.Text), 1, 0))
                            Variaveis.Codigo_Pesquisado = ed_Item.Text
                            Localizar()
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Gerando Contabilização do Lançamento."
            Application.DoEvents()

            ' Totals are reloaded before payments are generated and recalculated, so the payment
            ' steps below see the new item amounts.
            Carrega_Totais_Itens()

            ' When configured, sends the key mapped to the "new" command so entry of the next item
            ' starts at once.
            If X_Novo_Registro_Item Then SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Novo) & "}")

            ' Both operands are text, so this compares strings, not numbers. For example "5,00" >
            ' "0,00" holds because "5" sorts after "0".
            If Pr_Comissao_Vendedor > "0,00" Then
                txt_PrComissao.Text = Pr_Comissao_Vendedor
            End If

            GerarPagamentoAutomaticamente()
            RecalcularPagamentos()

            ' The MD5 records of the header and items are recomputed after every write above,
            ' including the rule-based observation update.
            Procedures.GravarMD5(String.Format("CD_ORDEM = {0}", Valor_Codigo(ed_Ordem.Text)), "TBL_ORDEM_SERVICO", "")
            Procedures.GravarMD5(String.Format("CD_ORDEM = {0}", Valor_Codigo(ed_Ordem.Text)), "TBL_ORDEM_SERVICO_ITENS", "")
            Procedures.Atualiza_Registro_D4(ed_Ordem.Text, ed_Item.Text, "ORDEM_SERVICO_ITEM", Atualiza_Item, If(Atualiza_Item, 1, 0))

            st_Status.Text = "Pronto."
        Catch ex As EstoqueExcessao
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Catch ex As Exception
            ' Cancels a pending AddNew or edit when the recordset is open and on a row, so a
            ' half-filled row is not carried into the next save.
            If TbOrdem_ServicoItens.State = 1 AndAlso Not TbOrdem_ServicoItens.BOF AndAlso Not TbOrdem_ServicoItens.EOF Then TbOrdem_ServicoItens.CancelUpdate()
            Procedures.Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' CLng accepts text in the current culture and rounds decimals, for example "12" gives "12".
    ''' Formatting with the invariant culture leaves only digits and an optional minus sign for the
    ''' concatenated SQL. Text that is not numeric raises an exception, which the caller's Catch
    ''' handles.
    ''' </summary>
    Private Shared Function Valor_Codigo(ByVal Valor As String) As String
        Return CLng(Valor).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
