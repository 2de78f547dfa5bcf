' Loads a customer's or supplier's receivable or payable history into the form's grids, builds the
' SQL filters from the form's inputs, and shows the totals. Contas_AReceber and Contas_APagar each
' turn the entity, branch, date and status inputs into a WHERE fragment, fill a DataSet through
' Set_Data_Pesquisa, and rebind the shared nav_Bar and their grid to their BindingSource. Each
' then puts the settled amount in lbl_VlBaixado and calls Totalizar_Valores. Formata_Campos
' normalizes the money labels and text boxes afterwards. All three report progress in
' frm_Principal's status bar and pass any exception to Trata_Erros with the method name.
Partial Public Class frm_Historico_Clientes
    Inherits System.Windows.Forms.Form

#Region "Procedimentos do Formulário"
    ''' <summary>
    ''' Turns every money field into a two-decimal "Standard" display, putting 0 in any field whose
    ''' text is not numeric, so the CDbl conversions below cannot throw on blank or stray text.
    ''' </summary>
    Private Sub Formata_Campos()
        Try

            ' DoEvents lets the status bar repaint before the work starts; the same pattern opens
            ' each search routine below.
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' The checks must run before the CDbl calls at 46-51, because CDbl raises an exception
            ' on text such as "" or "abc", which would jump straight to the Catch and leave the
            ' rest unformatted.
            If IsNumeric(ed_VlSaldo_Limite_Credito.Text) = False Then
                ed_VlSaldo_Limite_Credito.Text = 0
            End If

            If IsNumeric(ed_VlLimite_Credito.Text) = False Then
                ed_VlLimite_Credito.Text = 0
            End If

            If IsNumeric(lbl_VlSaldo_Selecionado.Text) = False Then
                lbl_VlSaldo_Selecionado.Text = 0
            End If

            If IsNumeric(lbl_VlJuros_Selecionado.Text) = False Then
                lbl_VlJuros_Selecionado.Text = 0
            End If

            If IsNumeric(lbl_VlMulta_Selecionado.Text) = False Then
                lbl_VlMulta_Selecionado.Text = 0
            End If

            If IsNumeric(lbl_VlSaldo_Total_Selecionado.Text) = False Then
                lbl_VlSaldo_Total_Selecionado.Text = 0
            End If

            If IsNumeric(lbl_VlBaixado.Text) = False Then
                lbl_VlBaixado.Text = 0
            End If

            If IsNumeric(lblValorOrcamentos.Text) = False Then
                lblValorOrcamentos.Text = 0
            End If

            ' These two are formatted from their text without CDbl; every other field is converted
            ' to Double first.
            lbl_VlBaixado.Text = Format(lbl_VlBaixado.Text, "Standard")
            lblValorOrcamentos.Text = Format(lblValorOrcamentos.Text, "Standard")
            ed_VlSaldo_Limite_Credito.Text = Format(CDbl(ed_VlSaldo_Limite_Credito.Text), "Standard")
            ed_VlLimite_Credito.Text = Format(CDbl(ed_VlLimite_Credito.Text), "Standard")
            lbl_VlJuros_Selecionado.Text = Format(CDbl(lbl_VlJuros_Selecionado.Text), "Standard")
            lbl_VlSaldo_Selecionado.Text = Format(CDbl(lbl_VlSaldo_Selecionado.Text), "Standard")
            lbl_VlSaldo_Total_Selecionado.Text = Format(CDbl(lbl_VlSaldo_Total_Selecionado.Text), "Standard")
            lbl_VlMulta_Selecionado.Text = Format(CDbl(lbl_VlMulta_Selecionado.Text), "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The error text carries the message plus the name of the failing method, so one
            ' handler can serve every routine in the form.
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Searches receivables: titles and received cheques are read from two views and joined by
    ''' UNION into one table, optionally with late interest and penalty computed in SQL. The settled
    ''' amount is summed separately, and the totals come from Totalizar_Valores.
    ''' </summary>
    Private Sub Contas_AReceber()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Receber."
            Application.DoEvents()

            ' Resets the settled-amount label so a previous search's value is not carried into
            ' this one.
            lbl_VlBaixado.Text = 0
            ' Campos filters the titles view and CamposCheques the cheques view; both grow in
            ' step, but the status filters below add cheque-only conditions on X_BAIXADO.
            Dim Campos As String = "(CD_LANCAMENTO > 0) AND (X_BOLETO_AGRUPADO = 0)"
            Dim CamposCheques As String = "(CD_LANCAMENTO > 0) AND (X_BOLETO_AGRUPADO = 0)"

            ' The entity code is appended only when it parses as a number; otherwise every
            ' customer matches.
            If IsNumeric(txt_Entidade.Text) = True Then
                Campos = Campos + " AND (CD_CLIENTE = " + txt_Entidade.Text + ")"
                CamposCheques = CamposCheques + " AND (CD_CLIENTE = " + txt_Entidade.Text + ")"
            End If

            If Trim(txt_Filial.Text) <> "" Then
                ' Only numeric parts of the branch list are kept. For example, "1;2;x" becomes
                ' "1;2", which gives (CD_FILIAL = 1 OR CD_FILIAL = 2). With no numeric part the
                ' comparison is to NULL, which matches no row.
                Dim Filiais As String = String.Join(";", txt_Filial.Text.Split(";"c).Where(Function(Parte) IsNumeric(Parte)))
                If Filiais = "" Then Filiais = "NULL"
                Campos = Campos + " AND (CD_FILIAL = " + Replace(Filiais, ";", " OR CD_FILIAL = ") + ")"
                CamposCheques = CamposCheques + " AND (CD_FILIAL = " + Replace(Filiais, ";", " OR CD_FILIAL = ") + ")"
            End If

            ' The range is added only when both dates are valid.
            If IsDate(txt_DtInicial.Text) = True AndAlso IsDate(txt_DtFinal.Text) = True Then
                ' Dates go into SQL as yyyy-MM-dd with CONVERT style 102, so the server reads them
                ' the same way whatever the client's regional date format is.
                Campos = Campos +
                         " AND (DT_EMISSAO BETWEEN " +
                         "CONVERT(DATETIME, '" +
                         Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") +
                         "', 102) AND " +
                         "CONVERT(DATETIME, '" +
                         Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") +
                         "', 102))"
                CamposCheques = CamposCheques +
                         " AND (DT_EMISSAO BETWEEN " +
                         "CONVERT(DATETIME, '" +
                         Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") +
                         "', 102) AND " +
                         "CONVERT(DATETIME, '" +
                         Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") +
                         "', 102))"
            End If

            ' Only one status option applies, checked in this order; when none of the four is
            ' checked (e.g. X_Todos), no due-date, balance or settled filter is added. Each status
            ' comparison uses the date from Busca_DataHora_Servidor(1), not the local clock.
            If X_AVencer.Checked = True Then
                Campos = Campos + " AND (DT_VENCIMENTO >= " +
                                  "CONVERT(DATETIME, '" +
                                  Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") +
                                  "', 102)) AND VL_SALDO > 0"
                Campos = Campos + " AND (X_DEVOLVIDO = 0)"
                CamposCheques = CamposCheques + " AND (DT_VENCIMENTO >= " +
                                                "CONVERT(DATETIME, '" +
                                                Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") +
                                                "', 102)) AND VL_SALDO > 0"
                CamposCheques = CamposCheques + " AND (X_DEVOLVIDO = 0)"
                CamposCheques = CamposCheques + " AND (X_BAIXADO = 0)"

            ElseIf X_Vencidos.Checked = True Then
                ' Overdue: due strictly before that date, still with a balance, not returned;
                ' cheques must also be unsettled.
                Campos = Campos + " AND (DT_VENCIMENTO < " +
                                  "CONVERT(DATETIME, '" +
                                  Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") +
                                  "', 102))  AND VL_SALDO > 0"
                Campos = Campos + " AND (X_DEVOLVIDO = 0)"
                CamposCheques = CamposCheques + " AND (DT_VENCIMENTO < " +
                                  "CONVERT(DATETIME, '" +
                                  Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") +
                                  "', 102))  AND VL_SALDO > 0"
                CamposCheques = CamposCheques + " AND (X_DEVOLVIDO = 0) AND (X_BAIXADO = 0)"

            ElseIf X_EmAberto.Checked = True Then
                ' The two comparisons together accept any non-null due date, so in practice this
                ' option keeps rows with VL_SALDO > 0 that are not returned (and, for cheques, not
                ' settled).
                Campos = Campos + " AND (DT_VENCIMENTO <= " +
                                  "CONVERT(DATETIME, '" +
                                  Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") +
                                  "', 102) OR DT_VENCIMENTO > " +
                                  "CONVERT(DATETIME, '" +
                                  Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") +
                                  "', 102)) AND VL_SALDO > 0"
                Campos = Campos + " AND (X_DEVOLVIDO = 0)"
                CamposCheques = CamposCheques + " AND (DT_VENCIMENTO <= " +
                                                "CONVERT(DATETIME, '" +
                                                Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") +
                                                "', 102) OR DT_VENCIMENTO > " +
                                                "CONVERT(DATETIME, '" +
                                                Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") +
                                                "', 102)) AND VL_SALDO > 0"
                CamposCheques = CamposCheques + " AND (X_DEVOLVIDO = 0)"
                CamposCheques = CamposCheques + " AND (X_BAIXADO = 0)"

            ElseIf X_Baixados.Checked = True Then

                ' Settled is expressed differently per source: titles by a zero balance, cheques
                ' by the X_BAIXADO flag.
                Campos = Campos + " AND (VL_SALDO = 0)"
                CamposCheques = CamposCheques + " AND (X_BAIXADO = 1)"

            End If

            Dim Comando As String = ""

            ' Loading_Inicia and Loading_Fim bracket the query and binding.
            Loading_Inicia(False)

            'Limpa o banco de Dados local
            Ds_Contas_AReceber.Clear()

            ' With a default interest or penalty rate set, the query computes per-row charges;
            ' otherwise the simpler query at 171 returns zero charges and VL_SALDO as
            ' VL_SALDO_JUROS.
            If Pr_Juro_Padrao > 0.0 Or Pr_Multa_Padrao > 0.0 Then
                ' Interest is daily (monthly rate / 30) times days late times balance / 100; the
                ' penalty is a flat rate times balance / 100. E.g. rate 3, penalty 2, 10 days
                ' late, balance 1000: interest 0.1*10*1000/100 = 10.00, penalty 2*1000/100 =
                ' 20.00, VL_SALDO_JUROS = 1030.00. Rows not yet due get 0 charges. Replace swaps a
                ' comma decimal separator from CStr for the dot SQL expects. The cheque SELECT
                ' must list the same number of columns in the same order for the UNION, so missing
                ' fields are filled with literals.
                Comando = "SELECT CD_EMPRESA, CD_FILIAL, DS_ORIGEM, CD_LANCAMENTO, DS_CARTEIRA, DS_CARTEIRA_PARCELA, NR_DOCUMENTO, DT_EMISSAO, " & _
                      "                DS_OBS, DS_CONTA_CORRENTE,                            DT_VENCIMENTO, NR_ATRASO, ISNULL(VL_PARCELA,0) AS VL_PARCELA, CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO, CONVERT(DATETIME, GETDATE(), 102)) > 0 THEN CAST((((" + Replace(CStr(Pr_Juro_Padrao / 30), ",", ".") + ") * DATEDIFF(DAY, DT_VENCIMENTO, CONVERT(DATETIME, GETDATE(), 102)) * VL_SALDO) / 100) AS DECIMAL(18,2)) ELSE 0 END AS VL_JUROS_MENSAL, CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO, CONVERT(DATETIME, GETDATE(), 102)) > 0 THEN CAST((((" + Replace(CStr(Pr_Multa_Padrao / 1), ",", ".") + ") * 1 * VL_SALDO) / 100) AS DECIMAL(18,2)) ELSE 0 END AS VL_MULTA_MENSAL, CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO, CONVERT(DATETIME, GETDATE(), 102)) > 0 OR DATEDIFF(DAY, DT_VENCIMENTO, CONVERT(DATETIME, GETDATE(), 102)) > 0  THEN CAST((((((" + Replace(CStr(Pr_Juro_Padrao / 30), ",", ".") + ") * DATEDIFF(DAY, DT_VENCIMENTO, CONVERT(DATETIME, GETDATE(), 102))) * VL_SALDO) / 100) + (((" + Replace(CStr(Pr_Multa_Padrao / 1), ",", ".") + ") * 1 * VL_SALDO) / 100) + VL_SALDO) AS DECIMAL(18,2)) ELSE VL_SALDO END AS VL_SALDO_JUROS, NR_PARCELA, DT_PAGAMENTO,  ISNULL(VL_RECEBIDO,0) AS VL_RECEBIDO, ISNULL(DS_CONTA_CORRENTE,''), CD_USUARIO_GEROU_REMESSA, CD_USUARIO_GEROU_BOLETO, DS_USUARIO_GEROU_REMESSA, DS_USUARIO_GEROU_BOLETO, ISNULL(VL_SALDO,0) AS VL_SALDO, ISNULL(VL_JURO,0) AS VL_JURO, ISNULL(VL_DESCONTO,0) AS VL_DESCONTO, " & _
                         "         DS_GEROU_REMESSA,       DS_CONVENIO, DS_OBS_BAIXA, X_CHEQUE,       NR_NUMERO_NFSE, NR_NOSSO_NUMERO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA  WHERE (" + Campos + ") UNION " & vbCrLf & _
                         "SELECT CD_EMPRESA, CD_FILIAL, DS_ORIGEM, CD_LANCAMENTO, DS_CARTEIRA, DS_CARTEIRA_PARCELA, NR_DOCUMENTO, DT_EMISSAO, " & _
                         "DS_REFERENTE AS DS_OBS, DS_CONTA_CORRENTE_BAIXA AS DS_CONTA_CORRENTE, DT_VENCIMENTO, NR_ATRASO, ISNULL(VL_PARCELA,0) AS VL_PARCELA, CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO, CONVERT(DATETIME, GETDATE(), 102)) > 0 THEN CAST((((" + Replace(CStr(Pr_Juro_Padrao / 30), ",", ".") + ") * DATEDIFF(DAY, DT_VENCIMENTO, CONVERT(DATETIME, GETDATE(), 102)) * VL_SALDO) / 100) AS DECIMAL(18,2)) ELSE 0 END AS VL_JUROS_MENSAL, CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO, CONVERT(DATETIME, GETDATE(), 102)) > 0 THEN CAST((((" + Replace(CStr(Pr_Multa_Padrao / 1), ",", ".") + ") * 1 * VL_SALDO) / 100) AS DECIMAL(18,2)) ELSE 0 END AS VL_MULTA_MENSAL, CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO, CONVERT(DATETIME, GETDATE(), 102)) > 0 OR DATEDIFF(DAY, DT_VENCIMENTO, CONVERT(DATETIME, GETDATE(), 102)) > 0  THEN CAST((((((" + Replace(CStr(Pr_Juro_Padrao / 30), ",", ".") + ") * DATEDIFF(DAY, DT_VENCIMENTO, CONVERT(DATETIME, GETDATE(), 102))) * VL_SALDO) / 100) + (((" + Replace(CStr(Pr_Multa_Padrao / 1), ",", ".") + ") * 1 * VL_SALDO) / 100) + VL_SALDO) AS DECIMAL(18,2)) ELSE VL_SALDO END AS VL_SALDO_JUROS, NR_PARCELA, DT_PAGAMENTO,  ISNULL(VL_RECEBIDO,0) AS VL_RECEBIDO, ''     AS DS_CONTA_CORRENTE,  CD_USUARIO_GEROU_REMESSA, CD_USUARIO_GEROU_BOLETO, DS_USUARIO_GEROU_REMESSA, DS_USUARIO_GEROU_BOLETO, ISNULL(VL_SALDO,0) AS VL_SALDO, ISNULL(VL_JURO,0) AS VL_JURO, ISNULL(VL_DESCONTO,0) AS VL_DESCONTO, " & _
                         "'NÃO' AS DS_GEROU_REMESSA, '' AS DS_CONVENIO, DS_OBS_BAIXA, X_CHEQUE, '' AS NR_NUMERO_NFSE, NR_NOSSO_NUMERO FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_PESQUISA_HISTORICO_CLIENTES WHERE (" + CamposCheques + ")"
            Else

                ' Here X_DEVOLVIDO is returned as the text 'SIM' or 'NAO', and the cheque branch
                ' always returns 'NAO'. UNION drops rows that are identical in every column.
                Comando = "SELECT CD_EMPRESA, CD_FILIAL, DS_ORIGEM, CD_LANCAMENTO, DS_CARTEIRA, DS_CARTEIRA_PARCELA, NR_DOCUMENTO, X_CHEQUE, DT_EMISSAO, " & _
                    "                DS_OBS, DS_CONTA_CORRENTE,                            DT_VENCIMENTO, NR_ATRASO, ISNULL(VL_PARCELA,0) AS VL_PARCELA, 0 AS VL_JUROS_MENSAL, 0 AS VL_MULTA_MENSAL, VL_SALDO AS VL_SALDO_JUROS, NR_PARCELA, DT_PAGAMENTO, CD_USUARIO_GEROU_REMESSA, CD_USUARIO_GEROU_BOLETO, DS_USUARIO_GEROU_REMESSA, DS_USUARIO_GEROU_BOLETO, ISNULL(VL_RECEBIDO,0) AS VL_RECEBIDO, ISNULL(DS_CONTA_CORRENTE,''), ISNULL(VL_SALDO,0) AS VL_SALDO, ISNULL(VL_JURO,0) AS VL_JURO, ISNULL(VL_DESCONTO,0) AS VL_DESCONTO, DS_GEROU_REMESSA, " & _
                    "         DS_CONVENIO        ,  CASE WHEN SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA.X_DEVOLVIDO = 1 THEN 'SIM' ELSE 'NAO' END AS X_DEVOLVIDO, DS_OBS_BAIXA,       NR_NUMERO_NFSE, NR_NOSSO_NUMERO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA                     WHERE (" + Campos + ") UNION " & vbCrLf & _
                    "SELECT CD_EMPRESA, CD_FILIAL, DS_ORIGEM, CD_LANCAMENTO, DS_CARTEIRA, DS_CARTEIRA_PARCELA, NR_DOCUMENTO, X_CHEQUE, DT_EMISSAO, DS_REFERENTE AS DS_OBS, DS_CONTA_CORRENTE_BAIXA AS DS_CONTA_CORRENTE, DT_VENCIMENTO, NR_ATRASO, ISNULL(VL_PARCELA,0) AS VL_PARCELA, 0 AS VL_JUROS_MENSAL, 0 AS VL_MULTA_MENSAL, VL_SALDO AS VL_SALDO_JUROS, NR_PARCELA, DT_PAGAMENTO, CD_USUARIO_GEROU_REMESSA, CD_USUARIO_GEROU_BOLETO, DS_USUARIO_GEROU_REMESSA, DS_USUARIO_GEROU_BOLETO, ISNULL(VL_RECEBIDO,0) AS VL_RECEBIDO, ''     AS DS_CONTA_CORRENTE,  ISNULL(VL_SALDO,0) AS VL_SALDO, ISNULL(VL_JURO,0) AS VL_JURO, ISNULL(VL_DESCONTO,0) AS VL_DESCONTO, 'NÃO' AS DS_GEROU_REMESSA, '' AS DS_CONVENIO  , 'NAO' AS X_DEVOLVIDO, " & _
                    "                                                                                        DS_OBS_BAIXA, '' AS NR_NUMERO_NFSE, NR_NOSSO_NUMERO FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_PESQUISA_HISTORICO_CLIENTES WHERE (" + CamposCheques + ")"
            End If

            'Cria a tabela temporária
            Set_Data_Pesquisa(Comando, Ds_Contas_AReceber, "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", 0)

            'Carrega a DataSource do Componente
            Bs_Contas_AReceber.DataSource = Ds_Contas_AReceber
            ' The DataMember must match the table name passed to Set_Data_Pesquisa; if that table
            ' is absent, Tables returns Nothing and reading TableName throws, which lands in the
            ' Catch.
            Bs_Contas_AReceber.DataMember = Ds_Contas_AReceber.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA").TableName

            'Seta o DataSource 
            nav_Bar.BindingSource = Bs_Contas_AReceber
            ' The navigator and the grid share one BindingSource, so moving in one moves the
            ' current row in the other.
            dgv_Contas_AReceber.DataSource = Bs_Contas_AReceber

            Loading_Fim(False)

            If X_Todos.Checked = True Or X_Baixados.Checked = True Then

                lbl_VlBaixado.Text = 0

            End If

            ' The settled sum reads only the titles view with Campos, not the cheques: received +
            ' interest − discount − other deductions + other additions + penalty. ISNULL around
            ' SUM yields 0 when no row matches.
            Dim _valorBaixa = retornarValorConsulta(Of Decimal)("SELECT  ISNULL(SUM((ISNULL(VL_RECEBIDO, 0) + ISNULL(VL_JURO, 0) - ISNULL(VL_DESCONTO, 0) - ISNULL(VL_OUTRAS_DEDUCOES_CR, 0) + ISNULL(VL_OUTROS_ACRESCIMOS_CR, 0) + ISNULL(VL_MULTA, 0))),0) FROM SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA WHERE (" + Campos + ")", 0D, False)

            If _valorBaixa > 0 Then
                ' The label holds 0 at this point, so with late binding the text is converted and
                ' the sum added numerically, e.g. "0" + 150.5 gives 150.5. Only a positive sum
                ' replaces the zero.
                lbl_VlBaixado.Text += (_valorBaixa)
            End If

            ' Totals reuse both filter fragments and the same rates, so they cover exactly the
            ' rows the grid shows.
            Totalizar_Valores(Campos, CamposCheques, Pr_Juro_Padrao, Pr_Multa_Padrao)

            Comando = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Searches payables from a single view with one filter fragment. The settled amount is read
    ''' through an ADODB recordset rather than retornarValorConsulta.
    ''' </summary>
    Private Sub Contas_APagar()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Pagar."
            Application.DoEvents()

            lbl_VlBaixado.Text = 0

            ' Unlike receivables, there is no X_BOLETO_AGRUPADO condition and no second fragment.
            Dim Campos As String = "(CD_LANCAMENTO > 0)"

            ' The company filter depends on Codigo_Usuario being nonzero but uses Codigo_Empresa
            ' as its value; with user 0 all companies are listed.
            If Codigo_Usuario <> 0 Then
                Campos = Campos + " AND (CD_EMPRESA = " + CStr(Codigo_Empresa) + ")"
            End If

            ' Payables filter the entity through CD_FORNECEDOR instead of CD_CLIENTE.
            If IsNumeric(txt_Entidade.Text) = True Then
                Campos = Campos + " AND (CD_FORNECEDOR = " + txt_Entidade.Text + ")"
            End If

            If Trim(txt_Filial.Text) <> "" Then
                Dim Filiais As String = String.Join(";", txt_Filial.Text.Split(";"c).Where(Function(Parte) IsNumeric(Parte)))
                If Filiais = "" Then Filiais = "NULL"
                Campos = Campos + " AND (CD_FILIAL = " + Replace(Filiais, ";", " OR CD_FILIAL = ") + ")"
            End If

            If IsDate(txt_DtInicial.Text) = True AndAlso IsDate(txt_DtFinal.Text) = True Then
                Campos = Campos +
                         " AND (DT_EMISSAO BETWEEN " +
                         "CONVERT(DATETIME, '" +
                         Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") +
                         "', 102) AND " +
                         "CONVERT(DATETIME, '" +
                         Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") +
                         "', 102))"
            End If

            ' Same status rules as receivables, without the X_DEVOLVIDO or X_BAIXADO conditions.
            If X_AVencer.Checked = True Then
                Campos = Campos + " AND (DT_VENCIMENTO >= " +
                                  "CONVERT(DATETIME, '" +
                                  Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") +
                                  "', 102)) AND VL_SALDO > 0"
            ElseIf X_Vencidos.Checked = True Then
                Campos = Campos + " AND (DT_VENCIMENTO < " +
                                  "CONVERT(DATETIME, '" +
                                  Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") +
                                  "', 102)) AND VL_SALDO > 0"
            ElseIf X_EmAberto.Checked = True Then
                Campos = Campos + " AND (DT_VENCIMENTO <= " +
                                  "CONVERT(DATETIME, '" +
                                  Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") +
                                  "', 102) OR DT_VENCIMENTO > " +
                                  "CONVERT(DATETIME, '" +
                                  Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") +
                                  "', 102)) AND VL_SALDO > 0"
            ElseIf X_Baixados.Checked = True Then

                Campos = Campos + " AND (VL_SALDO = 0)"

            End If

            Dim Rst As New ADODB.RecordsetClass

            Dim Comando As String = ""

            Loading_Inicia(False)

            'Limpa o banco de Dados local
            Ds_Contas_APagar.Clear()

            ' DS_CONTA_CORRENTE appears twice in the select list; Set_Data_Pesquisa receives the
            ' list as written.
            Comando = "SELECT CD_EMPRESA, CD_FILIAL, DS_ORIGEM, CD_LANCAMENTO, DS_CARTEIRA, NR_DOCUMENTO, DT_EMISSAO, " &
                      "DT_VENCIMENTO, DS_CONTA_CORRENTE, NR_ATRASO, ISNULL(VL_PARCELA,0) AS VL_PARCELA, NR_PARCELA, DT_PAGAMENTO, ISNULL(VL_PAGAMENTO,0) AS VL_PAGAMENTO, " &
                      "DS_CONTA_CORRENTE, ISNULL(VL_SALDO,0) AS VL_SALDO, ISNULL(VL_JURO,0) AS VL_JURO, ISNULL(VL_DESCONTO,0) AS VL_DESCONTO, DS_OBS_BAIXA FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA WHERE (" + Campos + ")"

            'Cria a tabela temporária
            Set_Data_Pesquisa(Comando, Ds_Contas_APagar, "SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA", 0)

            'Carrega a DataSource do Componente
            Bs_Contas_APagar.DataSource = Ds_Contas_APagar
            Bs_Contas_APagar.DataMember = Ds_Contas_APagar.Tables("SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA").TableName

            'Seta o DataSource 
            nav_Bar.BindingSource = Bs_Contas_APagar
            dgv_Contas_APagar.DataSource = Bs_Contas_APagar

            Loading_Fim(False)

            ' Both resets leave the label at 0 before the recordset result below overwrites it.
            If X_Todos.Checked = True Then
                lbl_VlBaixado.Text = 0
            End If

            If X_Baixados.Checked = True Then
                lbl_VlBaixado.Text = 0
            End If

            Dim Rst_Baixados As New ADODB.Recordset

            With Rst_Baixados

                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount report the real row count, which the
                ' check below relies on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' An aggregate without GROUP BY returns one row even when nothing matches, and
                ' ISNULL turns the empty SUM into 0, so VL_BAIXA is always a number.
                Comando = "SELECT  ISNULL(SUM( ISNULL(VL_PAGAMENTO, 0) + ISNULL(VL_JURO, 0) - ISNULL(VL_DESCONTO, 0)),0) AS VL_BAIXA FROM SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA WHERE (" + Campos + ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Baixados, Comando)

                Comando = String.Empty

                If .RecordCount > 0 Then

                    ' Assigned with =, not +=, so this replaces whatever the label held.
                    lbl_VlBaixado.Text = CDbl(Rst_Baixados.Fields("VL_BAIXA").Value)

                End If

                ' The recordset is closed and released right after reading the single value.
                Rst_Baixados.Close()
                Rst_Baixados = Nothing

            End With

            ' Called with empty strings instead of the filter and rates used for receivables.
            Totalizar_Valores("", "", "", "")

            Comando = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

End Class
