' Hands the service orders picked in dgv_Pesquisa back to whichever form opened the search, chosen
' by the string in Frm_Chamou. Selecionar is the entry point: for most callers it copies the
' current row's CD_ORDEM into that form's text box and a client name or date into its label, or
' only sets Codigo_Pesquisado, then closes. Multi-row selections go through Multi_Selecao.
' Selecionar_Relatorios fills report filter fields found by the control names that Selecionar
' stores in txt_Relatorio and lbl_Relatorio beforehand. For the import caller, Filtro_Importacao
' gains exclusion clauses and Pesquisar reruns the search instead of closing.
Imports System.Reflection

Partial Public Class frm_PesqOrdem_Servico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Processes every selected row for the import and materials-report callers; for any other
    ''' Frm_Chamou value no case matches and the form just closes.
    ''' </summary>
    Private Sub Multi_Selecao()

        Try

            Dim Contador As Integer = 0

            ' With an empty grid nothing runs and the form stays open.
            If Me.dgv_Pesquisa.RowCount > 0 Then

                Me.st_Pesquisa.Text = "Aguarde... Selecionando Dados."

                Select Case Frm_Chamou

                    Case "frm_Importar_Lancamentos"

                        ' Scans every row by index and acts only on selected ones, so rows are
                        ' handled in grid order, not in the order the user clicked them.
                        For Contador = 0 To Me.dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Contador).Selected = True Then
                                ' Each imported order adds an exclusion, e.g. order 15 appends "
                                ' AND (CD_ORDEM <> 15)"; CLng throws on a non-numeric cell, which
                                ' lands in the Catch.
                                Filtro_Importacao = Filtro_Importacao + " AND (CD_ORDEM <> " & CLng(Me.dgv_Pesquisa.Rows(Contador).Cells("CD_ORDEM").Value) & ")"
                                ' Codigo_Pesquisado is overwritten just before each call, so
                                ' Get_Ordem_Servico runs once per selected row with that row's
                                ' code.
                                Codigo_Pesquisado = Me.dgv_Pesquisa.Rows(Contador).Cells("CD_ORDEM").Value
                                frm_Importar_Lancamentos.Get_Ordem_Servico()
                            End If
                        Next
                        ' DefaultButton2 makes "No" the default; "Yes" reruns the search and exits
                        ' without closing, "No" falls through to Me.Close.
                        If MsgBox("Importar Outro Lancamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then

                            Me.Pesquisar()
                            Exit Sub

                        End If

                    Case "frm_Rel_Materiais"

                        ' Cleared first so the loop builds a fresh list rather than appending to
                        ' an earlier one.
                        frm_Rel_Materiais.txt_Ordem_Servico.Text = ""

                        For Contador = 0 To Me.dgv_Pesquisa.RowCount - 1

                            If dgv_Pesquisa.Rows(Contador).Selected = True Then

                                ' Builds a semicolon-separated list; orders 3 and 7 give "3;7;".
                                frm_Rel_Materiais.txt_Ordem_Servico.Text = frm_Rel_Materiais.txt_Ordem_Servico.Text & Me.dgv_Pesquisa.Rows(Contador).Cells("CD_ORDEM").Value & ";"
                                frm_Rel_Materiais.lbl_Ordem_Servico.Text = "SELEÇÃO MULTIPLA"

                            End If

                        Next

                        ' Drops the trailing separator: "3;7;" has length 4, so Mid keeps 3
                        ' characters, "3;7". Selecionar only calls this with more than one row
                        ' selected, so the text is never empty here.
                        frm_Rel_Materiais.txt_Ordem_Servico.Text = Mid(frm_Rel_Materiais.txt_Ordem_Servico.Text, 1, Len(frm_Rel_Materiais.txt_Ordem_Servico.Text) - 1)

                        ' Called with an empty message once the field holds a value.
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Materiais.txt_Ordem_Servico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        ' The TAB keystroke goes to whatever window is active when it is
                        ' processed, not to this form specifically.
                        SendKeys.Send("{TAB}")

                End Select

                ' Reached on every path except the "import another" branch that exits early.
                Me.Close()

            End If

        Catch ex As Exception
            ' The reflected method name is added so the logged message shows which handler failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Dispatches the selection to the opening form named by Frm_Chamou and closes this form unless
    ''' a branch exits early to search again.
    ''' </summary>
    Private Sub Selecionar()

        Try

            If Me.dgv_Pesquisa.RowCount > 0 Then

                Me.st_Pesquisa.Text = "Aguarde... Selecionando Dados."
                ' Lets the status text repaint before the work starts.
                Application.DoEvents()

                Select Case Frm_Chamou

                    ' For this and the next two callers only Codigo_Pesquisado is set; no control
                    ' on another form is written.
                    Case "frm_Ordem_Servico"

                        Codigo_Pesquisado = Me.dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value

                    Case "frm_Custos_Desdobramentos"

                        Codigo_Pesquisado = Me.dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value

                    Case "frm_Ordem_Servico_Simplificado"

                        Codigo_Pesquisado = Me.dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value

                    Case "frm_Financeiro_Lancamentos_Diarios"

                        ' Here the label gets the emission date, while other callers below show
                        ' the client name, or client plus date.
                        frm_Financeiro_Lancamentos_Diarios.txt_Ordem_Servico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value
                        frm_Financeiro_Lancamentos_Diarios.lbl_Ordem_Servico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DT_EMISSAO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Lancamentos_Diarios.txt_Ordem_Servico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        SendKeys.Send("{TAB}")

                    Case "frm_Requisicao"

                        frm_Requisicao.txt_Ordem_Servico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value
                        frm_Requisicao.lbl_Ordem_Servico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value
                        ' Besides the order and client name, this caller also receives the client
                        ' code.
                        frm_Requisicao.txt_Cliente.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_CLIENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Requisicao.txt_Ordem_Servico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        SendKeys.Send("{TAB}")

                    Case "frm_Correcao_Apontamentos_Producao"


                        frm_Correcao_Apontamentos_Producao.txt_Ordem_Servico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value
                        frm_Correcao_Apontamentos_Producao.lbl_Ordem_Servico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value & " " & Me.dgv_Pesquisa.CurrentRow.Cells("DT_EMISSAO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Correcao_Apontamentos_Producao.txt_Ordem_Servico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        SendKeys.Send("{TAB}")

                    Case "frm_NotaFiscal_Entrada_Itens"

                        frm_NotaFiscal_Entrada_Itens.txt_Ordem_Servico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value
                        frm_NotaFiscal_Entrada_Itens.lbl_Ordem_Servico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DT_EMISSAO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_NotaFiscal_Entrada_Itens.txt_Ordem_Servico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        SendKeys.Send("{TAB}")

                    Case "frm_Compras_Ordem_Compra_Itens"

                        frm_Compras_Ordem_Compra_Itens.txt_Ordem_Servico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value
                        frm_Compras_Ordem_Compra_Itens.lbl_Ordem_Servico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value & " " & Me.dgv_Pesquisa.CurrentRow.Cells("DT_EMISSAO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Compras_Ordem_Compra_Itens.txt_Ordem_Servico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        SendKeys.Send("{TAB}")

                    Case "frm_Importar_Lancamentos"
                        ' Records whether any selected row was rejected, to choose which message
                        ' is shown.
                        Dim algumItemRemovido = False

                        For Each row As DataGridViewRow In dgv_Pesquisa.SelectedRows

                            ' Convert.ToString turns Nothing or DBNull into an empty string, so
                            ' rows with no status skip the PermiteGerarNF check and stay selected.
                            If Not String.IsNullOrEmpty(Convert.ToString(row.Cells("CD_STATUS_SITUACAO").Value)) Then

                                If Not PermiteGerarNF(row.Cells("CD_STATUS_SITUACAO").Value) Then

                                    ' Only the status cell is unselected, and the flag records
                                    ' that this row failed PermiteGerarNF.
                                    row.Cells("CD_STATUS_SITUACAO").Selected = False
                                    algumItemRemovido = True

                                End If

                            End If
                        Next

                        ' After filtering, more than one selected row goes to Multi_Selecao,
                        ' exactly one is imported here, and none shows a message and searches
                        ' again.
                        If dgv_Pesquisa.SelectedRows.Count > 1 Then

                            If dgv_Pesquisa.SelectedRows.Count = 0 Then
                                MsgBox("Alguns lançamentos selecionados estavam com situação que não permite importação, por isso foram removidos da seleção. Verifique novamente os itens.",
                                       MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2,
                                       My.Application.Info.Title)

                            ElseIf algumItemRemovido Then
                                ' OK continues with the remaining rows through Multi_Selecao;
                                ' Cancel skips the import, but execution still reaches Me.Close.
                                If MsgBox("Alguns lançamentos selecionados estavam com situação que não permite importação, por isso foram removidos da seleção.",
                                          MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2,
                                          My.Application.Info.Title) <> MsgBoxResult.Cancel Then

                                    Multi_Selecao()

                                End If

                            Else

                                Multi_Selecao()

                            End If

                        ElseIf dgv_Pesquisa.SelectedRows.Count > 0 Then

                            ' A single remaining selected row is imported directly.
                            Codigo_Pesquisado = Me.dgv_Pesquisa.SelectedRows(0).Cells("CD_ORDEM").Value
                            ' The single row is imported at once; unlike Multi_Selecao, its
                            ' exclusion clause is added only if the user asks to import another.
                            frm_Importar_Lancamentos.Get_Ordem_Servico()

                            If MsgBox("Importar Outro Lançamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then

                                Filtro_Importacao = Filtro_Importacao + " AND (CD_ORDEM <> " & CLng(Me.dgv_Pesquisa.SelectedRows(0).Cells("CD_ORDEM").Value) & ")"
                                Me.Pesquisar()
                                Exit Sub

                            End If

                        Else

                            ' Reached when nothing is left selected.
                            MsgBox("Item selecionado está com uma situação que não permite importação. Verifique novamente.", MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)

                            ' Reruns the search and leaves the form open so the user can pick
                            ' again.
                            Me.Pesquisar()
                            Exit Sub

                        End If

                    Case "frm_Rel_Materiais"

                        ' These control names are what Selecionar_Relatorios and
                        ' Multi_Selecao_Relatorios look up on the report form.
                        txt_Relatorio = "txt_Ordem_Servico"
                        lbl_Relatorio = "lbl_Ordem_Servico"

                        If dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                            Multi_Selecao_Relatorios()
                        Else
                            ' The single-row path writes the fields directly and then again
                            ' through Selecionar_Relatorios, which searches the active MDI child
                            ' instead.
                            frm_Rel_Materiais.txt_Ordem_Servico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value
                            frm_Rel_Materiais.lbl_Ordem_Servico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value
                            Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Materiais.txt_Ordem_Servico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            Me.Selecionar_Relatorios()

                            SendKeys.Send("{TAB}")
                        End If

                    Case "frm_Rel_Compras_Ordem_Compra"

                        txt_Relatorio = "txt_Ordem_Servico"
                        lbl_Relatorio = "lbl_Ordem_Servico"

                        If dgv_Pesquisa.SelectedRows.Count > 1 Then
                            ' For this caller Multi_Selecao has no matching case, so that call
                            ' only closes the form before Multi_Selecao_Relatorios runs.
                            Multi_Selecao()
                            Multi_Selecao_Relatorios()
                        Else
                            frm_Rel_Compras.txt_Ordem_Servico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value
                            frm_Rel_Compras.lbl_Ordem_Servico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DT_EMISSAO").Value
                            Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Compras.txt_Ordem_Servico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            Me.Selecionar_Relatorios()

                            SendKeys.Send("{TAB}")
                        End If


                    Case "frm_Agenda_Compromissos_Filtro"

                        ' This form's controls are named without underscores, unlike the other
                        ' callers.
                        frm_Agenda_Compromissos_Filtro.txtOrdemServico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value
                        frm_Agenda_Compromissos_Filtro.lblOrdemServico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Agenda_Compromissos_Filtro.txtOrdemServico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        SendKeys.Send("{TAB}")

                    Case "frm_Compras_Solicitacao_Itens"

                        frm_Compras_Solicitacao_Itens.txt_Ordem_Servico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value
                        frm_Compras_Solicitacao_Itens.lbl_Ordem_Servico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Compras_Solicitacao_Itens.txt_Ordem_Servico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        SendKeys.Send("{TAB}")

                    Case "frm_Compras_Cotacao_Itens"

                        frm_Compras_Cotacao_Itens.txt_Ordem_Servico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value
                        frm_Compras_Cotacao_Itens.lbl_Ordem_Servico.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Compras_Cotacao_Itens.txt_Ordem_Servico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        SendKeys.Send("{TAB}")

                End Select

                Me.Close()

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' Finds the report form's fields by name in frm_Principal.ActiveMdiChild rather than through a
    ''' typed form reference.
    ''' </summary>
    Private Sub Selecionar_Relatorios()


        Try
            ' Runs only for callers whose name starts with the eight characters "frm_Rel_".
            If Mid(Frm_Chamou, 1, 8) = "frm_Rel_" Then
                ' Searches exactly two levels: top-level Panels, then GroupBoxes or Panels inside
                ' them; fields nested deeper or placed directly on the form are not reached.
                For Each item As Object In frm_Principal.ActiveMdiChild.Controls

                    ' TypeName compares the exact runtime type name, so controls derived from
                    ' Panel under another class name are skipped.
                    If TypeName(item) = "Panel" Then
                        For Each it_ As Object In item.Controls

                            If TypeName(it_) = "GroupBox" Or TypeName(it_) = "Panel" Then

                                For Each it As Object In it_.Controls
                                    ' Matching is by control name against the strings set in
                                    ' Selecionar, so renaming a report control silently stops it
                                    ' from being filled.
                                    If it.Name = txt_Relatorio Then
                                        it.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value
                                        Provider_Erro(frm_Principal.ErrorProvider, it, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                    ElseIf it.Name = lbl_Relatorio Then

                                        ' The purchase-order report label gets client name plus
                                        ' emission date; other report callers get the client name
                                        ' only.
                                        If Frm_Chamou = "frm_Rel_Compras_Ordem_Compra" Then

                                            it.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value & " " & Me.dgv_Pesquisa.CurrentRow.Cells("DT_EMISSAO").Value

                                        Else

                                            it.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value

                                        End If

                                    End If

                                Next
                            End If
                        Next
                    End If

                Next
            End If

        Catch ex As Exception
            ' Failures, such as a row without one of the named cells, are reported with this
            ' method's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
