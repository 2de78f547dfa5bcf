' Turns quotation rows staged per user in TMP_IMPORTAR_LANCAMENTOS into a purchase order.
' Gera_Ordem_Compra validates the header fields and the grid selection, then writes the grid
' choices back into the staged rows. It inserts the order header from the quotation and copies
' each staged row into order items, cost-center splits and partial-import records. Finally it runs
' the tax and total procedures, adds freight and other expenses from each source quotation, and
' marks quotations that still have unconverted quantity. The staged rows filtered by CD_USUARIO =
' Codigo_Usuario link the grid to every SQL step, so they must be adjusted before the order is
' built.
Imports System.Data.OleDb
Imports ADODB
Imports dalroLor.ConexaoBd
Imports dalroLor.Procedures
Imports dalroLor.Funcoes
Imports dalroLor.frm_Principal
Imports dalroLor.Variaveis
Imports dalroLor.var_Global_bll
Imports dalroLor.Constantes

Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

#Region "Rotinas"

    ''' <summary>
    ''' Every SQL statement runs straight on CnBanco as it is reached. An exception halfway leaves
    ''' the earlier inserts and updates in the database, and the Catch only reports through
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Gera_Ordem_Compra()
        Try
            ' With no numeric quotation code in lbl_Codigo there is nothing to import, so the
            ' routine leaves without any message.
            If Not IsNumeric(lbl_Codigo.Text) Then Exit Sub
            ' These three checks do not exit. They only flag their controls, so that every missing
            ' field is marked at once before the combined check below.
            If Not IsNumeric(txt_Carteira.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_FrPagto.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Frete.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Verifica_ErrorProvider looks at all the flags set above in one pass. Seta_Foco_Erro
            ' then moves focus to a flagged control, so the user can correct it before trying
            ' again.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Loading_Inicia(False)

            ' EndEdit commits the cell being typed in. Without it, the X_GERAR or
            ' NR_QUANTIDADE_FATURAR value in that cell would be missing from the checks and the
            ' SQL below.
            dgv_Detalhamento.EndEdit()

            Dim cb_Detalhe As New OleDbCommandBuilder(Dt_Adapter)

            Ds_Pesquisa.Tables(0).GetChanges()

            ' The same index is reused by every grid loop in this routine.
            Dim linha As Integer = 0
            ' Multa starts True, which selects the header insert that links CD_COTACAO and copies
            ' the quotation's ICMS/IPI totals. It only turns False in partial mode, when some grid
            ' row's CD_LANCAMENTO differs from lbl_Codigo.Text.
            Dim Multa As Boolean = True

            ' In partial mode at least one row must be ticked, and each ticked row needs enough
            ' remaining quantity. Example: quantity 10, already billed 6, to bill 5 gives 10 < 11,
            ' so Sem_Saldo blocks the import; to bill 4 gives 10 < 10, which is false, so the
            ' import is allowed.
            If cmb_Importar_Parcial.Text = "Sim" Then
                Dim Selecionados As Boolean = False
                Dim Sem_Saldo As Boolean = False

                For linha = 0 To dgv_Detalhamento.RowCount - 1
                    If dgv_Detalhamento.Rows(linha).Cells("X_GERAR").Value = True Then
                        Selecionados = True
                        'VERIFICA SE TEM SALDO A IMPORTAR
                        If dgv_Detalhamento.Rows(linha).Cells("NR_QUANTIDADE").Value < dgv_Detalhamento.Rows(linha).Cells("NR_QUANTIDADE_FATURADA").Value + dgv_Detalhamento.Rows(linha).Cells("NR_QUANTIDADE_FATURAR").Value Then
                            Sem_Saldo = True
                        End If
                    End If
                Next

                ' The empty-selection message is checked first, so it takes precedence over the
                ' balance message.
                If Selecionados = False Then
                    MsgBox("Selecione a linha que deseja gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                If Sem_Saldo Then
                    MsgBox("Valor a faturar é maior que valor orçado. Verifique.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            Else
                ' In full mode, any row with billed quantity above zero shows that the quotation
                ' was already partly converted into an earlier order.
                Dim Tem_Gerado As Boolean = False

                For linha = 0 To dgv_Detalhamento.RowCount - 1
                    If dgv_Detalhamento.Rows(linha).Cells("NR_QUANTIDADE_FATURADA").Value > 0 Then
                        Tem_Gerado = True
                    End If
                Next

                If Tem_Gerado Then
                    ' The question defaults to No. Yes switches the combo to "Sim" and ticks every
                    ' row, so the remainder goes through the partial path below: quantity
                    ' trimming, quotation balance updates and partial records.
                    If MsgBox("Orçamento com itens já gerados parcialmente. Gerar restantes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                        Exit Sub
                    Else
                        'MARCO TODOS COMO GERAR, POIS SELECIONOU GERAR RESTANTES
                        cmb_Importar_Parcial.Text = "Sim"

                        For linha = 0 To dgv_Detalhamento.RowCount - 1
                            dgv_Detalhamento.Rows(linha).Cells("X_GERAR").Value = True
                        Next
                    End If
                End If
            End If

            ' This is the last exit before any database write. After confirmation, the staged rows
            ' and order tables are changed step by step.
            If MsgBox("Confirma Importação da Ordem de Compra?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' Here the grid choices are pushed into the staged rows. Rows not ticked, or with no
            ' positive quantity to bill, are deleted. The rest get NR_QUANTIDADE = quantity billed
            ' now and NR_QUANTIDADE_CONVERTIDA = cumulative billed. Example: billed 6 and to bill
            ' 4 gives NR_QUANTIDADE 4 and CONVERTIDA 10.
            If cmb_Importar_Parcial.Text = "Sim" Then
                st_Pesquisa.Text = "Aguarde... Atualizando dados para geração."

                ' DoEvents lets the status text repaint. It also lets the form process other user
                ' input while the import runs.
                Application.DoEvents()

                'AJUSTO A QUANTIDADE DOS ITENS A IMPORTAR
                For linha = 0 To dgv_Detalhamento.RowCount - 1
                    ' "Not ... > 0" covers zero as well as negative quantities to bill.
                    If dgv_Detalhamento.Rows(linha).Cells("X_GERAR").Value = False Or Not dgv_Detalhamento.Rows(linha).Cells("NR_QUANTIDADE_FATURAR").Value > 0 Then
                        Dim Cd_Item_Excluir As Long = CLng(dgv_Detalhamento.Rows(linha).Cells("CD_ITEM").Value)
                        ' InvariantCulture keeps numbers in a form SQL accepts, whatever the
                        ' Windows locale is.
                        CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_ITEM = " & Cd_Item_Excluir.ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND CD_USUARIO = " & Codigo_Usuario)
                    Else
                        Dim Cd_Item_Atualizar As Long = CLng(dgv_Detalhamento.Rows(linha).Cells("CD_ITEM").Value)
                        Dim Qtd_Faturar As Decimal = CDec(dgv_Detalhamento.Rows(linha).Cells("NR_QUANTIDADE_FATURAR").Value)
                        Dim Qtd_Faturada As Decimal = CDec(dgv_Detalhamento.Rows(linha).Cells("NR_QUANTIDADE_FATURADA").Value)
                        ' The cumulative value written here is read back later, when the matching
                        ' quotation item's NR_QUANTIDADE_CONVERTIDA is updated.
                        CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET NR_QUANTIDADE = " & Qtd_Faturar.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", NR_QUANTIDADE_CONVERTIDA = " & (Qtd_Faturada + Qtd_Faturar).ToString(System.Globalization.CultureInfo.InvariantCulture) & " WHERE CD_ITEM = " & Cd_Item_Atualizar.ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND CD_USUARIO = " & Codigo_Usuario)
                    End If

                    'MARCA PARA GERAR OC EM DEFINITIVO SE IMPORTAR TODOS OS ITENS
                    If lbl_Codigo.Text <> dgv_Detalhamento.Rows(linha).Cells("CD_LANCAMENTO").Value Then
                        ' A single staged row from a quotation other than lbl_Codigo is enough to
                        ' switch to the header without CD_COTACAO.
                        Multa = False
                    End If
                Next
            End If

            ' The order header is built from TBL_COMPRAS_COTACAO filtered by lbl_Codigo.Text, not
            ' from the grid.
            st_Pesquisa.Text = "Aguarde... Gerando Dados Ordem de Compra."

            Application.DoEvents()

            ' Only index 0 has a branch. Any other selection inserts no header here, and the steps
            ' below still run.
            Select Case cmb_Tipo.SelectedIndex
                Case 0 'COMPRA
                    ' Both inserts take payment form, portfolio and freight codes from the
                    ' textboxes. The buyer defaults to the user's DS_LOGIN, with single quotes
                    ' doubled to fit the SQL literal. The carrier becomes NULL when its box is
                    ' blank. Only the Multa branch also fills CD_COTACAO and the ICMS/IPI values
                    ' and bases.
                    If Multa Then
                        CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_ORDEM_COMPRA (CD_FILIAL, CD_EMPRESA, CD_ENTIDADE,   CD_PRAZO_ENTREGA,               CD_ORIGEM_DADOS, CD_STATUS,     CD_FORMA_PAGAMENTO,          CD_CARTEIRA,                  CD_FRETE,                  CD_USUARIO,             CD_USUARIOAT,           CD_COTACAO,             DS_COMPRADOR,                                                                                                            CD_TRANSPORTADOR,                                                                 CD_MOEDA, VL_COTACAO, DT_EMISSAO, DS_IMPOSTOS, DS_OBS, DS_REFERENTE,  DS_ATENCAO,                                                          Vl_ICMS, Vl_IPI,VL_BASE_ICMS,VL_BASE_ICMS_SUBST,Vl_ICMS_SUBST)SELECT                                    CD_FILIAL, CD_EMPRESA, CD_FORNECEDOR, ISNULL(CD_PRAZO_ENTREGA, NULL), 28,              1,         " & CLng(txt_FrPagto.Text) & ", " & CLng(txt_Carteira.Text) & ", " & CLng(txt_Frete.Text) & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & lbl_Codigo.Text & ", ISNULL(DS_COMPRADOR, '" & Replace(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_LOGIN", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", ""), "'", "''") & "'), " & If(Trim(txt_Transportador.Text) = "", "NULL", CStr(CLng(txt_Transportador.Text))) & ", CD_MOEDA, VL_COTACAO, GETDATE(),  DS_IMPOSTOS, DS_OBS, DS_REFERENTE, 'Sr.', Vl_ICMS, Vl_IPI,VL_BASE_ICMS,VL_BASE_ICMS_SUBST,Vl_ICMS_SUBST FROM DBO.TBL_COMPRAS_COTACAO WHERE CD_COTACAO = " & lbl_Codigo.Text)
                    Else
                        'COMPRA PARCIAL NOVO - COTACAO EM ABERTO
                        CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_ORDEM_COMPRA (CD_FILIAL, CD_EMPRESA, CD_ENTIDADE,   CD_PRAZO_ENTREGA,               CD_ORIGEM_DADOS, CD_STATUS,     CD_FORMA_PAGAMENTO,          CD_CARTEIRA,                  CD_FRETE,                  CD_USUARIO,             CD_USUARIOAT,       DS_COMPRADOR,                                                                                                            CD_TRANSPORTADOR,                                                                 CD_MOEDA, VL_COTACAO, DT_EMISSAO, DS_IMPOSTOS, DS_OBS, DS_REFERENTE,  DS_ATENCAO)SELECT                                    CD_FILIAL, CD_EMPRESA, CD_FORNECEDOR, ISNULL(CD_PRAZO_ENTREGA, NULL), 28,              1,         " & CLng(txt_FrPagto.Text) & ", " & CLng(txt_Carteira.Text) & ", " & CLng(txt_Frete.Text) & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", ISNULL(DS_COMPRADOR, '" & Replace(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_LOGIN", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", ""), "'", "''") & "'), " & If(Trim(txt_Transportador.Text) = "", "NULL", CStr(CLng(txt_Transportador.Text))) & ", CD_MOEDA, VL_COTACAO, GETDATE(),  DS_IMPOSTOS, DS_OBS, DS_REFERENTE, 'Sr.' FROM DBO.TBL_COMPRAS_COTACAO WHERE CD_COTACAO = " & lbl_Codigo.Text)
                    End If
            End Select
            Dim Pesquisa_SQL As String = ""
            ' Busca_Identity returns the key of the header just inserted, and everything below
            ' keys on it. This call must therefore directly follow the insert. A non-numeric
            ' result skips the item copy and the tax step.
            Dim Cd_Ordem As String = Busca_Identity("TBL_COMPRAS_ORDEM_COMPRA")
            Dim Cd_Importacao As String = ""
            Dim Vl_Frete As String = ""
            Dim Vl_Freteap As String = ""
            ' These three strings hold the quotation values as Busca_Campo_Tabela returns them.
            ' They are tested with IsNumeric before use.
            Dim Vl_Outras As String = ""

            If IsNumeric(Cd_Ordem) Then

                Dim Rst_Importar As New ADODB.Recordset
                With Rst_Importar
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO return a real RecordCount, which the test
                    ' below relies on. A server cursor can report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' Ordering by CD_IMPORTACAO keeps rows from the same quotation together. The
                ' Cd_Importacao change test then runs the status and freight step once per
                ' quotation.
                Pesquisa_SQL = "SELECT CD_LANCAMENTO, CD_ITEM, DS_OBS, CD_IMPORTACAO, CD_MATERIAL, NR_QUANTIDADE, CD_CENTRO_CUSTO,VL_CUSTO, VL_TOTAL, CD_CONTA_GERENCIAL  FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO, CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Importar, Pesquisa_SQL)
                Pesquisa_SQL = String.Empty

                If Rst_Importar.RecordCount > 0 Then
                    ' Seq numbers the order items 1, 2, 3… in read order, independent of the
                    ' staged CD_ITEM. The same number keys the cost split rows.
                    Dim Seq As Integer = 1
                    Rst_Importar.MoveFirst()

                    'ATUALIZA O CODIGO DO CME PARA O ORIGINAL
                    Call AtualizarCodigoCmeLancamentos()

                    Do While Not Rst_Importar.EOF

                        st_Pesquisa.Text = "Aguarde... Gravando Itens."

                        Application.DoEvents()

                        ' Each staged row is copied by CD_ITEM into one order item, with Seq as
                        ' its item number. In partial mode NR_QUANTIDADE is already the trimmed
                        ' quantity to bill.
                        CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS (CD_ORDEM_COMPRA,          CD_ITEM,     CD_MATERIAL,     CD_USUARIO,             CD_USUARIOAT,       AL_ICMS, AL_ICMS_SUBST, VL_ICMS_SUBST, VL_BASE_ICMS_SUBST, NR_MARGEM_SITUACAO_TRIBUTARIA, AL_IPI, PR_REDUCAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, PR_PIS, PR_COFINS, VL_CUSTO, DS_OBS, DS_MATERIAL, DS_UNIDADE, CD_CENTRO_CUSTO, CD_CONTA_GERENCIAL, Vl_ICMS, Vl_IPI,VL_BASE_ICMS,CD_CME,VL_BASE_IPI)SELECT                                      " & Cd_Ordem & ", " & Seq & ", CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", AL_ICMS, AL_ICMS_SUBST, VL_ICMS_SUBST, VL_BASE_ICMS_SUBST, NR_MARGEM_SITUACAO_TRIBUTARIA, AL_IPI, PR_REDUCAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, PR_PIS, PR_COFINS, VL_CUSTO, DS_OBS, DS_MATERIAL, DS_UNIDADE, CD_CENTRO_CUSTO, CD_CONTA_GERENCIAL, Vl_ICMS, Vl_IPI,VL_BASE_ICMS,CD_CME,VL_BASE_IPI FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & Rst_Importar.Fields("CD_ITEM").Value & "")

                        If cmb_Importar_Parcial.Text = "Sim" Then
                            ' The quotation item takes the cumulative converted quantity from
                            ' staging. The match is on CD_COTACAO and CD_MATERIAL, so every item
                            ' of that quotation with the same material gets the value.
                            CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_COTACAO_ITENS SET NR_QUANTIDADE_CONVERTIDA = (SELECT NR_QUANTIDADE_CONVERTIDA FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_LANCAMENTO = " & Rst_Importar.Fields("CD_LANCAMENTO").Value & "AND CD_ITEM = " & Rst_Importar.Fields("CD_ITEM").Value & ") WHERE CD_COTACAO = " & Rst_Importar.Fields("CD_LANCAMENTO").Value & " AND CD_MATERIAL = " & Rst_Importar.Fields("CD_MATERIAL").Value)
                        End If

                        'INCLUI OS ITENS DESTA COMPRA PARCIAL OU NOVA COMPRA PARCIAL EM ABERTO
                        If cmb_Importar_Parcial.Text = "Sim" Or Not Multa Then
                            ' This records how much of each quotation and material went into this
                            ' order. Comma is replaced by dot so the quantity forms a SQL number.
                            CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_ORDEM_COMPRA_COTACAO_PARCIAL (CD_ORDEM_COMPRA,                                  CD_COTACAO,                                             CD_MATERIAL,                                          NR_QUANTIDADE)VALUES (" & Cd_Ordem & ", " & Rst_Importar.Fields("CD_LANCAMENTO").Value & ", " & Rst_Importar.Fields("CD_MATERIAL").Value & ", " & Replace(CStr(Rst_Importar.Fields("NR_QUANTIDADE").Value), ",", ".") & ")")
                        End If

                        'INCLUSÃO DE CENTRO DE CUSTO
                        If Not IsDBNull(Rst_Importar.Fields("CD_CENTRO_CUSTO").Value) Then
                            ' A cost-center split is written only when the staged row has a cost
                            ' center. It is a single row at 100 percent of VL_TOTAL, keyed by the
                            ' order code and Seq, with the form name as origin.
                            CnBanco.Execute("INSERT INTO dbo.TBL_CUSTOS_DESDOBRADOS ( CD_LANCAMENTO,      CD_ORIGEM,    CD_ITEM,       DS_NOME_FORMULARIO, CD_USUARIO,             CD_USUARIOAT,          CD_EMPRESA,             CD_CENTRO_CUSTO,                                 DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL , VL_CUSTO,                                                                            DT_ATUALIZACAO,  DT_CADASTRO, DT_PAGAMENTO,    CD_CONTA_GERENCIAL,                                           DT_EMISSAO,     DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF, CD_VEICULO, CD_OBRA) " &
                                       $"VALUES(								                {Cd_Ordem},   20,       " & Seq.ToString & ",'" & Me.Name & "', " & Codigo_Usuario & ", " & Codigo_Usuario & "," & Codigo_Empresa & "," & Rst_Importar.Fields("CD_CENTRO_CUSTO").Value & ",   GETDATE() ,     GETDATE() ," & 100 & "," & CStr(Rst_Importar.Fields("VL_TOTAL").Value.ToString().Replace(",", ".")) & ",'" & Now.Date & "','" & Now.Date & "',   NULL       ," & If(Not IsDBNull(Rst_Importar.Fields("CD_CONTA_GERENCIAL").Value), Rst_Importar.Fields("CD_CONTA_GERENCIAL").Value, "NULL") & ",'" & Now.Date & "',  NULL         , NULL,              NULL,        NULL,       NULL,            NULL," & Seq & ",NULL,       NULL)")
                        End If

                        ' Totals are recalculated after each item, and once more after taxes
                        ' further down.
                        frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."

                        Application.DoEvents()

                        'ATUALIZA SALDO DESTA COMPRA
                        CnBanco.Execute("SP_TOTAL_COMPRAS_ORDEM_COMPRA " + Cd_Ordem)

                        ' Only purchase type 0 carries quotation status and expenses. A staged row
                        ' with a non-numeric CD_IMPORTACAO skips this whole step.
                        Select Case cmb_Tipo.SelectedIndex
                            Case 0 'COMPRA
                                If IsNumeric(Rst_Importar.Fields("CD_IMPORTACAO").Value) Then
                                    ' The step runs only when the quotation code changes from the
                                    ' previous row. Example: codes 7, 7, 9 trigger it for 7 and
                                    ' then for 9.
                                    If Cd_Importacao <> Rst_Importar.Fields("CD_IMPORTACAO").Value.ToString() Then
                                        Cd_Importacao = Rst_Importar.Fields("CD_IMPORTACAO").Value

                                        st_Pesquisa.Text = "Aguarde... Atualizando Status da Cotação."
                                        Application.DoEvents()

                                        'ATUALIZA O STATUS DA COMPRA PARA IMPORTADO
                                        CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_COTACAO SET CD_STATUS = 2 WHERE CD_COTACAO = " + Cd_Importacao)

                                        'COLOCO FRETE DA COTAÇÃO NA ORDEM
                                        st_Pesquisa.Text = "Aguarde... Buscando Valor do Frete."
                                        Application.DoEvents()

                                        ' The freight, freight-to-pay and other expenses are read
                                        ' one by one from the quotation, and each is added only
                                        ' when numeric and positive.
                                        Vl_Frete = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "VL_FRETE", "TBL_COMPRAS_COTACAO", "CD_COTACAO = " + Cd_Importacao, "", "")

                                        If IsNumeric(Vl_Frete) Then
                                            If Vl_Frete > 0 Then
                                                st_Pesquisa.Text = "Aguarde... Atualizando Valor do Frete."

                                                Application.DoEvents()

                                                ' The update adds to the order's current value
                                                ' rather than replacing it. Example: quotation 7
                                                ' with freight 50 and quotation 9 with freight 30
                                                ' raise VL_FRETE by 80 in total. The value goes
                                                ' through CDbl and comma-to-dot so it forms a SQL
                                                ' number.
                                                CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET VL_FRETE = VL_FRETE + " + Replace(CDbl(Vl_Frete), ",", ".") + " WHERE CD_ORDEM_COMPRA = " + Cd_Ordem)
                                            End If
                                        End If

                                        'COLOCO FRETE A PAGAR DA COTAÇÃO NA ORDEM
                                        st_Pesquisa.Text = "Aguarde... Buscando Valor do Frete a Pagar."
                                        Application.DoEvents()

                                        Vl_Freteap = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "VL_FRETEAP", "TBL_COMPRAS_COTACAO", "CD_COTACAO = " + Cd_Importacao, "", "")

                                        If IsNumeric(Vl_Freteap) Then
                                            If Vl_Freteap > 0 Then
                                                st_Pesquisa.Text = "Aguarde... Atualizando Valor do Frete a Pagar."

                                                Application.DoEvents()

                                                ' The freight-to-pay value follows the same additive
                                                ' rule as freight, once per quotation.
                                                CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET VL_FRETEAP = VL_FRETEAP + " + Replace(CDbl(Vl_Freteap), ",", ".") + " WHERE CD_ORDEM_COMPRA = " + Cd_Ordem)
                                            End If
                                        End If

                                        'COLOCO OUTRAS DESPESAS DA COTAÇÃO NA ORDEM
                                        st_Pesquisa.Text = "Aguarde... Buscando Outros Valores."
                                        Application.DoEvents()

                                        Vl_Outras = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "VL_OUTRAS", "TBL_COMPRAS_COTACAO", "CD_COTACAO = " + Cd_Importacao, "", "")

                                        If IsNumeric(Vl_Outras) Then
                                            If Vl_Outras > 0 Then
                                                st_Pesquisa.Text = "Aguarde... Atualizando Valor Outros Valores."

                                                Application.DoEvents()

                                                ' Other expenses follow the same additive rule, once
                                                ' per quotation.
                                                CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET VL_OUTRAS = VL_OUTRAS + " + Replace(CDbl(Vl_Outras), ",", ".") + " WHERE CD_ORDEM_COMPRA = " + Cd_Ordem)
                                            End If
                                        End If

                                    End If
                                End If
                        End Select

                        ' Seq must be incremented before MoveNext, so the next staged row gets the
                        ' next item number.
                        Seq = Seq + 1
                        Application.DoEvents()
                        Rst_Importar.MoveNext()
                    Loop
                End If
                ' The recordset is closed only on the path where an order code was found.
                Rst_Importar.Close()
                Rst_Importar = Nothing
            End If

            'CALCULA O CME DE TODOS OS ITENS DOS LANÇAMENTOS
            Dim Rst_Pesquisa As New ADODB.Recordset

            If IsNumeric(Cd_Ordem) Then
                ' Taxes are recalculated per item only when txt_CME has text. Before the loop
                ' above, AtualizarCodigoCmeLancamentos was already called on the staged rows.
                If txt_CME.Text <> "" Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Itens para Calculo de Impostos."

                    Application.DoEvents()

                    With Rst_Pesquisa
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    'BUSCA TODOS OS ITENS DA ORDEM
                    Pesquisa_SQL = "SELECT CD_ORDEM_COMPRA, CD_MATERIAL, CD_ITEM FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS WHERE (CD_ORDEM_COMPRA = " + Cd_Ordem + ")"
                    ' This reads back the order's own items, not the staged rows, so every item
                    ' inserted above is included.
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesquisa, Pesquisa_SQL)
                    Pesquisa_SQL = String.Empty

                    If Rst_Pesquisa.RecordCount > 0 Then
                        Do While Not Rst_Pesquisa.EOF

                            frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."

                            Application.DoEvents()

                            ' The procedure is called once per item with order, item and material.
                            ' The totals that follow therefore include the recalculated taxes.
                            CnBanco.Execute("SP_CALCULA_IMPOSTOS_COMPRAS_ORDEM_COMPRA " & Cd_Ordem & "," & Rst_Pesquisa.Fields("CD_ITEM").Value & "," & Rst_Pesquisa.Fields("CD_MATERIAL").Value)

                            Rst_Pesquisa.MoveNext()
                        Loop
                    End If
                    Rst_Pesquisa.Close()
                    Rst_Pesquisa = Nothing

                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."

            Application.DoEvents()

            'ATUALIZA SALDO DESTA COMPRA
            CnBanco.Execute("SP_TOTAL_COMPRAS_ORDEM_COMPRA " + Cd_Ordem)

            'MARCAR STATUS OC / COTAÇÃO PARCIAL 
            If cmb_Importar_Parcial.Text = "Sim" Then
                ' In partial mode each distinct quotation in staging is checked. Its remaining
                ' quantity is summed over all its items. Example: items 10/10 and 5/2 give 0 + 3 =
                ' 3, which is positive, so the status becomes 3. A sum of 0 keeps the status
                ' written in the item loop.
                If IsNumeric(Cd_Ordem) Then

                    Dim Rst_Saldo As New ADODB.Recordset
                    Dim Rst_Cotacao As New ADODB.Recordset

                    With Rst_Saldo
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    With Rst_Cotacao
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    'SELECIONA AS COTAÇÕES APROVADAS
                    Pesquisa_SQL = "SELECT CD_LANCAMENTO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " GROUP BY CD_LANCAMENTO"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Cotacao, Pesquisa_SQL)
                    Pesquisa_SQL = String.Empty

                    If Rst_Cotacao.RecordCount > 0 Then

                        Rst_Cotacao.MoveFirst()

                        Do While Not Rst_Cotacao.EOF

                            ' Rst_Saldo is reused for each quotation. State 1 means open, so it is
                            ' closed before being reopened.
                            If Rst_Saldo.State = 1 Then Rst_Saldo.Close()

                            'SELECIONA ITENS QUE SOBRARAM SEM IMPORTAR PARA STATUS DA COTAÇÃO FICAR  COMO PARCIALMENTE GERADA
                            Pesquisa_SQL = "SELECT SUM(NR_QUANTIDADE - NR_QUANTIDADE_CONVERTIDA) AS NR_DIFERENCA FROM DBO.TBL_COMPRAS_COTACAO_ITENS WHERE CD_COTACAO = " & Rst_Cotacao.Fields("CD_LANCAMENTO").Value
                            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Saldo, Pesquisa_SQL)
                            Pesquisa_SQL = String.Empty

                            If Rst_Saldo.RecordCount > 0 Then
                                If Rst_Saldo.Fields("NR_DIFERENCA").Value > 0 Then
                                    'MUDA STATUS DA COTAÇÃO PARCIALMENTE GERADA
                                    CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_COTACAO SET CD_STATUS = 3 WHERE CD_COTACAO = " & Rst_Cotacao.Fields("CD_LANCAMENTO").Value)
                                End If
                            End If

                            Rst_Cotacao.MoveNext()
                        Loop
                    End If

                    ' Both recordsets are closed only if they are still open, so a quotation list
                    ' with no rows does not fail here.
                    If Rst_Saldo.State = 1 Then Rst_Saldo.Close()
                    If Rst_Cotacao.State = 1 Then Rst_Cotacao.Close()
                    Rst_Cotacao = Nothing


                End If
            End If

            Loading_Fim(False)

            ' The new order code is exposed through Codigo_Pesquisado before the form closes.
            Codigo_Pesquisado = Cd_Ordem
            Cd_Ordem = String.Empty

            MsgBox("IMPORTAÇÃO GERADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            Me.Close()
        Catch ex As Exception
            ' The message includes the method name, so the reported error shows which routine
            ' failed.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
