' Lists a user's open receivable installments, optionally adds interest and a fine, and shows them
' in the dgv_Titulos grid. Carrega_Grid builds one SQL filter, either from the search fields or
' from a caller's ready-made clause. On a new search it rewrites the user's rows in
' DBO.TMP_BOLETOS_AGRUPADOS from DBO.SRE_FINANCEIRO_BOLETOS_PARCELAS, then reads them back with
' the same filter into Ds_Titulos, which is bound through Bs_Titulos to the grid and nav_Bar. The
' temporary rows are keyed by Codigo_Usuario, so each user only replaces and reads their own rows.
' The form's KeyDown starts the search, and Formata_Campos runs only after a load that returned
' rows.
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Financeiro_Agrupamento_Fatura
    Inherits System.Windows.Forms.Form

    'Atributos

    Private Sub dgv_Titulos_EditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_Titulos.EditingControlShowing
        ' The editing control can be reused from cell to cell, so the handler is removed first;
        ' otherwise it could be attached twice, or stay attached in columns that should not get
        ' it.
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        ' Only columns 17, 18 and 19 get Grid_Numeros_Decimal on their editor's KeyPress; every
        ' other column is left without it.
        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 17 Then
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        ElseIf CType(sender, DataGridView).CurrentCell.ColumnIndex = 18 Then
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        ElseIf CType(sender, DataGridView).CurrentCell.ColumnIndex = 19 Then
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        End If
    End Sub

    ''' <summary>
    ''' When X_Inserir is False, the temporary table is not rebuilt, and the grid is reloaded from
    ''' the rows the user already has there.
    ''' </summary>
    Private Sub Carrega_Grid(ByVal X_Inserir As Boolean, Optional ByVal Filtro_Boleto_Agrupado As String = "")
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Filtros."
            Application.DoEvents()

            Dim Filtro = ""

            ' A non-blank Filtro_Boleto_Agrupado replaces every search field, and the caller's
            ' clause is used as it stands.
            If Trim(Filtro_Boleto_Agrupado) = "" Then

                ' Rows that have a positive code and a positive balance are the base condition;
                ' each field that is filled in adds one more AND clause.
                Filtro = "(CD_LANCAMENTO > 0) AND (VL_SALDO > 0)"

                ' The due-date range is added only when the final date parses; the initial date
                ' text is converted with CDate without its own check. Dates go in as yyyy-MM-dd so
                ' that SQL Server reads them the same way under any locale.
                If IsDate(txt_DtFinal.Text) Then Filtro &= " AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                If IsDate(txt_DtFinal_Emissao.Text) Then Filtro &= " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial_Emissao.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal_Emissao.Text), "yyyy-MM-dd") & "', 102))"

                ' CDbl output is turned into text in the current culture, so a comma decimal is
                ' changed to a dot for the SQL literal; for example, 1234,5 becomes 1234.5.
                If CDbl(txt_VlFinal.Text) > 0 Then Filtro &= " AND (VL_SALDO BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"

                If IsNumeric(txt_Filial.Text) Then Filtro &= " AND (CD_CEDENTE = " & txt_Filial.Text & ")"
                If IsNumeric(txt_Entidade.Text) Then Filtro &= " AND (CD_SACADO = " & txt_Entidade.Text & ")"

                ' Lista_Codigos returns "1 OR CD_FORMA_PAGAMENTO = 2" for "1;2", so the
                ' surrounding parentheses produce (CD_FORMA_PAGAMENTO = 1 OR CD_FORMA_PAGAMENTO =
                ' 2).
                If Not Trim(txt_FrPagto.Text) = "" Then Filtro &= " AND (CD_FORMA_PAGAMENTO = " & Lista_Codigos(txt_FrPagto.Text, "CD_FORMA_PAGAMENTO") & ")"

                If Not Trim(txt_Carteira.Text) = "" Then Filtro &= " AND (CD_CARTEIRA = " & Lista_Codigos(txt_Carteira.Text, "CD_CARTEIRA") & ")"

            Else
                ' Filtro is still empty at this point, so the append is the same as an assignment.
                Filtro &= Filtro_Boleto_Agrupado
            End If

            ' This is paired with Loading_Fim further down. An exception jumps straight to Catch,
            ' so Loading_Fim and the "Pronto." status are not reached on that path.
            Loading_Inicia(False)

            If X_Inserir Then

                ' The interest base date and the tolerance are put into the SQL text below, so
                ' blank values are replaced first: the date by Busca_DataHora_Servidor(1), and the
                ' tolerance by 0.
                If Not IsDate(txt_DtBase_Juros.Text) Then txt_DtBase_Juros.Text = Busca_DataHora_Servidor(1)
                If Not IsNumeric(txt_NrDias_Tolerancia.Text) Then txt_NrDias_Tolerancia.Text = 0

                ' Each charge column is shown only when its rate is positive.
                If CDbl(txt_PrJuros_Mensal.Text) > 0 Then
                    dgv_Titulos.Columns("VL_JUROS").Visible = True
                Else
                    dgv_Titulos.Columns("VL_JUROS").Visible = False
                End If

                If CDbl(txt_PrMulta_Mensal.Text) > 0 Then
                    dgv_Titulos.Columns("VL_MULTA").Visible = True
                Else
                    dgv_Titulos.Columns("VL_MULTA").Visible = False
                End If

                If CDbl(txt_PrJuros_Mensal.Text) > 0 Or CDbl(txt_PrMulta_Mensal.Text) > 0 Then
                    dgv_Titulos.Columns("VL_SALDO_CALCULADO").Visible = True
                ElseIf CDbl(txt_PrJuros_Mensal.Text) <= 0 Or CDbl(txt_PrMulta_Mensal.Text) <= 0 Then
                    dgv_Titulos.Columns("VL_SALDO_CALCULADO").Visible = False
                End If

                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                Application.DoEvents()

                ' Only the current user's rows are removed, so another user's rows are kept, and a
                ' repeated search does not duplicate earlier results.
                CnBanco.Execute("DELETE FROM DBO.TMP_BOLETOS_AGRUPADOS WHERE CD_USUARIO = " & Codigo_Usuario)

                ' Interest and fine are worked out in SQL only when at least one rate is positive;
                ' otherwise the plain copy below is used.
                If CDbl(txt_PrJuros_Mensal.Text) > 0 Or CDbl(txt_PrMulta_Mensal.Text) > 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Títulos."
                    Application.DoEvents()

                    ' Days late are DATEDIFF from due date plus tolerance to the base date, and
                    ' charges apply only when that count is above zero. Interest is (monthly rate
                    ' / 30) × days × VL_SALDO / 100, the fine is a flat rate × VL_SALDO / 100, and
                    ' both are rounded to two places. For example, 3% interest, a 2% fine, a
                    ' balance of 1000 and 10 days late give 10.00 + 20.00, so VL_SALDO_CALCULADO
                    ' is 1030.00. NR_ATRASO counts days to the server's current date instead,
                    ' without tolerance.
                    CnBanco.Execute("INSERT INTO DBO.TMP_BOLETOS_AGRUPADOS " &
                                    "(CD_LANCAMENTO,     CD_USUARIO,         CD_CEDENTE, CD_VENDEDOR, DS_VENDEDOR, NR_DOCUMENTO, NR_PARCELA, NR_MELHOR_DIA, NR_MELHOR_DIA_FORMA_PAGAMENTO, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DT_EMISSAO, DT_VENCIMENTO, NR_ATRASO,                               CD_SACADO, CD_VENDEDOR_SACADO, DS_SACADO, CD_CONVENIO, DS_CONVENIO, NR_NUMERO_NFSE, NR_NOSSO_NUMERO, VL_JUROS,                                                                                                                                                                                                                                                                                                                                                                                                                                                         VL_MULTA,                                                                                                                                                                                                                                                                                                 VL_SALDO_CALCULADO, VL_SALDO,                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                             CD_ORIGEM_DADOS, VL_COMISSAO_PARCELA)" &
                                    "SELECT                                 CD_LANCAMENTO, " & Codigo_Usuario & ", CD_CEDENTE, CD_VENDEDOR, DS_VENDEDOR, NR_DOCUMENTO, NR_PARCELA, NR_MELHOR_DIA, NR_MELHOR_DIA_FORMA_PAGAMENTO, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DT_EMISSAO, DT_VENCIMENTO, DATEDIFF(DAY, DT_VENCIMENTO, GETDATE()), CD_SACADO, CD_VENDEDOR_SACADO, DS_SACADO, CD_CONVENIO, DS_CONVENIO, NR_NUMERO_NFSE, NR_NOSSO_NUMERO, " &
                                    "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 THEN CAST((((" & Replace(CDbl(txt_PrJuros_Mensal.Text) / 30, ",", ".") & ") * DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) * VL_SALDO) / 100) AS DECIMAL(18,2)) ELSE 0 END, " &
                                    "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 THEN CAST((((" & Replace(CDbl(txt_PrMulta_Mensal.Text) / 1, ",", ".") & ") * 1 * VL_SALDO) / 100) AS DECIMAL(18,2)) ELSE 0 END, VL_SALDO, " &
                                    "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 OR DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0  THEN CAST((((((" & Replace(CDbl(txt_PrJuros_Mensal.Text) / 30, ",", ".") & ") * DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102))) * VL_SALDO) / 100) + (((" & Replace(CDbl(txt_PrMulta_Mensal.Text) / 1, ",", ".") & ") * 1 * VL_SALDO) / 100) + VL_SALDO) AS DECIMAL(18,2)) ELSE VL_SALDO END, CD_ORIGEM_DADOS, VL_COMISSAO_PARCELA " &
                                    "FROM DBO.SRE_FINANCEIRO_BOLETOS_PARCELAS " &
                                    "WHERE (" & Filtro & ") ORDER BY CD_LANCAMENTO, NR_PARCELA")

                Else

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Títulos."
                    Application.DoEvents()

                    ' With no rates, the charge columns are left out and VL_SALDO is copied
                    ' unchanged into VL_SALDO_CALCULADO.
                    CnBanco.Execute("INSERT INTO DBO.TMP_BOLETOS_AGRUPADOS " &
                                    "(CD_LANCAMENTO,     CD_USUARIO,         CD_CEDENTE, CD_VENDEDOR, DS_VENDEDOR, NR_DOCUMENTO, NR_PARCELA, NR_MELHOR_DIA, NR_MELHOR_DIA_FORMA_PAGAMENTO, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DT_EMISSAO, DT_VENCIMENTO, NR_ATRASO,                               CD_SACADO, CD_VENDEDOR_SACADO, DS_SACADO, CD_CONVENIO, DS_CONVENIO, NR_NUMERO_NFSE, NR_NOSSO_NUMERO, VL_SALDO, VL_SALDO_CALCULADO, CD_ORIGEM_DADOS, VL_COMISSAO_PARCELA)" &
                                    "SELECT                                 CD_LANCAMENTO, " & Codigo_Usuario & ", CD_CEDENTE, CD_VENDEDOR, DS_VENDEDOR, NR_DOCUMENTO, NR_PARCELA, NR_MELHOR_DIA, NR_MELHOR_DIA_FORMA_PAGAMENTO, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DT_EMISSAO, DT_VENCIMENTO, DATEDIFF(DAY, DT_VENCIMENTO, GETDATE()), CD_SACADO, CD_VENDEDOR_SACADO, DS_SACADO, CD_CONVENIO, DS_CONVENIO, NR_NUMERO_NFSE, NR_NOSSO_NUMERO, VL_SALDO, VL_SALDO,           CD_ORIGEM_DADOS, VL_COMISSAO_PARCELA " &
                                    "FROM DBO.SRE_FINANCEIRO_BOLETOS_PARCELAS " &
                                    "WHERE (" & Filtro & ") ORDER BY CD_LANCAMENTO, NR_PARCELA")

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Títulos."
            Application.DoEvents()

            'Carrega Dataset
            Ds_Titulos.Clear()
            ' The same filter is applied again to the temporary table, which works because it uses
            ' the same column names as the source. The user clause limits the result to this
            ' user's rows, including when a caller's clause was given.
            Call Set_Data_Pesquisa("SELECT * " &
                                   "FROM DBO.TMP_BOLETOS_AGRUPADOS " &
                                   "WHERE (" & Filtro & ") AND (CD_USUARIO = " & Codigo_Usuario & ") " &
                                   "ORDER BY CD_SACADO", Ds_Titulos, "DBO.TMP_BOLETOS_AGRUPADOS", 0)

            ' DataMember has to match the table name under which Set_Data_Pesquisa filled
            ' Ds_Titulos; the same name is used again for Compute below.
            Bs_Titulos.DataSource = Ds_Titulos
            Bs_Titulos.DataMember = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").TableName
            nav_Bar.BindingSource = Bs_Titulos

            dgv_Titulos.DataSource = Bs_Titulos

            ' The total adds up the original VL_SALDO, not VL_SALDO_CALCULADO, so any interest and
            ' fine are left out. When there are no rows, neither the total nor the formatting is
            ' refreshed.
            If dgv_Titulos.RowCount > 0 Then
                lbl_VlTotal_Geral.Text = Format(CDbl(Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_SALDO)", "")), "Standard")
                Call Formata_Campos()
            End If

            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Splits on ";" and checks each part before it goes into SQL. Any part that is not numeric,
    ''' including the empty part left by a trailing ";", throws ArgumentException, and
    ''' Carrega_Grid's Catch passes it to Trata_Erros.
    ''' </summary>
    Private Function Lista_Codigos(ByVal Texto As String, ByVal Coluna As String) As String
        Dim Codigos As New List(Of String)
        For Each Codigo As String In Split(Texto, ";")
            If Not IsNumeric(Codigo) Then Throw New ArgumentException("Código inválido: " & Codigo)
            Codigos.Add(Trim(Codigo))
        Next
        ' The first code has no column prefix, because the caller writes "Coluna = " before the
        ' joined text; a single code comes back with no OR.
        Return String.Join(" OR " & Coluna & " = ", Codigos)
    End Function

    ''' <summary>
    ''' Columns are looked up by name, so a missing column throws and ends the method in
    ''' Trata_Erros, leaving the remaining headers and the AutoGenerateColumns setting unchanged.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Titulos.Columns("CD_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter                'CD_LANCAMENTO
            dgv_Titulos.Columns("CD_VENDEDOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter                  'CD_VENDEDOR
            dgv_Titulos.Columns("CD_CEDENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter                    'CD_CEDENTE
            dgv_Titulos.Columns("CD_CARTEIRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter                   'CD_CARTEIRA
            dgv_Titulos.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter                    'DT_EMISSAO
            dgv_Titulos.Columns("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter                 'DT_VENCIMENTO
            dgv_Titulos.Columns("CD_CONVENIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter                   'CD_CONVENIO
            dgv_Titulos.Columns("CD_FORMA_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter            'CD_FORMA_PAGAMENTO
            dgv_Titulos.Columns("CD_SACADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter                     'CD_SACADO
            dgv_Titulos.Columns("DS_SACADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft                       'DS_SACADO
            dgv_Titulos.Columns("VL_SALDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight                       'VL_SALDO
            dgv_Titulos.Columns("VL_SALDO_CALCULADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight             'VL_SALDO_CALCULADO
            dgv_Titulos.Columns("VL_JUROS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight                       'VL_JUROS
            dgv_Titulos.Columns("VL_MULTA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight                       'VL_MULTA

            ' Turning this off keeps the grid from adding columns of its own when Carrega_Grid
            ' changes DataSource later.
            dgv_Titulos.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Any field that is not numeric is reset to 0 before formatting, so Format never gets blank or
    ''' non-numeric text and the next CDbl reads in Carrega_Grid find a number. The tolerance is
    ''' defaulted but is not put through "Standard" formatting.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_VlInicial.Text) Then txt_VlInicial.Text = 0
            If Not IsNumeric(txt_VlFinal.Text) Then txt_VlFinal.Text = 0

            If Not IsNumeric(lbl_VlTotal_Geral.Text) Then lbl_VlTotal_Geral.Text = 0

            If Not IsNumeric(txt_PrJuros_Mensal.Text) Then txt_PrJuros_Mensal.Text = 0
            If Not IsNumeric(txt_PrMulta_Mensal.Text) Then txt_PrMulta_Mensal.Text = 0
            If Not IsNumeric(txt_NrDias_Tolerancia.Text) Then txt_NrDias_Tolerancia.Text = 0

            lbl_VlTotal_Geral.Text = Format(lbl_VlTotal_Geral.Text, "Standard")
            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")

            txt_PrJuros_Mensal.Text = Format(txt_PrJuros_Mensal.Text, "Standard")
            txt_PrMulta_Mensal.Text = Format(txt_PrMulta_Mensal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Agrupamento_Fatura_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' e.Shift = 0 compares the Boolean with False, so each shortcut works only while Shift
            ' is not held. The search key always runs a full rebuild through Carrega_Grid(True).
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then e.Handled = False : Call Carrega_Grid(True)
            ' Exit Sub stops the checks for this key, so the exit key test below is not reached on
            ' this path.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then e.Handled = False : Call Informacao_Tabelas(Me, "", "SRE_FINANCEIRO_BOLETOS_PARCELAS") : Exit Sub
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then e.Handled = False : Me.Close()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Financeiro_Agrupamento_Fatura_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key typed on the form goes to Enter_Tab together with the form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
