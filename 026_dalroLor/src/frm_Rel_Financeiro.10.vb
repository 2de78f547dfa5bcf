' Builds a per-user accounts-payable ledger of supplier installments in a temporary table and then
' opens the report over it. Livro_Razao_Duplicatas_APagar validates the date range and turns the
' form's semicolon-separated code fields into SQL filter text, checking each code list with
' Valida_Codigos first. It then clears the current user's rows, writes marker and prior-balance
' rows for each month, and copies the period's installments and payments. Every row carries
' Codigo_Usuario, so runs by different users share the table without touching each other's data,
' and Relatorio is only reached when Busca_RecordCount returns true for that user's rows.
Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every piece between semicolons must be one number with an optional minus sign, decimal part
    ''' and surrounding spaces, so "1; 25" passes while "1;" (empty last piece) or "1,2" throws. The
    ''' text comes back unchanged because callers put it straight into SQL.
    ''' </summary>
    Private Function Valida_Codigos(ByVal ds_Codigos As String) As String
        For Each ds_Codigo As String In Split(ds_Codigos, ";")
            If Not System.Text.RegularExpressions.Regex.IsMatch(ds_Codigo, "^\s*-?\d+(\.\d+)?\s*$") Then
                ' The exception propagates to the Catch in Livro_Razao_Duplicatas_APagar, which
                ' reports it through Trata_Erros and stops building the report.
                Throw New ArgumentException("Código inválido: " + ds_Codigo)
            End If
        Next
        Return ds_Codigos
    End Function

    ''' <summary>
    ''' Fills TMP_FINANCEIRO_CONTAS_APAGAR_LIVRO_RAZAO_DUPLICATAS for the current user and shows the
    ''' report; any exception, including a rejected code list, ends in Trata_Erros.
    ''' </summary>
    Private Sub Livro_Razao_Duplicatas_APagar()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."

            ' Lets the status bar repaint before the form blocks on validation and database calls;
            ' the same pattern comes before each long step below.
            Application.DoEvents()

            ' All three date checks run before the error state is read, so every bad field gets
            ' its mark at once; the range error is attached to the initial date box.
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Both dates must parse before CDate is called, otherwise CDate would throw on the
            ' invalid one.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Decides from the marks set above whether to stop; in that case nothing touches the
            ' database and loading is never started.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            Call Loading_Inicia()

            ' Adding one month to the final date makes the count include both end months: January
            ' to December of the same year yields 12 and passes, while January to January of the
            ' next year yields 13 and is refused. DateDiff counts calendar month boundaries, so
            ' the days do not matter.
            If DateDiff(DateInterval.Month, CDate(txt_DtInicial.Text), CDate(txt_DtFinal.Text).AddMonths(1)) > 12 Then
                MsgBox("NÚMERO DE MESES INFORMADO NÃO PERMITIDO!" + vbNewLine + "MÁXIMO PERMITIDO 12 (DOZE) MESES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                ' Loading_Inicia has already run, so this early exit must close it.
                Call Loading_Fim()

                Exit Sub
            End If

            ' Two filters are built in parallel: ds_LancamentoDuplicata selects installments from
            ' the titles view and ds_LancamentoDuplicata_Parcelas selects payments from the
            ' receipts view, as used by the two inserts at the end.
            Dim ds_LancamentoDuplicata As String = ""
            Dim ds_LancamentoDuplicata_Parcelas As String = ""

            ds_LancamentoDuplicata = "(CD_LANCAMENTO > 0)"
            ds_LancamentoDuplicata_Parcelas = "(CD_LANCAMENTO > 0)"

            ' Both ends of BETWEEN are inclusive; formatting as yyyy-MM-dd keeps the literal
            ' independent of the machine's date culture.
            ds_LancamentoDuplicata += " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" + Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") + "', 102) AND CONVERT(DATETIME, '" + Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") + "', 102))"
            ds_LancamentoDuplicata_Parcelas += " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" + Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") + "', 102) AND CONVERT(DATETIME, '" + Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") + "', 102))"

            ' Each code field turns "1;2" into "(CD_EMPRESA = 1 OR CD_EMPRESA = 2)"; the
            ' parentheses keep the OR list from mixing with the surrounding ANDs. Blank fields add
            ' no condition.
            If Trim(ed_Empresa.Text) <> "" Then
                ds_LancamentoDuplicata = ds_LancamentoDuplicata + " AND (CD_EMPRESA = " + Replace(Valida_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") + ")"
                ds_LancamentoDuplicata_Parcelas = ds_LancamentoDuplicata_Parcelas + " AND (CD_EMPRESA = " + Replace(Valida_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") + ")"
            End If

            If Trim(ed_Filial.Text) <> "" Then
                ds_LancamentoDuplicata = ds_LancamentoDuplicata + " AND (CD_FILIAL = " + Replace(Valida_Codigos(ed_Filial.Text), ";", " OR CD_FILIAL = ") + ")"
                ds_LancamentoDuplicata_Parcelas = ds_LancamentoDuplicata_Parcelas + " AND (CD_FILIAL = " + Replace(Valida_Codigos(ed_Filial.Text), ";", " OR CD_FILIAL = ") + ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                ds_LancamentoDuplicata = ds_LancamentoDuplicata + " AND (CD_FORNECEDOR = " + Replace(Valida_Codigos(txt_Entidade.Text), ";", " OR CD_FORNECEDOR = ") + ")"
                ds_LancamentoDuplicata_Parcelas = ds_LancamentoDuplicata_Parcelas + " AND (CD_FORNECEDOR = " + Replace(Valida_Codigos(txt_Entidade.Text), ";", " OR CD_FORNECEDOR = ") + ")"
            End If

            If Trim(txt_Conta_Contabil.Text) <> "" Then
                ds_LancamentoDuplicata = ds_LancamentoDuplicata + " AND (CD_CONTA_DEBITO = " + Replace(Valida_Codigos(txt_Conta_Contabil.Text), ";", " OR CD_CONTA_DEBITO = ") + ")"
                ds_LancamentoDuplicata_Parcelas = ds_LancamentoDuplicata_Parcelas + " AND (CD_CONTA_DEBITO = " + Replace(Valida_Codigos(txt_Conta_Contabil.Text), ";", " OR CD_CONTA_DEBITO = ") + ")"
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                ds_LancamentoDuplicata = ds_LancamentoDuplicata + " AND (CD_CARTEIRA = " + Replace(Valida_Codigos(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") + ")"
                ds_LancamentoDuplicata_Parcelas = ds_LancamentoDuplicata_Parcelas + " AND (CD_CARTEIRA = " + Replace(Valida_Codigos(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") + ")"
            End If

            If Trim(txt_Portador.Text) <> "" Then
                ds_LancamentoDuplicata = ds_LancamentoDuplicata + " AND (CD_PORTADOR = " + Replace(Valida_Codigos(txt_Portador.Text), ";", " OR CD_PORTADOR = ") + ")"
                ds_LancamentoDuplicata_Parcelas = ds_LancamentoDuplicata_Parcelas + " AND (CD_PORTADOR = " + Replace(Valida_Codigos(txt_Portador.Text), ";", " OR CD_PORTADOR = ") + ")"
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                ds_LancamentoDuplicata = ds_LancamentoDuplicata + " AND (CD_FORMA_PAGAMENTO = " + Replace(Valida_Codigos(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ") + ")"
                ds_LancamentoDuplicata_Parcelas = ds_LancamentoDuplicata_Parcelas + " AND (CD_FORMA_PAGAMENTO = " + Replace(Valida_Codigos(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ") + ")"
            End If

            ' Only the payments filter gets the account-type condition, so installments are not
            ' restricted by it.
            If Trim(txt_Tipo_Conta_Corrente.Text) <> "" Then
                ds_LancamentoDuplicata_Parcelas = ds_LancamentoDuplicata_Parcelas + " AND (CD_TIPO_CONTA_CORRENTE = " + Replace(Valida_Codigos(txt_Tipo_Conta_Corrente.Text), ";", " OR CD_TIPO_CONTA_CORRENTE = ") + ")"
            End If

            ' This supplier filter feeds the prior-balance queries. It has no date condition,
            ' because those queries add their own cut-off, and it leaves out the ledger-account
            ' and account-type fields.
            Dim ds_Fornecedor As String = "(CD_FORNECEDOR > 0)"

            ' Index 1 keeps only suppliers with X_FORNECEDOR_DESPESA = 0 and index 2 only those
            ' with 1; any other index, including no selection (-1), leaves all suppliers in.
            Select Case cmb_Fornecedor_Despesas.SelectedIndex
                Case 1
                    ds_LancamentoDuplicata += " AND (X_FORNECEDOR_DESPESA = 0)"
                    ds_LancamentoDuplicata_Parcelas += " AND (X_FORNECEDOR_DESPESA = 0)"
                    ds_Fornecedor += " AND (X_FORNECEDOR_DESPESA = 0)"

                Case 2
                    ds_LancamentoDuplicata += " AND (X_FORNECEDOR_DESPESA = 1)"
                    ds_LancamentoDuplicata_Parcelas += " AND (X_FORNECEDOR_DESPESA = 1)"
                    ds_Fornecedor += " AND (X_FORNECEDOR_DESPESA = 1)"

            End Select

            If Trim(ed_Empresa.Text) <> "" Then
                ds_Fornecedor = ds_Fornecedor + " AND (CD_EMPRESA = " + Replace(Valida_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") + ")"
            End If

            If Trim(ed_Filial.Text) <> "" Then
                ds_Fornecedor = ds_Fornecedor + " AND (CD_FILIAL = " + Replace(Valida_Codigos(ed_Filial.Text), ";", " OR CD_FILIAL = ") + ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                ds_Fornecedor = ds_Fornecedor + " AND (CD_FORNECEDOR = " + Replace(Valida_Codigos(txt_Entidade.Text), ";", " OR CD_FORNECEDOR = ") + ")"
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                ds_Fornecedor = ds_Fornecedor + " AND (CD_CARTEIRA = " + Replace(Valida_Codigos(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") + ")"
            End If

            If Trim(txt_Portador.Text) <> "" Then
                ds_Fornecedor = ds_Fornecedor + " AND (CD_PORTADOR = " + Replace(Valida_Codigos(txt_Portador.Text), ";", " OR CD_PORTADOR = ") + ")"
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                ds_Fornecedor = ds_Fornecedor + " AND (CD_FORMA_PAGAMENTO = " + Replace(Valida_Codigos(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ") + ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."

            Application.DoEvents()

            ' Only this user's previous rows are removed, so rerunning replaces the earlier result
            ' instead of adding to it.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONTAS_APAGAR_LIVRO_RAZAO_DUPLICATAS WHERE (CD_USUARIO = " + CStr(Codigo_Usuario) + ")")

            ' Runs once for each month the range touches, counting both ends: March to May gives 0
            ' To 2, which is three passes.
            For Meses As Long = 0 To DateDiff(DateInterval.Month, CDate(txt_DtInicial.Text), CDate(txt_DtFinal.Text))
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Livro Razão - Meses."

                Application.DoEvents()

                ' Writes one marker row per month with supplier 0 and document 999999, using the
                ' session's Codigo_Empresa and Codigo_Filial rather than the filter fields. The
                ' row is dated on the initial date's day moved forward Meses months, so a start on
                ' the 15th gives the 15th of each month.
                CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_APAGAR_LIVRO_RAZAO_DUPLICATAS(CD_USUARIO,          CD_LANCAMENTO, NR_PARCELA, NR_PARCELAS,     CD_EMPRESA,             CD_FILIAL,         CD_FORNECEDOR, DT_LANCAMENTO,                                                           NR_DOCUMENTO) SELECT " + vbTab + "                      " + vbTab + vbTab + "                         " + CStr(Codigo_Usuario) + " , 0,             0,          0,           " + CStr(Codigo_Empresa) + ", " + CStr(Codigo_Filial) + ", 0,        '" + Format(CDate(txt_DtInicial.Text).AddMonths(CInt(Meses)), "yyMMdd") + "', 999999")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Livro Razão - Débito Anterior."

                Application.DoEvents()

                ' Writes the debit opening balance: per supplier, the sum of VL_LANCAMENTO dated
                ' before the first day of the month reached by stepping back Meses months from the
                ' final date. Counting back from the end covers the same months as the markers
                ' counting forward, in reverse order. Each sum takes in everything before that
                ' cut-off, not only the previous month.
                CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_APAGAR_LIVRO_RAZAO_DUPLICATAS(CD_USUARIO,          CD_LANCAMENTO, NR_PARCELA, NR_PARCELAS,     CD_EMPRESA,             CD_FILIAL,         CD_FORNECEDOR,     DT_LANCAMENTO,                                                               VL_SALDO_ANTERIOR_DEBITO, NR_DOCUMENTO) SELECT " + vbTab + "                      " + vbTab + vbTab + "                         " + CStr(Codigo_Usuario) + " , 0,             0,          0,           " + CStr(Codigo_Empresa) + ", " + CStr(Codigo_Filial) + ", CD_FORNECEDOR,'" + Format(CDate(txt_DtFinal.Text).AddMonths(CInt(-Meses)), "yyMM") + "01', SUM(VL_LANCAMENTO),       999999 FROM DBO.SRE_FINANCEIRO_TITULOS_APAGAR_LIVRO_RAZAO_DUPLICATAS WHERE DT_LANCAMENTO < '" + Format(CDate(txt_DtFinal.Text).AddMonths(CInt(-Meses)), "yyMM") + "01' AND " + ds_Fornecedor + " GROUP BY CD_FORNECEDOR")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Livro Razão - Crédito Anterior."

                Application.DoEvents()

                ' Uses the same cut-off and grouping as the debit row, but sums the receipts view
                ' into VL_SALDO_ANTERIOR_CREDITO. Debit and credit openings therefore land in
                ' separate columns of separate rows.
                CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_APAGAR_LIVRO_RAZAO_DUPLICATAS(CD_USUARIO,          CD_LANCAMENTO, NR_PARCELA, NR_PARCELAS,     CD_EMPRESA,             CD_FILIAL,         CD_FORNECEDOR,     DT_LANCAMENTO,                                                               VL_SALDO_ANTERIOR_CREDITO,  NR_DOCUMENTO) SELECT " + vbTab + "                      " + vbTab + vbTab + "                         " + CStr(Codigo_Usuario) + " , 0,             0,          0,           " + CStr(Codigo_Empresa) + ", " + CStr(Codigo_Filial) + ", CD_FORNECEDOR,'" + Format(CDate(txt_DtFinal.Text).AddMonths(CInt(-Meses)), "yyMM") + "01', SUM(VL_LANCAMENTO),         999999 FROM DBO.SRE_FINANCEIRO_TITULOS_APAGAR_LIVRO_RAZAO_DUPLICATAS_RECEBIMENTOS WHERE DT_LANCAMENTO < '" + Format(CDate(txt_DtFinal.Text).AddMonths(CInt(-Meses)), "yyMM") + "01' AND " + ds_Fornecedor + " GROUP BY CD_FORNECEDOR")
            Next

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Livro Razão - Parcelas."

            Application.DoEvents()

            ' Copies the period's installments: VL_LANCAMENTO from the titles view becomes
            ' VL_PARCELA, filtered by the full date and code filter.
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_APAGAR_LIVRO_RAZAO_DUPLICATAS(CD_USUARIO,          CD_LANCAMENTO, CD_ORIGEM_DADOS, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, DT_LANCAMENTO, DS_OBS, DS_REFERENTE, DS_HISTORICO, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA) SELECT " + vbTab + "                   " + vbTab + vbTab + "                             " + CStr(Codigo_Usuario) + " , CD_LANCAMENTO, CD_ORIGEM_DADOS, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, DT_LANCAMENTO, DS_OBS, DS_REFERENTE, DS_HISTORICO, NR_DOCUMENTO, NR_PARCELAS, VL_LANCAMENTO FROM DBO.SRE_FINANCEIRO_TITULOS_APAGAR_LIVRO_RAZAO_DUPLICATAS WHERE (" + ds_LancamentoDuplicata + ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Livro Razão - Recebimetos."

            Application.DoEvents()

            ' Copies the period's payments: VL_LANCAMENTO from the receipts view goes to
            ' VL_RECEBIMENTO. The report can then tell installments from payments by which value
            ' column is filled.
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_APAGAR_LIVRO_RAZAO_DUPLICATAS(CD_USUARIO,          CD_LANCAMENTO, CD_ORIGEM_DADOS, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, DT_LANCAMENTO, DS_OBS, DS_REFERENTE, DS_HISTORICO, NR_DOCUMENTO, NR_PARCELAS, VL_RECEBIMENTO) SELECT " + vbTab + "                   " + vbTab + vbTab + "                             " + CStr(Codigo_Usuario) + " , CD_LANCAMENTO, CD_ORIGEM_DADOS, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, DT_LANCAMENTO, DS_OBS, DS_REFERENTE, DS_HISTORICO, NR_DOCUMENTO, NR_PARCELAS, VL_LANCAMENTO FROM DBO.SRE_FINANCEIRO_TITULOS_APAGAR_LIVRO_RAZAO_DUPLICATAS_RECEBIMENTOS WHERE (" + ds_LancamentoDuplicata_Parcelas + ")")

            ds_LancamentoDuplicata = String.Empty
            ds_LancamentoDuplicata_Parcelas = String.Empty

            Call Loading_Fim()

            ' When Busca_RecordCount returns false for this user's rows, the report is not opened
            ' and the status bar keeps its last progress message.
            If Not Busca_RecordCount("TMP_FINANCEIRO_CONTAS_APAGAR_LIVRO_RAZAO_DUPLICATAS", "CD_USUARIO = " + CStr(Codigo_Usuario)) Then Exit Sub

            Call Relatorio()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Adds the current method name to the message, so the handler can tell where the error
            ' came from.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

End Class
