' Checks that stock can cover every item row of an invoice before the items are processed, and
' handles three item buttons on the same form. Verifica_Estoque_Itens_NF walks dgv_Detalhamento
' row by row. It skips rows whose CME lookup on X_ESTOQUE fails, queries kardex views by material
' or lot, and also by warehouse when that control is on. Every shortfall goes into one message,
' which is shown once at the end. The multiple-delete handler opens a dialog, then rebuilds lots,
' FCP, grid, apportionment, payments, totals and discounts in a fixed order before resetting the
' entry fields.
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.Rebase
Imports Mivorio.Empresarial.Negocios.FiscalTributario
Imports Mivorio.Empresarial.Entities.Produto
Imports Mivorio.Empresarial.Negocios.Faturamento.NotaVenda
Imports Mivorio.Empresarial.Negocios.Estoque

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when no row shows a shortfall. Otherwise it shows one message box listing every
    ''' shortfall and returns False. If an exception is caught, no Return is reached, so the
    ''' function yields the Boolean default False.
    ''' </summary>
    Private Function Verifica_Estoque_Itens_NF() As Boolean
        Dim Rst_Consulta As Recordset = Nothing
        Try
            Dim WCD_CME As Long = 0
            Dim WCD_MATERIAL As Long = 0
            Dim WCD_FILIAL As Long = 0

            Dim WNR_QUANTIDADE As String = "0"
            Dim WCD_LOTE As String = "0"
            Dim WCD_ALMOXARIFADO As String = "0"

            ' The branch text goes through CDbl before CLng, so a decimal-looking text such as
            ' "12,0" is rounded to a Long. Non-numeric text throws and ends in the Catch.
            WCD_FILIAL = CLng(CDbl(frm_Notas_Faturamento.ed_Filial.Text))

            Dim Retornar As Boolean = True
            Dim mensagemRazaoDiferente As String = ""

            ' Each row is checked on its own. Shortfalls from all rows build up in
            ' mensagemRazaoDiferente rather than stopping at the first one.
            For Index_Row As Integer = 0 To dgv_Detalhamento.RowCount - 1


                If IsNumeric(dgv_Detalhamento.Rows(Index_Row).Cells("CD_CME").Value) = False Then
                    ' The string "0" is converted implicitly to the Long 0. A CME of 0 later means
                    ' the stock check always runs for this row.
                    WCD_CME = "0"
                Else
                    WCD_CME = dgv_Detalhamento.Rows(Index_Row).Cells("CD_CME").Value
                End If

                If IsNumeric(dgv_Detalhamento.Rows(Index_Row).Cells("CD_MATERIAL").Value) = False Then
                    WCD_MATERIAL = 0
                Else
                    WCD_MATERIAL = CLng(dgv_Detalhamento.Rows(Index_Row).Cells("CD_MATERIAL").Value)
                End If

                If IsNumeric(dgv_Detalhamento.Rows(Index_Row).Cells("NR_QUANTIDADE").Value) = False Then
                    WNR_QUANTIDADE = "0"
                Else
                    ' The quantity stays a string and is converted with CDbl only at each
                    ' comparison.
                    WNR_QUANTIDADE = dgv_Detalhamento.Rows(Index_Row).Cells("NR_QUANTIDADE").Value
                End If

                If IsNumeric(dgv_Detalhamento.Rows(Index_Row).Cells("CD_LOTE").Value) = False Then
                    WCD_LOTE = "0"
                Else
                    WCD_LOTE = dgv_Detalhamento.Rows(Index_Row).Cells("CD_LOTE").Value
                End If

                If IsNumeric(dgv_Detalhamento.Rows(Index_Row).Cells("CD_ALMOXARIFADO").Value) = False Then
                    WCD_ALMOXARIFADO = "0"
                Else
                    WCD_ALMOXARIFADO = dgv_Detalhamento.Rows(Index_Row).Cells("CD_ALMOXARIFADO").Value
                End If

                If IsNumeric(WCD_LOTE) = False Then
                    WCD_LOTE = "0"
                End If

                If IsNumeric(WCD_ALMOXARIFADO) = False Then
                    WCD_ALMOXARIFADO = "0"
                End If

                frm_Principal.st_Status.Text = "Aguarde... Verificando Natureza Processa Estoque."
                Application.DoEvents()

                Dim Retorno_Natureza As Boolean = False

                If WCD_CME > 0 Then
                    ' Busca_Campo_Tabela reads X_ESTOQUE from TBL_CME for this CME code, and its
                    ' Boolean result decides whether stock is checked. Rows without a CME skip the
                    ' lookup and are always checked.
                    Retorno_Natureza = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, "", "X_ESTOQUE", "TBL_CME", "CD_CME = " & WCD_CME, "", "")
                Else
                    Retorno_Natureza = True
                End If

                If Retorno_Natureza = False Then
                    ' Jumps past the queries and also past the resets of frm_Chamou and the status
                    ' text for this row, then continues with the next row.
                    GoTo Proximo_Material
                End If

                frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque Disponível."
                Application.DoEvents()

                Dim WSSQL As String

                Rst_Consulta = New Recordset
                WSSQL = ""

                With Rst_Consulta
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is used because with ADO only that gives a dependable
                    ' RecordCount, and the branches below rely on RecordCount.
                    .CursorLocation = CursorLocationEnum.adUseClientBatch

                    ' WCD_LOTE is a string compared numerically. A lot of 0 reads the material's
                    ' total for the branch from SEL_CONSULTA_ESTOQUE_KARDEX, filtered by branch
                    ' only. Any other lot sums entries minus exits for that lot, branch and
                    ' company. For example, 10 in and 4 out gives 6 available.
                    If WCD_LOTE <= 0 Then

                        WSSQL = "SELECT CD_MATERIAL, DS_MATERIAL, NR_ESTOQUE AS NR_ESTOQUE_DISPONIVEL " &
                                      "FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX " &
                                      "WHERE CD_FILIAL = " & WCD_FILIAL & " AND " &
                                      "CD_MATERIAL = " & dgv_Detalhamento.Rows(Index_Row).Cells("CD_MATERIAL").Value

                    Else

                        WSSQL = "SELECT CD_LOTE, DS_LOTE, CD_MATERIAL, DS_MATERIAL, SUM(NR_ENTRADA) - SUM(NR_SAIDA) AS NR_ESTOQUE_DISPONIVEL " &
                                   "FROM DBO.SEL_MATERIAIS_KARDEX_ESTOQUE_LOTES " &
                                   "WHERE (CD_MATERIAL = " & dgv_Detalhamento.Rows(Index_Row).Cells("CD_MATERIAL").Value & ") AND " &
                                         "(CD_LOTE = " & WCD_LOTE & ") AND " &
                                         "(CD_FILIAL = " & WCD_FILIAL & ") AND " &
                                         "(CD_EMPRESA = " & Codigo_Empresa & ") " &
                                   "GROUP BY CD_LOTE, DS_LOTE, CD_MATERIAL, DS_MATERIAL"
                    End If

                    ' Abrir_RecordSet runs WSSQL against Rst_Consulta. The SQL text is then
                    ' cleared so the warehouse query starts from an empty string.
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, Rst_Consulta, WSSQL)
                    WSSQL = String.Empty

                    If .RecordCount > 0 Then

                        If WCD_LOTE <= 0 Then

                            ' For example, an available 5 against a requested 8 adds a block that
                            ' shows 5, 8 and the material.
                            If CDbl(.Fields("NR_ESTOQUE_DISPONIVEL").Value) < CDbl(WNR_QUANTIDADE) Then
                                ' The first shortfall starts the message with a heading that names
                                ' its kind. Later shortfalls of any kind only append a detail
                                ' block after a blank line, so the heading always reflects
                                ' whichever kind came first.
                                If Trim(mensagemRazaoDiferente) <> "" Then
                                    mensagemRazaoDiferente = mensagemRazaoDiferente & vbCrLf & vbCrLf & "Estoque Disponível: " & .Fields("NR_ESTOQUE_DISPONIVEL").Value & vbCrLf &
                                                            "Quantidade Solicitada: " & WNR_QUANTIDADE & vbCrLf &
                                                            "PRODUTO: " & .Fields("CD_MATERIAL").Value & " - " & .Fields("DS_MATERIAL").Value
                                Else
                                    mensagemRazaoDiferente = "Quantidade Solicitada Indisponível no Estoque." & vbCrLf & vbCrLf & "Estoque Disponível: " & .Fields("NR_ESTOQUE_DISPONIVEL").Value & vbCrLf &
                                                    "Quantidade Solicitada: " & WNR_QUANTIDADE & vbCrLf &
                                                    "PRODUTO: " & .Fields("CD_MATERIAL").Value & " - " & .Fields("DS_MATERIAL").Value
                                End If
                            End If

                        Else

                            ' Same comparison as above, but the block also names the lot code and
                            ' description from the query.
                            If CDbl(.Fields("NR_ESTOQUE_DISPONIVEL").Value) < CDbl(WNR_QUANTIDADE) Then
                                If Trim(mensagemRazaoDiferente) <> "" Then
                                    mensagemRazaoDiferente = mensagemRazaoDiferente & vbCrLf & vbCrLf & "Estoque Disponível: " & .Fields("NR_ESTOQUE_DISPONIVEL").Value & vbCrLf &
                                                            "Quantidade Solicitada: " & WNR_QUANTIDADE & vbCrLf &
                                                            "PRODUTO: " & .Fields("CD_MATERIAL").Value & " - " & .Fields("DS_MATERIAL").Value & vbCrLf &
                                                            "LOTE: " & .Fields("CD_LOTE").Value & " - " & .Fields("DS_LOTE").Value
                                Else
                                    mensagemRazaoDiferente = "Quantidade Solicitada Indisponível no Lote." & vbCrLf & vbCrLf & "Estoque Disponível: " & .Fields("NR_ESTOQUE_DISPONIVEL").Value & vbCrLf &
                                                    "Quantidade Solicitada: " & WNR_QUANTIDADE & vbCrLf &
                                                    "PRODUTO: " & .Fields("CD_MATERIAL").Value & " - " & .Fields("DS_MATERIAL").Value & vbCrLf &
                                                    "LOTE: " & .Fields("CD_LOTE").Value & " - " & .Fields("DS_LOTE").Value
                                End If
                            End If
                        End If

                    Else
                        ' WCD_LOTE is always numeric by this point, so this runs whenever the
                        ' query returned no rows. That includes rows without a lot, which then
                        ' report LOTE 0.
                        If IsNumeric(WCD_LOTE) Then
                            If Trim(mensagemRazaoDiferente) <> "" Then
                                ' With no rows there are no fields to read, so the block uses the
                                ' fixed text "0,00" and the codes taken from the grid.
                                mensagemRazaoDiferente = mensagemRazaoDiferente & vbCrLf & vbCrLf & "Estoque Disponível: " & "0,00" & vbCrLf &
                                                        "Quantidade Solicitada: " & WNR_QUANTIDADE & vbCrLf &
                                                        "PRODUTO: " & WCD_MATERIAL & vbCrLf &
                                                        "LOTE: " & WCD_LOTE
                            Else
                                mensagemRazaoDiferente = "Não Existe Estoque para o Lote Solicitado." & vbCrLf & vbCrLf & "Estoque Disponível: " & "0,00" & vbCrLf &
                                                "Quantidade Solicitada: " & WNR_QUANTIDADE & vbCrLf &
                                                "PRODUTO: " & WCD_MATERIAL & vbCrLf &
                                                "LOTE: " & WCD_LOTE
                            End If
                        End If
                    End If

                    ' The warehouse check comes on top of the material or lot check, not instead
                    ' of it. When the global flag is 1 and the row has a warehouse above 0, one
                    ' row can add two blocks.
                    If Variaveis.X_Controle_por_Almoxarifado = 1 Then
                        If WCD_ALMOXARIFADO > 0 Then

                            ' A State of 1 means the recordset is open. It has to be closed before
                            ' it is reopened with the warehouse query.
                            If .State = 1 Then
                                .Close()
                            End If

                            WSSQL = "SELECT CD_ALMOXARIFADO, DS_ALMOXARIFADO, CD_MATERIAL, DS_MATERIAL, " &
                                    "SUM(NR_ENTRADA) - SUM(NR_SAIDA) AS NR_ESTOQUE_DISPONIVEL " &
                                    "FROM DBO.SEL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO " &
                                    "WHERE (CD_MATERIAL = " & dgv_Detalhamento.Rows(Index_Row).Cells("CD_MATERIAL").Value & ") AND " &
                                          "(CD_ALMOXARIFADO = " & WCD_ALMOXARIFADO & ") AND " &
                                          "(CD_FILIAL = " & WCD_FILIAL & ") AND " &
                                          "(CD_EMPRESA = " & Codigo_Empresa & ") " &
                                    "GROUP BY CD_ALMOXARIFADO, DS_ALMOXARIFADO, CD_MATERIAL, DS_MATERIAL"

                            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, Rst_Consulta, WSSQL)
                            WSSQL = String.Empty

                            If .RecordCount > 0 Then
                                ' Entries minus exits for this warehouse, branch and company,
                                ' compared with the requested quantity in the same way as the lot
                                ' check.
                                If CDbl(.Fields("NR_ESTOQUE_DISPONIVEL").Value) < CDbl(WNR_QUANTIDADE) Then
                                    If Trim(mensagemRazaoDiferente) <> "" Then
                                        mensagemRazaoDiferente = mensagemRazaoDiferente & vbCrLf & vbCrLf & "Estoque Disponível: " & .Fields("NR_ESTOQUE_DISPONIVEL").Value & vbCrLf &
                                                                "Quantidade Solicitada: " & WNR_QUANTIDADE & vbCrLf &
                                                                "PRODUTO: " & .Fields("CD_MATERIAL").Value & " - " & .Fields("DS_MATERIAL").Value & vbCrLf &
                                                                "ALMOXARIFADO: " & .Fields("CD_ALMOXARIFADO").Value & " - " & .Fields("DS_ALMOXARIFADO").Value
                                    Else
                                        mensagemRazaoDiferente = "Quantidade Solicitada Indisponível no Almoxarifado." & vbCrLf & vbCrLf & "Estoque Disponível: " & .Fields("NR_ESTOQUE_DISPONIVEL").Value & vbCrLf &
                                                        "Quantidade Solicitada: " & WNR_QUANTIDADE & vbCrLf &
                                                        "PRODUTO: " & .Fields("CD_MATERIAL").Value & " - " & .Fields("DS_MATERIAL").Value & vbCrLf &
                                                        "ALMOXARIFADO: " & .Fields("CD_ALMOXARIFADO").Value & " - " & .Fields("DS_ALMOXARIFADO").Value
                                    End If
                                End If
                            Else
                                If Trim(mensagemRazaoDiferente) <> "" Then
                                    mensagemRazaoDiferente = mensagemRazaoDiferente & vbCrLf & vbCrLf & "Estoque Disponível: " & "0,00" & vbCrLf &
                                            "Quantidade Solicitada: " & WNR_QUANTIDADE & vbCrLf &
                                            "PRODUTO: " & WCD_MATERIAL & vbCrLf &
                                            "ALMOXARIFADO: " & WCD_ALMOXARIFADO
                                Else
                                    ' Uses the grid's material and warehouse codes because the
                                    ' empty result has no descriptions to show.
                                    mensagemRazaoDiferente = "Não Existe Estoque para o Almoxarifado Solicitado." & vbCrLf & vbCrLf & "Estoque Disponível: " & "0,00" & vbCrLf &
                            "Quantidade Solicitada: " & WNR_QUANTIDADE & vbCrLf &
                            "PRODUTO: " & WCD_MATERIAL & vbCrLf &
                            "ALMOXARIFADO: " & WCD_ALMOXARIFADO
                                End If

                            End If

                        End If
                    End If


                    ' The recordset is closed and released for each checked row, so the Finally
                    ' block closes it only when an exception interrupts a row while it is open.
                    .Close()
                    Rst_Consulta = Nothing
                End With

                ' Cleared only for rows that reached the queries, not for rows skipped by the
                ' GoTo.
                frm_Chamou = ""

                frm_Principal.st_Status.Text = "Pronto."

Proximo_Material:

            Next Index_Row


            ' Any accumulated text turns the result to False and shows every shortfall in a single
            ' warning box.
            If Trim(mensagemRazaoDiferente) <> "" Then
                Retornar = False
                MsgBox(mensagemRazaoDiferente, vbExclamation + vbOKOnly, My.Application.Info.Title)
            End If

            Return Retornar

        Catch ex As Exception
            ' Trata_Erros receives the message together with the method name. The function then
            ' ends without an explicit Return.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        Finally
            If Rst_Consulta IsNot Nothing AndAlso Rst_Consulta.State = 1 Then Rst_Consulta.Close()
        End Try
    End Function

#Region "Eventos"

    Private Sub btn_Detalhamento_Controle_Exportacao_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Controle_Exportacao.Click
        ' Acts only when lbl_ID holds a number, which is the form's condition for opening the
        ' export detail.
        If IsNumeric(lbl_ID.Text) = True Then
            Centra_Detalhamento(frm_Notas_Faturamento_Itens_Exportacao_Draw, 1)
            ' Codigo_Pesquisado is set to the current item so that Localizar can find it.
            Codigo_Pesquisado = ed_Item.Text
            Localizar()
        End If
    End Sub

    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click

        Try
            ' Sends the key configured in Cd_Excluir as a keystroke, so deleting by button goes
            ' through the same key handling as pressing the key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click
        Try

            ' Stores this form's name in the shared frm_Nome before the dialog opens.
            frm_Nome = Me.Name

            Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)

            ' After the dialog, lots with unavailable quantity for the entry are reloaded into
            ' LotesIndisponiveis from TBL_NOTAS_FATURAMENTO_ITENS.
            Funcoes.CarregarLotesQuantidadeIndisponivel(ed_Lancamento.Text, "TBL_NOTAS_FATURAMENTO_ITENS", LotesIndisponiveis)

            ' FCP is recalculated before the grid reloads, so the grid shows the recalculated
            ' values.
            RecalcularFcpItensNota(ed_Lancamento.Text, ed_Cliente.Text, False)

            Carrega_Grid_Itens()

            ' Apportionment is zeroed and advance payments are removed after the grid reload,
            ' before the current item and totals are refreshed.
            Zerar_Valores_Rateio(False)

            ExcluirPagamentosAntecipados()

            Atualiza_Item()

            Carrega_Totais_Itens()

            ' Quantity discounts by subgroup are recalculated for the entry after the totals load.
            ' Novo(2) then resets the entry fields.
            _notaVendaServico.RecalcularDescontoQuantidadeSubGrupoItensNota(ed_Lancamento.Text)

            Novo(2)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
