' Pushes edits made in the commission maintenance grid back to the per-user temporary commission
' table, one row at a time, and then reloads the grid from that table. When the field selector
' reads "Nenhum", each flagged row's commission value and percentage are copied straight from the
' grid. Otherwise the value typed in txt_Para is applied in SQL to every flagged row, and the
' dependent column is recomputed there. Each row is highlighted while it is processed, so the user
' can watch the progress.
Imports System.Data.OleDb
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Partial Public Class frm_Comissao_Manutencao
    Inherits System.Windows.Forms.Form

#Region " Declarações "


#End Region

#Region " Rotinas "

    ''' <summary>
    ''' Walks every grid row and issues one or more UPDATE statements per row, each keyed by CD_ID
    ''' and the current user's code, so other users' temporary rows are never touched. Afterwards it
    ''' calls Carrega_Grid and Update_Material.
    ''' </summary>
    Private Sub Atualiza_Tabela_Temporaria(Optional X_Lista_Preco As Boolean = False)
        Try

            ' An empty grid has nothing to write, so the method leaves before reloading anything.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            If dgv_Pesquisa.IsCurrentCellDirty Or Ds_Pesquisa.HasChanges() Then
                ' Commits the cell still being edited, so the loop below reads the value the user
                ' just typed rather than the old one.
                dgv_Pesquisa.EndEdit()
                Dim cb As New OleDbCommandBuilder(Dt_Adapter)
                Dim dtChanges As DataTable = Ds_Pesquisa.Tables(0).GetChanges()
            End If

            ' "Nenhum" means no bulk field was chosen, so the grid's own VL_COMISSAO and
            ' PR_COMISSAO are written as they stand.
            If cmb_Campos.Text = "Nenhum" Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Tabelas Temporárias."
                Application.DoEvents()
                ' Selecting the row and calling DoEvents lets the grid repaint during this long
                ' loop, so the current row shows as highlighted.
                For Item_Grade = 0 To (dgv_Pesquisa.RowCount) - 1
                    dgv_Pesquisa.Rows(Item_Grade).Selected = True
                    Application.DoEvents()
                    If dgv_Pesquisa.Rows(Item_Grade).Cells("X_ATUALIZAR").Value = True Then
                        ' Where the current culture uses a comma as the decimal separator, CDbl
                        ' then Replace turns 12,5 into the SQL literal 12.5.
                        CnBanco.Execute("UPDATE DBO.TMP_MANUTENCAO_COMISSAO_FATURAMENTO" _
                                        & " SET" _
                                        & " VL_COMISSAO = " & Replace$(CDbl(dgv_Pesquisa.Rows(Item_Grade).Cells("VL_COMISSAO").Value), ",", ".") _
                                        & ", PR_COMISSAO = " & Replace$(CDbl(dgv_Pesquisa.Rows(Item_Grade).Cells("PR_COMISSAO").Value), ",", ".") _
                                        & ", X_ATUALIZAR = 1" _
                                        & " WHERE CD_ID = " & dgv_Pesquisa.Rows(Item_Grade).Cells("CD_ID").Value & "" _
                                        & " AND CD_USUARIO  = " & Codigo_Usuario)
                    Else
                        ' Unchecked rows only have their flag cleared, so they are left out of
                        ' later processing while their amounts stay unchanged.
                        CnBanco.Execute("UPDATE DBO.TMP_MANUTENCAO_COMISSAO_FATURAMENTO " _
                                    & "SET X_ATUALIZAR = 0 " _
                                    & "WHERE CD_ID = " & dgv_Pesquisa.Rows(Item_Grade).Cells("CD_ID").Value & "" _
                                    & " AND CD_USUARIO  = " & Codigo_Usuario)
                    End If
                    dgv_Pesquisa.Rows(Item_Grade).Selected = False
                    Application.DoEvents()
                Next Item_Grade
            Else
                For Item_Grade = 0 To (dgv_Pesquisa.RowCount) - 1
                    dgv_Pesquisa.Rows(Item_Grade).Selected = True
                    Application.DoEvents()
                    ' The flag is set first. Then the chosen field's statements run, and for
                    ' percentage and value changes they always come in pairs: the edited column is
                    ' updated, then the other column is derived from it.
                    If dgv_Pesquisa.Rows(Item_Grade).Cells("X_ATUALIZAR").Value = True Then
                        CnBanco.Execute("UPDATE DBO.TMP_MANUTENCAO_COMISSAO_FATURAMENTO " _
                                        & "SET X_ATUALIZAR = 1 " _
                                    & "WHERE CD_ID = " & dgv_Pesquisa.Rows(Item_Grade).Cells("CD_ID").Value & "" _
                                    & " AND CD_USUARIO  = " & Codigo_Usuario)
                        Select Case cmb_Campos.Text
                            Case "Percentual Comissão em"
                                ' Raises the percentage by a relative amount. Format "Standard"
                                ' then stripping "." and swapping "," gives a plain literal, for
                                ' example "1.234,50" becomes 1234.50. With PR 5 and txt_Para 10,
                                ' the result is 5 + 5*0.10 = 5.5.
                                CnBanco.Execute("UPDATE DBO.TMP_MANUTENCAO_COMISSAO_FATURAMENTO" _
                                                & " SET " _
                                                & " PR_COMISSAO = PR_COMISSAO + (PR_COMISSAO * ( " & Format$(CDbl(txt_Para.Text), "Standard").Replace(".", "").Replace(",", ".") & "/100.00))" _
                                                & " WHERE CD_ID = " & dgv_Pesquisa.Rows(Item_Grade).Cells("CD_ID").Value & "" _
                                                & " AND CD_USUARIO  = " & Codigo_Usuario)


                                ' Must run after the percentage update, because it reads the new
                                ' PR_COMISSAO. With VL_TOTAL 1000 and PR 5.5 this gives 55, and a
                                ' NULL result becomes 0.
                                CnBanco.Execute("UPDATE DBO.TMP_MANUTENCAO_COMISSAO_FATURAMENTO" _
                                                & " SET " _
                                                & " VL_COMISSAO = ISNULL((PR_COMISSAO/100) * (VL_TOTAL),0)" _
                                                & " WHERE CD_ID = " & dgv_Pesquisa.Rows(Item_Grade).Cells("CD_ID").Value & "" _
                                                & " AND CD_USUARIO  = " & Codigo_Usuario)


                            Case "Percentual Comissão Para"
                                ' Sets the percentage to the typed value outright, and the next
                                ' statement recalculates the amount from it.
                                CnBanco.Execute("UPDATE DBO.TMP_MANUTENCAO_COMISSAO_FATURAMENTO" _
                                                & " SET " _
                                                & " PR_COMISSAO =   " & Format$(CDbl(txt_Para.Text), "Standard").Replace(".", "").Replace(",", ".") _
                                                & " WHERE CD_ID = " & dgv_Pesquisa.Rows(Item_Grade).Cells("CD_ID").Value & "" _
                                                & " AND CD_USUARIO  = " & Codigo_Usuario)


                                CnBanco.Execute("UPDATE DBO.TMP_MANUTENCAO_COMISSAO_FATURAMENTO" _
                                                & " SET " _
                                                & " VL_COMISSAO = ISNULL((PR_COMISSAO/100) * (VL_TOTAL),0)" _
                                                & " WHERE CD_ID = " & dgv_Pesquisa.Rows(Item_Grade).Cells("CD_ID").Value & "" _
                                                & " AND CD_USUARIO  = " & Codigo_Usuario)

                            Case "Valor da Comissão em"

                                ' Adds the typed amount to the commission value. For example, 50 +
                                ' 10 = 60.
                                CnBanco.Execute("UPDATE DBO.TMP_MANUTENCAO_COMISSAO_FATURAMENTO" _
                                                & " SET " _
                                                & " VL_COMISSAO  = VL_COMISSAO + ( " & Format$(CDbl(txt_Para.Text), "Standard").Replace(".", "").Replace(",", ".") & ")" _
                                                & " WHERE CD_ID = " & dgv_Pesquisa.Rows(Item_Grade).Cells("CD_ID").Value & "" _
                                                & " AND CD_USUARIO  = " & Codigo_Usuario)
                                ' Derives the percentage back from the new value, with 0 used when
                                ' VL_TOTAL is 0 to avoid dividing by zero. With 60 over 1000 this
                                ' gives 6.
                                CnBanco.Execute("UPDATE DBO.TMP_MANUTENCAO_COMISSAO_FATURAMENTO" _
                                                & " SET " _
                                                & " PR_COMISSAO = CASE WHEN VL_TOTAL = 0 THEN 0 ELSE (VL_COMISSAO / (VL_TOTAL ))*100 END" _
                                                & " WHERE CD_ID = " & dgv_Pesquisa.Rows(Item_Grade).Cells("CD_ID").Value & "" _
                                                & " AND CD_USUARIO  = " & Codigo_Usuario)

                            Case "Valor da Comissão Para"
                                ' Replaces the commission value with the typed amount and uses the
                                ' same number formatting as the other cases.
                                CnBanco.Execute(String.Format("UPDATE TMP_MANUTENCAO_COMISSAO_FATURAMENTO SET VL_COMISSAO = ({0}) WHERE CD_ID = {1} AND CD_USUARIO  = {2}", Format$(CDbl(txt_Para.Text), "Standard").Replace(".", "").Replace(",", "."), dgv_Pesquisa.Rows(Item_Grade).Cells("CD_ID").Value, Codigo_Usuario))
                                ' Recomputes PR_COMISSAO from the value just written, again using
                                ' 0 when VL_TOTAL is zero.
                                CnBanco.Execute(String.Format("UPDATE TMP_MANUTENCAO_COMISSAO_FATURAMENTO SET PR_COMISSAO = CASE WHEN VL_TOTAL = 0 THEN 0 ELSE (VL_COMISSAO / (VL_TOTAL ))*100 END WHERE CD_ID = {0} AND CD_USUARIO = {1}", dgv_Pesquisa.Rows(Item_Grade).Cells("CD_ID").Value, Codigo_Usuario))
                            Case "Vendedor"
                                ' CLng raises an error for non-numeric text, which sends control
                                ' to the Catch block. No commission figures are recalculated here.
                                CnBanco.Execute("UPDATE DBO.TMP_MANUTENCAO_COMISSAO_FATURAMENTO" _
                                                & " SET " _
                                                & " CD_VENDEDOR = " & CLng(txt_Para.Text) _
                                                & " WHERE CD_ID = " & dgv_Pesquisa.Rows(Item_Grade).Cells("CD_ID").Value & "" _
                                                & " AND CD_USUARIO  = " & Codigo_Usuario)

                        End Select
                    Else
                        ' Same flag clearing as in the direct-copy branch, for rows the user left
                        ' unchecked.
                        CnBanco.Execute("UPDATE DBO.TMP_MANUTENCAO_COMISSAO_FATURAMENTO " _
                                        & "SET X_ATUALIZAR = 0 " _
                                    & "WHERE CD_ID = " & dgv_Pesquisa.Rows(Item_Grade).Cells("CD_ID").Value & "" _
                                    & " AND CD_USUARIO  = " & Codigo_Usuario)
                    End If
                    dgv_Pesquisa.Rows(Item_Grade).Selected = False
                    Application.DoEvents()
                Next Item_Grade
            End If
            ' Reloads the grid so it shows the figures computed in SQL instead of the values typed
            ' before the update.
            Carrega_Grid()
            Update_Material()
            dgv_Pesquisa.Focus()
        Catch ex As Exception
            ' Any failure is passed to Trata_Erros along with this method's name. The reload after
            ' the loop is then skipped.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
