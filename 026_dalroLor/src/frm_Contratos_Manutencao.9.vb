' Maintains contracts from a WinForms screen: it bulk-adjusts either per-hour rates of an hours
' contract or the values of contracts picked in the main grid, prints the picked rows, and drives
' the filter fields. An adjustment takes the amount in txt_Valor plus two combo choices. The hours
' path writes straight to the database row by row, while the contracts path goes through
' Manutencao_Contratos objects. Printing copies the chosen rows into a temporary table keyed by
' Variaveis.Codigo_Usuario, and the report formula filters on that same key. Lookup fields share
' one pattern: a digit-only key filter, a search key that opens a popup after tagging
' Variaveis.frm_Nome, and a validation step that resolves the description label.
Imports dalroLor.Utilitarios
Imports Mivorio.Empresarial.Utilitarios
Imports System.Data.SqlClient
Imports System.ComponentModel

Partial Public Class frm_Contratos_Manutencao
    Inherits System.Windows.Forms.Form

    Private Sub txt_Valor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Valor.KeyPress
        ' The typed character is swapped for whatever code Funcoes.NumerosD returns. It receives
        ' both the key code and the active control's current text, so the filter can react to what
        ' is already typed, such as an existing separator.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Procedures.SemFocus runs before Formata_Campos, so the formatting step works on the text as
    ''' SemFocus left it.
    ''' </summary>
    Private Sub txt_Valor_LostFocus(sender As Object, e As EventArgs) Handles txt_Valor.LostFocus
        'Retira Simbolos de Dinheiro
        Procedures.SemFocus(Me, txt_Valor, 1)
        Formata_Campos()
    End Sub

    ''' <summary>
    ''' The adjustment runs on one of two paths, chosen by cmb_TipoServico. xForma 0 uses txt_Valor
    ''' as a plain amount; any other index treats it as a percentage. xTipo 0 adds, 1 subtracts, and
    ''' any other index replaces the value.
    ''' </summary>
    Private Sub btn_Atualiza_Valores_Click(sender As Object, e As EventArgs) Handles btn_Atualiza_Valores.Click
        Dim xForma As Integer
        Dim xTipo As Integer
        Dim xValor As Double

        Dim xLegenda As String
        Dim xContador As Integer

        'Atualiza Valores das Notas Fiscais

        Try

            'Variaveis de Controle de Inclusao das Formulas
            xTipo = cmb_TipoAjuste.SelectedIndex
            xForma = cmb_FormaAjuste.SelectedIndex

            ' An empty or non-positive amount stops here, before anything is written. The <= test
            ' converts the text to a number, so non-numeric text raises an exception that the
            ' Catch below reports.
            If String.IsNullOrEmpty(txt_Valor.Text) Then
                txt_Valor_Erro()
                Exit Sub
            ElseIf txt_Valor.Text <= 0 Then
                txt_Valor_Erro()
                Exit Sub
            Else
                ' Clears any error icon left on txt_Valor by an earlier failed attempt.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Valor, "", ErrorIconAlignment.MiddleLeft)
                Formata_Campos()
            End If

            ' The text is converted to Double once, and every row and contract below uses this
            ' same value.
            xValor = txt_Valor.Text

            ' Index 3 selects the per-hour path. The tab toggle in
            ' cmb_TipoServico_SelectedValueChanged keys off the item text "Horas Contrato"
            ' instead, so the two only line up while the list order keeps that entry at index 3.
            If cmb_TipoServico.SelectedIndex = 3 Then
                Dim xValorHora As Decimal

                ' Only rows whose xAtualizar cell is True are changed. Each row is written by its
                ' own UPDATE inside the loop, so an exception partway through leaves the earlier
                ' rows already saved.
                For xContador = 0 To dgvHorasContrato.RowCount - 1 Step 1

                    If dgvHorasContrato.Rows(xContador).Cells("xAtualizar").Value = True Then
                        If xForma = 0 Then
                            If xTipo = 0 Then
                                ' Rounding is to 2 decimals with midpoints away from zero, e.g.
                                ' 100 + 0.005 gives 100.01.
                                xValorHora = Math.Round(CDec(dgvHorasContrato.Rows(xContador).Cells("vlHora").Value + xValor), 2, MidpointRounding.AwayFromZero)
                            ElseIf xTipo = 1 Then
                                xValorHora = Math.Round(CDec(dgvHorasContrato.Rows(xContador).Cells("vlHora").Value - xValor), 2, MidpointRounding.AwayFromZero)
                            Else
                                ' Replace mode in amount form stores xValor itself, e.g. 45
                                ' becomes the new rate whatever vlHora was.
                                xValorHora = xValor
                            End If
                        Else
                            ' Percentage form first computes the portion of the current rate, e.g.
                            ' vlHora 80 and xValor 12.5 give 10.00. Add then yields 90.00 and
                            ' subtract yields 70.00.
                            Dim xValorCalculo As Decimal = Math.Round(CDec(dgvHorasContrato.Rows(xContador).Cells("vlHora").Value * (xValor / 100)), 2, MidpointRounding.AwayFromZero)

                            If xTipo = 0 Then
                                xValorHora = Math.Round(CDec(dgvHorasContrato.Rows(xContador).Cells("vlHora").Value + xValorCalculo), 2, MidpointRounding.AwayFromZero)
                            ElseIf xTipo = 1 Then
                                xValorHora = Math.Round(CDec(dgvHorasContrato.Rows(xContador).Cells("vlHora").Value - xValorCalculo), 2, MidpointRounding.AwayFromZero)
                            Else
                                ' Replace in percentage form stores only the computed portion, so
                                ' in the example above the rate becomes 10.00.
                                xValorHora = xValorCalculo
                            End If
                        End If

                        Dim xSql As New System.Text.StringBuilder

                        ' The Decimal becomes a string in the current culture, so a comma
                        ' separator is swapped for a point for the SQL literal, e.g. 90,5 becomes
                        ' 90.5.
                        xSql.Append(String.Format("UPDATE TBL_TIMESHEET_CONTRATO_DETALHAMENTO_HORAS SET VL_HORA = {0}, DT_ATUALIZACAO = GETDATE() ", Replace(xValorHora, ",", ".")))
                        ' The row is matched by its hidden idDetalhamento cell, and GETDATE stamps
                        ' the change time on the server side.
                        xSql.Append(String.Format("WHERE ID ={0} ", dgvHorasContrato.Rows(xContador).Cells("idDetalhamento").Value))

                        ConexaoBd.CnBanco.Execute(xSql.ToString)
                    End If

                Next

                ' The grid is reloaded so it shows the stored rates rather than the pre-update
                ' ones.
                BuscarHorasContrato()
            Else
                ' The contracts path needs at least one X_ATUALIZAR row checked. Those rows become
                ' Manutencao_Contratos objects, loaded with the user code and the current
                ' maintenance filter.
                If Funcoes.Tem_Itens_Selecionados(dgv_Nota, Ds_Nota, "X_ATUALIZAR") = True Then
                    ListaContratos = AtualizaContrato.carregaListaDados(Funcoes.Itens_Selecionados(dgv_Nota, Ds_Nota, "X_ATUALIZAR"), Variaveis.Codigo_Usuario, FiltroManutencaoContrato)

                    For Each xLinha As Manutencao_Contratos In ListaContratos
                        'Atualizar
                        xLinha.atualizaValorContrato(xValor, xForma, xTipo)
                        xLinha.atualizaDados()

                        xContador = xContador + 1
                    Next

                    ' Counts of 0 or 1 use the singular wording, and larger counts use the plural
                    ' wording with the total.
                    If xContador <= 1 Then
                        xLegenda = "O Valor do Contrato selecionado foi atualizado."
                    Else
                        xLegenda = "Os Valores dos Contratos selecionados foram atualizados com sucesso."
                    End If

                    ' After the message, the search is re-run so the grids show the updated
                    ' values.
                    MsgBox(xLegenda & Environment.NewLine & If(xContador <= 1, "Foi Atualizado " & xContador & " Contrato.", "Total de Contratos Atualizados " & xContador & "."), MsgBoxStyle.Information, My.Application.Info.Title)

                    'Atualiza Grids
                    btn_Pesquisar_Click(sender, New System.ComponentModel.CancelEventArgs)

                Else
                    ' Reached when no row is checked; nothing is loaded or written.
                    MsgBox("Nenhum Contrato foi selecionado para atualização. Verifique Novamente!", MsgBoxStyle.Information, My.Application.Info.Title)
                End If
            End If
        Catch ex As Exception
            ' Every handler here reports errors the same way, adding the running method's name to
            ' the message.
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' The button sends the key configured in Variaveis.Cd_InfoTab, wrapped in braces as
            ' SendKeys expects. The click therefore behaves like pressing that shortcut.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            ' Printing reuses the configured print shortcut the same way, rather than calling
            ' Relatorio directly.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Public Sub NenhumRegistro()
        MsgBox("Nenhum Registro selecionado para impressão.", MsgBoxStyle.Information, My.Application.Info.Title)
    End Sub
    ''' <summary>
    ''' EndEdit commits a pending cell edit, such as a checkbox just clicked, so the next read of
    ''' X_ATUALIZAR sees the user's latest choice.
    ''' </summary>
    Private Sub Prepara_Grid()
        Try
            If dgv_Nota.IsCurrentCellDirty Or Ds_Nota.HasChanges Then
                dgv_Nota.EndEdit()
                Ds_Nota.Tables(0).GetChanges()
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the grid rows with X_ATUALIZAR checked; a cell holding Nothing counts as unchecked.
    ''' If an error occurs, the rows gathered so far are still returned.
    ''' </summary>
    Private Function LinhasSelecionadas() As List(Of DataGridViewRow)
        Dim oListaImpressao As New List(Of DataGridViewRow)

        Try
            Prepara_Grid()

            For Each oLinha As DataGridViewRow In dgv_Nota.Rows
                If Convert.ToBoolean(oLinha.Cells("X_ATUALIZAR").Value) Then
                    oListaImpressao.Add(oLinha)
                End If
            Next

            Return oListaImpressao
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return oListaImpressao
        End Try
    End Function
    ''' <summary>
    ''' Prints only the checked rows, and does nothing beyond a notice when none are checked.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If LinhasSelecionadas().Count = 0 Then
                Call NenhumRegistro()
                Exit Sub
            End If

            ' The user's earlier print rows are removed first, so running the report again does
            ' not duplicate lines.
            ConexaoBd.CnBanco.Execute("DELETE FROM TMP_CONTRATOS_MANUTENCAO_IMPRESSAO WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

            ' Prepara Tabela Auxiliar para Impressão
            For Each oLinhaImpresao In LinhasSelecionadas()

                ' Each checked row is copied by its CD_ID from TMP_CONTRATOS_GESTAO_MANUTENCAO and
                ' tagged with the user code. LinhasSelecionadas is evaluated again for this loop,
                ' so the grid is scanned a second time.
                ConexaoBd.CnBanco.Execute("INSERT INTO TMP_CONTRATOS_MANUTENCAO_IMPRESSAO (CD_USUARIO,             " & _
                                      "CD_CONTRATO, NR_CONTRATO, CD_ENTIDADE, DS_ENTIDADE, DS_TIPO_SERVICO, CD_SERVICO, DS_SERVICO, VL_SERVICO, VL_SERVICO_ATUALIZADO, " & _
                                      "PR_INDICE_REAJUSTE,NR_MES_REAJUSTE, NR_ANO_REAJUSTE, DT_INICIAL_SERVICO, DT_FINAL_SERVICO, NR_ANO_REAJUSTE_ATUALIZADO, CD_ID_SERVICO_FIXO, DT_ATUALIZACAO)" & _
                                      "SELECT                                          " & Variaveis.Codigo_Usuario & ", " & _
                                      "CD_CONTRATO, NR_CONTRATO, CD_ENTIDADE, DS_ENTIDADE, DS_TIPO_SERVICO, CD_SERVICO, DS_SERVICO, VL_SERVICO, VL_SERVICO_ATUALIZADO, " & _
                                      "PR_INDICE_REAJUSTE,NR_MES_REAJUSTE, NR_ANO_REAJUSTE, DT_INICIAL_SERVICO, DT_FINAL_SERVICO, NR_ANO_REAJUSTE_ATUALIZADO, CD_ID_SERVICO_FIXO, DT_ATUALIZACAO" & _
                                      " FROM TMP_CONTRATOS_GESTAO_MANUTENCAO WHERE CD_ID = " & oLinhaImpresao.Cells("CD_ID").Value)
            Next

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            ' DoEvents lets the status text repaint before the print setup dialog and the report
            ' open.
            Application.DoEvents()

            ' The form name is recorded so the print configuration screen knows which form called
            ' it.
            Variaveis.frm_Chamou = Me.Name
            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The formula limits the report to rows whose CD_USUARIO matches the value inserted
            ' above, so users sharing the table see only their own rows.
            Variaveis.Ds_Formula_Relatorio = "{SRE_TMP_CONTRATOS_MANUTENCAO_IMPRESSAO.CD_USUARIO} = " & Variaveis.Codigo_Usuario

            Procedures.Centra_Relatorio("rel_ManutencaoContratos.lay", "GESTÃO E MANUTENÇÃO DE CONTRATOS.", "Gestão e Manutenção de Contratos", Nothing, "", 0)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_TipoServico_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_TipoServico.SelectedValueChanged
        ' The hours tab is added only while a single tab exists, so choosing the item again does
        ' not add a second copy. Any other selection removes the tab.
        If cmb_TipoServico.SelectedItem = "Horas Contrato" Then
            If tab_Principal.TabCount = 1 Then
                tab_Principal.TabPages.Add(tabHorasContrato)
                tab_Principal.SelectedTab = tabHorasContrato
            End If
        Else
            tab_Principal.TabPages.Remove(tabHorasContrato)
        End If

    End Sub

    Private Sub txtContrato_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtContrato.KeyPress
        ' Filters the key with Funcoes.Numeros, which, unlike NumerosD, gets only the key code.
        ' The other code fields use the same filter.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txtContrato_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContrato.KeyDown
        Try

            ' Pressing the configured search key opens the same popup as the button beside the
            ' field.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btnContrato_Click(sender, e)
            End If


        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btnContrato_Click(sender As Object, e As EventArgs) Handles btnContrato.Click
        Try
            ' Variaveis.frm_Nome is set before the popup opens, so the search form can tell which
            ' screen asked for it.
            Variaveis.frm_Nome = Me.Name

            Procedures.Centra_Pesquisa(frm_PesqContratos_Gestao, "frm_Contratos_Gestao", False, False)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txtContrato_Validating(sender As Object, e As CancelEventArgs) Handles txtContrato.Validating

        ' Fills lbl_Contrato from SEL_CONTRATOS_GESTAO. It shows DS_ENTIDADE for the typed code,
        ' matched against CD_CONTRATO.
        FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtContrato.Text, "SEL_CONTRATOS_GESTAO", lbl_Contrato, txtContrato, "DS_ENTIDADE", "CD_CONTRATO", "", False, False)

    End Sub

    Private Sub txtGrupoEntidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txtGrupoEntidade.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btnGrupoEntidade_Click(sender, e)
            End If


        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txtGrupoEntidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGrupoEntidade.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub btnGrupoEntidade_Click(sender As Object, e As EventArgs) Handles btnGrupoEntidade.Click
        Try
            ' The suffix on the form name tells the shared frm_PesqPadrao popup which field the
            ' chosen code belongs to. Each lookup button uses its own suffix.
            Variaveis.frm_Nome = Me.Name & "_Grupos"

            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Grupos", False, False)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Unlike the other code fields, this one uses Validated. The lookup runs only after validation
    ''' succeeds and cannot keep focus in the field.
    ''' </summary>
    Private Sub txtGrupoEntidade_Validated(sender As Object, e As EventArgs) Handles txtGrupoEntidade.Validated

        FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtGrupoEntidade.Text, "SEL_ENTIDADES_GRUPO", lbl_GrupoEntidade, txtGrupoEntidade, "DS_GRUPO", "CD_GRUPO", "", False, False)

    End Sub

    Private Sub txtOrigemEntidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txtOrigemEntidade.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btnOrigemEntidade_Click(sender, e)
            End If


        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txtOrigemEntidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOrigemEntidade.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtOrigemEntidade_Validating(sender As Object, e As CancelEventArgs) Handles txtOrigemEntidade.Validating

        ' Resolves the origin description into lbl_OrigemEntidade, matching CD_ORIGEM to the typed
        ' code.
        FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtOrigemEntidade.Text, "SEL_ENTIDADES_ORIGENS", lbl_OrigemEntidade, txtOrigemEntidade, "DS_ORIGEM", "CD_ORIGEM", "", False, False)

    End Sub
    Private Sub btnOrigemEntidade_Click(sender As Object, e As EventArgs) Handles btnOrigemEntidade.Click
        Try

            Variaveis.frm_Nome = Me.Name & "_Origem"

            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Origem", False, False)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txtCarteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCarteira.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btnCarteira_Click(sender, e)
            End If


        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txtCarteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCarteira.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCarteira_Validating(sender As Object, e As CancelEventArgs) Handles txtCarteira.Validating

        ' Resolves the wallet description from SEL_FINANCEIRO_CARTEIRA into lbl_CarteiraContrato.
        FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtCarteira.Text, "SEL_FINANCEIRO_CARTEIRA", lbl_CarteiraContrato, txtCarteira, "DS_CARTEIRA", "CD_CARTEIRA", "", False, False)

    End Sub
    Private Sub btnCarteira_Click(sender As Object, e As EventArgs) Handles btnCarteira.Click
        Try

            Variaveis.frm_Nome = Me.Name & "_Carteira"

            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txtFormaPagamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFormaPagamento.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtFormaPagamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFormaPagamento.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btnFormaPagamento_Click(sender, e)
            End If


        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtFormaPagamento_Validating(sender As Object, e As CancelEventArgs) Handles txtFormaPagamento.Validating

        ' Resolves the payment method description, matching CD_FORMA_PAGAMENTO to the typed code.
        FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtFormaPagamento.Text, "SEL_FINANCEIRO_FORMAS_PAGAMENTO", lbl_FormaPagamento, txtFormaPagamento, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", False, False)

    End Sub
    Private Sub btnFormaPagamento_Click(sender As Object, e As EventArgs) Handles btnFormaPagamento.Click
        Try

            Variaveis.frm_Nome = Me.Name & "_FrPagto"

            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txtIndices_KeyDown(sender As Object, e As KeyEventArgs) Handles txtIndices.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btnIndices_Click(sender, e)
            End If


        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txtIndices_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtIndices.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtIndices_Validating(sender As Object, e As CancelEventArgs) Handles txtIndices.Validating

        FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtIndices.Text, "SEL_CONTRATOS_GESTAO_INDICES", lbl_Indices, txtIndices, "DS_INDICE", "CD_INDICE", "", False, False)

    End Sub
    Private Sub btnIndices_Click(sender As Object, e As EventArgs) Handles btnIndices.Click
        Try

            Variaveis.frm_Nome = Me.Name & "_Indices"

            ' Indices use the three-column search form instead of frm_PesqPadrao.
            Procedures.Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Contratos_Gestao_Indices", False, False)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Both fields are first disabled and emptied, so switching the period type always discards
    ''' what was typed. Indexes 0 and 1 enable the period field, index 2 enables the fixed date, and
    ''' any other index leaves both disabled.
    ''' </summary>
    Private Sub cmbPeriodoAtualizacao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPeriodoAtualizacao.SelectedIndexChanged
        txtDataFixa.Enabled = False
        txtPeriodoAtualizacao.Enabled = False
        txtDataFixa.Text = String.Empty
        txtPeriodoAtualizacao.Text = String.Empty

        If cmbPeriodoAtualizacao.SelectedIndex = 0 Then
            txtDataFixa.Enabled = False
            txtPeriodoAtualizacao.Enabled = True
        ElseIf cmbPeriodoAtualizacao.SelectedIndex = 1 Then
            txtDataFixa.Enabled = False
            txtPeriodoAtualizacao.Enabled = True
        ElseIf cmbPeriodoAtualizacao.SelectedIndex = 2 Then
            txtDataFixa.Enabled = True
            txtPeriodoAtualizacao.Enabled = False
        End If
    End Sub


    Private Sub txtDataFixa_Validating(sender As Object, e As CancelEventArgs) Handles txtDataFixa.Validating

        Try
            ' An empty date is accepted. Non-empty text must pass Funcoes.Format_Data, otherwise
            ' Cancel keeps focus in the field.
            If Trim(txtDataFixa.Text) <> "" AndAlso Not Funcoes.Format_Data(txtDataFixa, txtDataFixa.Text) Then
                e.Cancel = True
            Else
                ' A valid or empty date clears any error icon shown earlier on this field.
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtDataFixa, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
