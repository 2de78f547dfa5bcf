' Prints a mirror report of the titles marked for settlement and fills in entity details on the
' title-settlement form. The report routine reads the marked rows of whichever tab is active and
' turns their launch and installment keys into a record-selection formula. It narrows that formula
' to the current user and to payables or receivables before passing it to Centra_Relatorio. The
' entity routine queries the typed entity and appends its phone, credit limit and advance balance
' to its label. The two Considera_Lancamento_Parcial functions look for another marked row holding
' the current row's title, and FormatarValorDecimalSqlServer turns typed amounts into dot-decimal
' text.
Imports ADODB
Imports DFe.Utils
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Bancos
Imports Mivorio.Empresarial.Entities.Cadastros
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Financeiro

Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' X_Contas_APagar decides which half of the temporary table the formula keeps (X_CONTAS_CP).
    ''' This is set by the caller and is separate from the tab the rows are read from.
    ''' </summary>
    Private Sub Relatorio_Espelho_Titulos_Selecionados(ByVal X_Contas_APagar As Boolean)
        Try
            Dim _Tem_Registro_Selecionado As Boolean
            Dim _Contador As Integer

            ' An empty grid on the active tab exits with no message. A tab with any other caption
            ' matches neither case, so the formula stays empty and the "Nenhum Espelho" message is
            ' shown.
            Select Case tab_Titulos.SelectedTab.Text
                Case "Contas a Receber"
                    If dgv_Contas_AReceber.RowCount <= 0 Then Exit Sub
                Case "Contas a Pagar"
                    If dgv_Contas_APagar.RowCount <= 0 Then Exit Sub
            End Select

            _Tem_Registro_Selecionado = False
            _Contador = 0

            ' Ds_Formula_Relatorio is shared form state, so it is cleared here to keep conditions
            ' from an earlier report out of this one.
            Ds_Formula_Relatorio = ""

            Select Case tab_Titulos.SelectedTab.Text
                Case "Contas a Receber"
                    ' EndEdit commits a checkbox edit that is still in progress, so the loop sees
                    ' the user's last click.
                    dgv_Contas_AReceber.EndEdit()

                    Ds_Contas_AReceber.Tables(0).GetChanges()

                    For _Contador = 0 To dgv_Contas_AReceber.RowCount - 1
                        'Proteger Contra Null
                        If Not IsDBNull(dgv_Contas_AReceber.Rows(_Contador).Cells("X_BAIXAR").Value) Then
                            If dgv_Contas_AReceber.Rows(_Contador).Cells("X_BAIXAR").Value = 1 Then
                                frm_Principal.st_Status.Text = "Aguarde... Montando Filtros."
                                Application.DoEvents()

                                ' The first marked row starts the formula and later rows are
                                ' joined with OR. For example, marked rows with launch 10 parcel 1
                                ' and launch 12 parcel 3 give "{…CD_LANCAMENTO} = 10 AND
                                ' {…NR_PARCELA} = 1 OR {…CD_LANCAMENTO} = 12 AND {…NR_PARCELA} =
                                ' 3".
                                If Ds_Formula_Relatorio = "" Then
                                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.CD_LANCAMENTO} = " & dgv_Contas_AReceber.Rows(_Contador).Cells("_CD_LANCAMENTO").Value & " AND {SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.NR_PARCELA} = " & dgv_Contas_AReceber.Rows(_Contador).Cells("NR_PARCELA").Value
                                Else
                                    Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR {SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.CD_LANCAMENTO} = " & dgv_Contas_AReceber.Rows(_Contador).Cells("_CD_LANCAMENTO").Value & " AND {SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.NR_PARCELA} = " & dgv_Contas_AReceber.Rows(_Contador).Cells("NR_PARCELA").Value
                                End If
                            End If
                        End If
                    Next
                Case "Contas a Pagar"
                    dgv_Contas_APagar.EndEdit()

                    Ds_Contas_APagar.Tables(0).GetChanges()

                    For _Contador = 0 To dgv_Contas_APagar.RowCount - 1
                        'Proteger Contra Null
                        If Not IsDBNull(dgv_Contas_APagar.Rows(_Contador).Cells("X_BAIXAR_CP").Value) Then
                            If dgv_Contas_APagar.Rows(_Contador).Cells("X_BAIXAR_CP").Value = 1 Then
                                frm_Principal.st_Status.Text = "Aguarde... Montando Filtros."
                                Application.DoEvents()

                                If Ds_Formula_Relatorio = "" Then
                                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.CD_LANCAMENTO} = " & dgv_Contas_APagar.Rows(_Contador).Cells("_CD_LANCAMENTO_CP").Value & " AND {SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.NR_PARCELA} = " & dgv_Contas_APagar.Rows(_Contador).Cells("NR_PARCELA_CP").Value
                                    ' On payables, a non-blank settlement id adds a CD_ID_BAIXA
                                    ' condition that ties the pair to that one settlement. A null
                                    ' or blank id leaves the pair matching any settlement.
                                    If Not IsDBNull(dgv_Contas_APagar.Rows(_Contador).Cells("_CD_ID_BAIXA_CP").Value) AndAlso Trim(dgv_Contas_APagar.Rows(_Contador).Cells("_CD_ID_BAIXA_CP").Value) <> "" Then
                                        Ds_Formula_Relatorio = Ds_Formula_Relatorio & " AND {SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.CD_ID_BAIXA} = " & dgv_Contas_APagar.Rows(_Contador).Cells("_CD_ID_BAIXA_CP").Value
                                    End If
                                Else
                                    Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR {SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.CD_LANCAMENTO} = " & dgv_Contas_APagar.Rows(_Contador).Cells("_CD_LANCAMENTO_CP").Value & " AND {SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.NR_PARCELA} = " & dgv_Contas_APagar.Rows(_Contador).Cells("NR_PARCELA_CP").Value
                                    If Not IsDBNull(dgv_Contas_APagar.Rows(_Contador).Cells("_CD_ID_BAIXA_CP").Value) AndAlso Trim(dgv_Contas_APagar.Rows(_Contador).Cells("_CD_ID_BAIXA_CP").Value) <> "" Then
                                        Ds_Formula_Relatorio = Ds_Formula_Relatorio & " AND {SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.CD_ID_BAIXA} = " & dgv_Contas_APagar.Rows(_Contador).Cells("_CD_ID_BAIXA_CP").Value
                                    End If
                                End If
                            End If
                        End If
                    Next
            End Select

            If Trim(Ds_Formula_Relatorio) = "" Then
                MsgBox("Nenhum Espelho Selecionado a Imprimir.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            ' This second pass leaves the formula unchanged and only checks whether some marked
            ' row fits the cheque option. For example, if X_Cheques is checked but only duplicatas
            ' are marked, the formula is non-empty yet nothing qualifies, and "Nenhum Registro a
            ' Imprimir" is shown.
            Select Case tab_Titulos.SelectedTab.Text
                Case "Contas a Receber"
                    dgv_Contas_AReceber.EndEdit()

                    Ds_Contas_AReceber.Tables(0).GetChanges()

                    For _Contador = 0 To dgv_Contas_AReceber.RowCount - 1
                        'Proteger Contra Null
                        If Not IsDBNull(dgv_Contas_AReceber.Rows(_Contador).Cells("X_BAIXAR").Value) Then
                            If X_Cheques.Checked = True Then    'Cheques
                                If (dgv_Contas_AReceber.Rows(_Contador).Cells("X_BAIXAR").Value = 1 And dgv_Contas_AReceber.Rows(_Contador).Cells("_X_CHEQUE").Value = 1) Then
                                    _Tem_Registro_Selecionado = True
                                End If
                            Else    'Demais Títulos (Duplicatas, Notas Promissórias)
                                ' Outside cheque mode, a marked row counts when it is not a
                                ' cheque. When X_Ambos is checked, every marked row counts.
                                If (dgv_Contas_AReceber.Rows(_Contador).Cells("X_BAIXAR").Value = 1 And (dgv_Contas_AReceber.Rows(_Contador).Cells("_X_CHEQUE").Value = 0 Or X_Ambos.Checked = True)) Then
                                    _Tem_Registro_Selecionado = True
                                End If
                            End If
                        End If
                    Next
                Case "Contas a Pagar"
                    dgv_Contas_APagar.EndEdit()

                    Ds_Contas_APagar.Tables(0).GetChanges()

                    For _Contador = 0 To dgv_Contas_APagar.RowCount - 1
                        'Proteger Contra Null
                        If Not IsDBNull(dgv_Contas_APagar.Rows(_Contador).Cells("X_BAIXAR_CP").Value) Then
                            If dgv_Contas_APagar.Rows(_Contador).Cells("X_BAIXAR_CP").Value = 1 Then
                                _Tem_Registro_Selecionado = True
                            End If
                        End If
                    Next
            End Select

            If _Tem_Registro_Selecionado = True Then
                frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
                Application.DoEvents()

                ' The form name goes into the shared frm_Chamou before the print-settings form is
                ' shown.
                frm_Chamou = Name

                Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

                ' The parentheses keep the whole OR chain together, so the user condition and the
                ' conditions added below apply to every pair and not only the last one. CD_USUARIO
                ' limits the report to rows the current user placed in the temporary table.
                Ds_Formula_Relatorio = "(" & Ds_Formula_Relatorio & ") AND " & "{SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.CD_USUARIO} = " & Codigo_Usuario

                If X_Contas_APagar = True Then
                    Ds_Formula_Relatorio = Ds_Formula_Relatorio & " AND {SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.X_CONTAS_CP} = TRUE"
                Else
                    Ds_Formula_Relatorio = Ds_Formula_Relatorio & " AND {SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.X_CONTAS_CP} = FALSE"

                    ' NR_ORIGEM is filtered only on the receivables side and only when X_Ambos is
                    ' off. It is 0 when X_Titulos_AReceber is checked and 1 otherwise.
                    If Not X_Ambos.Checked Then
                        If X_Titulos_AReceber.Checked Then
                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " AND {SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.NR_ORIGEM} = 0"
                        Else
                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " AND {SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.NR_ORIGEM} = 1"
                        End If
                    End If
                End If

                Centra_Relatorio("rel_Financeiro_Titulos_ABaixar.lay",
                                                  "TITULOS A BAIXAR.",
                                                  IIf(X_Contas_APagar,
                                                        "Títulos a Baixar do Contas a Pagar",
                                                        "Títulos a Baixar do Contas a Receber"),
                                                  Nothing,
                                                  "",
                                                  0)
            Else
                MsgBox("Nenhum Registro a Imprimir.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If
        Catch Ex As Exception
            ' Any failure is reported through Trata_Erros with this method's name and is not
            ' rethrown.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Get_Dados_Padrao_Entidade()
        'Búsca Dados Padrão da Entidade Selecionada
        Try
            ' The entity code is concatenated straight into the query below, so only numeric text
            ' gets that far.
            If Not IsNumeric(txt_Entidade.Text) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Entidade."
            Application.DoEvents()

            Dim Rs_Entidades As New Recordset
            Dim _SQL As String = ""
            With Rs_Entidades
                .ActiveConnection = CnBanco
                ' A client-side cursor lets RecordCount hold the real row count, which the check
                ' below relies on.
                .CursorLocation = CursorLocationEnum.adUseClient

                _SQL = "SELECT DS_OBS, NR_DDD, NR_TELEFONE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE  = " & txt_Entidade.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rs_Entidades, _SQL)

                _SQL = String.Empty

                If .RecordCount > 0 Then
                    If Not IsDBNull(.Fields("DS_OBS").Value) Then
                        If Trim(.Fields("DS_OBS").Value) <> "" Then
                            ' A non-blank observation on the entity pops up as a message box every
                            ' time the entity is looked up.
                            MsgBox(.Fields("DS_OBS").Value, vbInformation, My.Application.Info.Title)
                        End If
                    End If

                    If Not IsDBNull(.Fields("NR_DDD").Value) Then
                        If Trim(.Fields("NR_DDD").Value) <> "" Then
                            ' The phone is added as " - (DDD)-number" only when the area code is
                            ' non-blank.
                            lbl_Entidade.Text = lbl_Entidade.Text & " - (" & .Fields("NR_DDD").Value & ")-" & .Fields("NR_TELEFONE").Value
                        End If
                    End If

                    ' Each piece is appended to whatever text the label already holds; none of
                    ' them replaces it.
                    lbl_Entidade.Text = lbl_Entidade.Text & " " & Get_Limite_Credito_Extenso(txt_Entidade.Text)

                    'Get Saldo Adiantamento
                    Dim _saldoAdiantamento As Decimal = _financeiroRepositorio.ObterEntidadeAdiantamento(_entidadeRepositorio.ObterEntidade(CInt(txt_Entidade.Text)), Codigo_Empresa, Codigo_Filial).Sum(Function(x) x.ValorEntrada - x.ValorSaida)
                    If _saldoAdiantamento > 0 Then
                        ' "#,##0.00" keeps a digit before the separator, so 0.5 shows as "R$ 0,50"
                        ' under a comma-decimal culture. Separators follow the current culture.
                        lbl_Entidade.Text &= If(Trim(lbl_Entidade.Text) <> "", " - ", "") & $"Saldo de Adiantamento: {_saldoAdiantamento.ToString("R$ #,##0.00")}"
                    End If

                End If
                ' The recordset is closed and released on the normal path. An exception skips this
                ' and goes straight to Trata_Erros.
                .Close()
                Rs_Entidades = Nothing
            End With
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when a different marked row has the same launch and installment as the current
    ''' row, and True otherwise. For example, if the current row at index 3 holds launch 120 parcel
    ''' 2 and the marked row at index 5 holds the same pair, the result is False.
    ''' </summary>
    Private Function Considera_Lancamento_Parcial_Pagar() As Boolean
        Dim _Contador As Long

        Try
            ' The index comparison keeps the current row from matching itself, so only a second
            ' copy of the title makes the result False.
            For _Contador = 0 To dgv_Contas_APagar.RowCount - 1
                'Proteger Contra Null
                If Not IsDBNull(dgv_Contas_APagar.Rows(_Contador).Cells("X_BAIXAR_CP").Value) AndAlso
                    (dgv_Contas_APagar.Rows(_Contador).Cells("X_BAIXAR_CP").Value = 1 And
                    dgv_Contas_APagar.CurrentRow.Cells("_CD_LANCAMENTO_CP").Value = dgv_Contas_APagar.Rows(_Contador).Cells("_CD_LANCAMENTO_CP").Value) AndAlso
                    (dgv_Contas_APagar.CurrentRow.Cells("NR_PARCELA_CP").Value = dgv_Contas_APagar.Rows(_Contador).Cells("NR_PARCELA_CP").Value And
                        dgv_Contas_APagar.CurrentRow.Index <> dgv_Contas_APagar.Rows(_Contador).Index) Then
                    Return False
                End If
            Next
            Return True
        Catch Ex As Exception
            ' After an exception is reported, the function ends without a Return and yields the
            ' Boolean default False, the same result as finding a duplicate.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' When marcouTodos is True, every row whose X_BAIXAR is not null is treated as marked,
    ''' whatever its checkbox value. Null rows are still skipped.
    ''' </summary>
    Private Function Considera_Lancamento_Parcial_Receber(marcouTodos As Boolean) As Boolean
        Dim _Contador As Long

        Try
            For _Contador = 0 To dgv_Contas_AReceber.RowCount - 1
                'Proteger Contra Null
                If Not IsDBNull(dgv_Contas_AReceber.Rows(_Contador).Cells("X_BAIXAR").Value) AndAlso
                    ((dgv_Contas_AReceber.Rows(_Contador).Cells("X_BAIXAR").Value = 1 Or marcouTodos = True) And
                    dgv_Contas_AReceber.CurrentRow.Cells("_CD_LANCAMENTO").Value = dgv_Contas_AReceber.Rows(_Contador).Cells("_CD_LANCAMENTO").Value) AndAlso
                    (dgv_Contas_AReceber.CurrentRow.Cells("NR_PARCELA").Value = dgv_Contas_AReceber.Rows(_Contador).Cells("NR_PARCELA").Value And
                        dgv_Contas_AReceber.CurrentRow.Index <> dgv_Contas_AReceber.Rows(_Contador).Index) Then
                    Return False
                End If
            Next
            Return True
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' The text is parsed with the current culture and written with the invariant culture, which
    ''' gives a period separator and exactly two decimals. For example, under a comma-decimal
    ''' culture "1.234,5" becomes "1234.50". Extra digits are rounded to two places.
    ''' </summary>
    Private Function FormatarValorDecimalSqlServer(ByVal valor As String) As String
        Dim retorno As String
        Dim valorDecimal As Decimal

        If Decimal.TryParse(valor, valorDecimal) Then
            retorno = valorDecimal.ToString("0.00", Globalization.CultureInfo.InvariantCulture)
        Else
            ' Text that cannot be parsed throws instead of returning a default. This function has
            ' no handler of its own, so the caller receives the exception.
            Throw New Exception($"Valor {valor} não pode ser convertido.")
        End If

        Return retorno
    End Function

End Class
