' Loads the two grids of a load-assembly form: the search grid from the current user's rows in a
' temporary table, and the load grid from three views joined with UNION ALL for the load code in
' lbl_Codigo_Carga. Each method clears its DataSet, fills it through a new OleDbDataAdapter on
' CnBanco's connection string, binds it through a BindingSource, sums columns into total labels
' with DataTable.Compute, and calls Formata_Campos. Both wrap the work in Loading_Inicia and
' Loading_Fim, update the status bar of frm_Principal, and send any exception to Trata_Erros with
' the method name. Carrega_Grid_Notas can also mark rows matching ed_NFE and then call
' Gravar_Carga.
Option Explicit On
Imports dalroLor.ConexaoBd
Imports dalroLor.Procedures
Imports dalroLor.Variaveis

Partial Public Class frm_Montagem_Cargas_Detalhamento
    Inherits System.Windows.Forms.Form

    'Camada de Dados

    ''' <summary>
    ''' Carrega o GRID com Notas Fiscais
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Carrega_Grid_Notas()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            'Limpando o Cursor DataSet
            Dim Ds_Query As String = ""

            'Desligando Bordas do Controle
            Call Loading_Inicia(False)

            'Carregando Dados ...
            Ds_Pesquisa.Clear()
            ' Rows are filtered by Codigo_Usuario, so each user sees only their own rows in the
            ' temporary table; the value is concatenated into the SQL as it stands.
            Ds_Query = "SELECT * FROM DBO.SRE_TMP_CARGAS_PESQUISA WHERE CD_USUARIO = " & Codigo_Usuario

            ' The adapter is kept in the form-level Dt_Adapter field and opens and closes its own
            ' connection during Fill.
            Dt_Adapter = New OleDb.OleDbDataAdapter(Ds_Query, CnBanco.ConnectionString)
            ' Clear emptied the rows but kept the table, so Fill reloads the same
            ' "SRE_TMP_CARGAS_PESQUISA" table that the totals and binding below look up by name.
            Dt_Adapter.Fill(Ds_Pesquisa, "SRE_TMP_CARGAS_PESQUISA")
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("SRE_TMP_CARGAS_PESQUISA").TableName
            dgv_Pesquisa.DataSource = Bs_Pesquisa

            'Exibindo Resultado
            If dgv_Pesquisa.RowCount = 0 Then
                ' Chr(13) breaks the message into two lines.
                MsgBox("Nenhum Registro Localizado." & Chr(13) &
                       "Verifique seus Critérios de Pesquisa.",
                           MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                'Aplicando Foco no Grid
                dgv_Pesquisa.Focus()

                'Totalizações;
                lbl_NrPeso_Bruto_Pesquisado.Text = CDbl(Ds_Pesquisa.Tables("SRE_TMP_CARGAS_PESQUISA").Compute("Sum(NR_PESO_BRUTO)", ""))
                ' Compute returns an Object that CDbl turns into a number, and the assignment
                ' converts it back to text; for example, rows with 10.5 and 4.5 show 15.
                lbl_NrPeso_Liquido_Pesquisado.Text = CDbl(Ds_Pesquisa.Tables("SRE_TMP_CARGAS_PESQUISA").Compute("Sum(NR_PESO_LIQUIDO)", ""))
                lbl_NrItens_Pesquisado.Text = CDbl(Ds_Pesquisa.Tables("SRE_TMP_CARGAS_PESQUISA").Compute("Sum(NR_ITENS)", ""))
                lbl_NrVolumes_Pesquisado.Text = CDbl(Ds_Pesquisa.Tables("SRE_TMP_CARGAS_PESQUISA").Compute("Sum(NR_QUANTIDADE_VOLUMES)", ""))
                lbl_VlTotal_Pesquisado.Text = CDbl(Ds_Pesquisa.Tables("SRE_TMP_CARGAS_PESQUISA").Compute("Sum(VL_TOTAL)", ""))

                'Formatando Campos;
                Call Formata_Campos()

                ' Indexes 0 and 1 run the same steps, and any other index skips the automatic
                ' marking.
                Select Case cmb_Filtrar_Dados.SelectedIndex
                    Case 0
                        If Trim(ed_NFE.Text) <> "" Then
                            If dgv_Pesquisa.RowCount > 0 Then
                                For Linha As Integer = 0 To dgv_Pesquisa.RowCount - 1
                                    ' The trimmed text decides whether to search, but the
                                    ' comparison uses the untrimmed text of ed_NFE, so surrounding
                                    ' spaces prevent a match.
                                    If ed_NFE.Text = dgv_Pesquisa.Rows(Linha).Cells("NR_CHAVE_NFE").Value Then
                                        ' Every row whose NR_CHAVE_NFE matches is checked in
                                        ' X_INCLUIR and selected, not only the first one.
                                        dgv_Pesquisa.Rows(Linha).Cells("X_INCLUIR").Value = True
                                        dgv_Pesquisa.Rows(Linha).Selected = True
                                    End If
                                Next
                                ' Gravar_Carga runs after the loop once the grid has rows, even
                                ' when no row matched.
                                Call Gravar_Carga()
                            End If
                        End If

                    Case 1
                        If Trim(ed_NFE.Text) <> "" Then
                            If dgv_Pesquisa.RowCount > 0 Then
                                For Linha As Integer = 0 To dgv_Pesquisa.RowCount - 1
                                    If ed_NFE.Text = dgv_Pesquisa.Rows(Linha).Cells("NR_CHAVE_NFE").Value Then
                                        dgv_Pesquisa.Rows(Linha).Cells("X_INCLUIR").Value = True
                                        dgv_Pesquisa.Rows(Linha).Selected = True
                                    End If
                                Next
                                Call Gravar_Carga()
                            End If
                        End If

                End Select

            End If

            Call Loading_Fim(False)

            ' MoveFirst returns the binding position to the first row after filling.
            Bs_Pesquisa.MoveFirst()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception
            ' The method name is taken through reflection, so the error text names the routine
            ' that failed.
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Public Sub Carrega_Grid_Cargas()
        Try
            ' Without a numeric load code nothing is queried, and the grid keeps whatever it last
            ' showed.
            If Not IsNumeric(lbl_Codigo_Carga.Text) Then
                Exit Sub
            End If

            'Limpando o Cursor DataSet
            Dim Status As String = ""
            Dim Ds_Query As String = ""

            'Carregando Critério...
            Status = "(CD_LANCAMENTO > 0) AND (CD_CARGA = " & lbl_Codigo_Carga.Text & ")"

            ' The three SELECTs list the same columns in the same order, because UNION ALL matches
            ' columns by position; ORDER BY NR_DOCUMENTO sorts the combined result. CD_CLIENTE is
            ' returned twice, once under the alias CD_ENTIDADE. The literal 'Remover' gives every
            ' row the same text, while BTN_ENTREGUE is 'Devolver' only when CD_STATUS is 2 and
            ' 'Entregar' otherwise. The filter in Status keeps only rows with CD_LANCAMENTO above
            ' zero for this load.
            Ds_Query = "SELECT CD_ID, CD_CARGA, CD_LANCAMENTO, CD_CLIENTE AS CD_ENTIDADE, DS_CLIENTE AS DS_ENTIDADE, CD_STATUS, DS_STATUS, DS_FORMA_PAGAMENTO, DS_CARTEIRA, NR_ITENS, NR_QUANTIDADE_VOLUMES, DT_EMISSAO_NF, CD_ORIGEM, DS_ORIGEM, NR_DOCUMENTO, CD_CLIENTE, " &
                "CD_VEICULO, CD_RESPONSAVEL, DS_VEICULO, DS_RESPONSAVEL, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_TOTAL, 'Remover' AS BTN_REMOVER_NOTA_CARGA, CASE WHEN CD_STATUS <> 2 THEN 'Entregar' ELSE 'Devolver' END AS BTN_ENTREGUE, " &
                "NR_SEQUENCIA, CD_AJUDANTE_UM, CD_AJUDANTE_DOIS, CD_AJUDANTE_TRES, CD_CONFERENTE, DS_AJUDANTE_UM, DS_AJUDANTE_DOIS, DS_AJUDANTE_TRES, DS_CONFERENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE FROM DBO.SEL_CARGAS_NF_FATURAMENTO " &
                "WHERE (" & Status & ") " &
                "UNION ALL " &
                "SELECT CD_ID, CD_CARGA, CD_LANCAMENTO, CD_CLIENTE AS CD_ENTIDADE, DS_CLIENTE AS DS_ENTIDADE, CD_STATUS, DS_STATUS, DS_FORMA_PAGAMENTO, DS_CARTEIRA, NR_ITENS, NR_QUANTIDADE_VOLUMES, DT_EMISSAO_NF, CD_ORIGEM, DS_ORIGEM, NR_DOCUMENTO, CD_CLIENTE, " &
                "CD_VEICULO, CD_RESPONSAVEL, DS_VEICULO, DS_RESPONSAVEL, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_TOTAL, 'Remover' AS BTN_REMOVER_NOTA_CARGA, CASE WHEN CD_STATUS <> 2 THEN 'Entregar' ELSE 'Devolver' END AS BTN_ENTREGUE, " &
                "NR_SEQUENCIA, CD_AJUDANTE_UM, CD_AJUDANTE_DOIS, CD_AJUDANTE_TRES, CD_CONFERENTE, DS_AJUDANTE_UM, DS_AJUDANTE_DOIS, DS_AJUDANTE_TRES, DS_CONFERENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE FROM DBO.SEL_CARGAS_NF_EMITIDAS    " &
                "WHERE (" & Status & ") " &
                "UNION ALL " &
                "SELECT CD_ID, CD_CARGA, CD_LANCAMENTO, CD_CLIENTE AS CD_ENTIDADE, DS_CLIENTE AS DS_ENTIDADE, CD_STATUS, DS_STATUS, DS_FORMA_PAGAMENTO, DS_CARTEIRA, NR_ITENS, NR_QUANTIDADE_VOLUMES, DT_EMISSAO_NF, CD_ORIGEM, DS_ORIGEM, NR_DOCUMENTO, CD_CLIENTE, " &
                "CD_VEICULO, CD_RESPONSAVEL, DS_VEICULO, DS_RESPONSAVEL, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_TOTAL, 'Remover' AS BTN_REMOVER_NOTA_CARGA, CASE WHEN CD_STATUS <> 2 THEN 'Entregar' ELSE 'Devolver' END AS BTN_ENTREGUE, " &
                "NR_SEQUENCIA, CD_AJUDANTE_UM, CD_AJUDANTE_DOIS, CD_AJUDANTE_TRES, CD_CONFERENTE, DS_AJUDANTE_UM, DS_AJUDANTE_DOIS, DS_AJUDANTE_TRES, DS_CONFERENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE FROM DBO.SEL_CARGAS_PEDIDOS        " &
                "WHERE (" & Status & ") " &
                "ORDER BY NR_DOCUMENTO"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            'Desligando Bordas do Controle
            Call Loading_Inicia(False)

            'Carregando Dados ...
            Ds_Pesquisa_Carga.Clear()
            ' The adapter for the load grid is a separate field from Dt_Adapter, so the two grids
            ' never share an adapter.
            Dt_Adapter_Carga = New OleDb.OleDbDataAdapter(Ds_Query, CnBanco.ConnectionString)

            ' "SEL_CARGAS_NF_PESQUISA" only names the DataTable inside the DataSet, and the
            ' binding and Compute calls below must use the same key.
            Dt_Adapter_Carga.Fill(Ds_Pesquisa_Carga, "SEL_CARGAS_NF_PESQUISA")
            Bs_Pesquisa_Carga.DataSource = Ds_Pesquisa_Carga
            Bs_Pesquisa_Carga.DataMember = Ds_Pesquisa_Carga.Tables("SEL_CARGAS_NF_PESQUISA").TableName
            dgv_Carga.DataSource = Bs_Pesquisa_Carga

            'Exibindo Resultado
            If dgv_Carga.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) &
                       "Verifique seus Critérios de Pesquisa.",
                           MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                'Aplicando Foco no Grid
                If dgv_Carga.Visible = False Then dgv_Carga.Visible = True
                ' The grid and the totals panel become visible only when rows come back, so an
                ' empty result leaves them as they were.
                If pnl_Totais_Cargas.Visible = False Then pnl_Totais_Cargas.Visible = True
                dgv_Carga.Focus()

                'Totalizações;
                lbl_NrPeso_Bruto_Carga.Text = CDbl(Ds_Pesquisa_Carga.Tables("SEL_CARGAS_NF_PESQUISA").Compute("Sum(NR_PESO_BRUTO)", ""))
                ' The load totals follow the same Compute and CDbl steps as the search totals, but
                ' they read the load table.
                lbl_NrPeso_Liquido_Carga.Text = CDbl(Ds_Pesquisa_Carga.Tables("SEL_CARGAS_NF_PESQUISA").Compute("Sum(NR_PESO_LIQUIDO)", ""))
                lbl_NrItens_Carga.Text = CDbl(Ds_Pesquisa_Carga.Tables("SEL_CARGAS_NF_PESQUISA").Compute("Sum(NR_ITENS)", ""))
                lbl_NrVolumes_Carga.Text = CDbl(Ds_Pesquisa_Carga.Tables("SEL_CARGAS_NF_PESQUISA").Compute("Sum(NR_QUANTIDADE_VOLUMES)", ""))
                lbl_VlTotal_Carga.Text = CDbl(Ds_Pesquisa_Carga.Tables("SEL_CARGAS_NF_PESQUISA").Compute("Sum(VL_TOTAL)", ""))

                'Formatando Campos;
                Call Formata_Campos()

            End If

            ' Loading_Fim runs on both the empty and the filled path, but it is skipped if an
            ' exception jumps to the Catch.
            Call Loading_Fim(False)

            Bs_Pesquisa_Carga.MoveFirst()

            Status = String.Empty
            Ds_Query = String.Empty

            ' The status returns to "Pronto." only when the load finishes without error.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
