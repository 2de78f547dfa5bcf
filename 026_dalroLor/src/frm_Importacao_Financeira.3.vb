' Posts the imported financial entries selected in the search grid, and handles the form's other
' controls: select all or none, opening a manual, choosing payable or receivable, and looking up
' company, cost center and management account codes. When posting, the rows returned by
' LinhasSelecionadas may first be checked for open advance balances; ValorAdiantamentoInferior
' fills two shared lists that decide which rows get advance adjustments. Each row is then copied
' into the shared Lancamento object and posted through BaixarFinanceiro, and failures are
' collected for one summary message. Lancamento is created in the type selection handler, so that
' choice decides whether rows post as payables or receivables. After posting, the search runs
' again.
Imports System.Text

Partial Class frm_Importacao_Financeira
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Posts every selected row in three phases: optional advance adjustments, copying each row
    ''' into Lancamento and posting it, then a summary of rejected rows and a new search. The status
    ''' text and loading state are set only after both empty checks pass, so the early exits need no
    ''' Loading_Fim.
    ''' </summary>
    Private Sub btn_Baixar_Titulos_Selecionados_Click(sender As Object, e As EventArgs) Handles btn_Baixar_Titulos_Selecionados.Click
        ' The selected rows are copied into a list before Prepara_Grid runs, and later steps work
        ' only from this list.
        Dim listaLancamentos As New List(Of DataGridViewRow)(LinhasSelecionadas())
        Dim oListaRejeitados As New StringBuilder()
        ' With no item chosen, the null-conditional gives Nothing, which VB compares as an empty
        ' string, so existeAdiantamento is False and the advance phase is skipped.
        Dim existeAdiantamento As Boolean = cmb_Baixar_Adiantamento_Entidade.SelectedItem?.ToString() = "Sim"
        Try
            Prepara_Grid()

            If dgv_Pesquisa.RowCount = 0 Then
                NenhumRegistro()
                Exit Sub
            End If

            If listaLancamentos.Count = 0 Then
                NenhumRegistro()
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Realizando Baixa dos Lançamentos."
            Loading_Inicia(False)

            If existeAdiantamento Then
                ' Both lists are recreated on each click so numbers from an earlier click do not
                ' carry over. ValorAdiantamentoInferior then sorts every selected row into one of
                ' them, and the code below reads them.
                listaLancamentoComAdiantamento = New List(Of Integer)
                listaLancamentoSemAdiantamento = New List(Of Integer)
                For Each row In listaLancamentos
                    ValorAdiantamentoInferior(row)
                Next

                If listaLancamentoComAdiantamento.Count > 0 Then

                    ' Document numbers are joined with ", ", so documents 101 and 205 are listed
                    ' as "101, 205". Answering No skips all advance adjustments, and the rows are
                    ' still posted below at their grid values.
                    If MsgBox($"Atenção! Possui adiantamento em aberto para os seguintes lançamentos:{vbCrLf}{String.Format("{0}", String.Join(", ", listaLancamentoComAdiantamento))}{vbCrLf}Deseja usar o Saldo de Adiantamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                        ' Rows whose advance is lower than their total are only reported here.
                        ' They get no adjustment but are still posted in the loop below.
                        If listaLancamentoSemAdiantamento.Count > 0 Then
                            MsgBox($"Os seguintes titulos não serão realizadas as baixas por adiantamentos, pois o valor de adiantamento é menor que o valor total dos títulos:{vbCrLf}{String.Format("{0}", String.Join(", ", listaLancamentoSemAdiantamento))}", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        End If


                        ' SelectedItem is compared with the two literal captions. Any other item
                        ' leaves the rows unadjusted.
                        Select Case cmb_Tipo_Arquivo_Importacao.SelectedItem
                            Case "Contas a Receber"
                                For Each row In listaLancamentos
                                    ' Rows match by NR_DOCUMENTO alone, so every selected parcel
                                    ' that shares a listed document number is adjusted.
                                    If listaLancamentoComAdiantamento.Contains(row.Cells("NR_DOCUMENTO").Value) Then
                                        CalcularAdiantamentoContasAReceber(row)
                                    End If
                                Next

                            Case "Contas a Pagar"
                                For Each row In listaLancamentos
                                    If listaLancamentoComAdiantamento.Contains(row.Cells("NR_DOCUMENTO").Value) Then
                                        CalcularAdiantamentoContasAPagar(row)
                                    End If
                                Next
                        End Select
                    End If

                End If

            End If

            ' Lancamento is one object reused for every row. Fields not assigned on a row keep the
            ' value left by the previous row; the three codes below are set from their text, or
            ' cleared when it is not numeric.
            For Each item In listaLancamentos

                ' Pega os campos gravados no grid e os atribui as variaveis 
                Lancamento.Cd_Importacao = item.Cells("Cd_Importacao").Value
                ' Cell values are assigned without explicit conversion, so each one is converted
                ' to the property's type at run time. A value that cannot be converted throws and
                ' ends the whole loop through the Catch.
                Lancamento.Nr_Documento = item.Cells("NR_DOCUMENTO").Value
                Lancamento.Cd_Empresa = item.Cells("CD_EMPRESA").Value
                Lancamento.Cd_Filial = item.Cells("CD_FILIAL").Value
                Lancamento.Cd_Usuario = item.Cells("CD_USUARIO").Value
                Lancamento.Dt_Cadastro = Funcoes.Busca_DataHora_Servidor(1)
                Lancamento.Cd_UsuarioAt = item.Cells("CD_USUARIO").Value
                Lancamento.Dt_Atualizacao = Funcoes.Busca_DataHora_Servidor(1)
                Lancamento.Cd_Usuario_Conciliacao = item.Cells("CD_USUARIO").Value
                Lancamento.Dt_Conciliacao = Funcoes.Busca_DataHora_Servidor(1)
                Lancamento.Cd_Moeda = item.Cells("CD_MOEDA").Value
                Lancamento.Cd_Conta_Corrente = item.Cells("CD_CONTA_CORRENTE").Value
                Lancamento.Cd_Historico = item.Cells("CD_HISTORICO_LANCAMENTO").Value
                Lancamento.Cd_Conta_Contabil = item.Cells("CD_CONTA_CONTABIL").Value
                Lancamento.Cd_Lancamento = item.Cells("CD_LANCAMENTO").Value
                Lancamento.Nr_Parcela = item.Cells("NR_PARCELA").Value
                Lancamento.Vl_Parcela = item.Cells("VL_PARCELA").Value
                Lancamento.Dt_Vencimento = item.Cells("DT_VENCIMENTO").Value
                Lancamento.Dt_Pagamento = item.Cells("DT_PAGAMENTO").Value
                Lancamento.Vl_Pagamento = item.Cells("VL_PAGAMENTO").Value
                Lancamento.Vl_Juro = item.Cells("VL_JURO").Value
                Lancamento.Vl_Desconto = item.Cells("VL_DESCONTO").Value
                Lancamento.Vl_Saldo = item.Cells("VL_SALDO").Value
                Lancamento.Vl_Total_Pago = item.Cells("VL_TOTAL_PAGO").Value
                Lancamento.Ds_Obs = item.Cells("DS_OBS").Value
                Lancamento.Dt_Conciliacao = Funcoes.Busca_DataHora_Servidor(1)
                Lancamento.Dt_Conciliacao_Server = Funcoes.Busca_DataHora_Servidor(1)
                Lancamento.Ds_Especie = item.Cells("DS_ESPECIE").Value
                Lancamento.Cd_Identificador = item.Cells("CD_IDENTIFICADOR").Value

                ' The management account, cost center and accounting table codes come from the
                ' form's text boxes, so every row in this run gets the same three values.
                If IsNumeric(txt_Conta_Gerencial.Text) Then
                    Lancamento.Cd_ContaGerencial = CInt(txt_Conta_Gerencial.Text)
                Else
                    Lancamento.Cd_ContaGerencial = Nothing
                End If

                If IsNumeric(txt_Centro_Custo.Text) Then
                    Lancamento.Cd_CentroCusto = CInt(txt_Centro_Custo.Text)
                Else
                    Lancamento.Cd_CentroCusto = Nothing
                End If

                If IsNumeric(txtTabelaContabil.Text) Then
                    Lancamento.CodigoTabelaContabil = CInt(txtTabelaContabil.Text)
                Else
                    Lancamento.CodigoTabelaContabil = Nothing
                End If

                ' Only cost splits with the same document number, parcel number and identifier as
                ' this row are attached. For example, document 101, parcel 2, item 7 gets just the
                ' entries matching all three, and a row with no match gets an empty list.
                Lancamento.DesdobramentosCustos = DesdobramentosCustos.Where(
                    Function(x)
                        Return x.numeroDocumento = Lancamento.Nr_Documento AndAlso
                        x.numeroParcela = Lancamento.Nr_Parcela AndAlso
                        x.codigoItem = Lancamento.Cd_Identificador
                    End Function).ToList()

                ' A row with a zero or negative accounting account or history is rejected without
                ' calling BaixarFinanceiro, and the loop moves on to the next row.
                If Lancamento.Cd_Conta_Contabil <= 0 OrElse Lancamento.Cd_Historico <= 0 Then

                    oListaRejeitados.Append(
                    String.Format("Lançamento: {0} - Parcela: {1} - Conta/Histórico Contábil Não Informado",
                        Lancamento.Cd_Lancamento, Lancamento.Nr_Parcela) & vbCrLf)
                Else
                    ' BaixarFinanceiro is called on Lancamento and also receives it as its
                    ' argument, so it posts the values just copied from this row.
                    Dim resultadoProcedimento As Boolean = Lancamento.BaixarFinanceiro(Lancamento)
                    If resultadoProcedimento = False Then
                        ' When more than one row is selected, a failed posting only asks whether
                        ' to continue. Answering No stops the loop, and rows posted so far stay
                        ' posted.
                        If listaLancamentos.Count > 1 Then
                            ' The prompt shows the parcel as number/total, for example 2/5, taking
                            ' the total from NR_PARCELAS. The amounts use the "Standard" format,
                            ' which has thousands separators and two decimals.
                            If MsgBox("Houve um problema durante o procedimento de Baixa: " & _
                               vbCrLf & "Lanc.: " & Lancamento.Cd_Lancamento & " - Parc.: " & Lancamento.Nr_Parcela & "/" & item.Cells("NR_PARCELAS").Value & _
                               ", Vl Parc.: " & Format(Lancamento.Vl_Parcela, "Standard") & _
                               ", Vl Pag.: " & Format(Lancamento.Vl_Pagamento, "Standard") & _
                               ", Vl Saldo: " & Format(Lancamento.Vl_Saldo, "Standard") & "." & vbCrLf & _
                               "Deseja continuar com as importações dos resgistros restantes?", _
                               MsgBoxStyle.Information + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit For
                        Else
                            ' With a single selected row, a failed posting is not prompted. It is
                            ' added to the rejected list and shown in the summary after the loop.
                            If oListaRejeitados.Length = 0 Then
                                oListaRejeitados.Append(String.Format("Lançamento: {0} - Parcela: {1}", Lancamento.Cd_Lancamento, Lancamento.Nr_Parcela) & vbCrLf)
                            Else
                                oListaRejeitados.Append(String.Format("|Lançamento: {0} - Parcela: {1}", Lancamento.Cd_Lancamento, Lancamento.Nr_Parcela) & vbCrLf)
                            End If
                        End If
                    End If
                End If
            Next

            ' The summary also lists rows rejected for a missing account or history. It is shown
            ' even when the user stopped the loop early.
            If oListaRejeitados.Length <> 0 Then
                MsgBox(String.Format("Não foi possível baixar os seguintes títulos:{0} {1}", vbCrLf, oListaRejeitados.ToString()),
                       MsgBoxStyle.Information,
                       "Atenção")
            End If

            ' Running the search again reloads the grid, so rows already posted show their new
            ' state.
            btn_Pesquisar_Importacao_Click(New Object, New ComponentModel.CancelEventArgs)

            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' An exception stops the loop with earlier rows already posted. Trata_Erros ends the
            ' loading state.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Select all clears every mark first and then marks only rows whose X_LOCALIZADO is 1, so rows
    ''' that were not located cannot be selected this way.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try
            ' EndEdit commits a checkbox still being edited. Without it, the pending edit could be
            ' written back after the loop and overwrite the new marks.
            dgv_Pesquisa.EndEdit()
            btn_Nenhum_Click(sender, New System.ComponentModel.CancelEventArgs)

            For i As Long = 0 To dgv_Pesquisa.RowCount - 1
                If dgv_Pesquisa.Rows(i).Cells("X_LOCALIZADO").Value = 1 Then
                    dgv_Pesquisa.Rows(i).Cells("X_IMPORTAR").Value = 1
                End If
            Next i

            dgv_Pesquisa.EndEdit()

            ' If no row is located, the user is warned after the marks have been set, and every
            ' row is left unmarked.
            If LinhasSelecionadas().Count() <= 0 Then
                NenhumRegistro()
                Exit Sub
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            For i As Long = 0 To dgv_Pesquisa.RowCount - 1
                ' Every row's X_IMPORTAR is set to 0, and EndEdit then commits the grid so
                ' LinhasSelecionadas sees the cleared marks.
                dgv_Pesquisa.Rows(i).Cells("X_IMPORTAR").Value = 0
            Next i
            dgv_Pesquisa.EndEdit()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub tscb_Manual_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tscb_Manual.SelectedIndexChanged
        Try

            ' Index 0 opens the payables manual and index 1 the receivables manual. Any other
            ' index does nothing.
            Select Case tscb_Manual.SelectedIndex
                Case 0
                    Process.Start($"{My.Application.Info.DirectoryPath}\Layouts\PDF\ImportacaoBaixasDeTitulosContasAPagar.pdf")
                Case 1
                    Process.Start($"{My.Application.Info.DirectoryPath}\Layouts\PDF\ImportacaoBaixasDeTitulosContasAReceber.pdf")
            End Select

        Catch ex As System.ComponentModel.Win32Exception
            ' Process.Start raises Win32Exception when the shell cannot open the file, so a
            ' missing PDF goes to ArquivoPDFNaoLocalizado rather than Trata_Erros.
            ArquivoPDFNaoLocalizado(ex)
        Catch ex As System.IO.FileNotFoundException
            ArquivoPDFNaoLocalizado(ex)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Tipo_Arquivo_Importacao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Tipo_Arquivo_Importacao.SelectedIndexChanged
        Try
            ' Index 0 creates a payables object, and any other index, including -1, creates a
            ' receivables object. The search data is then cleared, so rows loaded under the
            ' previous type cannot be posted with the new object.
            Lancamento = If(cmb_Tipo_Arquivo_Importacao.SelectedIndex = 0,
                        New BaixaContasAPagar(),
                        New BaixaContasAReceber())
            Ds_Pesquisa.Clear()
            LimpaInformacoesItensGridSelecionado()
            dgv_Pesquisa.ClearSelection()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub
    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, txt_Empresa, 1)
    End Sub
    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' Each typed character is replaced by the one Numeros returns for its code. The same
        ' filter is used on the other code fields below.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq opens the company lookup, as
            ' clicking the button does.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call btn_Empresa_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Empresa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try

            ' When the field holds the placeholder text from Variaveis.txt_DescCampo, validation
            ' is skipped and nothing is looked up.
            If txt_Empresa.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Empresa.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim rst As New ADODB.Recordset
                Dim TmpSQL As String
                With rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO return an exact RecordCount, and the
                    ' not-found check below relies on it.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The field text is inserted into the SQL as typed. This branch runs only when
                ' IsNumeric accepts the text.
                TmpSQL = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS " & _
                         "WHERE CD_EMPRESA = " & txt_Empresa.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, TmpSQL)

                TmpSQL = String.Empty

                If rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Setting Cancel keeps focus in the field until a code that exists is entered.
                    e.Cancel = True
                Else
                    lbl_Empresa.Text = rst.Fields("DS_EMPRESA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                End If

                rst.Close()
                rst = Nothing

            Else
                ' Non-numeric text clears the description and shows the required-field error, but
                ' does not cancel, so focus can leave the field.
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click
        Try
            ' The company lookup sets frm_Nome to the form name plus "_Empresa" and passes
            ' Me.Name. The cost center lookup below sets the plain form name and passes
            ' "frm_Centro_Custos".
            Variaveis.frm_Nome = Me.Name & "_Empresa"
            Call Centra_Pesquisa(frm_PesqEmpresa, Me.Name, False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.GotFocus
        Call ComFocus(Me, txt_Centro_Custo, "Código do Centro de Custo.", 1)
    End Sub
    Private Sub txt_Centro_Custo_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.LostFocus
        Call SemFocus(Me, txt_Centro_Custo, 2)
    End Sub
    Private Sub txt_Centro_Custo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Works like the company validation, but the code is optional. Non-numeric text clears the
    ''' label and any error, which matches posting, where non-numeric text sends Nothing as the cost
    ''' center.
    ''' </summary>
    Private Sub txt_Centro_Custo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            If txt_Centro_Custo.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Centro_Custo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()

                Dim rst As New ADODB.Recordset
                Dim TmpSQL As String
                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The lookup is filtered by the global Variaveis.Codigo_Empresa, not the value in
                ' txt_Empresa, and accepts only active cost centers (X_ATIVO = 1).
                TmpSQL = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS " & _
                         "WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo.Text & _
                         " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & _
                         " AND X_ATIVO = 1"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, TmpSQL)

                TmpSQL = String.Empty

                If rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' An inactive code, or one from another company, is treated as not found, and
                    ' focus stays in the field.
                    e.Cancel = True
                Else
                    lbl_Centro_Custo.Text = rst.Fields("DS_CENTRO_CUSTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                End If

                rst.Close()
                rst = Nothing

            Else
                lbl_Centro_Custo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Centro_Custo_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Centro_Custo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try
            ' The lookup key opens the cost center search, as with the company field.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Centro_Custo_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial.GotFocus
        Call ComFocus(Me, txt_Conta_Gerencial, "Código da Conta Gerencial.", 1)
    End Sub
    Private Sub txt_Conta_Gerencial_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial.LostFocus
        Call SemFocus(Me, txt_Conta_Gerencial, 2)
    End Sub
    Private Sub txt_Conta_Gerencial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown
        Try
            ' The lookup key opens the management account search through
            ' btn_Conta_Gerencial_Click.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Conta_Gerencial_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Gerencial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Gerencial.KeyPress
        ' The same digit filter as the other code fields. The text is still checked with IsNumeric
        ' when rows are posted.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
