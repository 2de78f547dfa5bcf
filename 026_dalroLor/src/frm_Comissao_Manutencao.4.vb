' Applies commission changes to invoice material lines, invoice service lines and point-of-sale
' items. Rows come either from the on-screen grid or from the user's flagged rows in a temporary
' maintenance table. When the field combo reads "Nenhum", each ticked grid row writes its own
' commission value and percent back to its source table. Otherwise the single value typed in
' txt_Para is applied to every flagged temp-table row, in the way the chosen field option asks.
' Every row is routed by DS_ORIGEM ("NFV" or anything else) and by ValidaServico to one of three
' tables, and the companion column is recomputed in SQL right after. Invoice rows then get a
' tax-rule recheck and a log entry, and the search is rerun at the end to reload the grid.
Imports System.ComponentModel
Imports ADODB


Partial Public Class frm_Comissao_Manutencao
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs on the UI thread and sends one ADODB Execute per statement through ConexaoBd.CnBanco,
    ''' with no transaction around them in this code. An error part-way therefore leaves the rows
    ''' already processed changed, and the catch block only reports the message. The trailing -1 on
    ''' each Execute is the ADODB Options argument, adCmdUnspecified.
    ''' </summary>
    Private Sub Update_Material()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Produtos à Atualizar."
            ' DoEvents lets the status bar repaint before the slow work starts. It is repeated
            ' inside the loops so the form keeps responding while rows are written.
            Application.DoEvents()

            Dim Filtro_Sql As String = String.Empty

            X_Motivo_Todos = False

            'Verifica opção de Campo a Alterar Selecionada
            If cmb_Campos.Text = "Nenhum" Then

                'Atualiza Grid da Tela
                If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

                If dgv_Pesquisa.IsCurrentCellDirty = True Or Ds_Pesquisa.HasChanges = True Then
                    ' EndEdit commits a cell still being edited, so the grid values read in the
                    ' loop below include the user's last entry.
                    dgv_Pesquisa.EndEdit()
                    Dim Cmd As New OleDb.OleDbCommandBuilder(Dt_Adapter)
                    Dim RsChanges As DataTable = Ds_Pesquisa.Tables(0).GetChanges

                End If

                ' Grid path: every value is read straight from the row's cells, so the grid must
                ' have the columns X_ATUALIZAR, VL_COMISSAO, PR_COMISSAO, DS_ORIGEM, CD_MATERIAL
                ' and CD_ID_ORIGEM. A row is written only when its X_ATUALIZAR cell is True, and a
                ' zero or negative value and percent write nothing.
                For x = 0 To dgv_Pesquisa.RowCount - 1

                    'Se Produto Selecionado para Atualização
                    If dgv_Pesquisa.Rows(x).Cells("X_ATUALIZAR").Value = True Then

                        'Atualiza Valor Comissão Notas de Venda e Devolução de Saída
                        If CDbl(dgv_Pesquisa.Rows(x).Cells("VL_COMISSAO").Value) > 0 Then

                            'Executa Update na Comissão
                            If dgv_Pesquisa.Rows(x).Cells("DS_ORIGEM").Value = "NFV" Then

                                'Verifica de é Serviço ou Material
                                If ValidaServico(dgv_Pesquisa.Rows(x).Cells("CD_MATERIAL").Value, dgv_Pesquisa.Rows(x).Cells("CD_ID_ORIGEM").Value) = True Then

                                    ' Value block, run when VL_COMISSAO > 0: the value is stored
                                    ' first, then the percent is derived from it. The number is
                                    ' formatted with two decimals and any comma turned into a
                                    ' point so SQL Server reads it; for example 12.5 formats as
                                    ' "12,50" under a comma culture and is sent as 12.50. The
                                    ' percent is VL / (VL_TOTAL + VL_ISS) * 100, or 0 when that
                                    ' base is 0; 12.50 on a 250.00 total with no ISS gives 5.
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET VL_COMISSAO =  ( " & Replace(Format(CDbl(dgv_Pesquisa.Rows(x).Cells("VL_COMISSAO").Value), "0.00"), ",", ".") & ") WHERE CD_ID = " & dgv_Pesquisa.Rows(x).Cells("CD_ID_ORIGEM").Value,, -1)
                                    'Atualiza Percentual DO VALOR DA VENDA

                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET PR_COMISSAO = CASE WHEN (VL_TOTAL + VL_ISS) = 0 THEN 0 ELSE (VL_COMISSAO / (VL_TOTAL + VL_ISS))*100 END WHERE CD_ID = " & dgv_Pesquisa.Rows(x).Cells("CD_ID_ORIGEM").Value,, -1)

                                Else

                                    ' Invoice material lines follow the same two steps as service
                                    ' lines but use VL_IPI in the base instead of VL_ISS.
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET VL_COMISSAO =  ( " & Replace(Format(CDbl(dgv_Pesquisa.Rows(x).Cells("VL_COMISSAO").Value), "0.00"), ",", ".") & ") WHERE CD_ID = " & dgv_Pesquisa.Rows(x).Cells("CD_ID_ORIGEM").Value,, -1)
                                    'Atualiza Percentual DO VALOR DA VENDA

                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET PR_COMISSAO = CASE WHEN (VL_TOTAL + VL_IPI) = 0 THEN 0 ELSE (VL_COMISSAO / (VL_TOTAL + VL_IPI))*100 END WHERE CD_ID = " & dgv_Pesquisa.Rows(x).Cells("CD_ID_ORIGEM").Value,, -1)

                                    ' GravarMD5 receives a "CD_ID = n" filter and the table name
                                    ' after each invoice item or point-of-sale item update; the
                                    ' service-line branch does not call it.
                                    Call Procedures.GravarMD5(String.Format("CD_ID = {0}", dgv_Pesquisa.Rows(x).Cells("CD_ID_ORIGEM").Value), "TBL_NOTAS_FATURAMENTO_ITENS", "")

                                End If

                            Else

                                ' Any origin other than "NFV" is handled as a point-of-sale item,
                                ' whose percent base is VL_TOTAL alone.
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_ITENS SET VL_COMISSAO =  ( " & Replace(Format(CDbl(dgv_Pesquisa.Rows(x).Cells("VL_COMISSAO").Value), "0.00"), ",", ".") & ")  WHERE CD_ID = " & dgv_Pesquisa.Rows(x).Cells("CD_ID_ORIGEM").Value,, -1)

                                'Atualiza Percentual DO VALOR DA VENDA
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_ITENS SET PR_COMISSAO = CASE WHEN VL_TOTAL = 0 THEN 0 ELSE (VL_COMISSAO / (VL_TOTAL ))*100 END WHERE CD_ID = " & dgv_Pesquisa.Rows(x).Cells("CD_ID_ORIGEM").Value,, -1)

                                Call Procedures.GravarMD5(String.Format("CD_ID = {0}", dgv_Pesquisa.Rows(x).Cells("CD_ID_ORIGEM").Value), "TBL_PDV_ITENS", "")

                            End If

                        End If

                        'Atualiza Percentual COMISSÃO DO VALOR DE VENDA/ CUSTO COMERCIAL ETC), UTILIZAMOS O VALOR DA VENDA
                        If CDbl(dgv_Pesquisa.Rows(x).Cells("PR_COMISSAO").Value) > 0 Then

                            'Executa Update na Comissão
                            If dgv_Pesquisa.Rows(x).Cells("DS_ORIGEM").Value = "NFV" Then

                                'Verifica de é Serviço ou Material
                                If ValidaServico(dgv_Pesquisa.Rows(x).Cells("CD_MATERIAL").Value, dgv_Pesquisa.Rows(x).Cells("CD_ID_ORIGEM").Value) = True Then

                                    ' The percent block runs after the value block, so when both
                                    ' VL_COMISSAO and PR_COMISSAO are above 0 the percent wins.
                                    ' The value written above is overwritten by (PR / 100) *
                                    ' (VL_TOTAL + VL_ISS); a percent of 5 on 1000.00 plus 50.00
                                    ' ISS gives 52.50. ISNULL counts a null ISS as 0 and turns a
                                    ' null result into 0. The "Standard" format gives two
                                    ' decimals, so 5.5 is sent as 5.50 after the comma swap.
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET PR_COMISSAO =  " & Replace(Format(CDbl(dgv_Pesquisa.Rows(x).Cells("PR_COMISSAO").Value), "Standard"), ",", ".") & "  WHERE CD_ID = " & dgv_Pesquisa.Rows(x).Cells("CD_ID_ORIGEM").Value,, -1)
                                    'Atualiza Valor COMISSAO DO PERCENTUAL DE VALOR DA VENDA

                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET VL_COMISSAO = ISNULL((PR_COMISSAO/100) * (VL_TOTAL + ISNULL(VL_ISS,0)),0) WHERE CD_ID = " & dgv_Pesquisa.Rows(x).Cells("CD_ID_ORIGEM").Value,, -1)

                                Else

                                    ' Same steps as the service case, with VL_IPI in the base.
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET PR_COMISSAO =  " & Replace(Format(CDbl(dgv_Pesquisa.Rows(x).Cells("PR_COMISSAO").Value), "Standard"), ",", ".") & "  WHERE CD_ID = " & dgv_Pesquisa.Rows(x).Cells("CD_ID_ORIGEM").Value,, -1)
                                    'Atualiza Valor COMISSAO DO PERCENTUAL DE VALOR DA VENDA

                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET VL_COMISSAO = ISNULL((PR_COMISSAO/100) * (VL_TOTAL + ISNULL(VL_IPI,0)),0) WHERE CD_ID = " & dgv_Pesquisa.Rows(x).Cells("CD_ID_ORIGEM").Value,, -1)

                                    Call Procedures.GravarMD5(String.Format("CD_ID = {0}", dgv_Pesquisa.Rows(x).Cells("CD_ID_ORIGEM").Value), "TBL_NOTAS_FATURAMENTO_ITENS", "")

                                End If

                            Else

                                ' Point-of-sale percent is applied to VL_TOTAL only; 3 percent of
                                ' a 200.00 total stores 6.00.
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_ITENS SET PR_COMISSAO =   " & Replace(Format(CDbl(dgv_Pesquisa.Rows(x).Cells("PR_COMISSAO").Value), "Standard"), ",", ".") & " WHERE CD_ID = " & dgv_Pesquisa.Rows(x).Cells("CD_ID_ORIGEM").Value,, -1)
                                'Atualiza Valor COMISSAO DO PERCENTUAL DE VALOR DA VENDA
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_ITENS SET VL_COMISSAO = ISNULL((PR_COMISSAO/100) * (VL_TOTAL),0) WHERE CD_ID = " & dgv_Pesquisa.Rows(x).Cells("CD_ID_ORIGEM").Value,, -1)

                                Call Procedures.GravarMD5(String.Format("CD_ID = {0}", dgv_Pesquisa.Rows(x).Cells("CD_ID_ORIGEM").Value), "TBL_PDV_ITENS", "")

                            End If

                        End If

                        'Deseleciona Produtos Atualizados
                        dgv_Pesquisa.Rows(x).Selected = False

                        ' Clearing Selected only removes the grid highlight; the X_ATUALIZAR tick
                        ' stays as it was.
                        Application.DoEvents()

                    End If

                Next

            Else 'Executa Atualização dos dados via Recordset do SQL

                ' Temp-table path. A client batch cursor is used so RecordCount is known before
                ' looping and can be shown in the confirmation prompt.
                Dim Rst As New Recordset
                Dim Sql_Str As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch

                    ' Only the rows this user flagged are read. Each row must carry DS_ORIGEM,
                    ' CD_MATERIAL, CD_ID_ORIGEM and DS_MATERIAL and, for the log, the chosen
                    ' column together with its _ANTERIOR copy.
                    Sql_Str = "SELECT * FROM DBO.SRE_TMP_MANUTENCAO_COMISSAO_FATURAMENTO WHERE X_ATUALIZAR = 1 AND CD_USUARIO = " & Variaveis.Codigo_Usuario

                    ' Abrir_RecordSet opens Rst with this SQL and is given the method and form
                    ' names.
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql_Str)

                    Sql_Str = String.Empty

                    'Cria Filtro para Alterar só Dados do Usuário selecionados para alteração
                    If .RecordCount > 0 Then

                        'Verifica Campo que será Atualizado
                        Dim Campo_Atualizacao As String = cmb_Campos.Text
                        Dim Tipo_Campo As String

                        ' Maps the combo text to a column. Each "em" and "Para" pair shares one
                        ' column: "em" adds the entry to the current value and "Para" replaces it.
                        ' An option not listed keeps the combo text itself as the column name.
                        Select Case cmb_Campos.Text

                            Case "Vendedor"

                                Campo_Atualizacao = "CD_VENDEDOR"

                            Case "Percentual Comissão em"

                                Campo_Atualizacao = "PR_COMISSAO"

                            Case "Percentual Comissão Para"

                                Campo_Atualizacao = "PR_COMISSAO"

                            Case "Valor da Comissão em"

                                Campo_Atualizacao = "VL_COMISSAO"

                            Case "Valor da Comissão Para"

                                Campo_Atualizacao = "VL_COMISSAO"

                            Case Else


                        End Select

                        ' Answering No closes the recordset and leaves before any update. The
                        ' final search refresh is skipped as well.
                        If MsgBox("CONFIRMA ATUALIZAR DADOS DOS PRODUTOS SELECIONADOS?" & vbNewLine & "QUANTIDADE DE PRODUTOS A ATUALIZAR: " & .RecordCount, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then

                            .Close()

                            Rst = Nothing

                            dgv_Pesquisa.Focus()

                            Exit Sub

                        End If

                        'Busca Tipo de Dados do Campo a Atualizar
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Tipo de Dados do Campo."
                        Application.DoEvents()

                        ' Returns to the first record before reading the first material name and
                        ' starting the loop.
                        .MoveFirst()

                        Tipo_Campo = ""

                        If cmb_Campos.Text <> "Nenhum" Then

                            ' The column's SQL type is always taken from
                            ' TBL_NOTAS_FATURAMENTO_ITENS, even for rows that go to another table.
                            ' "decimal" or "numeric" leads to the commission branch. Any other
                            ' type except "bit" leads to the vendor branch, and "bit" leads to
                            ' neither.
                            Tipo_Campo = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS", "TABLE_NAME = 'TBL_NOTAS_FATURAMENTO_ITENS' AND COLUMN_NAME = '" & Campo_Atualizacao & "'", "", "")

                        Else

                            Tipo_Campo = "decimal"

                        End If

                        ' The status text names only the first record's material, because it is
                        ' set once before the loop.
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados do Produto " & !DS_MATERIAL.Value & "."
                        Application.DoEvents()

                        ' Each pass writes one temp-table row to its source table. For "NFV" rows
                        ' it then rechecks taxes and writes a log entry before moving to the next
                        ' record.
                        While Not .EOF

                            'Verifica Valor a Atualizar é Compatível com o Campo
                            'Compatibiliza Somente Valores Numéricos
                            If Tipo_Campo = "decimal" OrElse Tipo_Campo = "numeric" Then

                                'Verifica Conteúdo a Ser Alterado do Campo
                                If cmb_Campos.Text <> "VALORES DE [VENDA / VENDA DOIS / CUSTO GERENCIAL]" Then

                                    ' txt_Para does not change during the loop, so a non-numeric
                                    ' entry is caught on the first record, before any UPDATE runs.
                                    ' The check is skipped when the combo holds the "VALORES DE
                                    ' ..." option text.
                                    If Not IsNumeric(txt_Para.Text) Then

                                        MsgBox("Valor de Atualização deve ser Numérico! Atualização não pode Continuar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                        Rst.Close()

                                        Rst = Nothing

                                        dgv_Pesquisa.Focus()

                                        Exit Sub

                                    End If

                                End If

                                'Verifica Nome do Campo
                                Select Case cmb_Campos.Text

                                    ' "Percentual Comissão em" raises the stored percent by
                                    ' txt_Para percent of itself, then recomputes the value on a
                                    ' net base. With a percent of 5 and an entry of 10 the result
                                    ' is 5 + 5 * 0.10 = 5.5. With VL_TOTAL 1000, IPI 50 and
                                    ' discounts of 30 + 20, the value becomes 0.055 * 1000 = 55.
                                    Case "Percentual Comissão em"

                                        'Atualiza Todos os Dados
                                        If Rst.Fields("DS_ORIGEM").Value = "NFV" Then

                                            'Verifica de é Serviço ou Material
                                            If ValidaServico(Rst.Fields("CD_MATERIAL").Value, Rst.Fields("CD_ID_ORIGEM").Value) = True Then

                                                ' Service lines use VL_ISS in the net base; material
                                                ' lines below use VL_IPI.
                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET PR_COMISSAO = PR_COMISSAO + (PR_COMISSAO * ( " & Replace(Format(CDbl(txt_Para.Text), "0.00"), ",", ".") & "/100.00)) WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)
                                                'Atualiza Valor COMISSAO DO PERCENTUAL DE VALOR DA VENDA

                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET VL_COMISSAO = ISNULL((PR_COMISSAO/100) * (VL_TOTAL + ISNULL(VL_ISS,0) - (VL_DESCONTO_ITEM + VL_DESCONTO_RATEADO)),0) WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)

                                            Else

                                                ' Here the entry goes through the "Standard" format,
                                                ' dots are removed and the comma becomes a point.
                                                ' Under a culture with comma decimals and dot
                                                ' grouping, 1234.5 becomes "1.234,50", then
                                                ' "1234,50", then "1234.50".
                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET PR_COMISSAO = PR_COMISSAO + (PR_COMISSAO * ( " & Format(CDbl(txt_Para.Text), "Standard").Replace(".", "").Replace(",", ".") + "/100.00)) WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)
                                                'Atualiza Valor COMISSAO DO PERCENTUAL DE VALOR DA VENDA
                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET VL_COMISSAO = ISNULL((PR_COMISSAO/100) * (VL_TOTAL + ISNULL(VL_IPI,0) - (VL_DESCONTO_ITEM + VL_DESCONTO_RATEADO)),0) WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)

                                                Call Procedures.GravarMD5(String.Format("CD_ID = {0}", Rst.Fields("CD_ID_ORIGEM").Value), "TBL_NOTAS_FATURAMENTO_ITENS", "")

                                            End If


                                        Else

                                            'Percentual de Comissão por Item
                                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_ITENS SET PR_COMISSAO = PR_COMISSAO + (PR_COMISSAO * ( " & Replace(Format(CDbl(txt_Para.Text), "0.00"), ",", ".") & "/100.00)) WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)
                                            'Atualiza Valor COMISSAO DO PERCENTUAL DE VALOR DA VENDA
                                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_ITENS SET VL_COMISSAO = ISNULL((PR_COMISSAO/100) * (VL_TOTAL),0) WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)

                                            Call Procedures.GravarMD5(String.Format("CD_ID = {0}", Rst.Fields("CD_ID_ORIGEM").Value), "TBL_PDV_ITENS", "")

                                        End If

                                    ' "Percentual Comissão Para" replaces the percent with the
                                    ' entry, then recomputes the value on the same net base as the
                                    ' "em" option. An entry of 8 on a net base of 1000 stores 8
                                    ' and 80.
                                    Case "Percentual Comissão Para"

                                        'Atualiza Todos os Dados
                                        If Rst.Fields("DS_ORIGEM").Value = "NFV" Then

                                            'Verifica de é Serviço ou Material
                                            If ValidaServico(Rst.Fields("CD_MATERIAL").Value, Rst.Fields("CD_ID_ORIGEM").Value) = True Then

                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET PR_COMISSAO =  " & Replace(Format(CDbl(txt_Para.Text), "0.00"), ",", ".") & "  WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)
                                                'Atualiza Valor COMISSAO DO PERCENTUAL DE VALOR DA VENDA

                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET VL_COMISSAO = ISNULL((PR_COMISSAO/100) * (VL_TOTAL + ISNULL(VL_ISS,0) - (VL_DESCONTO_ITEM + VL_DESCONTO_RATEADO)),0) WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)

                                            Else

                                                'Percentual de Comissão por Item
                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET PR_COMISSAO =  " & Format(CDbl(txt_Para.Text), "Standard").Replace(".", "").Replace(",", ".") + "  WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)
                                                'Atualiza Valor COMISSAO DO PERCENTUAL DE VALOR DA VENDA
                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET VL_COMISSAO = ISNULL((PR_COMISSAO/100) * (VL_TOTAL + ISNULL(VL_IPI,0) - (VL_DESCONTO_ITEM + VL_DESCONTO_RATEADO)),0) WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)

                                                Call Procedures.GravarMD5(String.Format("CD_ID = {0}", Rst.Fields("CD_ID_ORIGEM").Value), "TBL_NOTAS_FATURAMENTO_ITENS", "")

                                            End If

                                        Else

                                            'Percentual de Comissão por Item
                                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_ITENS SET PR_COMISSAO =   " & Replace(Format(CDbl(txt_Para.Text), "0.00"), ",", ".") & " WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)
                                            'Atualiza Valor COMISSAO DO PERCENTUAL DE VALOR DA VENDA
                                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_ITENS SET VL_COMISSAO = ISNULL((PR_COMISSAO/100) * (VL_TOTAL),0) WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)

                                            Call Procedures.GravarMD5(String.Format("CD_ID = {0}", Rst.Fields("CD_ID_ORIGEM").Value), "TBL_PDV_ITENS", "")

                                        End If

                                    ' "Valor da Comissão em" adds the entry to the stored value,
                                    ' then derives the percent from the gross base of VL_TOTAL
                                    ' plus tax, with no discounts subtracted. A value of 40 plus
                                    ' an entry of 10, on a total of 1000 with no tax, gives 50 and
                                    ' 5 percent.
                                    Case "Valor da Comissão em"

                                        'Atualiza Todos os Dados
                                        If Rst.Fields("DS_ORIGEM").Value = "NFV" Then

                                            'Verifica de é Serviço ou Material
                                            If ValidaServico(Rst.Fields("CD_MATERIAL").Value, Rst.Fields("CD_ID_ORIGEM").Value) = True Then

                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET VL_COMISSAO = VL_COMISSAO + ( " & Replace(Format(CDbl(txt_Para.Text), "0.00"), ",", ".") & ") WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)
                                                'Atualiza Valor COMISSAO DO PERCENTUAL DE VALOR DA VENDA

                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET PR_COMISSAO = CASE WHEN (VL_TOTAL + VL_ISS) = 0 THEN 0 ELSE (VL_COMISSAO / (VL_TOTAL + VL_ISS))*100 END WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)

                                            Else

                                                'Percentual de Comissão por Item
                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET VL_COMISSAO = VL_COMISSAO + ( " & Format(CDbl(txt_Para.Text), "Standard").Replace(".", "").Replace(",", ".") + ") WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)
                                                'Atualiza Valor COMISSAO DO PERCENTUAL DE VALOR DA VENDA
                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET PR_COMISSAO = CASE WHEN (VL_TOTAL + VL_IPI) = 0 THEN 0 ELSE (VL_COMISSAO / (VL_TOTAL + VL_IPI))*100 END WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)

                                                Call Procedures.GravarMD5(String.Format("CD_ID = {0}", Rst.Fields("CD_ID_ORIGEM").Value), "TBL_NOTAS_FATURAMENTO_ITENS", "")

                                            End If


                                        Else

                                            'Percentual de Comissão por Item
                                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_ITENS SET VL_COMISSAO  = VL_COMISSAO + ( " & Replace(Format(CDbl(txt_Para.Text), "0.00"), ",", ".") & ")  WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)
                                            'Atualiza Valor COMISSAO DO PERCENTUAL DE VALOR DA VENDA
                                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_ITENS SET PR_COMISSAO = CASE WHEN VL_TOTAL = 0 THEN 0 ELSE (VL_COMISSAO / (VL_TOTAL ))*100 END WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)

                                            Call Procedures.GravarMD5(String.Format("CD_ID = {0}", Rst.Fields("CD_ID_ORIGEM").Value), "TBL_PDV_ITENS", "")

                                        End If

                                    ' "Valor da Comissão Para" replaces the value with the entry,
                                    ' then derives the percent the same way as the "em" option. An
                                    ' entry of 30 on a 600 total with no tax gives 5 percent.
                                    Case "Valor da Comissão Para"

                                        'Atualiza Todos os Dados
                                        If Rst.Fields("DS_ORIGEM").Value = "NFV" Then

                                            'Verifica de é Serviço ou Material
                                            If ValidaServico(Rst.Fields("CD_MATERIAL").Value, Rst.Fields("CD_ID_ORIGEM").Value) = True Then

                                                ConexaoBd.CnBanco.Execute(String.Format("UPDATE TBL_NOTAS_FATURAMENTO_SERVICOS SET VL_COMISSAO = ({0}) WHERE CD_ID = {1}", Format(CDbl(txt_Para.Text), "Standard").Replace(".", "").Replace(",", "."), Rst.Fields("CD_ID_ORIGEM").Value),, -1)

                                                ConexaoBd.CnBanco.Execute(String.Format("UPDATE TBL_NOTAS_FATURAMENTO_SERVICOS SET PR_COMISSAO = CASE WHEN (VL_TOTAL + VL_ISS) = 0 THEN 0 ELSE (VL_COMISSAO / (VL_TOTAL + VL_ISS))*100 END WHERE CD_ID = {0}", Rst.Fields("CD_ID_ORIGEM").Value),, -1)

                                            Else

                                                ' The formatted entry is placed into the statement
                                                ' through String.Format, with the same dot and comma
                                                ' handling as the "Standard" cases above.
                                                ConexaoBd.CnBanco.Execute(String.Format("UPDATE TBL_NOTAS_FATURAMENTO_ITENS SET VL_COMISSAO = ({0}) WHERE CD_ID = {1}", Format(CDbl(txt_Para.Text), "Standard").Replace(".", "").Replace(",", "."), Rst.Fields("CD_ID_ORIGEM").Value),, -1)

                                                ConexaoBd.CnBanco.Execute(String.Format("UPDATE TBL_NOTAS_FATURAMENTO_ITENS SET PR_COMISSAO = CASE WHEN (VL_TOTAL + VL_IPI) = 0 THEN 0 ELSE (VL_COMISSAO / (VL_TOTAL + VL_IPI))*100 END WHERE CD_ID = {0}", Rst.Fields("CD_ID_ORIGEM").Value),, -1)

                                                Call Procedures.GravarMD5(String.Format("CD_ID = {0}", Rst.Fields("CD_ID_ORIGEM").Value), "TBL_NOTAS_FATURAMENTO_ITENS", "")

                                            End If


                                        Else

                                            'Percentual de Comissão por Item
                                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_ITENS SET VL_COMISSAO =  ( " & Replace(Format(CDbl(txt_Para.Text), "0.00"), ",", ".") & ")  WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)
                                            'Atualiza Valor COMISSAO DO PERCENTUAL DE VALOR DA VENDA
                                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_ITENS SET PR_COMISSAO = CASE WHEN VL_TOTAL = 0 THEN 0 ELSE (VL_COMISSAO / (VL_TOTAL ))*100 END WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)

                                            Call Procedures.GravarMD5(String.Format("CD_ID = {0}", Rst.Fields("CD_ID_ORIGEM").Value), "TBL_PDV_ITENS", "")

                                        End If

                                End Select

                            ElseIf Tipo_Campo <> "bit" Then

                                'Sai Do Processo
                                If Not IsNumeric(txt_Para.Text) Then

                                    ' For a non-numeric column type other than bit, the entry must
                                    ' still be numeric; otherwise the recordset is closed and the
                                    ' run stops.
                                    MsgBox("Valor de Atualização deve ser Numérico! Atualização não pode Continuar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                    Rst.Close()

                                    Rst = Nothing

                                    Exit Sub

                                End If

                                Select Case cmb_Campos.Text

                                    ' Vendor option: the entry is treated as an entity code and
                                    ' applied to the source row's vendor column.
                                    Case "Vendedor"

                                        Dim Cd_Vendedor As Long

                                        ' An entry that does not parse as an invariant-culture
                                        ' integer closes the recordset and leaves without a
                                        ' message. For example, "12,5" can pass IsNumeric under a
                                        ' comma culture but fails here.
                                        If Not Long.TryParse(txt_Para.Text, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, Cd_Vendedor) Then Rst.Close() : Rst = Nothing : Exit Sub

                                        ' Formatting with the invariant culture guarantees plain
                                        ' digits in the SQL text.
                                        Dim Vendedor_Sql As String = Cd_Vendedor.ToString(Globalization.CultureInfo.InvariantCulture)

                                        'Verifica Existe Vendedor Informado no Banco de Dados
                                        If Funcoes.Busca_Count("TBL_ENTIDADES", "CD_ENTIDADE = " & Vendedor_Sql) <= 0 Then

                                            ' Busca_Count runs again for every record, but the
                                            ' code never changes. A vendor missing from
                                            ' TBL_ENTIDADES therefore stops the run at the first
                                            ' record, before any vendor is written.
                                            MsgBox("Nenhum VENDEDOR Localizado com o Código Informado para Atualização.", MsgBoxStyle.Critical, My.Application.Info.Title)

                                            Rst.Close()

                                            Rst = Nothing

                                            Exit Sub

                                        Else

                                            'Atualiza Todos os Dados
                                            If Rst.Fields("DS_ORIGEM").Value = "NFV" Then

                                                'Verifica de é Serviço ou Material
                                                If ValidaServico(Rst.Fields("CD_MATERIAL").Value, Rst.Fields("CD_ID_ORIGEM").Value) = True Then

                                                    ' Invoice lines carry their own CD_VENDEDOR, so only
                                                    ' the flagged line changes.
                                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET CD_VENDEDOR = " & Vendedor_Sql & " WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)

                                                Else

                                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET CD_VENDEDOR = " & Vendedor_Sql & " WHERE CD_ID = " & Rst.Fields("CD_ID_ORIGEM").Value,, -1)

                                                    Call Procedures.GravarMD5(String.Format("CD_ID = {0}", Rst.Fields("CD_ID_ORIGEM").Value), "TBL_NOTAS_FATURAMENTO_ITENS", "")

                                                End If

                                            Else

                                                ' The point-of-sale vendor is stored on the TBL_PDV
                                                ' header, reached by joining the item's CD_PDV.
                                                ' Every item of that sale therefore gets the new
                                                ' vendor, not only the flagged one.
                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV SET DBO.TBL_PDV.CD_VENDEDOR = " & Vendedor_Sql & " FROM DBO.TBL_PDV INNER JOIN DBO.TBL_PDV_ITENS ON DBO.TBL_PDV_ITENS.CD_PDV = DBO.TBL_PDV.CD_PDV WHERE DBO.TBL_PDV_ITENS.CD_ID =" & Rst.Fields("CD_ID_ORIGEM").Value,, -1)

                                            End If

                                        End If


                                End Select

                            End If

                            'Movimenta Impostos conforme Novo Produto
                            If Rst.Fields("DS_ORIGEM").Value = "NFV" Then

                                'Verifica de é Serviço ou Material
                                If ValidaServico(Rst.Fields("CD_MATERIAL").Value, Rst.Fields("CD_ID_ORIGEM").Value) = False Then

                                    'Busca Código do Lançamento
                                    Dim Cd_Lanc_Origem As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO_ITENS", String.Format("CD_ID = {0} AND CD_MATERIAL = {1}", Rst.Fields("CD_ID_ORIGEM").Value, Rst.Fields("CD_MATERIAL").Value), "", "")

                                    ' For invoice material lines, the line's CD_LANCAMENTO is
                                    ' looked up and passed with 1 to Verifica_Regra_Impostos. This
                                    ' happens after every option, commission or vendor alike.
                                    Call Funcoes.Verifica_Regra_Impostos(Me, Cd_Lanc_Origem, 1)

                                End If

                                'Grava Log Alteração

                                frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário."
                                Application.DoEvents()

                                ' Logging covers every "NFV" row, service lines included. It runs
                                ' only when the form code found for frm_Notas_Faturamento_Itens is
                                ' numeric and the log connection is open; otherwise it is skipped
                                ' without notice. The form code is looked up again for each
                                ' record.
                                Dim CodForm As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = 'frm_Notas_Faturamento_Itens'", "", "")

                                If IsNumeric(CodForm) Then

                                    If ConexaoBd.CnBanco_Log.State = ObjectStateEnum.adStateOpen Then

                                        frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."
                                        Application.DoEvents()

                                        ' The current and previous values come from the temp-table
                                        ' row as it was loaded, using the chosen column and its
                                        ' _ANTERIOR copy, not from the UPDATEs just run. DS_CAMPO
                                        ' gets the column name with a leading underscore, and
                                        ' DS_NOMEFORM gets this form's Text. The insert goes
                                        ' through the separate CnBanco_Log connection.
                                        ConexaoBd.CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG " & _
                                        "(    CD_USUARIO," & _
                                        "              CD_CHAVE_TABELA," & _
                                        "                             CD_FORMULARIO," & _
                                        "       DS_FORMULARIO," & _
                                        "                                DS_NOMEFORM," & _
                                        "       DS_DATABASE_LOG," & _
                                        "                DT_LOG," & _
                                        "          DS_CAMPO," & _
                                        "              DS_DADOS_ATUAIS," & _
                                        "                                     DS_DADOS_ANTERIORES," & _
                                        "                                         DS_TABELA," & _
                                        "                        DS_LOGIN)" & _
                                        "VALUES" & _
                                        "                  (" & Variaveis.Codigo_Usuario & ", " & _
                                        Rst.Fields("CD_ID_ORIGEM").Value & ", " & _
                                        CodForm & ", " & _
                                        "'Lançamento Itens Notas Fiscais de Venda', " & _
                                        " '" & Text & "', " & _
                                        "'" & ConexaoBd.CnBanco.DefaultDatabase & "', " & _
                                        "GETDATE(), " & _
                                        "'_" & Campo_Atualizacao & "', " & _
                                        "'" & Rst.Fields(Campo_Atualizacao).Value & "'," & _
                                        "'" & Rst.Fields(Campo_Atualizacao & "_ANTERIOR").Value & "', " & _
                                        " 'TBL_NOTAS_FATURAMENTO_ITENS', " & _
                                        "'" & frm_Principal.st_Usuario.Text & "')",, -1)

                                    End If

                                End If

                            End If

                            .MoveNext()

                        End While

                        ' Shown once, after all records have been processed. It also appears when
                        ' some rows were only logged because no option matched.
                        MsgBox("DADOS ATUALIZADOS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

                        dgv_Pesquisa.Focus()

                    End If

                    .Close()

                    Rst = Nothing

                End With

            End If


            ' Reached after either path but not after the early exits. It reruns the search so the
            ' grid shows the stored values, passing the form-level btn_sender and a new
            ' CancelEventArgs.
            Call btn_Pesquisar_Click(btn_sender, New System.ComponentModel.CancelEventArgs)


            dgv_Pesquisa.Focus()

        Catch ex As Exception

            ' Any exception ends the run; its message and this method's name go to Trata_Erros.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
