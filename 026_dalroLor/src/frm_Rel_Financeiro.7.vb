' Builds the supplier advances ledger report. The main routine checks the date range and its
' 12-month limit, turns the account and entity fields into SQL conditions, clears the current
' user's rows from a temporary table, refills it with one INSERT ... SELECT, and calls Relatorio
' when rows exist. The temporary table is keyed by Variaveis.Codigo_Usuario, so the delete, the
' insert and the record count must use the same user code and run in that order. Code lists typed
' into the fields are separated by semicolons and parsed as whole numbers before they enter the
' SQL text.
Imports System
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    Private Sub Livro_Duplicatas_APagar_Adiantamentos()
        Try
            ' Each status change is followed by DoEvents so the status bar repaints before the
            ' next blocking step runs on the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            System.Windows.Forms.Application.DoEvents()

            ' These checks do not stop the flow; each failure only flags its field, and
            ' Verifica_ErrorProvider below decides whether anything is still flagged.
            If Not IsDate(Me.txt_DtInicial.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(Me.txt_DtFinal.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)

            If IsDate(Me.txt_DtInicial.Text) And IsDate(Me.txt_DtFinal.Text) Then
                ' A reversed range is flagged on the initial date field, so Seta_Foco_Erro returns
                ' focus there.
                If CDate(Me.txt_DtFinal.Text) < CDate(Me.txt_DtInicial.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Else
                Procedures.Loading_Inicia()

                ' One month is added to the final date so both end months count. A January start
                ' with a December end in the same year gives 12 and passes; an end in the
                ' following January gives 13 and is rejected.
                If DateDiff(DateInterval.Month, CDate(Me.txt_DtInicial.Text), CDate(Me.txt_DtFinal.Text).AddMonths(1)) > 12 Then
                    MsgBox("NÚMERO DE MESES INFORMADO NÃO PERMITIDO!" & vbCrLf & "MÁXIMO PERMITIDO 12 (DOZE) MESES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Procedures.Loading_Fim()
                    Exit Sub
                End If

                Dim Filtro1 As String = ""

                ' Each non-empty field adds an AND condition that is appended to the insert's
                ' WHERE clause after the supplier test.
                If Trim(Me.txt_Conta_Corrente.Text) <> "" Then
                    Filtro1 &= Monta_Filtro_Codigos_And("CD_CONTA_CORRENTE_ENTRADA", Me.txt_Conta_Corrente.Text)
                End If
                If Trim(Me.txt_Conta_Corrente_Saida.Text) <> "" Then
                    Filtro1 &= Monta_Filtro_Codigos_And("CD_CONTA_CORRENTE_SAIDA", Me.txt_Conta_Corrente_Saida.Text)
                End If

                If Trim(Me.txt_Entidade.Text) <> "" Then
                    Filtro1 &= Monta_Filtro_Codigos_And("TBL_ENTIDADES.CD_ENTIDADE", Me.txt_Entidade.Text)
                End If

                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                System.Windows.Forms.Application.DoEvents()

                ' Removes only this user's earlier rows, so other users' report data stays intact
                ' and this run does not show stale results.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_LIVRO_DUPLICATAS_ADIANTAMENTOS  WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Livro Duplicatas a Pagar - Adiantamentos."
                System.Windows.Forms.Application.DoEvents()

                Dim filtro As String = ""

                If Trim(Me.ed_Filial.Text) <> "" Then
                    filtro &= " (CD_FILIAL = " & Replace(Me.ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                End If

                If Trim(Me.ed_Empresa.Text) <> "" Then
                    filtro &= " AND (CD_EMPRESA = " & Replace(Me.ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                End If

                If Trim(Me.txt_Entidade.Text) <> "" Then
                    filtro &= " AND (CD_ENTIDADE = " & Replace(Me.txt_Entidade.Text, ";", " OR CD_CLIENTE = ") & ")"
                End If

                If Trim(Me.txt_Carteira.Text) <> "" Then
                    filtro &= " AND (CD_CARTEIRA = " & Replace(Me.txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
                End If

                If Trim(Me.txt_Portador.Text) <> "" Then
                    filtro &= " AND (CD_PORTADOR = " & Replace(Me.txt_Portador.Text, ";", " OR CD_PORTADOR = ") & ")"
                End If

                If Trim(Me.txt_FrPagto.Text) <> "" Then
                    filtro &= " AND (CD_FORMA_PAGAMENTO = " & Replace(Me.txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                End If

                ' The date range is read again inside the insert from the text boxes, which were
                ' validated above.
                Call InsercaoTotalDuplicatasCp(Filtro1)
                Filtro1 = String.Empty

                Procedures.Loading_Fim()

                ' When the insert produced no rows for this user, the routine ends without opening
                ' the report.
                If Not Funcoes.Busca_RecordCount("TMP_FINANCEIRO_LIVRO_DUPLICATAS_ADIANTAMENTOS", "CD_USUARIO = " & Variaveis.Codigo_Usuario) Then Exit Sub

                Call Relatorio()

                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            ' The method name is added to the message so the error log shows which report failed.
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a semicolon list of codes into an OR group on one column, prefixed with AND.
    ''' </summary>
    Private Function Monta_Filtro_Codigos_And(campo As String, valores As String) As String
        Dim lCodigos As New System.Collections.Generic.List(Of String)
        ' Each part must parse as a Long; surrounding spaces are allowed, but an empty part, such
        ' as after a trailing semicolon, or any text throws. The exception reaches the caller's
        ' Catch.
        For Each lValor As String In valores.Split(";"c)
            lCodigos.Add(Long.Parse(lValor, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        ' For example, "5; 007" on CD_ITEM gives " AND (CD_ITEM = 5 OR CD_ITEM = 7)", because each
        ' code is rewritten from its parsed value.
        Return " AND (" & campo & " = " & String.Join(" OR " & campo & " = ", lCodigos) & ")"
    End Function

    ''' <summary>
    ''' Inserts one row per supplier advance in the period, and one row with empty advance columns
    ''' for suppliers that have none. Each row also carries that supplier's balance from before the
    ''' start date.
    ''' </summary>
    Private Function InsercaoTotalDuplicatasCp(filtro As String)
        Dim lSQL As New System.Text.StringBuilder(1048)

        Const lComando1 As String = "INSERT INTO DBO.TMP_FINANCEIRO_LIVRO_DUPLICATAS_ADIANTAMENTOS  (CD_USUARIO, CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, VL_ENTRADA, VL_SAIDA, DT_LANCAMENTO, DS_REFERENTE, CD_CONTA_CORRENTE_ENTRADA, CD_LCTO_CP, NR_PARCELA, CD_ITEM, X_ADTO_FORNECEDOR, X_ADTO_CLIENTE, CD_LCTO_CR, CD_CONTA_CORRENTE_SAIDA, CD_ID_ADIANTAMENTO, VL_SALDO_ANTERIOR,X_VL_ANTERIOR) "
        lSQL.AppendLine(lComando1)

        Const lComando2 As String = "SELECT {0},"
        lSQL.AppendLine(String.Format(lComando2, Variaveis.Codigo_Usuario))
        lSQL.AppendLine("       TBL_ENTIDADES.CD_ENTIDADE, ")
        ' Company and branch come from the session values, not from the form fields.
        lSQL.AppendLine(String.Format(vbTab & "   {0},", Variaveis.Codigo_Empresa))
        lSQL.AppendLine(String.Format(vbTab & "   {0},", Variaveis.Codigo_Filial))
        lSQL.AppendLine("       TBL_ENTIDADES_ADIANTAMENTOS.VL_ENTRADA, ")
        lSQL.AppendLine("       TBL_ENTIDADES_ADIANTAMENTOS.VL_SAIDA, ")
        lSQL.AppendLine("       TBL_ENTIDADES_ADIANTAMENTOS.DT_LANCAMENTO, ")
        lSQL.AppendLine("       TBL_ENTIDADES_ADIANTAMENTOS.DS_REFERENTE, ")
        lSQL.AppendLine("       TBL_ENTIDADES_ADIANTAMENTOS.CD_CONTA_CORRENTE_ENTRADA, ")
        lSQL.AppendLine(vbTab & "   TBL_ENTIDADES_ADIANTAMENTOS.CD_LCTO_CP, ")
        lSQL.AppendLine("       TBL_ENTIDADES_ADIANTAMENTOS.NR_PARCELA, ")
        lSQL.AppendLine(vbTab & "   TBL_ENTIDADES_ADIANTAMENTOS.CD_ITEM, ")
        lSQL.AppendLine("       ISNULL(TBL_ENTIDADES_ADIANTAMENTOS.X_ADTO_FORNECEDOR,0), ")
        lSQL.AppendLine("       ISNULL(TBL_ENTIDADES_ADIANTAMENTOS.X_ADTO_CLIENTE,0), ")
        lSQL.AppendLine("       TBL_ENTIDADES_ADIANTAMENTOS.CD_LCTO_CR, ")
        lSQL.AppendLine("       TBL_ENTIDADES_ADIANTAMENTOS.CD_CONTA_CORRENTE_SAIDA, ")
        ' ISNULL writes 0 where a supplier has no advance in the period, because the LEFT JOIN
        ' leaves these columns null.
        lSQL.AppendLine("       ISNULL(TBL_ENTIDADES_ADIANTAMENTOS.CD_ID,0), ")
        lSQL.AppendLine(vbTab & "   SALDOSANTERIORES.SALDO_ANTERIOR,")
        lSQL.AppendLine(vbTab & "   0")
        lSQL.AppendLine("FROM   TBL_ENTIDADES ")
        ' Opening balance per entity: the sum of entries minus exits of supplier advances dated
        ' before the initial date. It is null for entities with no earlier advances.
        lSQL.AppendLine("LEFT JOIN (SELECT CD_ENTIDADE as CD_CLIENTE,")
        lSQL.AppendLine("                  SUM(VL_ENTRADA - VL_SAIDA) as SALDO_ANTERIOR")
        lSQL.AppendLine("           FROM TBL_ENTIDADES_ADIANTAMENTOS ADIANTAMENTOS")
        ' The "s" format gives a culture-independent yyyy-MM-ddTHH:mm:ss text, and CONVERT(DATE,
        ' ...) drops the time so whole days are compared.
        lSQL.AppendLine(vbTab & vbTab & "   WHERE CONVERT(DATE,DT_LANCAMENTO)< CONVERT(DATE, '" & Convert.ToDateTime(CDate(Me.txt_DtInicial.Text)).ToString("s") & "') AND X_ADTO_FORNECEDOR = 1")
        lSQL.AppendLine(vbTab & vbTab & "   group by CD_ENTIDADE) SaldosAnteriores ON SaldosAnteriores.CD_CLIENTE = TBL_ENTIDADES.CD_ENTIDADE")
        ' Conditions in the ON clause keep suppliers with no advances in the range. A filter on an
        ' advance column in WHERE removes those rows, because a null value fails the comparison.
        lSQL.AppendLine("LEFT JOIN TBL_ENTIDADES_ADIANTAMENTOS ON TBL_ENTIDADES_ADIANTAMENTOS.CD_ENTIDADE = TBL_ENTIDADES.CD_ENTIDADE AND X_ADTO_FORNECEDOR = 1 AND")
        lSQL.AppendLine("                                         CONVERT(DATE,DT_LANCAMENTO) BETWEEN CONVERT(DATE, '" & Convert.ToDateTime(CDate(Me.txt_DtInicial.Text)).ToString("s") & "') AND CONVERT(DATE, '" & Convert.ToDateTime(CDate(Me.txt_DtFinal.Text)).ToString("s") & "')")
        ' filtro is either empty or a series of " AND (...)" groups, so it can be appended
        ' directly after the supplier test.
        lSQL.AppendLine(String.Format("where TBL_ENTIDADES.X_FORNECEDOR = 1 {0}", filtro))
        Call RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(lSQL.ToString)

    End Function

End Class
