' Turns the pending quotation selected in dgv_Pesquisa into an invoice when the Generate Invoice
' button is clicked. The handler first checks that the quotation is at the final stage of the
' company's situation flowchart and asks for confirmation. It then copies the quotation's items
' into TMP_IMPORTAR_LANCAMENTOS under the current user and opens a transaction. Inside the
' transaction it inserts the invoice header, turns each temporary row into an invoice line, merges
' lines that share a material, and carries over status, discount, freight, other charges,
' installments and volumes. It commits before the invoice screen opens, and any exception triggers
' a rollback attempt and is reported through Trata_Erros.
Partial Public Class frm_Busca_Requisicao_Pendentes
    Inherits System.Windows.Forms.Form

    Private Sub btn_Gerar_Nota_Fiscal_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Nota_Fiscal.Click
        Dim x_Fluxo_Item_Finaliza As String
        Dim x_Fluxo_Item_Ref_Status_Nota_Fiscal As String
        Dim x_Lancamento As Long
        Dim x_Vol As String
        Dim x_Frete As String
        Dim x_Outras As String
        Dim iCont_Itens As Integer
        Dim x_CodMat_FT_Gera_Nota As String = ""
        Dim x_DsMat_FT_Gera_Nota As String = ""
        Dim x_Unidade As String
        Dim x_Qtd_Captada As String
        Dim Rst_Itens As ADODB.Recordset
        Dim Rst_FTMateriais As ADODB.Recordset
        Dim x_SQL As String = ""
        Dim x_Codigo_Pv_Cmp As String
        Dim x_Codigo_Ped_Itens As String
        Dim x_Valor_Unitario As String
        Dim x_Valor_Total As String
        Dim x_Cd_CME As String
        Dim x_Ds_CME As String
        Dim x_Campo_CME As String
        Dim x_Campo_DS_CME As String
        Dim Rst_CME As ADODB.Recordset
        Dim x_UF_Cliente As String
        Dim x_UF_Filial As String
        Dim x_Codigo_Vendedor As String
        Dim x_Material_Agrupamento As String
        Dim x_Itens As String
        Dim x_Nota_Fatura As String
        Dim x_Importa_Lojista As String
        Dim Rst_Agrupa_Lojitens As ADODB.Recordset
        Dim x_Cod_Material As Long
        Dim iAgrupa As Long
        Dim x_NR_Parcela As String
        Dim Rst_Parcelas As ADODB.Recordset

        Try

            ' Each step writes a message to the main form's status bar and calls
            ' Application.DoEvents, so the message is painted while the UI thread is busy with the
            ' database work that follows.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Fluxograma para Faturamento."
            Application.DoEvents()

            '   Verifica se Fluxograma possui itens
            If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) <= 0 Then
                ' A company with no flowchart rows is stopped here, before anything is read or
                ' written, and the status bar goes back to its idle text.
                MsgBox("Fluxograma de Situações de Orçamentos não Configurado!" & vbNewLine &
                       "Processo não Pode Continuar.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                frm_Principal.st_Status.Text = "Pronto."
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Item de Situação de Orçamento."
            Application.DoEvents()

            ' The status code in the selected grid row is mapped to the CD_ITEM it holds in this
            ' company's flowchart, and that position, not the status code itself, is what gets
            ' compared below.
            Dim Item_Situacao_Orcamento As String =
                Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                   Me.Name,
                                   "CD_ITEM",
                                   "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES",
                                   "CD_EMPRESA = " & Codigo_Empresa & " AND CD_STATUS  = " & dgv_Pesquisa.CurrentRow.Cells("CD_STATUS").Value,
                                   "",
                                   "")

            frm_Principal.st_Status.Text = "Aguarde... Buscando Item Finalização Fluxograma do Orçamento."
            Application.DoEvents()

            ' The final stage is taken as the row count minus one, so with five flowchart rows the
            ' quotation must sit at item 4. The Integer result is stored in a String and converted
            ' back with CDbl for the comparison.
            x_Fluxo_Item_Finaliza = Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES",
                                                "CD_EMPRESA = " & Codigo_Empresa) - 1

            frm_Principal.st_Status.Text = "Verificando se Situação Permite Faturamento Fluxograma do Orçamento."
            Application.DoEvents()

            '   Verifica se Ultima Fase do Fluxograma do Orçamento está ativa
            If CDbl(Item_Situacao_Orcamento) <> CDbl(x_Fluxo_Item_Finaliza) Then
                ' The message names the status the user must reach, read from the view for the
                ' item computed above.
                Dim x_Status_Orcamento As String =
                    Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                       Me.Name,
                                       "DS_STATUS",
                                       "SEL_EMPRESAS_FLUXOGRAMA_SITUACOES",
                                       "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM = " & x_Fluxo_Item_Finaliza,
                                       "",
                                       "")
                MsgBox("Status do Orçamento não Permite Gerar Faturamento." & vbNewLine &
                       "Para Faturar o Orçamento Situação deve ser igual à [ " & x_Status_Orcamento & " ]", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' Nothing is written until the user confirms. The dialog shows the quotation number
            ' and client from the current grid row, with Yes as the default button.
            If MsgBox("Confirma Faturar Orçamento Nr.: " & dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value & "?" & vbNewLine & vbNewLine &
                      "CLIENTE: " & dgv_Pesquisa.CurrentRow.Cells("DS_ENTIDADE").Value,
                      vbQuestion + vbYesNo + vbDefaultButton1, My.Application.Info.Title) = vbNo Then Exit Sub

            ' The quotation number is kept in x_Lancamento because the discount, freight and
            ' other-charges lookups in the totals pass use it instead of reading the grid again.
            x_Lancamento = dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value

            frm_Principal.st_Status.Text = "Aguarde... Buscando Número de Volumes."
            Application.DoEvents()

            ' NR_QUANTIDADE of the quotation is the volume count written to the invoice header at
            ' the end, and only when it is a number above zero.
            x_Vol =
                Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                   Me.Name,
                                   "NR_QUANTIDADE",
                                   "TBL_REQUISICAO",
                                   "CD_REQUISICAO = " & dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value,
                                   "",
                                   "")

            frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Outras."
            Application.DoEvents()

            x_Frete =
                Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                   Me.Name,
                                   "VL_FRETE",
                                   "TBL_REQUISICAO",
                                   "CD_REQUISICAO = " & dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value,
                                   "",
                                   "")

            frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Frete."
            Application.DoEvents()

            x_Outras =
                Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                   Me.Name,
                                   "VL_OUTRAS",
                                   "TBL_REQUISICAO",
                                   "CD_REQUISICAO = " & dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value,
                                   "",
                                   "")

            '   Limpa Tabela Temporária
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' The temporary table is shared, so rows are separated by CD_USUARIO. Clearing this
            ' user's rows first keeps rows from an earlier run out of this invoice, and every
            ' later read of the table filters by the same user. This delete and the insert below
            ' run before the transaction starts.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)

            ' Items are copied only when the quotation has any, and each copy gets the quotation
            ' number in both CD_LANCAMENTO and CD_IMPORTACAO. With no items the temporary table
            ' stays empty: the header is still created, both item passes are skipped and no
            ' installments are copied.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Itens do Orçamento."
            Application.DoEvents()

            '   Verifica se há itens a serem importados
            If Busca_Count("TBL_REQUISICAO_ITENS", "CD_REQUISICAO = " & dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value) > 0 Then
                '   Importa Itens para Tabela Temporária
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,                                               CD_ITEM, CD_CME, DS_CME, CD_LOTE, CD_MATERIAL,     CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_IMPORTACAO, AL_ICMS, AL_IPI, PR_REDUCAO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, DS_OBS, CD_TIPO_EMBALAGEM, CD_TIPO_DOCUMENTO, CD_ENTIDADE_VENDA_ORDEM)" &
                                          "SELECT                                " & dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value & ", CD_ITEM, CD_CME, DS_CME, CD_LOTE, CD_MATERIAL, " & Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_REQUISICAO, AL_ICMS, AL_IPI, PR_REDUCAO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, DS_OBS, CD_TIPO_EMBALAGEM, CD_TIPO_DOCUMENTO, CD_ENTIDADE_VENDA_ORDEM FROM DBO.SEL_REQUISICAO_ITENS WHERE CD_REQUISICAO = " & dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value)

            End If

            ' Client-side cursors make RecordCount report the real number of rows, which the code
            ' tests before looping. Rst_FTMateriais is reused for several short queries and is
            ' closed before each reuse.
            Rst_Itens = New ADODB.Recordset With {
                .ActiveConnection = CnBanco,
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            }

            Rst_FTMateriais = New ADODB.Recordset With {
                .ActiveConnection = CnBanco,
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            }

            '   Inicia Transação
            If Transacao_Iniciar(Me) = False Then Exit Sub

            ' Everything from here to the commit before the invoice screen opens runs inside the
            ' transaction. The temporary table load above is outside it and is not rolled back. If
            ' the transaction cannot start, the method leaves without writing an invoice.
            frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Nota Fiscal."
            Application.DoEvents()

            ' The header is built from the quotation row in SEL_REQUISICAO with the logged-in
            ' company, branch and user and status 1. The emission date uses style 112, an
            ' eight-character yyyymmdd string that the ten-character SUBSTRING leaves whole.
            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO (   CD_EMPRESA,             CD_FILIAL,         CD_CLIENTE,   CD_STATUS, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO,     CD_USUARIO,             CD_USUARIOAT,       DT_EMISSAO,                                         DT_CADASTRO, DT_ATUALIZACAO, DS_OBS)" &
                            "SELECT                                " & Codigo_Empresa & ", " & Codigo_Filial & ", CD_ENTIDADE,  1,         CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO, " & Codigo_Usuario & ", " & Codigo_Usuario & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(),   GETDATE(),      DS_OBS + 'Orçamento Nr. ' CD_REQUISICAO FROM DBO.SEL_REQUISICAO WHERE CD_REQUISICAO = " & dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value)

            ' The new invoice number is read back from the table's identity. It is used as
            ' CD_LANCAMENTO for every line, installment and header update below, and the item and
            ' totals passes run only when it is numeric.
            x_Nota_Fatura = Busca_Identity("TBL_NOTAS_FATURAMENTO")

            ' GravarMD5 is called after each write to the invoice tables, every time with a filter
            ' that selects the rows just written.
            GravarMD5($"CD_LANCAMENTO = {x_Nota_Fatura}", "TBL_NOTAS_FATURAMENTO", "")

            ' Resetting x_Importa_Lojista to empty makes the first temporary row differ from it in
            ' the totals pass. If that pass never runs, the value stays empty and the installment
            ' copy is skipped.
            x_Importa_Lojista = ""
            x_SQL = ""

            '   Verifica se o Lançamento foi gerado e importa itens da inscrição
            If IsNumeric(x_Nota_Fatura) Then

                With Rst_Itens
                    ' Ordering by CD_IMPORTACAO fixes the order in which the counter iCont_Itens
                    ' numbers the invoice lines, independent of the temporary CD_ITEM values.
                    x_SQL = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, NR_QUANTIDADE, VL_UNITARIO, DS_MATERIAL, CD_MATERIAL, X_SERVICO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Itens, x_SQL)
                    x_SQL = String.Empty

                    ' With no temporary rows both the line loop and the merge step are skipped,
                    ' leaving a header with no lines.
                    If .RecordCount > 0 Then
                        iCont_Itens = 1
                        .MoveFirst()

                        x_Codigo_Pv_Cmp = ""
                        x_Codigo_Ped_Itens = ""

                        ' The states of the client and of the branch on the new invoice decide,
                        ' for every row, which of the product's fallback nature columns is used.
                        x_UF_Cliente = Busca_UF_Cliente(x_Nota_Fatura)
                        x_UF_Filial = Busca_UF_Filial(x_Nota_Fatura)

                        x_Codigo_Vendedor = ""

                        Rst_CME = New ADODB.Recordset With {
                            .ActiveConnection = CnBanco,
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        }

                        x_Cd_CME = ""
                        x_Ds_CME = ""
                        x_Material_Agrupamento = ""
                        ' The quantity and value holders start at zero and are overwritten for
                        ' each row before its line is written.
                        x_Qtd_Captada = CStr(0)
                        x_Valor_Unitario = CStr(0)
                        x_Valor_Total = CStr(0)

                        '   Busca Produtos e Serviços da Inscrição
                        While Rst_Itens.EOF = False
                            frm_Principal.st_Status.Text = "Aguarde... Natureza Estoque."
                            Application.DoEvents()

                            ' The nature code and text are first taken from the item's own
                            ' temporary row, matched on material, import number, item and user.
                            x_Cd_CME =
                                Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                                   Me.Name,
                                                   "CD_CME",
                                                   "TMP_IMPORTAR_LANCAMENTOS",
                                                   "CD_MATERIAL = " &
                                                                 Rst_Itens.Fields("CD_MATERIAL").Value &
                                                                 " AND CD_IMPORTACAO = " &
                                                                 Rst_Itens.Fields("CD_IMPORTACAO").Value &
                                                                 " AND CD_ITEM = " &
                                                                 Rst_Itens.Fields("CD_ITEM").Value &
                                                                 " AND CD_USUARIO = " & Codigo_Usuario,
                                                   "",
                                                   "")

                            x_Ds_CME =
                                Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                                   Me.Name,
                                                   "DS_CME",
                                                   "TMP_IMPORTAR_LANCAMENTOS",
                                                   "CD_MATERIAL = " &
                                                                 Rst_Itens.Fields("CD_MATERIAL").Value &
                                                                 " AND CD_IMPORTACAO = " &
                                                                 Rst_Itens.Fields("CD_IMPORTACAO").Value &
                                                                 " AND CD_ITEM = " &
                                                                 Rst_Itens.Fields("CD_ITEM").Value &
                                                                 " AND CD_USUARIO = " & Codigo_Usuario,
                                                   "",
                                                   "")

                            '   Sem Natureza no Item, busca no Cadastro do Produto
                            If IsNumeric(x_Cd_CME) = False Then
                                ' When the item has no numeric nature code, the product register
                                ' supplies one. The _DUF columns are used when client and branch
                                ' states are equal, the _FUF columns otherwise, and NULL becomes
                                ' an empty string.
                                With Rst_FTMateriais
                                    If .State = 1 Then .Close()
                                    x_SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Rst_Itens.Fields("CD_MATERIAL").Value & ")"
                                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_FTMateriais, x_SQL)
                                    x_SQL = String.Empty

                                    If x_UF_Cliente = x_UF_Filial Then
                                        If IsDBNull(.Fields("CD_CME_DUF").Value) = False Then
                                            x_Cd_CME = .Fields("CD_CME_DUF").Value
                                        Else
                                            x_Cd_CME = ""
                                        End If
                                        If IsDBNull(.Fields("DS_CME_DUF").Value) = False Then
                                            x_Ds_CME = .Fields("DS_CME_DUF").Value
                                        Else
                                            x_Ds_CME = ""
                                        End If
                                    Else
                                        If IsDBNull(.Fields("CD_CME_FUF").Value) = False Then
                                            x_Cd_CME = .Fields("CD_CME_FUF").Value
                                        Else
                                            x_Cd_CME = ""
                                        End If
                                        If IsDBNull(.Fields("DS_CME_FUF").Value) = False Then
                                            x_Ds_CME = .Fields("DS_CME_FUF").Value
                                        Else
                                            x_Ds_CME = ""
                                        End If
                                    End If

                                    .Close()
                                End With
                            End If

                            '   Verifica se o CME E Descrição do CME foram Configurados
                            If IsNumeric(x_Cd_CME) = False Then
                                Transacao_Cancelar(Me)
                                MsgBox("Natureza do Estoque do Produto: " & Rst_Itens.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine &
                                             "Favor Verificar Configurações.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                                .Close()
                                Rst_Itens = Nothing
                                Exit Sub
                            End If

                            ' Only rows with a numeric CD_IMPORTACAO look up the technical sheet
                            ' product and its ICMS rate. Other rows get a rate of zero.
                            If IsNumeric(Rst_Itens.Fields("CD_IMPORTACAO").Value) Then

                                frm_Principal.st_Status.Text = "Aguarde... Buscando Produto Ficha Técnica."
                                Application.DoEvents()

                                ' The invoiced material is the technical sheet entry of this
                                ' product flagged X_PRODUTO_NF = 1 and X_USADO_PRODUCAO = 0, so an
                                ' invoice line can carry a different material code than the
                                ' quotation item.
                                x_CodMat_FT_Gera_Nota =
                                    Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                                       Me.Name,
                                                       "CD_MATERIAL_FICHA_TECNICA",
                                                       "TBL_MATERIAIS_FICHA_TECNICA",
                                                       "X_PRODUTO_NF = 1 AND X_USADO_PRODUCAO = 0 AND CD_MATERIAL = " & Rst_Itens.Fields("CD_MATERIAL").Value,
                                                       "",
                                                       "")

                                ' A product without such an entry rolls back the transaction and
                                ' stops the method with a message naming the product.
                                If IsNumeric(x_CodMat_FT_Gera_Nota) = False Then
                                    Transacao_Cancelar(Me)
                                    MsgBox("Nenhum Produto configurado para gerar Nota Fiscal na Ficha Técnica do Produto: " &
                                                   Rst_Itens.Fields("DS_MATERIAL").Value & vbNewLine &
                                                   "Favor Verificar a Ficha Técnica do Produto.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                                    Exit Sub
                                Else
                                    If x_CodMat_FT_Gera_Nota = Rst_Itens.Fields("CD_MATERIAL").Value Then
                                    End If
                                End If

                                '   Busca Alíquota de ICMS
                                frm_Principal.st_Status.Text = "Aguarde... Buscando Alíquota ICMS."
                                Application.DoEvents()

                                ' The rate is kept in Aliquota_ICMS, which is declared outside
                                ' this method, and is read when the invoice line is inserted.
                                Aliquota_ICMS = Get_Aliquota_ICMS_Nota(x_CodMat_FT_Gera_Nota,
                                                  x_Nota_Fatura,
                                                  x_Cd_CME,
                                                  False)
                            Else
                                ' "0,00" converts to zero with CDbl and reaches AL_ICMS as 0.
                                Aliquota_ICMS = "0,00"
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor."
                            Application.DoEvents()

                            ' The seller comes from the quotation item with the same CD_ITEM.
                            ' Anything non-numeric becomes the literal NULL inside the SQL text,
                            ' so the column is written as NULL instead of breaking the statement.
                            x_Codigo_Vendedor =
                                Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                                   Me.Name,
                                                   "CD_VENDEDOR",
                                                   "TBL_REQUISICAO_ITENS",
                                                   "CD_REQUISICAO = " &
                                                                 dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value &
                                                                 " AND CD_ITEM = " &
                                                                 Rst_Itens.Fields("CD_ITEM").Value,
                                                   "",
                                                   "")
                            If IsNumeric(x_Codigo_Vendedor) = False Then x_Codigo_Vendedor = "NULL"

                            '   Verifica se há FT..     
                            frm_Principal.st_Status.Text = "Aguarde... Buscando Valores da Ficha Técnica."
                            Application.DoEvents()

                            With Rst_FTMateriais
                                If .State = 1 Then .Close()
                                ' Description and unit come from the technical sheet entry.
                                ' Quantity and unit price come from the quotation item, and the
                                ' total is their product, so 3 units at 12.50 give 37.50.
                                x_SQL = "SELECT NR_QUANTIDADE, VL_CUSTO, DS_MATERIAL_FICHA_TECNICA, DS_UNIDADE FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE (CD_MATERIAL = " & Rst_Itens.Fields("CD_MATERIAL").Value & ") AND X_USADO_PRODUCAO = 0 AND (CD_MATERIAL_FICHA_TECNICA = " & x_CodMat_FT_Gera_Nota & ")"
                                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_FTMateriais, x_SQL)
                                x_SQL = String.Empty

                                x_Campo_DS_CME = .Fields("DS_MATERIAL_FICHA_TECNICA").Value
                                x_Unidade = .Fields("DS_UNIDADE").Value
                                x_Qtd_Captada = Rst_Itens.Fields("NR_QUANTIDADE").Value
                                x_Valor_Unitario = CDbl(Rst_Itens.Fields("VL_UNITARIO").Value)
                                ' Both operands are strings. Visual Basic converts them to Double
                                ' for the multiplication and stores the result back as a string.
                                x_Valor_Total = x_Qtd_Captada * x_Valor_Unitario
                                .Close()
                            End With

                            '   Grava Itens
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                            Application.DoEvents()

                            ' Numbers pass through CDbl and then have commas replaced by periods,
                            ' so a value the current culture formats as 37,5 reaches SQL as 37.5.
                            ' Text values have single quotes doubled. Packaging, lot, reduction,
                            ' IPI rate, notes and sale-to-order entity are copied from this user's
                            ' temporary row with the same CD_ITEM.
                            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS (CD_LANCAMENTO,          CD_ITEM,         CD_VENDEDOR,          CD_MATERIAL,               CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,      CD_TIPO_EMBALAGEM, CD_LOTE,     NR_QUANTIDADE,                                        AL_ICMS,                                    PR_REDUCAO, AL_IPI,     VL_UNITARIO,                                        VL_TOTAL,                                         DS_MATERIAL,                DS_UNIDADE,                    DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO, CD_ENTIDADE_VENDA_ORDEM)" &
                "SELECT                                   " & x_Nota_Fatura & ", " & iCont_Itens & ", " & x_Codigo_Vendedor & ", " & x_CodMat_FT_Gera_Nota & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & x_Cd_CME & ", '" & Replace(x_Ds_CME, "'", "''") & "', CD_TIPO_EMBALAGEM, CD_LOTE, " & Replace(CDbl(x_Qtd_Captada), ",", ".") & ", " & Replace(CDbl(Aliquota_ICMS), ",", ".") & ", PR_REDUCAO, AL_IPI, " & Replace(CDbl(x_Valor_Unitario), ",", ".") & ", " & Replace(CDbl(x_Valor_Total), ",", ".") & ", '" & Replace(x_Campo_DS_CME, "'", "''") & "', '" & Replace(x_Unidade, "'", "''") & "', DS_OBS,                GETDATE(),      CD_ENTIDADE_VENDA_ORDEM " &
                                                              "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                                              "WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & Rst_Itens.Fields("CD_ITEM").Value)

                            ' The hash call selects the line by invoice and by the counter value
                            ' just written as CD_ITEM.
                            GravarMD5($"CD_LANCAMENTO = {x_Nota_Fatura} AND CD_ITEM = {iCont_Itens}", "TBL_NOTAS_FATURAMENTO_ITENS", "")

                            Application.DoEvents()
                            ' The counter advances once per temporary row, so invoice lines are
                            ' numbered 1, 2, 3 and so on in reading order.
                            iCont_Itens = iCont_Itens + 1
                            .MoveNext()

                        End While

                        '   Agrupar Itens Duplicados
                        frm_Principal.st_Status.Text = "Aguarde... Verificando Agrupamento."
                        Application.DoEvents()

                        Dim Rst_Itens_SEL As New ADODB.Recordset
                        Dim Cd_Material_SEL As Long = 0

                        With Rst_Itens_SEL
                            .ActiveConnection = CnBanco
                            ' CursorLocation 3 is adUseClient, the same setting given by name to
                            ' the recordsets above.
                            .CursorLocation = 3

                            If .State = 1 Then .Close()
                            ' One row per invoice line, ordered by material, carrying its
                            ' material's totals: quantities are summed and the unit price is a
                            ' plain average of the line prices, not weighted by quantity. For
                            ' example, lines of 2 at 5.00 and 3 at 7.00 give quantity 5 and price
                            ' 6.00, so the total becomes 30.00.
                            x_SQL = "SELECT I.CD_ITEM, I.CD_MATERIAL, G.NR_QUANTIDADE, G.VL_UNITARIO FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS I INNER JOIN (SELECT CD_MATERIAL, SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, SUM(VL_UNITARIO) / COUNT(CD_MATERIAL) AS VL_UNITARIO FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS WHERE (CD_LANCAMENTO = " & x_Nota_Fatura & ") GROUP BY CD_MATERIAL) G ON G.CD_MATERIAL = I.CD_MATERIAL WHERE (I.CD_LANCAMENTO = " & x_Nota_Fatura & ") ORDER BY I.CD_MATERIAL, I.CD_ITEM"
                            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Itens_SEL, x_SQL)
                            x_SQL = String.Empty

                            ' The query's totals are computed once, before the loop, from the
                            ' lines as inserted. The updates below therefore keep writing the same
                            ' figures even after rows are deleted.
                            If .RecordCount <> 0 Then

                                While .EOF = False

                                    ' Cd_Material_SEL holds the previous row's material and starts
                                    ' at 0, so the first row of each material is left alone and
                                    ' each later row of it triggers the merge. For material 10 on
                                    ' items 1 and 3, item 1 is kept and item 3 is folded into it
                                    ' and deleted.
                                    If Cd_Material_SEL <> 0 _
                                            And Cd_Material_SEL = .Fields("CD_MATERIAL").Value Then

                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Agrupamento."
                                        Application.DoEvents()

                                        ' Every remaining line of the material gets the summed
                                        ' quantity, the averaged price and their product as its
                                        ' total, so the kept line ends up with the merged figures.
                                        ' Lines are not renumbered, so CD_ITEM can have gaps after
                                        ' this step.
                                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS " &
                                                        "SET NR_QUANTIDADE = " & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " &
                                                            "VL_UNITARIO = " & Replace(CDbl(.Fields("VL_UNITARIO").Value), ",", ".") & ", " &
                                                            "VL_TOTAL = " & Replace(CDbl(.Fields("NR_QUANTIDADE").Value) * CDbl(.Fields("VL_UNITARIO").Value), ",", ".") & " " &
                                                        "WHERE CD_LANCAMENTO = " & x_Nota_Fatura & " " &
                                                            "AND CD_MATERIAL = " & .Fields("CD_MATERIAL").Value)

                                        ' The hash call covers all lines of the material, since
                                        ' the update above touched each of them.
                                        GravarMD5($"CD_LANCAMENTO = {x_Nota_Fatura} AND CD_MATERIAL = {Rst_Itens_SEL.Fields("CD_MATERIAL").Value}", "TBL_NOTAS_FATURAMENTO_ITENS", "")

                                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Produto Duplicado."
                                        Application.DoEvents()

                                        ' This removes the line whose CD_ITEM equals this row's
                                        ' CD_ITEM. The remaining lines of the material keep the
                                        ' merged values.
                                        CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS " &
                                                        "WHERE CD_LANCAMENTO = " & x_Nota_Fatura &
                                                            " AND CD_MATERIAL = " & .Fields("CD_MATERIAL").Value &
                                                            " AND CD_ITEM = " & .Fields("CD_ITEM").Value)
                                    End If

                                    ' This is set after the check, so the next row is always
                                    ' compared with the material of the row just processed.
                                    Cd_Material_SEL = CLng(.Fields("CD_MATERIAL").Value)

                                    .MoveNext()

                                End While

                            End If

                            .Close()
                        End With
                    End If
                End With

                With Rst_Itens
                    If .State = 1 Then .Close()
                    ' The temporary rows are read again, this time to carry quotation-level data
                    ' to the header once per distinct CD_IMPORTACAO. The ordering keeps equal
                    ' values next to each other.
                    x_SQL = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, NR_QUANTIDADE, DS_MATERIAL, CD_MATERIAL, X_SERVICO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Itens, x_SQL)
                    x_SQL = String.Empty

                    If .RecordCount > 0 Then
                        Dim x_Valor_Desconto_Importa_Lojista As String = ""

                        .MoveFirst()

                        '   Atualiza Valores de Desconto, Frete e Outras Despesas
                        While .EOF = False

                            '   Busca Valor de Desconto da Inscrição
                            If x_Importa_Lojista <> .Fields("CD_IMPORTACAO").Value.ToString() Then
                                ' Every row loaded above carries the selected quotation number, so
                                ' this block runs once per invoice. x_Importa_Lojista keeps that
                                ' number for the status update and for the installment step.
                                x_Importa_Lojista = .Fields("CD_IMPORTACAO").Value

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Situação do Orçamento."
                                Application.DoEvents()

                                '   Verifica se há Fluxograma
                                If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) > 0 Then

                                    frm_Principal.st_Status.Text = "Buscando Item Finalização Fluxograma do Orçamento."
                                    Application.DoEvents()

                                    ' With a flowchart, the quotation's new status is the one at
                                    ' the highest CD_ITEM minus one. With a highest item of 6, the
                                    ' status at item 5 is used.
                                    Dim x_Fluxograma_Item_Finaliza_Orcamento As String =
                                        Busca_MaxItem("CD_ITEM",
                                                      "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES",
                                                      "CD_EMPRESA = " & Codigo_Empresa) - 1

                                    frm_Principal.st_Status.Text = "Buscando Situação Finalização Fluxograma do Orçamento."
                                    Application.DoEvents()

                                    Dim x_Fluxograma_Situação As String =
                                    Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                                       Me.Name,
                                                       "CD_STATUS",
                                                       "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES",
                                                       "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM  = " & x_Fluxograma_Item_Finaliza_Orcamento,
                                                       "",
                                                       "")

                                    frm_Principal.st_Status.Text = "Buscando Fluxograma para Faturamento do Orçamento."
                                    Application.DoEvents()

                                    ' The quotation to update is identified by the import number
                                    ' held in x_Importa_Lojista.
                                    CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO SET CD_STATUS = " & x_Fluxograma_Situação & " WHERE CD_REQUISICAO = " & x_Importa_Lojista)

                                Else

                                    frm_Principal.st_Status.Text = "Buscando Situação de Finalização."
                                    Application.DoEvents()

                                    '   Verifica se há Situação de Finalização Configurado
                                    If Busca_Count("TBL_STATUS_ORDEM_SERVICO", "X_FINALIZACAO = 1") <= 0 Then
                                        Transacao_Cancelar(Me)
                                        MsgBox("Nenhuma Situação de de Finalização Configurado!" & vbNewLine &
                                               "Verifique o Cadastro de Situação.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                                        Exit Sub
                                    End If

                                    Dim x_Situacao_Nf As String =
                                    Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                                       Me.Name,
                                                       "CD_STATUS",
                                                       "TBL_STATUS_ORDEM_SERVICO",
                                                       "X_FINALIZACAO = 1",
                                                       "",
                                                       "")

                                    CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO SET CD_STATUS = " & x_Situacao_Nf & " WHERE CD_REQUISICAO = " & x_Importa_Lojista)

                                End If

                                '   Busca Valor de Desconto
                                frm_Principal.st_Status.Text = "Aguarde... Buscando Valor do Desconto."
                                Application.DoEvents()

                                ' Discount, freight and other charges are read from the quotation
                                ' in x_Lancamento. Each is added to the header's current value
                                ' only when it is numeric and above zero, so a discount of 15,00
                                ' raises VL_DESCONTO by 15.
                                x_Valor_Desconto_Importa_Lojista =
                                Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                                    Me.Name,
                                                    "VL_DESCONTO",
                                                    "TBL_REQUISICAO",
                                                    "CD_REQUISICAO = " & x_Lancamento,
                                                    "",
                                                    "")

                                If IsNumeric(x_Valor_Desconto_Importa_Lojista) Then
                                    If CDbl(x_Valor_Desconto_Importa_Lojista) > 0 Then
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor do Desconto."
                                        Application.DoEvents()

                                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_DESCONTO = VL_DESCONTO + " & Replace(CDbl(x_Valor_Desconto_Importa_Lojista), ",", ".") & " WHERE CD_LANCAMENTO = " & x_Nota_Fatura)
                                    End If
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Buscando Valor do Frete."
                                Application.DoEvents()

                                x_Frete =
                                    Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                                       Me.Name,
                                                       "VL_FRETE",
                                                       "TBL_REQUISICAO",
                                                       "CD_REQUISICAO = " & x_Lancamento,
                                                       "",
                                                       "")

                                If IsNumeric(x_Frete) Then
                                    If CDbl(x_Frete) > 0 Then
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor do Frete."
                                        Application.DoEvents()

                                        ' Adding to the existing value, rather than overwriting
                                        ' it, keeps the header total cumulative if this block runs
                                        ' for more than one import number.
                                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_FRETE = VL_FRETE + " & Replace(CDbl(x_Frete), ",", ".") & " WHERE CD_LANCAMENTO = " & x_Nota_Fatura)
                                    End If
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Buscando Outros Valores."
                                Application.DoEvents()

                                '   Busca Outras Despesas
                                x_Outras =
                                    Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                                       Me.Name,
                                                       "VL_OUTRAS",
                                                       "TBL_REQUISICAO",
                                                       "CD_REQUISICAO = " & x_Lancamento,
                                                       "",
                                                       "")

                                If IsNumeric(x_Outras) Then
                                    If CDbl(x_Outras) > 0 Then
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Outros Valores."
                                        Application.DoEvents()

                                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_OUTRAS = VL_OUTRAS + " & Replace(CDbl(x_Outras), ",", ".") & " WHERE CD_LANCAMENTO = " & x_Nota_Fatura)

                                    End If

                                End If

                                ' The import number is appended to the header notes, with a space
                                ' on each side.
                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + ' " & x_Importa_Lojista & " ' WHERE CD_LANCAMENTO = " & x_Nota_Fatura)

                            End If
                            .MoveNext()
                        End While

                        ' A single hash call for the header follows all of its total and note
                        ' changes in this pass.
                        GravarMD5($"CD_LANCAMENTO = {x_Nota_Fatura}", "TBL_NOTAS_FATURAMENTO", "")

                    End If
                End With

            End If

            '   Gera Parcelas
            If IsNumeric(x_Importa_Lojista) Then

                ' Installments are copied only when the totals pass ran, because that pass is what
                ' left the quotation number in x_Importa_Lojista.
                frm_Principal.st_Status.Text = "Aguarde... Verificando Parcelas."
                Application.DoEvents()

                Rst_Parcelas = New ADODB.Recordset
                With Rst_Parcelas
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    x_SQL = "SELECT * FROM DBO.TBL_REQUISICAO_PARCELAS WHERE (CD_REQUISICAO = " & x_Importa_Lojista & ")"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Parcelas, x_SQL)
                    x_SQL = String.Empty

                    If .RecordCount > 0 Then

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
                        Application.DoEvents()

                        .MoveFirst()

                        While .EOF = False
                            ' Each quotation installment becomes an invoice installment. An empty
                            ' carteira becomes NULL, the due date is formatted yyyy-MM-dd and
                            ' converted with style 102, and amounts have comma decimals replaced
                            ' by periods.
                            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_PARCELAS (    CD_LANCAMENTO,          CD_USUARIO,             CD_USUARIOAT,       DT_ATUALIZACAO, CD_CARTEIRA,                                                                                NR_PARCELA,                     DT_VENCIMENTO,                                                                                     VL_PARCELA,                                             VL_PARCELA_MOEDA)" &
                                            "VALUES                                         (" & x_Nota_Fatura & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", GETDATE(),  " & IIf(IsDBNull(.Fields("CD_CARTEIRA").Value), "NULL", .Fields("CD_CARTEIRA").Value) & ", " & .Fields("NR_PARCELA").Value & ", CONVERT(DATETIME, '" & Format(CDate(.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " & Replace(.Fields("VL_PARCELA").Value, ",", ".") & ", " & Replace(.Fields("VL_PARCELA_MOEDA").Value, ",", ".") & ")")

                            Application.DoEvents()
                            .MoveNext()
                        End While

                    End If
                    .Close()
                End With
                Rst_Parcelas = Nothing

            End If

            '   Atualiza Volumes
            If IsNumeric(x_Vol) AndAlso CDbl(x_Vol) > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Outros Valores/Volumes."
                Application.DoEvents()

                ' The volume count replaces the header's NR_QUANTIDADE, with the same
                ' comma-to-period conversion used for the other numbers.
                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_QUANTIDADE = " & Replace(CDbl(x_Vol), ",", ".") & " WHERE CD_LANCAMENTO = " & x_Nota_Fatura)

                GravarMD5($"CD_LANCAMENTO = {x_Nota_Fatura}", "TBL_NOTAS_FATURAMENTO", "")

            End If

            ' The commit comes before the invoice screen opens. If it fails, the method leaves
            ' without showing the screen or the success message.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            ' frm_Nome is set to CHAMOU_CADASTRO just before frm_Notas_Faturamento is centred
            ' inside the main MDI window.
            Variaveis.frm_Nome = "CHAMOU_CADASTRO"

            CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 0)

            MsgBox("NOTA FISCAL GERADA COM SUCESSO!" & vbNewLine & "Lançamento Número: " & x_Nota_Fatura, vbInformation + vbOKOnly, My.Application.Info.Title)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' The rollback has its own Try and its errors are discarded. An exception raised
            ' before the transaction started, or after it ended, therefore still reaches
            ' Trata_Erros with the original message.
            Try

                Transacao_Cancelar(Me)

            Catch

            End Try

            ' The reported text appends this method's name to the exception message, and the form
            ' name is passed alongside it.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
