' Event handlers for a price-table maintenance form built around the dgv_Pesquisa grid and the
' per-user temporary table TMP_TABELA_PRECOS_MANUTENCAO. Rows ticked in X_ATUALIZAR are deleted
' from TBL_TABELA_PRECOS_ITENS, one parameterized ADODB command per row, and then Localizar is
' called. Choosing an update mode in cmb_Campos maps it to a target column and uses that column's
' SQL type to set the input length. The mode also locks or unlocks the grid's value columns, and
' for the estimated-profit mode it rewrites margins and unit prices in the temp table before
' Carrega_Grid. Direct SQL here runs on CnBanco and is filtered by Codigo_Usuario.
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Tabela_Precos_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Permanently deletes the ticked grid rows from the real price-item table, after two message
    ''' boxes: a warning and a Yes/No confirmation.
    ''' </summary>
    Private Sub btn_Remover_Produto_Todas_Tabelas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Remover_Produto_Todas_Tabelas.Click


        Try

            ' An empty grid has nothing to tick, so the handler returns before asking anything.
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            MsgBox("ATENÇÃO... ESTÁ OPERAÇÃO NÃO PODERÁ SER DESFEITA!" & ControlChars.NewLine & "NÃO SERÁ POSSÍVEL RECUPERAR OS DADOS EXCLUÍDOS/REMOVIDOS.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            ' DefaultButton2 makes No the default, so pressing Enter cancels the deletion.
            If MsgBox("CONFIRMA EXCLUIR/REMOVER O PRODUTO DE TODAS AS TABELAS DE PREÇOS?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados Temporários."
            Application.DoEvents()
            ' Commits a pending checkbox edit so that a box the user has just ticked is seen as
            ' True by the query below.
            dgv_Pesquisa.EndEdit()

            Dim X_ATUALIZAR As Object = dgv_Pesquisa.Rows(0).Cells("X_ATUALIZAR").Value


            ' Each ticked row runs its own DELETE and there is no enclosing transaction, so an
            ' exception stops the loop with earlier rows already deleted, and the Catch reports
            ' it.
            For Each Item In (From linha As DataGridViewRow In dgv_Pesquisa.Rows Where linha.Cells("X_ATUALIZAR").Value = True)

                Dim Consulta_SQL As New StringBuilder(40)
                Consulta_SQL.AppendLine("DELETE FROM DBO.TBL_TABELA_PRECOS_ITENS")
                Consulta_SQL.AppendLine("WHERE CD_MATERIAL = ?")
                Consulta_SQL.AppendLine("AND CD_TABELA_PRECO = ?")
                Consulta_SQL.AppendLine("AND CD_ITEM = ?")
                Consulta_SQL.AppendLine("AND CD_USUARIO = ?")

                Dim Cmd_Excluir As New ADODB.Command
                Cmd_Excluir.ActiveConnection = CnBanco
                Cmd_Excluir.CommandType = CommandTypeEnum.adCmdText
                Cmd_Excluir.CommandText = Consulta_SQL.ToString
                ' ADODB binds "?" placeholders by position, so the Append order must match the
                ' WHERE clause order: material, table, item, user.
                Cmd_Excluir.Parameters.Append(Cmd_Excluir.CreateParameter("CD_MATERIAL", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, CInt(Item.Cells("CD_MATERIAL").Value)))
                Cmd_Excluir.Parameters.Append(Cmd_Excluir.CreateParameter("CD_TABELA_PRECO", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, CInt(Item.Cells("CD_TABELA_PRECO").Value)))
                Cmd_Excluir.Parameters.Append(Cmd_Excluir.CreateParameter("CD_ITEM", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, CInt(Item.Cells("CD_ITEM").Value)))
                ' The user code limits the delete to rows owned by the current user.
                Cmd_Excluir.Parameters.Append(Cmd_Excluir.CreateParameter("CD_USUARIO", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, CInt(Codigo_Usuario)))
                Cmd_Excluir.Execute()

            Next

            ' Localizar is called after every delete has run, so the grid is reloaded once rather
            ' than once per row.
            Localizar()

            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The editing control is reused across cells, so the decimal key filter is always detached
    ''' first; otherwise it would stay on text columns or be attached twice.
    ''' </summary>
    Private Sub dgv_Pesquisa_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Pesquisa.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Procedures.Grid_Numeros_Decimal

        Dim Coluna As String = CType(sender, DataGridView).CurrentCell.OwningColumn.Name
        Select Case Coluna
            Case "PR_COMISSAO", "VL_UNITARIO", "VL_MARGEM", "VL_BASE_TABELA"
                AddHandler e.Control.KeyPress, AddressOf Procedures.Grid_Numeros_Decimal
            ' No key filter here, so discount expressions such as "10 + 5" can be typed.
            Case "DS_DESCONTO_ADICIONAL"
        End Select

    End Sub

    Private Sub cmb_Campos_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedValueChanged

        ' Sends TAB to move focus off the combo box.
        System.Windows.Forms.SendKeys.Send("{TAB}")
        ' Campo starts as the combo text, so an option not listed below keeps its display text as
        ' the column name for the type lookup.
        Dim Campo As String = cmb_Campos.Text

        Formata_Campos()

        ' Liberando Campo Valor a Atualizar
        txt_VlAtualizar_Para.Enabled = True
        lab_VlAtualizar_Para.Enabled = True

        ' Verifica a Opção Selecionada para Atualizar o Valor 
        Select Case cmb_Campos.Text

            Case "REAJUSTAR EM %", "REAJUSTAR EM VALOR", "REAJUSTAR VALOR PARA", "REAJUSTAR CUSTO EM %", "REAJUSTAR CUSTO EM VALOR AGREGADO (ADIÇÃO E SUBTRAÇÃO VALOR ATUAL)", "REAJUSTAR CUSTO EM VALOR DE/PARA", "REAJUSTAR CUSTO X LUCRO %", "REAJUSTAR CUSTO X LUCRO (VALOR)"
                Campo = "VL_UNITARIO"
            Case "% COMISSÃO"
                Campo = "PR_COMISSAO"
            ' Multi-field and margin modes take no typed value, so Campo is empty and the value
            ' box is disabled.
            Case "% COMISSÃO, VL. VENDA, VL. BASE TABELA, DESC. ADICIONAL, VL. MARGEM"
                Campo = ""
                txt_VlAtualizar_Para.Enabled = False
                lab_VlAtualizar_Para.Enabled = False
            Case "VL. MARGEM = % LUCRO ESTIMADO [CADASTRO PRODUTOS]"
                Campo = ""
                txt_VlAtualizar_Para.Enabled = False
                lab_VlAtualizar_Para.Enabled = False
            ' Discount modes take an expression, so any previously typed value is cleared.
            Case "DESCONTO ADICIONAL [Ex: 10 + 5]"
                Campo = "DS_DESCONTO_ADICIONAL"
                txt_VlAtualizar_Para.Text = ""
            Case "DESCONTO PROMOCIONAL [Ex: 5 + 10 + 5]"
                Campo = "DS_DESCONTO_PROMOCIONAL"
                txt_VlAtualizar_Para.Text = ""

        End Select

        ' Verificando o tipo de dados do campo para limitar o valor a atualizar
        Tipo_Dados = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS", "TABLE_NAME = 'TBL_TABELA_PRECOS_ITENS' AND COLUMN_NAME = '" + Campo + "'", "", "")

        ' A bit column accepts one character (0 or 1); any other type gets the TextBox maximum of
        ' 32767.
        Select Case Tipo_Dados

            Case "bit"
                Me.txt_VlAtualizar_Para.MaxLength = 1
            Case Else
                Me.txt_VlAtualizar_Para.MaxLength = 32767

        End Select

        ' These modes apply the typed value, so the grid's value columns are locked; every other
        ' mode unlocks them for direct editing.
        Select Case cmb_Campos.Text
            Case "REAJUSTAR EM %", "REAJUSTAR EM VALOR", "REAJUSTAR CUSTO EM %", "REAJUSTAR CUSTO EM VALOR AGREGADO (ADIÇÃO E SUBTRAÇÃO VALOR ATUAL)", "REAJUSTAR CUSTO EM VALOR DE/PARA", "% COMISSÃO", "REAJUSTAR VALOR PARA", "DESCONTO ADICIONAL [Ex: 10 + 5]", "DESCONTO PROMOCIONAL [Ex: 5 + 10 + 5]", "REAJUSTAR CUSTO X LUCRO %", "REAJUSTAR CUSTO X LUCRO (VALOR)"

                dgv_Pesquisa.Columns("PR_COMISSAO").ReadOnly = True
                dgv_Pesquisa.Columns("VL_UNITARIO").ReadOnly = True
                dgv_Pesquisa.Columns("VL_MARGEM").ReadOnly = True
                dgv_Pesquisa.Columns("VL_BASE_TABELA").ReadOnly = True
                dgv_Pesquisa.Columns("DS_DESCONTO_ADICIONAL").ReadOnly = True

            Case Else

                dgv_Pesquisa.Columns("PR_COMISSAO").ReadOnly = False
                dgv_Pesquisa.Columns("VL_UNITARIO").ReadOnly = False
                dgv_Pesquisa.Columns("VL_MARGEM").ReadOnly = False
                dgv_Pesquisa.Columns("VL_BASE_TABELA").ReadOnly = False
                dgv_Pesquisa.Columns("DS_DESCONTO_ADICIONAL").ReadOnly = False

        End Select

        Select Case cmb_Campos.Text
            Case "VL. MARGEM = % LUCRO ESTIMADO [CADASTRO PRODUTOS]"

                ' This check comes before Loading_Inicia, so the early exit never leaves the
                ' loading indicator open.
                If dgv_Pesquisa.RowCount <= 0 Then
                    MsgBox("NENHUM PRODUTO PESQUISADO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                MsgBox("O VALOR DA TABELA SERÁ RECALCULADO!" & ControlChars.NewLine & "VALOR TABELA = VL. CUSTO + PR. LUCRO ESTIMADO" & ControlChars.NewLine & ControlChars.NewLine & "VERIFIQUE OS VALORES CALCULADOS.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Procedures.Loading_Inicia(False)


                Dim Ds_Cadastro As New ADODB.Recordset
                Dim Consulta_SQL As String = ""
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lucro Estimado Material."
                Application.DoEvents()
                With Ds_Cadastro
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Reads only the materials that have a positive average cost in this user's
                    ' temp rows.
                    Consulta_SQL = "SELECT CD_MATERIAL, NR_LUCRO_ESTIMADO FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL IN(SELECT CD_MATERIAL FROM DBO.TMP_TABELA_PRECOS_MANUTENCAO WHERE (VL_CUSTO_MEDIO > 0) AND (CD_USUARIO = " & Codigo_Usuario & ") GROUP BY CD_MATERIAL)"
                    Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString, Me.Name, 0, Ds_Cadastro, Consulta_SQL)
                    Consulta_SQL = String.Empty
                End With

                If Ds_Cadastro.RecordCount > 0 Then
                    Do While Ds_Cadastro.EOF = False

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Vl. Margem das Tabelas de Preço."
                        Application.DoEvents()

                        ' Copies each material's estimated profit into VL_MARGEM. The comma is
                        ' replaced because a comma-decimal locale turns 12.5 into "12,5", and the
                        ' SQL literal needs "12.5".
                        CnBanco.Execute("UPDATE DBO.TMP_TABELA_PRECOS_MANUTENCAO SET VL_MARGEM = " & Replace(CDbl(Ds_Cadastro.Fields("NR_LUCRO_ESTIMADO").Value), ",", ".") & " WHERE CD_MATERIAL = " & Ds_Cadastro.Fields("CD_MATERIAL").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                        Ds_Cadastro.MoveNext()

                    Loop

                    frm_Principal.st_Status.Text = "Aguarde... Calculando Vl.Tabela x Vl. Margem."
                    Application.DoEvents()

                    ' Recalculates price from cost and margin and clears any additional discount.
                    ' For example, cost 80 and margin 25 gives 80 + (80 / 100) * 25 = 100.
                    CnBanco.Execute("UPDATE DBO.TMP_TABELA_PRECOS_MANUTENCAO SET DS_DESCONTO_ADICIONAL = NULL, VL_UNITARIO = VL_CUSTO_MEDIO + ((VL_CUSTO_MEDIO / 100) * VL_MARGEM) WHERE VL_CUSTO_MEDIO > 0 AND CD_USUARIO = " & Codigo_Usuario)

                    Carrega_Grid()

                End If

                ' Runs even when no material matched, so the recordset is always closed.
                Ds_Cadastro.Close()
                Ds_Cadastro = Nothing

                Procedures.Loading_Fim(False)

        End Select

    End Sub

    Private Sub txt_Produto_TextChanged(sender As Object, e As EventArgs) Handles txt_Produto.TextChanged

        ' Trim makes text of spaces alone count as empty, which keeps the display option disabled.
        If Trim(txt_Produto.Text) <> "" Then
            cmb_ExibirProduto.Enabled = True
        Else
            cmb_ExibirProduto.Enabled = False
        End If

    End Sub

    Private Sub dgv_Pesquisa_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellEndEdit

        ' Column 24 is identified only by index. The recalculation runs only in "VALOR MARGEM"
        ' mode.
        If e.ColumnIndex = 24 AndAlso cmb_Campos.Text = "VALOR MARGEM" Then

            ' Every row is recalculated, not just the edited one.
            For linha As Integer = 0 To dgv_Pesquisa.RowCount - 1

                ' Cost is fetched per row from the repository, using the row's price table and
                ' item codes.
                Dim custo As Decimal = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterValorCustoTabelaPrecoMaterial(CInt(dgv_Pesquisa.Rows(linha).Cells("CD_TABELA_PRECO").Value), CInt(dgv_Pesquisa.Rows(linha).Cells("CD_ITEM").Value))
                ' Price equals cost plus margin percent. For example, cost 50 and margin 20 gives
                ' 50 * 0.2 + 50 = 60.
                Dim lucro_estimado As Decimal = Convert.ToDouble(custo) * (CDbl(dgv_Pesquisa.Rows(linha).Cells("VL_MARGEM").Value) / 100) + Convert.ToDouble(custo)

                dgv_Pesquisa.Rows(linha).Cells("VL_UNITARIO").Value = lucro_estimado

            Next

        End If

    End Sub

End Class
