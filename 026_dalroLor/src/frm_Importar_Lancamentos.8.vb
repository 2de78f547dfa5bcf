' Turns the rows staged in the temporary table TMP_IMPORTAR_LANCAMENTOS for the current user into
' one new header in TBL_NOTAS_EMITIDAS, together with its items, header totals, imported-document
' links and installments. The source kind is chosen by cmb_Tipo's index: 1 is orders, 3 purchase
' orders, 4 entry notes and 5 budgets, while 0 and 2 read from invoicing and issued-note tables.
' Gera_Nota_Outras does all of this in one pass. It validates the form, applies partial quantities
' from dgv_Detalhamento, inserts the header and then walks the staged rows to pick a nature code,
' rates and item data. Database work runs between Transacao_Iniciar and Transacao_Finalizar, and
' the method briefly closes and reopens that span around service calls. After the final
' Transacao_Finalizar it updates source statuses, recalculates totals and per-item taxes, shows a
' message and closes the form.
Imports System.Reflection
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Fcp.[Enum]

Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

    Private Sub Gera_Nota_Outras()
        ' One Try covers the whole flow, so a failed CInt, CDbl or SQL statement anywhere below
        ' ends in Transacao_Cancelar and Trata_Erros, not in an unhandled exception.
        Try
            ' Reused as scratch for every SELECT built below and reset to empty after each
            ' Abrir_RecordSet call, so no query text carries over into the next one.
            Dim sql As String = String.Empty
            If Not IsNumeric(txt_Cliente.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Carteira.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_FrPagto.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Vendedor.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Frete.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_TipoDoc.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Tipo de Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not X_Natureza_Produto.Checked Then
                If Not IsNumeric(txt_CME.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza de Estoque é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not X_Natureza_Servico.Checked Then
                If Not IsNumeric(txt_CME_Servico.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Servico, "Código da Natureza de Estoque do Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            ' Verifica_ErrorProvider looks at the shared frm_Principal.ErrorProvider for this
            ' form, so a mark left by any earlier validation also blocks the import here, not only
            ' the marks set just above.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            Dim _lstLancamentosImportacao As New List(Of Integer)
            ' Partial import is chosen only when the combo's text is exactly "Sim". In that mode
            ' each grid row's NR_QUANTIDADE_FATURAR overrides the staged quantity before anything
            ' else is written.
            If cmb_Importar_Parcial.Text = "Sim" Then
                ' Each iteration adds the row's CD_LANCAMENTO first, then rewrites the staged row,
                ' then checks its balance. A balance failure on row 3 therefore leaves rows 1–3
                ' already rewritten in the temporary table when the method exits.
                For i As Integer = 0 To dgv_Detalhamento.RowCount - 1
                    _lstLancamentosImportacao.Add(Convert.ToInt32(dgv_Detalhamento.Rows(i).Cells("CD_LANCAMENTO").Value))
                    st_Pesquisa.Text = "Aguarde... Atualizando Quantidades Parciais."
                    Application.DoEvents()
                    ' Writes the quantity to invoice back into the staged row and recomputes its
                    ' total in SQL. Replace turns the text form of the Double into a dot-decimal
                    ' literal: under a comma-decimal culture 2,5 becomes 2.5, and with VL_UNITARIO
                    ' 4 the row gets VL_TOTAL = 10 and NR_QUANTIDADE = 2.5. CD_ID is concatenated
                    ' as it stands.
                    CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET VL_TOTAL = " & Replace(CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE_FATURAR").Value), ",", ".") & " * VL_UNITARIO, NR_QUANTIDADE = " & Replace(CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE_FATURAR").Value), ",", ".") & " WHERE CD_ID = " & dgv_Detalhamento.Rows(i).Cells("CD_ID").Value)
                    ' A row set to zero or less is removed from the temporary table after the
                    ' UPDATE, so it produces no note item later. Its CD_LANCAMENTO has already
                    ' been added to the list above.
                    If CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE_FATURAR").Value) <= 0 Then
                        st_Pesquisa.Text = "Aguarde... Atualizando Quantidades Iguais a Zero."
                        Application.DoEvents()
                        CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_ID = " & dgv_Detalhamento.Rows(i).Cells("CD_ID").Value)
                    End If
                    ' The balance rule depends on the source. Index 2 and index 4 (NF Entrada) are
                    ' checked only when their own X_Validar_Saldo_Importacao_ flag is on, and
                    ' every other index is always checked. The test fails when the quantity to
                    ' invoice exceeds NR_QUANTIDADE_SALDO: 12 against a balance of 10 stops the
                    ' import, and 10 against 10 passes.
                    Select Case cmb_Tipo.SelectedIndex
                        Case 2
                            ' X_Validar_Saldo_Importacao_Ordem_Compra guards index 2 here, while
                            ' the inline comments in the later Select blocks tag index 3 as "Ordem
                            ' de Compra". Only the flag and the index are bound together by the
                            ' code.
                            If X_Validar_Saldo_Importacao_Ordem_Compra Then
                                If CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE_FATURAR").Value) > CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE_SALDO").Value) Then
                                    MsgBox("Existem Produtos Com Quantidades a Importar Superior ao Saldo!" & vbNewLine & "Produto: " & dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value & " - " & dgv_Detalhamento.Rows(i).Cells("DS_MATERIAL").Value & vbNewLine & "Quantidade Importar: " & dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE_FATURAR").Value & vbNewLine & "Quantidade Saldo: " & dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE_SALDO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub
                                End If
                            End If
                        Case 4 'NF Entrada
                            If X_Validar_Saldo_Importacao_NF_Entrada Then
                                If CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE_FATURAR").Value) > CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE_SALDO").Value) Then
                                    MsgBox("Existem Produtos Com Quantidades a Importar Superior ao Saldo!" & vbNewLine & "Produto: " & dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value & " - " & dgv_Detalhamento.Rows(i).Cells("DS_MATERIAL").Value & vbNewLine & "Quantidade Importar: " & dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE_FATURAR").Value & vbNewLine & "Quantidade Saldo: " & dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE_SALDO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub
                                End If
                            End If
                        ' Covers indexes 0, 1, 3 and 5. For them a quantity above the balance
                        ' always blocks the import, with no configuration switch.
                        Case Else
                            If CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE_FATURAR").Value) > CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE_SALDO").Value) Then
                                MsgBox("Existem Produtos Com Quantidades a Importar Superior ao Saldo!" & vbNewLine & "Produto: " & dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value & " - " & dgv_Detalhamento.Rows(i).Cells("DS_MATERIAL").Value & vbNewLine & "Quantidade Importar: " & dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE_FATURAR").Value & vbNewLine & "Quantidade Saldo: " & dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE_SALDO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Exit Sub
                            End If
                    End Select
                Next
            End If
            ' If the list is still empty, because the import is not partial or because the grid
            ' had no rows, it is filled from every grid row. In both modes it ends up with one
            ' CD_LANCAMENTO per grid row, in grid order.
            If _lstLancamentosImportacao.Count = 0 Then
                For i As Integer = 0 To dgv_Detalhamento.RowCount - 1
                    _lstLancamentosImportacao.Add(Convert.ToInt32(dgv_Detalhamento.Rows(i).Cells("CD_LANCAMENTO").Value))
                Next
            End If
            If MsgBox("Confirma Importação dos Dados Listados Abaixo?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' Cod_Tipo_Documento is a shared member, not a local, so its value survives this
            ' method and is read as it stands in every header INSERT below.
            Cod_Tipo_Documento = txt_TipoDoc.Text
            Dim St_Observacao As String = ""
            Dim Cod_Serie_NF As String = ""
            ' Only the order source (index 1) has a series number, read from the order being
            ' imported (lbl_Codigo). Every other index leaves Cod_Serie_NF empty, and the header
            ' then stores NULL for it.
            Select Case cmb_Tipo.SelectedIndex
                Case 1 'Pedidos
                    st_Pesquisa.Text = "Aguarde... Verificando Série Tipo Documento."
                    Application.DoEvents()
                    Cod_Serie_NF = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SERIE_NF", "SEL_PEDIDOS_PESQUISA_SIMPLIFICADA", "CD_PEDIDO = " & lbl_Codigo.Text, "", "")
                Case Else
            End Select
            ' Kept as Object because the lookup can answer DBNull. Each header INSERT tests
            ' IsDBNull and writes either NULL or the value in quotes.
            Dim st_Estado As Object = Get_IE_ST_Entidade(txt_Cliente.Text, Codigo_Empresa, Codigo_Filial, Me)
            ' CInt throws if the configuration row is missing or not numeric. That happens before
            ' Transacao_Iniciar, so the outer Catch handles it with nothing yet written to
            ' TBL_NOTAS_EMITIDAS.
            Dim Codigo_Indicador_Presencial As Integer = CInt(Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IND_PRES", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", ""))
            If Not Transacao_Iniciar(Me) Then Exit Sub
            st_Pesquisa.Text = "Aguarde... Gerando Nota Fiscal - Outras."
            Application.DoEvents()
            ' All six branches insert the header with CD_STATUS 1 and the same entity, document
            ' type, carrier, wallet, payment, freight, seller and user columns. They differ in the
            ' fixed CD_ORIGEM_DADOS (9, 4, 8, 10, 7 and 3 for indexes 0 to 5) and in the reference
            ' columns they add. An index outside 0–5 inserts nothing, and Busca_Identity then has
            ' no new row to report.
            Select Case cmb_Tipo.SelectedIndex
                Case 0
                    CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS (    CD_EMPRESA,             CD_FILIAL,             CD_ENTIDADE,                 CD_TIPODOCUMENTO,       CD_ORIGEM_DADOS, CD_STATUS,     CD_TRANSPORTADOR,                                                                     CD_TRANSPORTADOR_REDESPACHO,                                                                                CD_CARTEIRA,                  CD_FORMA_PAGAMENTO,          CD_FRETE,                  CD_VENDEDOR,                  CD_USUARIO,             CD_USUARIOAT,           CD_NOTA_FATURAMENTO_VENDA_ORDEM,                                                                DT_EMISSAO,                                         DT_LANCAMENTO,                                      DT_CADASTRO, DT_ATUALIZACAO, NR_IE_ST,                                                         DS_OBS, NR_IND_PRES)VALUES                             (" & Codigo_Empresa & ", " & Codigo_Filial & ", " & txt_Cliente.Text & ", " & Cod_Tipo_Documento & ", 9,               1,         " & IIf(IsNumeric(txt_Transportador.Text), txt_Transportador.Text, "NULL") & ", " & IIf(IsNumeric(txt_Transportador_Redespacho.Text), txt_Transportador_Redespacho.Text, "NULL") & ", " & txt_Carteira.Text & ", " & txt_FrPagto.Text & ", " & txt_Frete.Text & ", " & txt_Vendedor.Text & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & IIf(IsNumeric(Cod_Nota_Faturamento_Venda_Ordem), Cod_Nota_Faturamento_Venda_Ordem, "NULL") & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(),   GETDATE(),  " & IIf(IsDBNull(st_Estado), "NULL", "'" & st_Estado & "'") & " ," & "' Lancamento de Venda Nr ', " & Codigo_Indicador_Presencial & ")")
                Case 1 'Pedidos
                    ' The order source adds the series, the order number from lbl_Codigo, the
                    ' delivery-address item and the work code. It also adds the user's
                    ' observation, whose single quotes are doubled so that "it's" is written as
                    ' 'it''s'. Empty txt_Obra or txt_OBS becomes SQL NULL, while
                    ' _codigoItemEnderecoEntrega is written as it stands.
                    CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS (    CD_EMPRESA,             CD_FILIAL,             CD_ENTIDADE,                 CD_TIPODOCUMENTO,       CD_ORIGEM_DADOS, CD_STATUS,     CD_SERIE_NF,                                                CD_TRANSPORTADOR,                                                                     CD_TRANSPORTADOR_REDESPACHO,                                                                                CD_CARTEIRA,                  CD_FORMA_PAGAMENTO,          CD_FRETE,                  CD_VENDEDOR,                  CD_USUARIO,             CD_USUARIOAT,       DT_EMISSAO,                                         DT_LANCAMENTO,                                      DT_CADASTRO, DT_ATUALIZACAO, NR_IE_ST,                                                       CD_PEDIDO, NR_IND_PRES, NR_ITEM_ENDERECO_ENTREGA_OUTRAS_NF,                           CD_OBRA,                                                          DS_OBS)VALUES                             (" & Codigo_Empresa & ", " & Codigo_Filial & ", " & txt_Cliente.Text & ", " & Cod_Tipo_Documento & ", 4,               1,         " & IIf(IsNumeric(Cod_Serie_NF), Cod_Serie_NF, "NULL") & ", " & IIf(IsNumeric(txt_Transportador.Text), txt_Transportador.Text, "NULL") & ", " & IIf(IsNumeric(txt_Transportador_Redespacho.Text), txt_Transportador_Redespacho.Text, "NULL") & ", " & txt_Carteira.Text & ", " & txt_FrPagto.Text & ", " & txt_Frete.Text & ", " & txt_Vendedor.Text & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(),   GETDATE(),  " & IIf(IsDBNull(st_Estado), "NULL", "'" & st_Estado & "'") & " ," & lbl_Codigo.Text & ", " & Codigo_Indicador_Presencial & ", " & String.Format("{0}", _codigoItemEnderecoEntrega) & String.Format(", {0}, {1})", If(String.IsNullOrEmpty(txt_Obra.Text), "NULL", txt_Obra.Text), If(String.IsNullOrEmpty(txt_OBS.Text), "NULL", "'" & txt_OBS.Text.Replace("'", "''") & "'")))
                Case 2
                    ' Index 2 is the same as the invoicing branch in column list and origin
                    ' handling, with origin 8, but writes no DS_OBS. The observation text for this
                    ' source is therefore never seeded with a label.
                    CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS (    CD_EMPRESA,             CD_FILIAL,             CD_ENTIDADE,                 CD_TIPODOCUMENTO,       CD_ORIGEM_DADOS, CD_STATUS,     CD_TRANSPORTADOR,                                                                     CD_TRANSPORTADOR_REDESPACHO,                                                                                CD_CARTEIRA,                  CD_FORMA_PAGAMENTO,          CD_FRETE,                  CD_VENDEDOR,                  CD_USUARIO,             CD_USUARIOAT,           CD_NOTA_FATURAMENTO_VENDA_ORDEM,                                                                DT_EMISSAO,                                         DT_LANCAMENTO,                                      DT_CADASTRO, DT_ATUALIZACAO, NR_IE_ST, NR_IND_PRES)VALUES                             (" & Codigo_Empresa & ", " & Codigo_Filial & ", " & txt_Cliente.Text & ", " & Cod_Tipo_Documento & ", 8,               1,         " & IIf(IsNumeric(txt_Transportador.Text), txt_Transportador.Text, "NULL") & ", " & IIf(IsNumeric(txt_Transportador_Redespacho.Text), txt_Transportador_Redespacho.Text, "NULL") & ", " & txt_Carteira.Text & ", " & txt_FrPagto.Text & ", " & txt_Frete.Text & ", " & txt_Vendedor.Text & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & IIf(IsNumeric(Cod_Nota_Faturamento_Venda_Ordem), Cod_Nota_Faturamento_Venda_Ordem, "NULL") & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(),   GETDATE(),  " & IIf(IsDBNull(st_Estado), "NULL", "'" & st_Estado & "'") & ", " & Codigo_Indicador_Presencial & ")")
                Case 3 'Ordem de Compra
                    CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS (    CD_EMPRESA,             CD_FILIAL,             CD_ENTIDADE,                 CD_TIPODOCUMENTO,       CD_ORIGEM_DADOS, CD_STATUS,     CD_TRANSPORTADOR,                                                                     CD_TRANSPORTADOR_REDESPACHO,                                                                                CD_CARTEIRA,                  CD_FORMA_PAGAMENTO,          CD_FRETE,                  CD_VENDEDOR,                  CD_USUARIO,             CD_USUARIOAT,       DT_EMISSAO,                                         DT_LANCAMENTO,                                      DT_CADASTRO, DT_ATUALIZACAO, NR_IE_ST, NR_IND_PRES)VALUES                             (" & Codigo_Empresa & ", " & Codigo_Filial & ", " & txt_Cliente.Text & ", " & Cod_Tipo_Documento & ", 10,              1,         " & IIf(IsNumeric(txt_Transportador.Text), txt_Transportador.Text, "NULL") & ", " & IIf(IsNumeric(txt_Transportador_Redespacho.Text), txt_Transportador_Redespacho.Text, "NULL") & ", " & txt_Carteira.Text & ", " & txt_FrPagto.Text & ", " & txt_Frete.Text & ", " & txt_Vendedor.Text & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(),   GETDATE(),  " & IIf(IsDBNull(st_Estado), "NULL", "'" & st_Estado & "'") & ", " & Codigo_Indicador_Presencial & ")")
                Case 4 'NF Entrada
                    ' The entry-note source records which entry was imported in
                    ' CD_NOTA_ENTRADA_IMPORTADA, taken from lbl_Codigo.
                    CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS (    CD_EMPRESA,             CD_FILIAL,             CD_ENTIDADE,                 CD_TIPODOCUMENTO,       CD_ORIGEM_DADOS, CD_STATUS,     CD_TRANSPORTADOR,                                                                     CD_TRANSPORTADOR_REDESPACHO,                                                                                CD_CARTEIRA,                  CD_FORMA_PAGAMENTO,          CD_FRETE,                  CD_VENDEDOR,                  CD_USUARIO,             CD_USUARIOAT,       DT_EMISSAO,                                         DT_LANCAMENTO,                                      DT_CADASTRO, DT_ATUALIZACAO, NR_IE_ST,                                                       CD_NOTA_ENTRADA_IMPORTADA, NR_IND_PRES)VALUES                             (" & Codigo_Empresa & ", " & Codigo_Filial & ", " & txt_Cliente.Text & ", " & Cod_Tipo_Documento & ", 7,               1,         " & IIf(IsNumeric(txt_Transportador.Text), txt_Transportador.Text, "NULL") & ", " & IIf(IsNumeric(txt_Transportador_Redespacho.Text), txt_Transportador_Redespacho.Text, "NULL") & ", " & txt_Carteira.Text & ", " & txt_FrPagto.Text & ", " & txt_Frete.Text & ", " & txt_Vendedor.Text & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(),   GETDATE(),  " & IIf(IsDBNull(st_Estado), "NULL", "'" & st_Estado & "'") & " ," & lbl_Codigo.Text & ", " & Codigo_Indicador_Presencial & ")")
                Case 5 'Obra
                    ' The budget source stores lbl_Codigo as CD_ORCAMENTO and also writes the
                    ' delivery-address item and the work code, with NULL for an empty txt_Obra.
                    ' Unlike the order branch, it writes no observation.
                    CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS (    CD_EMPRESA,             CD_FILIAL,             CD_ENTIDADE,                 CD_TIPODOCUMENTO,       CD_ORIGEM_DADOS, CD_STATUS,     CD_TRANSPORTADOR,                                                                     CD_TRANSPORTADOR_REDESPACHO,                                                                                CD_CARTEIRA,                  CD_FORMA_PAGAMENTO,          CD_FRETE,                  CD_VENDEDOR,                  CD_USUARIO,             CD_USUARIOAT,       DT_EMISSAO,                                         DT_LANCAMENTO,                                      DT_CADASTRO, DT_ATUALIZACAO, NR_IE_ST,                                                       CD_ORCAMENTO, NR_IND_PRES, NR_ITEM_ENDERECO_ENTREGA_OUTRAS_NF, CD_OBRA)VALUES                             (" & Codigo_Empresa & ", " & Codigo_Filial & ", " & txt_Cliente.Text & ", " & Cod_Tipo_Documento & ", 3,               1,         " & IIf(IsNumeric(txt_Transportador.Text), txt_Transportador.Text, "NULL") & ", " & IIf(IsNumeric(txt_Transportador_Redespacho.Text), txt_Transportador_Redespacho.Text, "NULL") & ", " & txt_Carteira.Text & ", " & txt_FrPagto.Text & ", " & txt_Frete.Text & ", " & txt_Vendedor.Text & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(),   GETDATE(),  " & IIf(IsDBNull(st_Estado), "NULL", "'" & st_Estado & "'") & " ," & lbl_Codigo.Text & ", " & Codigo_Indicador_Presencial & ", " & String.Format("{0}", _codigoItemEnderecoEntrega) & String.Format(", {0})", If(String.IsNullOrEmpty(txt_Obra.Text), "NULL", txt_Obra.Text)))
            End Select
            'Gerar MD5
            Dim _codigoNotaFiscal As String = Busca_Identity("TBL_NOTAS_EMITIDAS")
            ' Busca_Identity returns the new header's key as text. The same string is concatenated
            ' into every later statement for this note, and its GravarMD5 call is repeated after
            ' each later change to the header row.
            GravarMD5($"CD_NOTA = {_codigoNotaFiscal}", "TBL_NOTAS_EMITIDAS", "")

            Dim St_Lancamento As String = ""
            Dim Cod_Pedido As String = ""
            Dim St_Lancamento_Pedidos As String = ""
            ' Counts source numbers added to St_Lancamento_Pedidos. Values above 1 switch the
            ' observation prefix after the loop to its plural form.
            Dim i_Mensagem_Pedidos As Long = 0
            If IsNumeric(_codigoNotaFiscal) Then
                Dim Recordset_2 As New Recordset
                Dim Recordset_3 As New Recordset
                ' A client-side cursor is what lets RecordCount below return the real number of
                ' rows, not -1, so the tests on RecordCount > 0 depend on this setting.
                With Recordset_3
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' Recordset_4 is only a second name for the same object as Recordset_2. Reading,
                ' moving or closing through either name acts on the one result set, which is why
                ' the loop below mixes the two freely.
                Dim Recordset_4 As Recordset = Recordset_2
                With Recordset_4
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' Rows come ordered by CD_IMPORTACAO, so every staged row of the same source
                ' arrives together. The once-per-source header updates in the second Select rely
                ' on this to add each source's freight and other amounts only once.
                sql = "SELECT CD_LANCAMENTO, NR_DOCUMENTO, CD_ITEM, CD_ITEM_CADASTRO, CD_CME, DS_CME, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, DS_OBS, X_SERVICO, NR_QUANTIDADE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset_2, sql)
                sql = String.Empty
                ' With no staged rows, the loop is skipped and only the order-specific
                ' GerarDefensivosNota call in the Else branch runs.
                If Recordset_4.RecordCount > 0 Then
                    ' Item numbers on the new note start at 1 and advance only when a product row
                    ' is inserted. A run of product, service, product therefore gives items 1 and
                    ' 2, not 1 and 3.
                    Dim i_Item_2 As Integer = 1
                    Recordset_4.MoveFirst()
                    Dim St_Importacao As String = ""
                    ' For each staged row the loop settles the nature code and its description,
                    ' loads the rates and inserts the item if it is a product. It then applies the
                    ' source's header amounts and records the imported-document link before moving
                    ' to the next row.
                    While Not Recordset_4.EOF
                        ' Cod_CME and Ds_CME are shared members that are not cleared per row. A
                        ' row whose CD_CME is null keeps the numeric code left by the previous
                        ' row, and the text-box fallback below applies only when no numeric code
                        ' is held at all.
                        If Not IsDBNull(Recordset_4.Fields("CD_CME").Value) Then
                            Cod_CME = Recordset_4.Fields("CD_CME").Value
                            Ds_CME = Recordset_4.Fields("DS_CME").Value
                        End If
                        ' The fallback follows the row's X_SERVICO flag. Products take txt_CME and
                        ' its label, and services take txt_CME_Servico and its label.
                        If Not IsNumeric(Cod_CME) Then
                            If Recordset_2.Fields("X_SERVICO").Value = False Then
                                Cod_CME = txt_CME.Text
                                Ds_CME = lbl_CME.Text
                            Else
                                Cod_CME = txt_CME_Servico.Text
                                Ds_CME = lbl_CME_Servico.Text
                            End If
                        End If
                        ' Runs only when the product option is on, the row is a product and no
                        ' numeric code was found so far. The material's own registration then
                        ' supplies the code.
                        If X_Natureza_Produto.Checked = True And Recordset_2.Fields("X_SERVICO").Value = False Then
                            If Not IsNumeric(Cod_CME) Then
                                With Recordset_3
                                    If .State = 1 Then .Close()
                                End With
                                ' CD_MATERIAL comes straight from the staged row. Abrir_RecordSet
                                ' reopens Recordset_3 for this query after any earlier open state
                                ' was closed above.
                                sql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Recordset_2.Fields("CD_MATERIAL").Value & ")"
                                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset_3, sql)
                                sql = String.Empty
                                ' Ds_UF_Entidade and Ds_UF_Filial are shared members read as they
                                ' stand. When they are equal the _DUF pair is used, otherwise the
                                ' _FUF pair, and a null column becomes an empty string, which
                                ' fails the numeric test just below.
                                If Ds_UF_Entidade = Ds_UF_Filial Then
                                    If Not IsDBNull(Recordset_3.Fields("CD_CME_DUF").Value) Then
                                        Cod_CME = Recordset_3.Fields("CD_CME_DUF").Value
                                    Else
                                        Cod_CME = ""
                                    End If
                                    If Not IsDBNull(Recordset_3.Fields("DS_CME_DUF").Value) Then
                                        Ds_CME = Recordset_3.Fields("DS_CME_DUF").Value
                                    Else
                                        Ds_CME = ""
                                    End If
                                Else
                                    If Not IsDBNull(Recordset_3.Fields("CD_CME_FUF").Value) Then
                                        Cod_CME = Recordset_3.Fields("CD_CME_FUF").Value
                                    Else
                                        Cod_CME = ""
                                    End If
                                    If Not IsDBNull(Recordset_3.Fields("DS_CME_FUF").Value) Then
                                        Ds_CME = Recordset_3.Fields("DS_CME_FUF").Value
                                    Else
                                        Ds_CME = ""
                                    End If
                                End If
                                ' Recordset_3 is closed before the result is judged, so the cursor
                                ' is released on both the success path and the failure path.
                                Recordset_3.Close()
                                ' A material without a configured code stops the whole import. The
                                ' span is cancelled, the shared main result set is closed and the
                                ' method exits, so no partial header survives.
                                If Not IsNumeric(Cod_CME) Then
                                    Call Transacao_Cancelar(Me)
                                    MsgBox("Natureza do Estoque do Produto: " & Recordset_4.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine & "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Recordset_4.Close()
                                    Recordset_2 = Nothing
                                    Exit Sub
                                End If
                            End If
                        End If
                        ' The same lookup as above applies to service rows when the service option
                        ' is on. It reads the same _DUF and _FUF columns of SEL_MATERIAIS and
                        ' fails with a message aimed at service registration.
                        If X_Natureza_Servico.Checked = True And Recordset_2.Fields("X_SERVICO").Value = True Then
                            If Not IsNumeric(Cod_CME) Then
                                With Recordset_3
                                    If .State = 1 Then .Close()
                                End With
                                sql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Recordset_2.Fields("CD_MATERIAL").Value & ")"
                                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset_3, sql)
                                sql = String.Empty
                                If Ds_UF_Entidade = Ds_UF_Filial Then
                                    If Not IsDBNull(Recordset_3.Fields("CD_CME_DUF").Value) Then
                                        Cod_CME = Recordset_3.Fields("CD_CME_DUF").Value
                                    Else
                                        Cod_CME = ""
                                    End If
                                    If Not IsDBNull(Recordset_3.Fields("DS_CME_DUF").Value) Then
                                        Ds_CME = Recordset_3.Fields("DS_CME_DUF").Value
                                    Else
                                        Ds_CME = ""
                                    End If
                                Else
                                    If Not IsDBNull(Recordset_3.Fields("CD_CME_FUF").Value) Then
                                        Cod_CME = Recordset_3.Fields("CD_CME_FUF").Value
                                    Else
                                        Cod_CME = ""
                                    End If
                                    If Not IsDBNull(Recordset_3.Fields("DS_CME_FUF").Value) Then
                                        Ds_CME = Recordset_3.Fields("DS_CME_FUF").Value
                                    Else
                                        Ds_CME = ""
                                    End If
                                End If
                                Recordset_3.Close()
                                If Not IsNumeric(Cod_CME) Then
                                    Call Transacao_Cancelar(Me)
                                    MsgBox("Natureza do Estoque do Serviço: " & Recordset_4.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbNewLine & "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Recordset_4.Close()
                                    Recordset_2 = Nothing
                                    Exit Sub
                                End If
                            End If
                        End If
                        ' Last guard for every row, whichever path set the code. Without a numeric
                        ' code the span is cancelled and the import stops before any rate lookup
                        ' or item INSERT for this row.
                        If Not IsNumeric(Cod_CME) Then
                            Call Transacao_Cancelar(Me)
                            MsgBox("Natureza do Estoque deve ser Informada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Sub
                        End If
                        'Buscar Aliquotas
                        Select Case cmb_Tipo.SelectedIndex
                            ' Every branch first tests whether the row's CD_IMPORTACAO is numeric.
                            ' With a number, chosen rates are read from the same staged row,
                            ' matched by CD_IMPORTACAO, CD_ITEM and user. Without one, all rates
                            ' fall to zero written as "0,00", or "0" for PIS and COFINS, the same
                            ' comma form that CDbl and Replace turn into dot literals at the item
                            ' INSERT.
                            Case 0
                                ' Invoicing source: only ICMS, PIS and COFINS come from the staged
                                ' row. ISS, INSS, IRRF, CSLL and both substitution values are
                                ' forced to zero.
                                If IsNumeric(Recordset_4.Fields("CD_IMPORTACAO").Value) Then
                                    Aliquota_ICMS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Aliquota_ISS = "0,00"
                                    Aliquota_INSS = "0,00"
                                    Aliquota_IRRF = "0,00"
                                    Aliquota_CSLL = "0,00"
                                    Aliquota_ICMS_ST = "0,00"
                                    Aliquota_Margem_ST = "0,00"
                                    Al_PIS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "PR_PIS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Al_COFINS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "PR_COFINS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                Else
                                    Aliquota_ICMS = "0,00"
                                    Aliquota_ISS = "0,00"
                                    Aliquota_INSS = "0,00"
                                    Aliquota_IRRF = "0,00"
                                    Aliquota_CSLL = "0,00"
                                    Aliquota_ICMS_ST = "0,00"
                                    Aliquota_Margem_ST = "0,00"
                                    Al_PIS = "0"
                                    Al_COFINS = "0"
                                End If
                            ' Order source: all nine values are read from the staged row,
                            ' including the service withholding rates and the substitution rate
                            ' and margin.
                            Case 1 'Pedido
                                If IsNumeric(Recordset_4.Fields("CD_IMPORTACAO").Value) Then
                                    Aliquota_ICMS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Aliquota_ISS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ISS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Aliquota_INSS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_INSS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Aliquota_IRRF = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_IRRF", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Aliquota_CSLL = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_CSLL", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Aliquota_ICMS_ST = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "Al_ICMS_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Aliquota_Margem_ST = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_MARGEM_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Al_PIS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "PR_PIS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Al_COFINS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "PR_COFINS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                Else
                                    Aliquota_ICMS = "0,00"
                                    Aliquota_ISS = "0,00"
                                    Aliquota_INSS = "0,00"
                                    Aliquota_IRRF = "0,00"
                                    Aliquota_CSLL = "0,00"
                                    Aliquota_ICMS_ST = "0,00"
                                    Aliquota_Margem_ST = "0,00"
                                    Al_PIS = "0"
                                    Al_COFINS = "0"
                                End If
                            Case 2
                                If IsNumeric(Recordset_4.Fields("CD_IMPORTACAO").Value) Then
                                    Aliquota_ICMS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Aliquota_ISS = "0,00"
                                    Aliquota_INSS = "0,00"
                                    Aliquota_IRRF = "0,00"
                                    Aliquota_CSLL = "0,00"
                                    Aliquota_ICMS_ST = "0,00"
                                    Aliquota_Margem_ST = "0,00"
                                    Al_PIS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "PR_PIS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Al_COFINS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "PR_COFINS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                Else
                                    Aliquota_ICMS = "0,00"
                                    Aliquota_ISS = "0,00"
                                    Aliquota_INSS = "0,00"
                                    Aliquota_IRRF = "0,00"
                                    Aliquota_CSLL = "0,00"
                                    Aliquota_ICMS_ST = "0,00"
                                    Aliquota_Margem_ST = "0,00"
                                    Al_PIS = "0"
                                    Al_COFINS = "0"
                                End If
                            ' Purchase-order branch: ICMS, the substitution rate and margin, PIS
                            ' and COFINS are read, while the service withholding rates stay at
                            ' zero.
                            Case 3 'Ordem de Compra
                                If IsNumeric(Recordset_4.Fields("CD_IMPORTACAO").Value) Then
                                    Aliquota_ICMS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Aliquota_ISS = "0,00"
                                    Aliquota_INSS = "0,00"
                                    Aliquota_IRRF = "0,00"
                                    Aliquota_CSLL = "0,00"
                                    Aliquota_ICMS_ST = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "Al_ICMS_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Aliquota_Margem_ST = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_MARGEM_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Al_PIS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "PR_PIS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Al_COFINS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "PR_COFINS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                Else
                                    Aliquota_ICMS = "0,00"
                                    Aliquota_ISS = "0,00"
                                    Aliquota_INSS = "0,00"
                                    Aliquota_IRRF = "0,00"
                                    Aliquota_CSLL = "0,00"
                                    Aliquota_ICMS_ST = "0,00"
                                    Aliquota_Margem_ST = "0,00"
                                    Al_PIS = "0"
                                    Al_COFINS = "0"
                                End If
                            ' NF Entrada: with a numeric CD_IMPORTACAO, ICMS and the substitution
                            ' values are read and PIS and COFINS are set to zero. In the Else
                            ' branch the pattern flips: the other rates are zero while PIS and
                            ' COFINS are still looked up with the non-numeric CD_IMPORTACAO in the
                            ' filter.
                            Case 4 'NF Entrada
                                If IsNumeric(Recordset_4.Fields("CD_IMPORTACAO").Value) Then
                                    Aliquota_ICMS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Aliquota_ISS = "0,00"
                                    Aliquota_INSS = "0,00"
                                    Aliquota_IRRF = "0,00"
                                    Aliquota_CSLL = "0,00"
                                    Aliquota_ICMS_ST = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "Al_ICMS_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Aliquota_Margem_ST = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_MARGEM_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Al_PIS = "0"
                                    Al_COFINS = "0"
                                Else
                                    Aliquota_ICMS = "0,00"
                                    Aliquota_ISS = "0,00"
                                    Aliquota_INSS = "0,00"
                                    Aliquota_IRRF = "0,00"
                                    Aliquota_CSLL = "0,00"
                                    Aliquota_ICMS_ST = "0,00"
                                    Aliquota_Margem_ST = "0,00"
                                    Al_PIS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "PR_PIS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Al_COFINS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "PR_COFINS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                End If
                            ' Budget source: like the order branch, all nine values are read from
                            ' the staged row.
                            Case 5 'Obra
                                If IsNumeric(Recordset_4.Fields("CD_IMPORTACAO").Value) Then
                                    Aliquota_ICMS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Aliquota_ISS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ISS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Aliquota_INSS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_INSS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Aliquota_IRRF = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_IRRF", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Aliquota_CSLL = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_CSLL", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Aliquota_ICMS_ST = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "Al_ICMS_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Aliquota_Margem_ST = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_MARGEM_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Al_PIS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "PR_PIS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Al_COFINS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "PR_COFINS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Recordset_4.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                Else
                                    Aliquota_ICMS = "0,00"
                                    Aliquota_ISS = "0,00"
                                    Aliquota_INSS = "0,00"
                                    Aliquota_IRRF = "0,00"
                                    Aliquota_CSLL = "0,00"
                                    Aliquota_ICMS_ST = "0,00"
                                    Aliquota_Margem_ST = "0,00"
                                    Al_PIS = "0"
                                    Al_COFINS = "0"
                                End If
                        End Select
                        'Final Buscar Aliquotas
                        If Not X_Natureza_Produto.Checked Then
                            ' With the product option off, a numeric form code overrides whatever
                            ' the row supplied. The override applies to every row, services
                            ' included, because X_SERVICO is not tested here.
                            If IsNumeric(txt_CME.Text) Then
                                Cod_CME = txt_CME.Text
                                Ds_CME = lbl_CME.Text
                            End If
                            ' PIS and COFINS are zeroed whenever the product option is off, even
                            ' when the numeric test just above kept the row's own code.
                            Al_PIS = "0"
                            Al_COFINS = "0"
                        End If
                        ' Stays at zero unless the nature code is flagged for this rate and the
                        ' source text is "ORDEM DE COMPRA". The value is then written to
                        ' AL_FUNRURAL in the item INSERT.
                        Dim _al_funrural As Double = 0
                        If RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)($"SELECT X_FUNRURAL FROM TBL_CME WHERE CD_CME = {Cod_CME}") Then
                            ' Compares the combo's display text, not its index. Renaming that item
                            ' in the list would silently keep the rate at zero.
                            If cmb_Tipo.Text = "ORDEM DE COMPRA" Then
                                ' With the product option on, the material's own rate is used. It
                                ' is found through the staged row whose CD_ITEM equals i_Item_2,
                                ' the next note item number, not the temp row's own CD_ITEM.
                                If X_Natureza_Produto.Checked Then
                                    _al_funrural = Convert.ToDouble(RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)($"SELECT AL_FUNRURAL FROM TBL_MATERIAIS WHERE CD_MATERIAL = (SELECT CD_MATERIAL FROM TMP_IMPORTAR_LANCAMENTOS WHERE CD_ITEM = {i_Item_2})"))
                                Else
                                    ' Otherwise the rate depends on the entity's document length.
                                    ' More than 11 unformatted digits, for example a 14-digit
                                    ' company number, selects AL_FUNRURAL_PJ, while an 11-digit
                                    ' individual number selects AL_FUNRURAL, both from
                                    ' TBL_IMPOSTOS for the current company.
                                    _al_funrural = Convert.ToDouble(RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)($"SELECT CASE WHEN LEN(E.NR_CPFCNPJ_SEM_FORMATO) > 11 THEN I.AL_FUNRURAL_PJ ELSE I.AL_FUNRURAL END AS AL_FUNRURAL FROM TBL_ENTIDADES E CROSS JOIN TBL_IMPOSTOS I WHERE E.CD_ENTIDADE = {txt_Cliente.Text} AND I.CD_EMPRESA = {Codigo_Empresa};"))
                                End If
                            End If
                        End If

                        ' For the order source, GerarDefensivosNota runs once per staged row with
                        ' the new note and the order from lbl_Codigo. The span is closed before
                        ' the call and reopened after it, so the call runs outside it.
                        If cmb_Tipo.SelectedIndex = 1 Then
                            Call Transacao_Finalizar(Me)
                            GerarDefensivosNota(CInt(_codigoNotaFiscal), CInt(lbl_Codigo.Text), True)
                            Call Transacao_Iniciar(Me)
                        End If

                        st_Pesquisa.Text = "Aguarde... Gravando Itens - Outras."
                        Application.DoEvents()
                        If Recordset_2.Fields("X_SERVICO").Value = False Then
                            ' Copies one staged row into the note with a SELECT. CD_ITEM is the
                            ' sequential i_Item_2, not the staged CD_ITEM. The INNER JOIN on
                            ' TBL_MATERIAIS inserts nothing when the material is missing. The LEFT
                            ' JOIN fills NR_ITEM_ORDEM_COMPRA with the supplier's product code
                            ' only when that supplier equals txt_Cliente and is flagged to use it,
                            ' and leaves NULL otherwise.
                            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA,                    CD_ITEM,                  CD_VENDEDOR,                          CD_MATERIAL,             CD_USUARIO,           CD_USUARIOAT,          CD_CME,           DS_CME,                          CD_TIPO_EMBALAGEM, CD_LOTE, CD_ALMOXARIFADO, NR_QUANTIDADE,                         AL_ICMS,                                  AL_PIS,                                  AL_COFINS,                                     AL_ICMS_SUBST,                                     AL_MARGEM_SUBST,                                         PR_REDUCAO,                          PR_REDUCAO_ST,                          AL_IPI,                        AL_FUNRURAL,                VL_UNITARIO, VL_TOTAL, VL_DESCONTO_ITEM, PR_DESCONTO,                          DS_MATERIAL, DS_UNIDADE,           DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO,                            NR_ITEM_ORDEM_COMPRA, DS_PEDIDO_COMPRA_NFE, DT_FIM_PROMOCAO, NR_FICHA_IMPORTACAO,                          NR_ALTURA,                          NR_COMPRIMENTO,                          NR_ESPESSURA,                          NR_LARGURA,                          NR_LARGURA_ITEM,                          NR_QUANTIDADE_METRAGEM,                          NR_INDICE_PESO,                          NR_CORTE,                          NR_DENSIDADE,                          AL_CBS,                          AL_IBS_ESTADUAL,                          AL_IBS_MUNICIPAL,                          AL_IMPOSTO_SELETIVO,                          AL_REDUCAO_IBS_ESTADUAL,                          AL_REDUCAO_IBS_MUNICIPAL,                          AL_REDUCAO_CBS,                          VL_BASE_CBS,                          VL_BASE_IBS_ESTADUAL,                          VL_BASE_IBS_MUNICIPAL,                          VL_BASE_IMPOSTO_SELETIVO,                          VL_CBS,                          VL_IBS_ESTADUAL,                          VL_IBS_MUNICIPAL,                          VL_IMPOSTO_SELETIVO) SELECT                                " & _codigoNotaFiscal & ", " & i_Item_2 & ", " & txt_Vendedor.Text & ", TMP_IMPORTAR_LANCAMENTOS.CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cod_CME & ", '" & Replace(Ds_CME, "'", "''") & "', TMP_IMPORTAR_LANCAMENTOS.CD_TIPO_EMBALAGEM, CD_LOTE, CD_ALMOXARIFADO, NR_QUANTIDADE, " & Replace(CDbl(Aliquota_ICMS), ",", ".") & ", " & Replace(CDbl(Al_PIS), ",", ".") & ", " & Replace(CDbl(Al_COFINS), ",", ".") & ", " & Replace(CDbl(Aliquota_ICMS_ST), ",", ".") & ", " & Replace(CDbl(Aliquota_Margem_ST), ",", ".") & ", TMP_IMPORTAR_LANCAMENTOS.PR_REDUCAO, TMP_IMPORTAR_LANCAMENTOS.PR_REDUCAO_ST, TMP_IMPORTAR_LANCAMENTOS.AL_IPI, " & Replace(_al_funrural, ",", ".") & ", VL_UNITARIO, VL_TOTAL, VL_DESCONTO,      PR_DESCONTO, TMP_IMPORTAR_LANCAMENTOS.DS_MATERIAL, DS_UNIDADE, TMP_IMPORTAR_LANCAMENTOS.DS_OBS,      GETDATE(), X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, TBL_MATERIAIS_FORNECEDOR.CD_MATERIAL_FORNECEDOR, DS_PEDIDO_COMPRA_NFE, DT_FIM_PROMOCAO, NR_FICHA_IMPORTACAO, TMP_IMPORTAR_LANCAMENTOS.NR_ALTURA, TMP_IMPORTAR_LANCAMENTOS.NR_COMPRIMENTO, TMP_IMPORTAR_LANCAMENTOS.NR_ESPESSURA, TMP_IMPORTAR_LANCAMENTOS.NR_LARGURA, TMP_IMPORTAR_LANCAMENTOS.NR_LARGURA_ITEM, TMP_IMPORTAR_LANCAMENTOS.NR_QUANTIDADE_METRAGEM, TMP_IMPORTAR_LANCAMENTOS.NR_INDICE_PESO, TMP_IMPORTAR_LANCAMENTOS.NR_CORTE, TMP_IMPORTAR_LANCAMENTOS.NR_DENSIDADE, TMP_IMPORTAR_LANCAMENTOS.AL_CBS, TMP_IMPORTAR_LANCAMENTOS.AL_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.AL_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.AL_IMPOSTO_SELETIVO, TMP_IMPORTAR_LANCAMENTOS.AL_REDUCAO_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.AL_REDUCAO_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.AL_REDUCAO_CBS, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_CBS, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_IMPOSTO_SELETIVO, TMP_IMPORTAR_LANCAMENTOS.VL_CBS, TMP_IMPORTAR_LANCAMENTOS.VL_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.VL_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.VL_IMPOSTO_SELETIVO FROM DBO.TMP_IMPORTAR_LANCAMENTOS INNER JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = TMP_IMPORTAR_LANCAMENTOS.CD_MATERIAL LEFT JOIN TBL_MATERIAIS_FORNECEDOR ON TBL_MATERIAIS_FORNECEDOR.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL AND TBL_MATERIAIS_FORNECEDOR.CD_FORNECEDOR = " & txt_Cliente.Text & " AND TBL_MATERIAIS_FORNECEDOR.X_UTILIZA_CODIGO_PRODUTO = 1 WHERE TMP_IMPORTAR_LANCAMENTOS.CD_USUARIO = " & Codigo_Usuario & " AND TMP_IMPORTAR_LANCAMENTOS.CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value)
                            ' The span is closed before the FCP calculation, so that service call
                            ' works outside it on the item just written. It is reopened right
                            ' after the call.
                            Call Transacao_Finalizar(Me)

                            ' Funcoes.ToInteger turns the nature code into an integer with 0 as
                            ' the fallback. The item number passed is i_Item_2, matching the
                            ' CD_ITEM written just above.
                            Call _fcpServico.CalcularImpostosFcpFcpSt(CInt(_codigoNotaFiscal), i_Item_2, CInt(Recordset_2.Fields("CD_MATERIAL").Value), Funcoes.ToInteger(Cod_CME, 0), CInt(txt_Cliente.Text), OrigemLancamento.OutrasNotas, False)

                            Call Transacao_Iniciar(Me)

                            ' Both procedures receive only the note key, plus the company for
                            ' volumes, and run after each inserted item. Header totals and volumes
                            ' are therefore recomputed as items accumulate, not once at the end.
                            CnBanco.Execute("SP_TOTAL_NOTAS_EMITIDAS " & _codigoNotaFiscal)
                            CnBanco.Execute("SP_CALCULA_VOLUMES_NOTAS_EMITIDAS " & _codigoNotaFiscal & ", " & Codigo_Empresa)
                            ' The filter names both the note and the item, so only the row just
                            ' inserted is covered, not the whole item table.
                            GravarMD5($"CD_NOTA = {_codigoNotaFiscal} AND CD_ITEM = {i_Item_2}", "TBL_NOTAS_EMITIDAS_ITENS", "")

                            ' Runs after the item exists and its totals have been recomputed, with
                            ' the same note, item and nature code used in the INSERT.
                            Call AtualizarDadosClassificacaoTributariaNotasEmitidasItem(_codigoNotaFiscal, i_Item_2, Cod_CME)

                            ' Source-specific link rows are written per product item. Only orders
                            ' and entry notes have one, and each is keyed by the staged row's
                            ' CD_ITEM in the temporary table.
                            Select Case cmb_Tipo.SelectedIndex
                                Case 1 'Pedido
                                    ' Order item billing rows are written when the import is
                                    ' partial or X_Gerar_Saldo_Integral is on. The staged
                                    ' CD_IMPORTACAO becomes CD_PEDIDO, CD_ITEM_CADASTRO fills both
                                    ' CD_ITEM and CD_ITEM_NF, and the quantity comes from the
                                    ' staged row.
                                    If cmb_Importar_Parcial.Text = "Sim" Or X_Gerar_Saldo_Integral Then
                                        Dim sql_Script As New StringBuilder
                                        ' The script switches off the foreign-key check on
                                        ' CD_LANCAMENTO_FATURAMENTO, inserts the row with the new
                                        ' note key in that column and switches the check back on.
                                        ' All three statements go to the server as one batch.
                                        sql_Script.AppendLine("ALTER TABLE TBL_PEDIDOS_ITENS_FATURAMENTO NOCHECK CONSTRAINT FK_TBL_PEDIDOS_ITENS_FATURAMENTO_CD_LANCAMENTO_FATURAMENTO;  ")
                                        sql_Script.AppendLine("INSERT INTO DBO.TBL_PEDIDOS_ITENS_FATURAMENTO (CD_PEDIDO,     CD_ITEM,              CD_ITEM_NF,  CD_MATERIAL,     CD_LANCAMENTO_FATURAMENTO, NR_QUANTIDADE_FATURADA)")
                                        sql_Script.AppendLine(String.Format("SELECT                                         CD_IMPORTACAO, CD_ITEM_CADASTRO,    CD_ITEM_CADASTRO, CD_MATERIAL, {0},        NR_QUANTIDADE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = {1} AND CD_ITEM = {2}", _codigoNotaFiscal, Codigo_Usuario, Recordset_2.Fields("CD_ITEM").Value))
                                        sql_Script.AppendLine("ALTER TABLE TBL_PEDIDOS_ITENS_FATURAMENTO CHECK CONSTRAINT FK_TBL_PEDIDOS_ITENS_FATURAMENTO_CD_LANCAMENTO_FATURAMENTO;  ")
                                        CnBanco.Execute(sql_Script.ToString)
                                    End If
                                ' For entry notes, partial imports record how much of each entry
                                ' item this note consumed, with CD_LANCAMENTO_OUTRAS_NF set to the
                                ' new note key.
                                Case 4 'NF Entrada
                                    If cmb_Importar_Parcial.Text = "Sim" Then
                                        st_Pesquisa.Text = "Aguarde... Gravando Itens Parciais."
                                        Application.DoEvents()
                                        CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_OUTRAS_NF (CD_ENTRADA,    CD_ITEM,          CD_MATERIAL,     CD_LANCAMENTO_OUTRAS_NF, NR_QUANTIDADE_FATURADA)SELECT                                                          CD_IMPORTACAO, CD_ITEM_CADASTRO, CD_MATERIAL, " & _codigoNotaFiscal & ",      NR_QUANTIDADE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & Recordset_2.Fields("CD_ITEM").Value)
                                    End If
                            End Select
                            i_Item_2 += 1
                        End If
                        ' Adds each source's freight, other amounts, discount and observation to
                        ' the header. Invoicing, index 2, purchase orders, entry notes and budgets
                        ' do this once per distinct CD_IMPORTACAO, guarded by St_Lancamento.
                        ' Orders instead prorate per item. Rows whose CD_IMPORTACAO is not numeric
                        ' add nothing.
                        Select Case cmb_Tipo.SelectedIndex
                            Case 0
                                If IsNumeric(Recordset_4.Fields("CD_IMPORTACAO").Value) Then
                                    ' St_Lancamento holds the last source seen. Because rows are
                                    ' ordered by CD_IMPORTACAO, five rows of source 501 trigger
                                    ' these header additions once, and the first row of 502
                                    ' triggers them again for 502.
                                    If St_Lancamento <> Recordset_4.Fields("CD_IMPORTACAO").Value.ToString Then
                                        St_Lancamento = Recordset_4.Fields("CD_IMPORTACAO").Value
                                        st_Pesquisa.Text = "Aguarde... Buscando Valor do Desconto."
                                        Application.DoEvents()
                                        ' Each amount is read from the invoicing record of this
                                        ' lancamento and added to the header only when it is
                                        ' numeric and above zero. A discount of 0 or a missing
                                        ' record leaves the header unchanged.
                                        St_Importacao = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_DESCONTO", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & St_Lancamento, "", "")
                                        If IsNumeric(St_Importacao) Then
                                            If CDbl(St_Importacao) > 0 Then
                                                st_Pesquisa.Text = "Aguarde... Atualizando Valor do Desconto."
                                                Application.DoEvents()
                                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_DESCONTO = VL_DESCONTO + " & Replace(CDbl(St_Importacao), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal)
                                            End If
                                        End If
                                        st_Pesquisa.Text = "Aguarde... Buscando Valor do Frete."
                                        Application.DoEvents()
                                        Dim st_Valor_Dbl As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_FRETE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & St_Lancamento, "", "")
                                        If IsNumeric(st_Valor_Dbl) Then
                                            If CDbl(st_Valor_Dbl) > 0 Then
                                                st_Pesquisa.Text = "Aguarde... Atualizando Valor do Frete."
                                                Application.DoEvents()
                                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_FRETE = VL_FRETE + " & Replace(CDbl(st_Valor_Dbl), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal)
                                            End If
                                        End If
                                        st_Pesquisa.Text = "Aguarde... Buscando Outros Valores."
                                        Application.DoEvents()
                                        St_Importacao = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_OUTRAS", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & St_Lancamento, "", "")
                                        If IsNumeric(St_Importacao) Then
                                            If CDbl(St_Importacao) > 0 Then
                                                st_Pesquisa.Text = "Aguarde... Atualizando Outros Valores."
                                                Application.DoEvents()
                                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_OUTRAS = VL_OUTRAS + " & Replace(CDbl(St_Importacao), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal)
                                            End If
                                        End If
                                        st_Pesquisa.Text = "Aguarde... Buscando Outros Valores."
                                        Application.DoEvents()
                                        Dim st_Valor As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_SEGURO", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & St_Lancamento, "", "")
                                        If IsNumeric(st_Valor) Then
                                            If CDbl(st_Valor) > 0 Then
                                                st_Pesquisa.Text = "Aguarde... Atualizando Outros Valores."
                                                Application.DoEvents()
                                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_SEGURO = VL_SEGURO + " & Replace(CDbl(st_Valor), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal)
                                            End If
                                        End If
                                        st_Pesquisa.Text = "Aguarde... Atualizando Observações."
                                        Application.DoEvents()
                                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = DS_OBS + ' " & St_Lancamento & " ' WHERE CD_NOTA = " & _codigoNotaFiscal)
                                    End If
                                    ' Runs for every row with a numeric CD_IMPORTACAO, not only on
                                    ' a source change, so the header is refreshed even when
                                    ' nothing above changed.
                                    GravarMD5($"CD_NOTA = {_codigoNotaFiscal}", "TBL_NOTAS_EMITIDAS", "")
                                End If
                            ' Orders work per staged item, not per source. Freight, other amounts
                            ' and the prorated discount are written onto the matching note item
                            ' and also added to the header.
                            Case 1 'Pedido
                                If IsNumeric(Recordset_4.Fields("CD_IMPORTACAO").Value) Then
                                    ' Cod_Item is the staged CD_ITEM. The item UPDATEs below
                                    ' filter the note by that value, which equals the note's
                                    ' sequential CD_ITEM only when the two numberings line up.
                                    St_Lancamento = Recordset_2.Fields("CD_IMPORTACAO").Value
                                    Dim Cod_Item As Object = Recordset_2.Fields("CD_ITEM").Value
                                    ' Both quantities pass through CDbl and the dot replacement,
                                    ' so the equality test below compares normalised texts: 10 and
                                    ' 10,00 both become "10".
                                    Dim St_Qt_Pedido As String = Replace(CDbl(Recordset_2.Fields("NR_QUANTIDADE").Value), ",", ".")
                                    Dim St_Qt_Importar As String = Replace(CDbl(Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_QUANTIDADE", "TMP_IMPORTAR_LANCAMENTOS", $"CD_IMPORTACAO = {St_Lancamento} AND CD_ITEM = {Cod_Item}", "", "")), ",", ".")
                                    st_Pesquisa.Text = "Aguarde... Buscando Valor do Frete."
                                    Application.DoEvents()
                                    Dim St_Valor_Dbl As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_FRETE", "TMP_IMPORTAR_LANCAMENTOS", $"CD_IMPORTACAO = {St_Lancamento} AND CD_ITEM = {Cod_Item}", "", "")
                                    ' When the quantities match, the stored amount is copied as it
                                    ' stands. Otherwise it is prorated per unit: freight 100 over
                                    ' an importable quantity of 10, with 4 on this row, gives 100
                                    ' / 10 × 4 = 40.
                                    If St_Qt_Pedido = St_Qt_Importar Then
                                        St_Importacao = St_Valor_Dbl
                                    Else
                                        ' CDbl of an empty lookup throws and is handled by the
                                        ' outer Catch. A zero importable quantity gives Infinity,
                                        ' which is not numeric, so the update below is skipped.
                                        St_Importacao = (CDbl(St_Valor_Dbl) / CDbl(St_Qt_Importar)) * CDbl(St_Qt_Pedido)
                                    End If
                                    If IsNumeric(St_Importacao) Then
                                        If CDbl(St_Importacao) > 0 Then
                                            st_Pesquisa.Text = "Aguarde... Atualizando Valor do Frete."
                                            Application.DoEvents()
                                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS SET VL_FRETE = " & Replace(CDbl(St_Importacao), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal & " AND CD_ITEM = " & Cod_Item)
                                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_FRETE = VL_FRETE + " & Replace(CDbl(St_Importacao), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal)
                                        End If
                                    End If
                                    st_Pesquisa.Text = "Aguarde... Atualizando Status do Pedido."
                                    Application.DoEvents()

                                    ' The order status change runs through _contexto, outside the
                                    ' span, which is closed here and reopened after the change.
                                    ' The status is set to 4 for this order on every staged item
                                    ' of it.
                                    Call Transacao_Finalizar(Nothing)

                                    _contexto.ExecutarComando($"UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = 4 WHERE CD_PEDIDO = {St_Lancamento}")

                                    Call Transacao_Iniciar(Nothing)

                                    st_Pesquisa.Text = "Aguarde... Buscando Outros Valores."
                                    Application.DoEvents()
                                    ' Other amounts and the prorated discount come from the order
                                    ' item itself in TBL_PEDIDOS_ITENS, not from the staged row,
                                    ' and are prorated with the same quantity ratio as the
                                    ' freight.
                                    Dim St_Valor_2 As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_OUTRAS", "TBL_PEDIDOS_ITENS", $"CD_PEDIDO = {St_Lancamento} AND CD_ITEM = {Cod_Item}", "", "")
                                    If St_Qt_Pedido = St_Qt_Importar Then
                                        St_Importacao = St_Valor_2
                                    Else
                                        St_Importacao = (CDbl(St_Valor_2) / CDbl(St_Qt_Importar)) * CDbl(St_Qt_Pedido)
                                    End If
                                    If IsNumeric(St_Importacao) Then
                                        If CDbl(St_Importacao) > 0 Then
                                            st_Pesquisa.Text = "Aguarde... Atualizando Outros Valores."
                                            Application.DoEvents()
                                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS SET VL_OUTRAS = " & Replace(CDbl(St_Importacao), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal & " AND CD_ITEM = " & Cod_Item)
                                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_OUTRAS = VL_OUTRAS + " & Replace(CDbl(St_Importacao), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal)
                                        End If
                                    End If
                                    st_Pesquisa.Text = "Aguarde... Buscando Valor do Desconto."
                                    Application.DoEvents()
                                    Dim St_Valor_3 As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_DESCONTO_RATEADO", "TBL_PEDIDOS_ITENS", $"CD_PEDIDO = {St_Lancamento} AND CD_ITEM = {Cod_Item}", "", "")
                                    If St_Qt_Pedido = St_Qt_Importar Then
                                        St_Importacao = St_Valor_3
                                    Else
                                        St_Importacao = (CDbl(St_Valor_3) / CDbl(St_Qt_Importar)) * CDbl(St_Qt_Pedido)
                                    End If
                                    If IsNumeric(St_Importacao) Then
                                        If CDbl(St_Importacao) > 0 Then
                                            st_Pesquisa.Text = "Aguarde... Atualizando Valor do Desconto."
                                            Application.DoEvents()
                                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS SET VL_DESCONTO_RATEADO = " & Replace(CDbl(St_Importacao), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal & " AND CD_ITEM = " & Cod_Item)
                                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_DESCONTO = VL_DESCONTO + " & Replace(CDbl(St_Importacao), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal)
                                        End If
                                    End If
                                    ' Counts items, not orders, so two items of order 501 raise
                                    ' the counter to 2 and later select the plural prefix even
                                    ' though the list holds only 501.
                                    i_Mensagem_Pedidos += 1
                                    ' Splitting, trimming and collecting into a HashSet drop
                                    ' repeats. With "501, 502", adding 501 again still gives "501,
                                    ' 502", and adding 503 gives "501, 502, 503".
                                    Dim partes = St_Lancamento_Pedidos.Split(","c)
                                    Dim lancamentosPedidos As New HashSet(Of String)(partes.Select(Function(c) c.Trim).Where(Function(c) Not String.IsNullOrEmpty(c)))
                                    lancamentosPedidos.Add(St_Lancamento)
                                    St_Lancamento_Pedidos = String.Join(", ", lancamentosPedidos)

                                End If
                            ' The index 2 source is another issued note. Its discount, freight and
                            ' other amounts are read from TBL_NOTAS_EMITIDAS by that note's
                            ' CD_NOTA and added to the new header once per source.
                            Case 2
                                If IsNumeric(Recordset_4.Fields("CD_IMPORTACAO").Value) Then
                                    If St_Lancamento <> Recordset_4.Fields("CD_IMPORTACAO").Value.ToString Then
                                        St_Lancamento = Recordset_4.Fields("CD_IMPORTACAO").Value
                                        st_Pesquisa.Text = "Aguarde... Buscando Valor do Desconto."
                                        Application.DoEvents()
                                        ' St_Importacao is reused as a scratch string for discount
                                        ' and other amounts, while freight gets its own local. An
                                        ' IsNumeric test guards every addition.
                                        St_Importacao = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_DESCONTO", "TBL_NOTAS_EMITIDAS", "CD_NOTA = " & St_Lancamento, "", "")
                                        If IsNumeric(St_Importacao) Then
                                            If CDbl(St_Importacao) > 0 Then
                                                st_Pesquisa.Text = "Aguarde... Atualizando Valor do Desconto."
                                                Application.DoEvents()
                                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_DESCONTO = VL_DESCONTO + " & Replace(CDbl(St_Importacao), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal)
                                            End If
                                        End If
                                        st_Pesquisa.Text = "Aguarde... Buscando Valor do Frete."
                                        Application.DoEvents()
                                        Dim st_Valor_Dbl As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_FRETE", "TBL_NOTAS_EMITIDAS", "CD_NOTA = " & St_Lancamento, "", "")
                                        If IsNumeric(st_Valor_Dbl) Then
                                            If CDbl(st_Valor_Dbl) > 0 Then
                                                st_Pesquisa.Text = "Aguarde... Atualizando Valor do Frete."
                                                Application.DoEvents()
                                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_FRETE = VL_FRETE + " & Replace(CDbl(st_Valor_Dbl), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal)
                                            End If
                                        End If
                                        st_Pesquisa.Text = "Aguarde... Buscando Outros Valores."
                                        Application.DoEvents()
                                        St_Importacao = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_OUTRAS", "TBL_NOTAS_EMITIDAS", "CD_NOTA = " & St_Lancamento, "", "")
                                        If IsNumeric(St_Importacao) Then
                                            If CDbl(St_Importacao) > 0 Then
                                                st_Pesquisa.Text = "Aguarde... Atualizando Outros Valores."
                                                Application.DoEvents()
                                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_OUTRAS = VL_OUTRAS + " & Replace(CDbl(St_Importacao), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal)
                                            End If
                                        End If
                                        GravarMD5($"CD_NOTA = {_codigoNotaFiscal}", "TBL_NOTAS_EMITIDAS", "")
                                    End If
                                End If
                            ' For purchase orders, the first row of each order sets the order's
                            ' status to 2 inside the span. Freight, other amounts and the
                            ' observation are then copied onto the header, and the order number is
                            ' appended to the message list.
                            Case 3 'Ordem de Compra
                                If IsNumeric(Recordset_4.Fields("CD_IMPORTACAO").Value) Then
                                    If St_Lancamento <> Recordset_4.Fields("CD_IMPORTACAO").Value.ToString Then
                                        St_Lancamento = Recordset_4.Fields("CD_IMPORTACAO").Value
                                        st_Pesquisa.Text = "Aguarde... Atualizando Status da Ordem de Compra."
                                        Application.DoEvents()
                                        CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET CD_STATUS = 2 WHERE CD_ORDEM_COMPRA = " & St_Lancamento)
                                        st_Pesquisa.Text = "Aguarde... Buscando Valor do Frete."
                                        Application.DoEvents()
                                        Dim St_Valor_Dbl As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_FRETE", "TBL_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & St_Lancamento, "", "")
                                        If IsNumeric(St_Valor_Dbl) Then
                                            If CDbl(St_Valor_Dbl) > 0 Then
                                                st_Pesquisa.Text = "Aguarde... Atualizando Valor do Frete."
                                                Application.DoEvents()
                                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_FRETE = VL_FRETE + " & Replace(CDbl(St_Valor_Dbl), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal)
                                            End If
                                        End If
                                        st_Pesquisa.Text = "Aguarde... Buscando Outros Valores."
                                        Application.DoEvents()
                                        St_Importacao = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_OUTRAS", "TBL_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & St_Lancamento, "", "")
                                        If IsNumeric(St_Importacao) Then
                                            If CDbl(St_Importacao) > 0 Then
                                                st_Pesquisa.Text = "Aguarde... Atualizando Outros Valores."
                                                Application.DoEvents()
                                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_OUTRAS = VL_OUTRAS + " & Replace(CDbl(St_Importacao), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal)
                                            End If
                                        End If
                                        st_Pesquisa.Text = "Aguarde... Buscando Observação do Orçamento."
                                        Application.DoEvents()
                                        ' Observations are appended with ISNULL, so a header whose
                                        ' DS_OBS is NULL still receives the text, with single
                                        ' quotes doubled.
                                        St_Observacao = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_OBS", "TBL_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & St_Lancamento, "", "")
                                        If Not Trim(St_Observacao) = "" Then
                                            st_Pesquisa.Text = "Aguarde... Atualizando Observações."
                                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = ISNULL(DS_OBS, '') + ' " & Replace(St_Observacao, "'", "''") & "' WHERE CD_NOTA = " & _codigoNotaFiscal)
                                        End If
                                        ' Counted once per purchase order, because this sits
                                        ' inside the source-change guard. The first number stands
                                        ' alone and later ones are joined with ", ".
                                        i_Mensagem_Pedidos += 1
                                        If i_Mensagem_Pedidos = 1 Then
                                            St_Lancamento_Pedidos = St_Lancamento
                                        Else
                                            St_Lancamento_Pedidos = St_Lancamento_Pedidos & ", " & St_Lancamento
                                        End If
                                    End If
                                    GravarMD5($"CD_NOTA = {_codigoNotaFiscal}", "TBL_NOTAS_EMITIDAS", "")
                                End If
                            ' Entry notes also work once per source. The message list uses the
                            ' document number NR_DOCUMENTO instead of the internal CD_ENTRADA.
                            Case 4 'NF Entrada
                                If IsNumeric(Recordset_4.Fields("CD_IMPORTACAO").Value) Then
                                    If St_Lancamento <> Recordset_4.Fields("CD_IMPORTACAO").Value.ToString Then
                                        St_Lancamento = Recordset_4.Fields("CD_IMPORTACAO").Value
                                        ' A null document number is listed as 0, so two entries
                                        ' without a document number appear as "0, 0".
                                        If IsDBNull(Recordset_4.Fields("NR_DOCUMENTO").Value) Then
                                            Cod_Pedido = 0
                                        Else
                                            Cod_Pedido = Recordset_4.Fields("NR_DOCUMENTO").Value
                                        End If
                                        st_Pesquisa.Text = "Aguarde... Buscando Valor do Frete."
                                        Application.DoEvents()
                                        Dim st_Valor_Dbl As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_FRETENF", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & St_Lancamento, "", "")
                                        If IsNumeric(st_Valor_Dbl) Then
                                            If CDbl(st_Valor_Dbl) > 0 Then
                                                st_Pesquisa.Text = "Aguarde... Atualizando Valor do Frete."
                                                Application.DoEvents()
                                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_FRETE = VL_FRETE + " & Replace(CDbl(st_Valor_Dbl), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal)
                                            End If
                                        End If
                                        st_Pesquisa.Text = "Aguarde... Buscando Outros Valores."
                                        Application.DoEvents()
                                        St_Importacao = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_OUTRAS", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & St_Lancamento, "", "")
                                        If IsNumeric(St_Importacao) Then
                                            If CDbl(St_Importacao) > 0 Then
                                                st_Pesquisa.Text = "Aguarde... Atualizando Outros Valores."
                                                Application.DoEvents()
                                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_OUTRAS = VL_OUTRAS + " & Replace(CDbl(St_Importacao), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal)
                                            End If
                                        End If
                                        st_Pesquisa.Text = "Aguarde... Buscando Observação do NF Entrada."
                                        Application.DoEvents()
                                        St_Observacao = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_OBS", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & St_Lancamento, "", "")
                                        If Not Trim(St_Observacao) = "" Then
                                            st_Pesquisa.Text = "Aguarde... Atualizando Observações."
                                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = ISNULL(DS_OBS, '') + ' " & Replace(St_Observacao, "'", "''") & "' WHERE CD_NOTA = " & _codigoNotaFiscal)
                                        End If
                                        i_Mensagem_Pedidos += 1
                                        If i_Mensagem_Pedidos = 1 Then
                                            ' The same joining rule as purchase orders applies,
                                            ' fed with Cod_Pedido, the entry's document number.
                                            St_Lancamento_Pedidos = Cod_Pedido
                                        Else
                                            St_Lancamento_Pedidos = St_Lancamento_Pedidos & ", " & Cod_Pedido
                                        End If
                                        GravarMD5($"CD_NOTA = {_codigoNotaFiscal}", "TBL_NOTAS_EMITIDAS", "")
                                    End If
                                End If
                            ' Budgets set their own status to 2 and refresh the budget row through
                            ' GravarMD5. Freight, FOB freight, other amounts and the observation
                            ' are then copied onto the header once per budget.
                            Case 5 'Obra
                                If IsNumeric(Recordset_4.Fields("CD_IMPORTACAO").Value) Then
                                    If St_Lancamento <> Recordset_4.Fields("CD_IMPORTACAO").Value.ToString Then
                                        St_Lancamento = Recordset_4.Fields("CD_IMPORTACAO").Value
                                        st_Pesquisa.Text = "Aguarde... Atualizando Status do Orçamento."
                                        Application.DoEvents()
                                        ' Set inside the span, so a later cancellation also undoes
                                        ' this status.
                                        CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & St_Lancamento)
                                        GravarMD5($"CD_ORCAMENTO = {St_Lancamento}", "TBL_ORCAMENTOS", "")
                                        st_Pesquisa.Text = "Aguarde... Buscando Valor do Frete."
                                        Application.DoEvents()
                                        Dim St_Valor_Dbl As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_FRETE", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & St_Lancamento, "", "")
                                        If IsNumeric(St_Valor_Dbl) Then
                                            If CDbl(St_Valor_Dbl) > 0 Then
                                                st_Pesquisa.Text = "Aguarde... Atualizando Valor do Frete."
                                                Application.DoEvents()
                                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_FRETE = VL_FRETE + " & Replace(CDbl(St_Valor_Dbl), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal)
                                            End If
                                        End If
                                        st_Pesquisa.Text = "Aguarde... Buscando Valor do Frete FOB."
                                        Application.DoEvents()
                                        ' The FOB freight is accumulated into its own header
                                        ' column, separate from VL_FRETE, under the same numeric
                                        ' and above-zero rule.
                                        Dim St_Valor_Dbl_FOB As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_FRETE_FOB", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & St_Lancamento, "", "")
                                        If IsNumeric(St_Valor_Dbl_FOB) Then
                                            If CDbl(St_Valor_Dbl_FOB) > 0 Then
                                                st_Pesquisa.Text = "Aguarde... Atualizando Valor do Frete FOB."
                                                Application.DoEvents()
                                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_FRETE_FOB = VL_FRETE_FOB + " & Replace(CDbl(St_Valor_Dbl_FOB), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal)
                                            End If
                                        End If
                                        st_Pesquisa.Text = "Aguarde... Buscando Outros Valores."
                                        Application.DoEvents()
                                        St_Importacao = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_OUTRAS", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & St_Lancamento, "", "")
                                        If IsNumeric(St_Importacao) Then
                                            If CDbl(St_Importacao) > 0 Then
                                                st_Pesquisa.Text = "Aguarde... Atualizando Outros Valores."
                                                Application.DoEvents()
                                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_OUTRAS = VL_OUTRAS + " & Replace(CDbl(St_Importacao), ",", ".") & " WHERE CD_NOTA = " & _codigoNotaFiscal)
                                            End If
                                        End If
                                        st_Pesquisa.Text = "Aguarde... Buscando Observação do Orçamento."
                                        Application.DoEvents()
                                        St_Observacao = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_OBS", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & St_Lancamento, "", "")
                                        If Not Trim(St_Observacao) = "" Then
                                            st_Pesquisa.Text = "Aguarde... Atualizando Observações."
                                            Application.DoEvents()
                                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = ISNULL(DS_OBS, '') + ' " & Replace(St_Observacao, "'", "''") & "' WHERE CD_NOTA = " & _codigoNotaFiscal)
                                        End If
                                        i_Mensagem_Pedidos += 1
                                        If i_Mensagem_Pedidos = 1 Then
                                            St_Lancamento_Pedidos = St_Lancamento
                                        Else
                                            St_Lancamento_Pedidos = St_Lancamento_Pedidos & ", " & St_Lancamento
                                        End If
                                        GravarMD5($"CD_NOTA = {_codigoNotaFiscal}", "TBL_NOTAS_EMITIDAS", "")
                                    End If
                                End If
                        End Select
                        ' Link rows tie each product item of the new note to the staged line it
                        ' came from. Service rows produce none, matching the item INSERT rule.
                        st_Pesquisa.Text = "Aguarde... Gravando Documentos Importados."
                        Application.DoEvents()
                        ' X_SERVICO is compared with 0 here and with False elsewhere in the loop.
                        ' Both tests pick the same product rows.
                        If Recordset_2.Fields("X_SERVICO").Value = 0 Then
                            ' Sources whose guard never set St_Lancamento, such as rows with a
                            ' non-numeric CD_IMPORTACAO, take the staged value directly. A DBNull
                            ' there would fail the assignment and reach the outer Catch.
                            If String.IsNullOrEmpty(St_Lancamento) Then
                                St_Lancamento = Recordset_4.Fields("CD_IMPORTACAO").Value
                            End If
                            ' i_Item_2 - 1 points at the item just inserted, CD_ITEM_CADASTRO is
                            ' the source's own item number, and DS_ORIGEM stores cmb_Tipo's
                            ' display text.
                            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS(    CD_NOTA,                CD_ITEM,             CD_ITEM_ORIGEM,                                             DS_ORIGEM,                 CD_LANCAMENTO_ORIGEM)" & vbNewLine &
                                            "VALUES                                                  (" & _codigoNotaFiscal & ", " & i_Item_2 - 1 & ", " & Recordset_2.Fields("CD_ITEM_CADASTRO").Value & ", '" & cmb_Tipo.Text & "', " & St_Lancamento & ")")
                        End If
                        System.Windows.Forms.Application.DoEvents()
                        ' Moving through Recordset_4 also advances Recordset_2, since both names
                        ' refer to the same result set. Every Fields read in the next pass
                        ' therefore sees the new row.
                        Recordset_4.MoveNext()
                    End While
                Else
                    ' Even with no staged rows, the order source still runs GerarDefensivosNota
                    ' once outside the span, in the same close, call, reopen pattern used inside
                    ' the loop.
                    If cmb_Tipo.SelectedIndex = 1 Then
                        Call Transacao_Finalizar(Me)
                        GerarDefensivosNota(CInt(_codigoNotaFiscal), CInt(lbl_Codigo.Text), True)
                        Call Transacao_Iniciar(Me)
                    End If
                End If
                ' Closing through Recordset_4 closes the shared result set. Setting the three
                ' names to Nothing then releases the references, Recordset_3 having been closed
                ' after each use.
                Recordset_4.Close()
                Recordset_2 = Nothing
                Recordset_3 = Nothing
                Recordset_4 = Nothing
                ' Prepends a heading and the collected numbers to the observation. Index 0 and
                ' index 2 get no heading. Prepending keeps the heading ahead of any observation
                ' text added during the loop.
                Select Case cmb_Tipo.SelectedIndex
                    Case 1
                        ' With orders 501 and 502 the heading reads "Pedidos Importados Nrs.: 501,
                        ' 502". A single item of 501 gives the singular form, while two items of
                        ' 501 give the plural form because the counter counts items.
                        If i_Mensagem_Pedidos > 1 Then
                            St_Lancamento_Pedidos = "Pedidos Importados Nrs.: " & St_Lancamento_Pedidos
                        Else
                            St_Lancamento_Pedidos = "Pedidos Importado Nr.: " & St_Lancamento_Pedidos
                        End If
                        ' When X_Exportar_Cod_Pedido_OBS_NF is off, the whole heading is dropped.
                        ' The UPDATE below still prepends a single space to the existing
                        ' observation.
                        If Not X_Exportar_Cod_Pedido_OBS_NF Then
                            St_Lancamento_Pedidos = ""
                        End If
                        st_Pesquisa.Text = "Aguarde... Atualizando Observações."
                        Application.DoEvents()
                        ' The text is concatenated without doubling quotes. It is built only from
                        ' fixed labels and source numbers read from the staged rows.
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = '" & St_Lancamento_Pedidos & " ' + ISNULL(DS_OBS, '') WHERE CD_NOTA = " & _codigoNotaFiscal)
                    Case 3
                        If i_Mensagem_Pedidos > 1 Then
                            St_Lancamento_Pedidos = "Ordens de Compras Importadas Nrs.: " & St_Lancamento_Pedidos
                        Else
                            St_Lancamento_Pedidos = "Ordem de Compra Importada Nr.: " & St_Lancamento_Pedidos
                        End If
                        st_Pesquisa.Text = "Aguarde... Atualizando Observações."
                        Application.DoEvents()
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = '" & St_Lancamento_Pedidos & " ' + ISNULL(DS_OBS, '') WHERE CD_NOTA = " & _codigoNotaFiscal)
                    Case 4
                        If i_Mensagem_Pedidos > 1 Then
                            St_Lancamento_Pedidos = "NF de Compras Importadas Nrs.: " & St_Lancamento_Pedidos
                        Else
                            St_Lancamento_Pedidos = "NF de Compra Importada Nr.: " & St_Lancamento_Pedidos
                        End If
                        st_Pesquisa.Text = "Aguarde... Atualizando Observações."
                        Application.DoEvents()
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = '" & St_Lancamento_Pedidos & " ' + ISNULL(DS_OBS, '') WHERE CD_NOTA = " & _codigoNotaFiscal)
                    Case 5
                        If i_Mensagem_Pedidos > 1 Then
                            St_Lancamento_Pedidos = "Orçamentos Importados Nrs.: " & St_Lancamento_Pedidos
                        Else
                            St_Lancamento_Pedidos = "Orçamentos Importado Nr.: " & St_Lancamento_Pedidos
                        End If
                        st_Pesquisa.Text = "Aguarde... Atualizando Observações."
                        Application.DoEvents()
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = '" & St_Lancamento_Pedidos & " ' + ISNULL(DS_OBS, '') WHERE CD_NOTA = " & _codigoNotaFiscal)
                End Select
                'Gerar MD5
                GravarMD5($"CD_NOTA = {_codigoNotaFiscal}", "TBL_NOTAS_EMITIDAS", "")
                ' Starts as True and turns False only when the user refuses to import installments
                ' for a payment method that has no configured days.
                Dim Creditar_Parcelas As Boolean = True
                Dim quantidadeParcelasCondicaoPagamento As String = Funcoes.Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text)
                If Not IsNumeric(quantidadeParcelasCondicaoPagamento) Then
                    quantidadeParcelasCondicaoPagamento = 0
                End If
                ' Installments are copied only when at least one numeric source number was seen
                ' during the item loop.
                If IsNumeric(St_Lancamento) Then
                    ' Busca_Count_Agrupado counts distinct CD_IMPORTACAO values staged for this
                    ' user. Two or more sources only trigger a warning and no installments are
                    ' copied, while exactly one source continues.
                    If Funcoes.Busca_Count_Agrupado("CD_IMPORTACAO", "TMP_IMPORTAR_LANCAMENTOS", $"CD_USUARIO = {Codigo_Usuario} AND CD_IMPORTACAO IS NOT NULL") > 1 Then
                        MsgBox("As Parcelas Financeiras não podem ser Importadas!" & vbNewLine & "Foram Selecionados mais de um Lançamento.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Else
                        Dim Recordset_Parcelas As New Recordset
                        ' Notes built from the venda-ordem form never receive copied installments,
                        ' whatever the source.
                        If Not frm_Importar = "frm_Notas_Faturamento_Venda_Ordem" Then
                            ' A payment method with zero configured days asks for confirmation.
                            ' "No" is the default button, so pressing Enter skips the installment
                            ' copy.
                            If CDbl(quantidadeParcelasCondicaoPagamento) = 0 Then
                                If MsgBox("Forma de Pagamento Atual não Configurada para Gerar Parcelas!" & vbNewLine & "Confirma Importação das Parcelas Financeiras?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                                    Creditar_Parcelas = False
                                End If
                            End If
                            If Creditar_Parcelas Then
                                ' Each branch copies every installment row of the single source
                                ' into TBL_NOTAS_EMITIDAS_PARCELAS under the new note. Each copy
                                ' keeps the source's parcel number, due date and value. Only the
                                ' table and key column change: invoicing, orders, issued notes,
                                ' purchase orders, entry notes or budgets.
                                Select Case cmb_Tipo.SelectedIndex
                                    Case 0
                                        st_Pesquisa.Text = "Aguarde... Gerando Parcelas."
                                        Application.DoEvents()
                                        With Recordset_Parcelas
                                            .ActiveConnection = CnBanco
                                            .CursorLocation = CursorLocationEnum.adUseClient
                                        End With
                                        ' The filter uses St_Lancamento, the last source seen in
                                        ' the loop. The single-source test above makes this the
                                        ' only source.
                                        sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_PARCELAS WHERE (CD_LANCAMENTO = " & St_Lancamento & ")"
                                        Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset_Parcelas, sql)
                                        sql = String.Empty
                                        If Recordset_Parcelas.RecordCount > 0 Then
                                            Recordset_Parcelas.MoveFirst()
                                            While Not Recordset_Parcelas.EOF
                                                ' The due date is formatted yyyy-MM-dd before
                                                ' CONVERT, so the literal does not depend on the
                                                ' client's short date format. The value passes
                                                ' through Replace to turn a comma decimal, such as
                                                ' 150,75, into 150.75.
                                                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_PARCELAS (    CD_NOTA,          CD_USUARIO,             CD_USUARIOAT,       DT_ATUALIZACAO, NR_PARCELA,                     DT_VENCIMENTO,                                                                                     VL_PARCELA)VALUES                                      (" & _codigoNotaFiscal & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", GETDATE(), " & Recordset_Parcelas.Fields("NR_PARCELA").Value & ", CONVERT(DATETIME, '" & Format(CDate(Recordset_Parcelas.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " & Replace(Recordset_Parcelas.Fields("VL_PARCELA").Value, ",", ".") & ")")
                                                System.Windows.Forms.Application.DoEvents()
                                                Recordset_Parcelas.MoveNext()
                                            End While
                                        End If
                                        Recordset_Parcelas.Close()
                                        Recordset_Parcelas = Nothing
                                    Case 1 'Pedido
                                        ' Orders copy installments only when
                                        ' X_Importar_Parcelas_Pedidos_NF is on. Otherwise the
                                        ' order source gets none even with a single source.
                                        If X_Importar_Parcelas_Pedidos_NF Then
                                            st_Pesquisa.Text = "Aguarde... Gerando Parcelas."
                                            Application.DoEvents()
                                            With Recordset_Parcelas
                                                .ActiveConnection = CnBanco
                                                .CursorLocation = CursorLocationEnum.adUseClient
                                            End With
                                            sql = "SELECT * FROM DBO.TBL_PEDIDOS_PARCELAS WHERE (CD_PEDIDO = " & St_Lancamento & ")"
                                            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset_Parcelas, sql)
                                            sql = String.Empty
                                            If Recordset_Parcelas.RecordCount > 0 Then
                                                Recordset_Parcelas.MoveFirst()
                                                While Not Recordset_Parcelas.EOF
                                                    CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_PARCELAS (    CD_NOTA,          CD_USUARIO,             CD_USUARIOAT,       DT_ATUALIZACAO, NR_PARCELA,                     DT_VENCIMENTO,                                                                                     VL_PARCELA)VALUES                                      (" & _codigoNotaFiscal & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", GETDATE(), " & Recordset_Parcelas.Fields("NR_PARCELA").Value & ", CONVERT(DATETIME, '" & Format(CDate(Recordset_Parcelas.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " & Replace(Recordset_Parcelas.Fields("VL_PARCELA").Value, ",", ".") & ")")
                                                    System.Windows.Forms.Application.DoEvents()
                                                    Recordset_Parcelas.MoveNext()
                                                End While
                                            End If
                                            Recordset_Parcelas.Close()
                                            Recordset_Parcelas = Nothing
                                        End If
                                    Case 2
                                        st_Pesquisa.Text = "Aguarde... Gerando Parcelas."
                                        Application.DoEvents()
                                        With Recordset_Parcelas
                                            .ActiveConnection = CnBanco
                                            .CursorLocation = CursorLocationEnum.adUseClient
                                        End With
                                        ' For index 2 the source is another issued note, so
                                        ' installments are read from the same table they are
                                        ' written to, keyed by the source's CD_NOTA.
                                        sql = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_PARCELAS WHERE (CD_NOTA = " & St_Lancamento & ")"
                                        Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset_Parcelas, sql)
                                        sql = String.Empty
                                        If Recordset_Parcelas.RecordCount > 0 Then
                                            Recordset_Parcelas.MoveFirst()
                                            While Not Recordset_Parcelas.EOF
                                                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_PARCELAS (    CD_NOTA,                CD_USUARIO,             CD_USUARIOAT,       DT_ATUALIZACAO, NR_PARCELA,                     DT_VENCIMENTO,                                                                                     VL_PARCELA)VALUES                                      (" & _codigoNotaFiscal & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", GETDATE(), " & Recordset_Parcelas.Fields("NR_PARCELA").Value & ", CONVERT(DATETIME, '" & Format(CDate(Recordset_Parcelas.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " & Replace(Recordset_Parcelas.Fields("VL_PARCELA").Value, ",", ".") & ")")
                                                System.Windows.Forms.Application.DoEvents()
                                                Recordset_Parcelas.MoveNext()
                                            End While
                                        End If
                                        Recordset_Parcelas.Close()
                                        Recordset_Parcelas = Nothing
                                    Case 3 'Ordem de Compra
                                        st_Pesquisa.Text = "Aguarde... Gerando Parcelas."
                                        Application.DoEvents()
                                        With Recordset_Parcelas
                                            .ActiveConnection = CnBanco
                                            .CursorLocation = CursorLocationEnum.adUseClient
                                        End With
                                        sql = "SELECT * FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_PARCELAS WHERE (CD_ORDEM_COMPRA = " & St_Lancamento & ")"
                                        Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset_Parcelas, sql)
                                        sql = String.Empty
                                        If Recordset_Parcelas.RecordCount > 0 Then
                                            Recordset_Parcelas.MoveFirst()
                                            While Not Recordset_Parcelas.EOF
                                                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_PARCELAS (    CD_NOTA,                CD_USUARIO,             CD_USUARIOAT,       DT_ATUALIZACAO, NR_PARCELA,                     DT_VENCIMENTO,                                                                                     VL_PARCELA)VALUES                                      (" & _codigoNotaFiscal & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", GETDATE(), " & Recordset_Parcelas.Fields("NR_PARCELA").Value & ", CONVERT(DATETIME, '" & Format(CDate(Recordset_Parcelas.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " & Replace(Recordset_Parcelas.Fields("VL_PARCELA").Value, ",", ".") & ")")
                                                System.Windows.Forms.Application.DoEvents()
                                                Recordset_Parcelas.MoveNext()
                                            End While
                                        End If
                                        Recordset_Parcelas.Close()
                                        Recordset_Parcelas = Nothing
                                    Case 4 'NF Entrada
                                        st_Pesquisa.Text = "Aguarde... Gerando Parcelas."
                                        Application.DoEvents()
                                        With Recordset_Parcelas
                                            .ActiveConnection = CnBanco
                                            .CursorLocation = CursorLocationEnum.adUseClient
                                        End With
                                        sql = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS WHERE (CD_ENTRADA = " & St_Lancamento & ")"
                                        Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset_Parcelas, sql)
                                        sql = String.Empty
                                        If Recordset_Parcelas.RecordCount > 0 Then
                                            Recordset_Parcelas.MoveFirst()
                                            While Not Recordset_Parcelas.EOF
                                                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_PARCELAS (    CD_NOTA,                CD_USUARIO,             CD_USUARIOAT,       DT_ATUALIZACAO, NR_PARCELA,                     DT_VENCIMENTO,                                                                                     VL_PARCELA)VALUES                                      (" & _codigoNotaFiscal & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", GETDATE(), " & Recordset_Parcelas.Fields("NR_PARCELA").Value & ", CONVERT(DATETIME, '" & Format(CDate(Recordset_Parcelas.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " & Replace(Recordset_Parcelas.Fields("VL_PARCELA").Value, ",", ".") & ")")
                                                System.Windows.Forms.Application.DoEvents()
                                                Recordset_Parcelas.MoveNext()
                                            End While
                                        End If
                                        Recordset_Parcelas.Close()
                                        Recordset_Parcelas = Nothing
                                    Case 5 'Obra
                                        st_Pesquisa.Text = "Aguarde... Gerando Parcelas."
                                        Application.DoEvents()
                                        With Recordset_Parcelas
                                            .ActiveConnection = CnBanco
                                            .CursorLocation = CursorLocationEnum.adUseClient
                                        End With
                                        sql = "SELECT * FROM DBO.TBL_ORCAMENTOS_PARCELAS WHERE (CD_ORCAMENTO = " & St_Lancamento & ")"
                                        Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset_Parcelas, sql)
                                        sql = String.Empty
                                        If Recordset_Parcelas.RecordCount > 0 Then
                                            Recordset_Parcelas.MoveFirst()
                                            While Not Recordset_Parcelas.EOF
                                                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_PARCELAS (    CD_NOTA,                CD_USUARIO,             CD_USUARIOAT,       DT_ATUALIZACAO, NR_PARCELA,                     DT_VENCIMENTO,                                                                                     VL_PARCELA)VALUES                                      (" & _codigoNotaFiscal & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", GETDATE(), " & Recordset_Parcelas.Fields("NR_PARCELA").Value & ", CONVERT(DATETIME, '" & Format(CDate(Recordset_Parcelas.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " & Replace(Recordset_Parcelas.Fields("VL_PARCELA").Value, ",", ".") & ")")
                                                System.Windows.Forms.Application.DoEvents()
                                                Recordset_Parcelas.MoveNext()
                                            End While
                                        End If
                                        Recordset_Parcelas.Close()
                                        Recordset_Parcelas = Nothing
                                End Select
                            End If
                        End If
                    End If
                End If
            End If
            ' Commits the body of the import. If this fails the method exits, and none of the
            ' status updates, recalculations or messages below run.
            If Not Transacao_Finalizar(Me) Then Exit Sub
            ' Status changes for orders and purchase orders run after the span was finalized, once
            ' per distinct source in the staged rows as returned by BuscarLancamentosTemporarios.
            Select Case cmb_Tipo.SelectedIndex
                Case 1 ' Pedidos Outras
                    Dim contador_pedidos As Integer = 0

                    For Each _lancamento In _pedidoRepositorio.BuscarLancamentosTemporarios(CInt(Codigo_Usuario))

                        ' Compares with the previous CodigoImportacao only, so repeated rows of
                        ' the same order are skipped when they arrive together. The source starts
                        ' at 0, so a CodigoImportacao of 0 is never processed.
                        If Not contador_pedidos = _lancamento.CodigoImportacao Then

                            contador_pedidos = _lancamento.CodigoImportacao

                            Dim GerarConfirmacao As Boolean = False

                            ' In partial mode each order triggers two prompts, a notice and then a
                            ' Yes/No question defaulting to "No". Outside partial mode
                            ' GerarConfirmacao stays False and no prompt appears.
                            If cmb_Importar_Parcial.Text = "Sim" Then
                                MsgBox("Importação Configurada para Importação Parcial!" & vbNewLine & "A Configuração do Fluxograma de Status dos Pedidos não Será Validada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                GerarConfirmacao = MsgBox("Confirma Atualizar Status do Pedido [" & CStr(_lancamento.CodigoImportacao) & "] como Importação Parcial?" & vbNewLine & "[Não] - Status do Pedido como Finalizado." & vbNewLine & "[Sim] - Status do Pedido como Finalizado Parcialmente.", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes
                            End If
                            st_Pesquisa.Text = "Aguarde... Atualizando Status do Pedido."
                            Application.DoEvents()
                            ' Both branches call ImportacaoPedidos for the same order and note.
                            ' Yes passes True for both flags, while No, or non-partial mode,
                            ' passes False for both. A non-empty return string is shown as a
                            ' warning and the loop continues.
                            If GerarConfirmacao Then
                                Dim erro = _importacaoOtrasNotasServico.ImportacaoPedidos(_lancamento.CodigoImportacao, CInt(_codigoNotaFiscal), cmb_Importar_Parcial.Text = "Sim", GerarConfirmacao, False)
                                If Not String.IsNullOrEmpty(erro) Then
                                    MsgBox(erro, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                End If
                            Else
                                Dim erro = _importacaoOtrasNotasServico.ImportacaoPedidos(_lancamento.CodigoImportacao, CInt(_codigoNotaFiscal), GerarConfirmacao, GerarConfirmacao, False)
                                If Not String.IsNullOrEmpty(erro) Then
                                    MsgBox(erro, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                End If
                            End If
                            GravarMD5($"CD_NOTA = {_codigoNotaFiscal}", "TBL_NOTAS_EMITIDAS", "")
                        End If
                    Next

                Case 3 'Ordem de Compra
                    Dim contador_ordem_compra As Integer = 0

                    For Each _lancamento In _pedidoRepositorio.BuscarLancamentosTemporarios(CInt(Codigo_Usuario))

                        If Not contador_ordem_compra = _lancamento.CodigoImportacao Then
                            contador_ordem_compra = _lancamento.CodigoImportacao
                            Dim st_Status As String = ""
                            If cmb_Importar_Parcial.Text = "Sim" Then
                                ' The prompt and both UPDATEs below use St_Lancamento, the last
                                ' source number seen in the item loop, not
                                ' _lancamento.CodigoImportacao, so each iteration targets that
                                ' same purchase order.
                                If MsgBox("Confirma Atualizar Status da Ordem de Compra [" & St_Lancamento & "] como Importação Parcial?" & vbNewLine & "[Não] - Status da Ordem de Compra como Finalizada." & vbNewLine & "[Sim] - Status da Ordem de Compra como Finalizado Parcialmente.", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                                    st_Status = "2"
                                Else
                                    st_Status = "3"
                                End If
                            Else
                                st_Status = "2"
                            End If
                            st_Pesquisa.Text = "Aguarde... Atualizando Status da Ordem de Compra."
                            Application.DoEvents()
                            ' The previous status must be saved before the next statement
                            ' overwrites CD_STATUS. Swapping the two UPDATEs would store the new
                            ' status as the previous one.
                            CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET CD_STATUS_ANTERIOR = " & Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & St_Lancamento, "", "") & " WHERE CD_ORDEM_COMPRA = " & St_Lancamento)
                            CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET CD_STATUS = " & st_Status & " WHERE CD_ORDEM_COMPRA = " & St_Lancamento)
                        End If
                    Next

            End Select

            ' Progress from here on is shown on the main form's status bar instead of this form's
            ' st_Pesquisa.
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."
            Application.DoEvents()

            ' Runs the cost-apportionment procedure for the whole note after all items exist,
            ' passing -1 as its second argument.
            CnBanco.Execute(String.Format("EXEC SP_RATEIO_CUSTO_NOTAS_EMITIDAS {0}, -1 ", _codigoNotaFiscal))

            ' Totals are recomputed once more after the apportionment, and the header totals call
            ' just below then runs on top of them.
            CnBanco.Execute("EXEC SP_TOTAL_NOTAS_EMITIDAS " & _codigoNotaFiscal)
            'Chamada de rotina calculo ref Tributaria
            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_NOTAS_EMITIDAS", _codigoNotaFiscal, txt_Cliente.Text)

            'Chamada das Regras para Calculo dos impostos.
            Dim rec = New Recordset
            ' Uses ConexaoBd.CnBanco with a client cursor so RecordCount is reliable before the
            ' item walk.
            With rec
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            With rec
                If .State = 1 Then .Close()
                sql = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = " & _codigoNotaFiscal
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rec, sql)
                sql = String.Empty
                ' Applies the tax rules to every item now on the note, in the order the SELECT
                ' returns them. A note with no items skips the loop.
                If .RecordCount > 0 Then
                    While Not .EOF

                        ' Each call receives this form, the note key, the item's CD_ITEM, the
                        ' fixed value 2 and False.
                        Regra_Calculo_Impostos(Me, _codigoNotaFiscal, .Fields("CD_ITEM").Value, 2, False)

                        .MoveNext()
                    End While
                End If
            End With

            'Atualizar Outras Notas - Ordem de Compra
            Dim _gerarConfirmacao = cmb_Importar_Parcial.Text = "Sim"
            ' Runs only when some source number was recorded. The staged lancamentos are passed
            ' only in partial mode, otherwise Nothing, together with the full list of grid
            ' lancamentos built at the start.
            If Not String.IsNullOrEmpty(St_Lancamento) Then
                ' _lstLancamentosImportacao holds one CD_LANCAMENTO per grid row, including rows
                ' whose partial quantity was zero and whose staged row was deleted.
                Call _outrasNotasServico.ConsumirOrdensCompraEmNotas(CInt(_codigoNotaFiscal), _lstLancamentosImportacao, _gerarConfirmacao, If(_gerarConfirmacao, _pedidoRepositorio.BuscarLancamentosTemporarios(CInt(Codigo_Usuario)), Nothing))
            End If

            ' The final message depends on which form opened the import. The outras-notas form
            ' with the invoicing source shows an extra reminder to check the generated fiscal
            ' settings.
            Select Case frm_Importar
                Case "frm_Outras_Notas"
                    Select Case cmb_Tipo.SelectedIndex
                        Case 0
                            MsgBox("Favor Verificar as Configurações Fiscais Geradas!", MsgBoxStyle.Information, My.Application.Info.Title)
                    End Select
                    MsgBox("IMPORTAÇÃO GERADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
                Case "frm_Notas_Faturamento_Venda_Ordem"
                    MsgBox("VENDA ORDEM GERADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
                Case Else
                    MsgBox("IMPORTAÇÃO GERADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            End Select
            ' Codigo_Pesquisado receives the new note key, so the caller can locate the note after
            ' this form closes. The local and shared values are then cleared.
            Codigo_Pesquisado = _codigoNotaFiscal
            _codigoNotaFiscal = String.Empty
            St_Lancamento = String.Empty
            Close()
        Catch ex As Exception
            ' Cancelling is wrapped in its own Try so that a failure while cancelling does not
            ' hide the original exception, which is reported just below.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            ' The report joins the exception message with the method name from reflection and
            ' passes the form name, matching the identifiers given to Busca_Campo_Tabela
            ' throughout.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
