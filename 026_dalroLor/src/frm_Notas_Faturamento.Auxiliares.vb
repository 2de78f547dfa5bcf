' Helpers of the invoicing form, grouped by concern. The currency-receipt screen fills its combo
' and grid and locks or unlocks its fields. ConsultaParametrizada sends "?" values as ADO
' parameters over CnBanco, and the grid, withholding, productive-unit and weapon checks all query
' through it. The PIS/COFINS routine writes its totals and rate lists into form fields for other
' code to read. The observation text is rebuilt from the sales rules and, for Simples Nacional
' companies, extended with the ICMS credit sentence. Failures are reported through Trata_Erros
' instead of propagating, and each routine picks its own fallback value.
Imports System.Reflection
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.IntegracaoTalroLix

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mode 1 lets the user record receipts in other currencies (currency, value, grid); mode 2
    ''' locks them again.
    ''' </summary>
    Private Sub HabilitaCamposRecebimentoMoeda(ByVal modo As Integer)
        ' Any mode other than 1 disables the three controls, not just mode 2.
        Dim habilitar As Boolean = (modo = 1)
        cmbMoeda.Enabled = habilitar
        txtValorRecebido.Enabled = habilitar
        dgvCotacao.Enabled = habilitar
    End Sub

    ''' <summary>
    ''' Shows the balance still to receive, as returned by CalcularSaldoRecebido.
    ''' </summary>
    Private Sub MudarLabel(ByVal saldo As String)
        If IsNumeric(saldo) Then
            ' "Standard" gives grouping and two decimals in the current culture. Non-numeric
            ' input, including empty, shows the literal "0,00".
            lblSaldoReceber.Text = Format(CDbl(saldo), "Standard")
        Else
            lblSaldoReceber.Text = "0,00"
        End If
    End Sub

    ''' <summary>
    ''' Fills the grid of receipts in other currencies with the rows of
    ''' TBL_NOTAS_FATURAMENTO_CONVERSAO of this entry.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            ' Cleared before the code check, so a non-numeric code leaves an empty grid instead of
            ' stale rows.
            dgvCotacao.Rows.Clear()
            If Not IsNumeric(txt_Codigo.Text) Then Exit Sub

            Dim sql As String = "SELECT TBL_NOTAS_FATURAMENTO_CONVERSAO.CD_CONVERSAO, TBL_NOTAS_FATURAMENTO_CONVERSAO.CD_MOEDA, TBL_FINANCEIRO_MOEDAS.DS_MOEDA, " &
                                "TBL_NOTAS_FATURAMENTO_CONVERSAO.VL_COTACAO, TBL_NOTAS_FATURAMENTO_CONVERSAO.VL_RECEBIDO, TBL_NOTAS_FATURAMENTO_CONVERSAO.VL_CONVERTIDO " &
                                "FROM DBO.TBL_NOTAS_FATURAMENTO_CONVERSAO " &
                                "LEFT JOIN DBO.TBL_FINANCEIRO_MOEDAS ON TBL_FINANCEIRO_MOEDAS.CD_MOEDA = TBL_NOTAS_FATURAMENTO_CONVERSAO.CD_MOEDA " &
                                "WHERE TBL_NOTAS_FATURAMENTO_CONVERSAO.CD_LANCAMENTO = ?"
            ' The recordset is kept in the form field TbNotaFaturamentoConversao. The LEFT JOIN
            ' keeps conversions whose currency is missing, with a null description.
            TbNotaFaturamentoConversao = ConsultaParametrizada(sql, CLng(txt_Codigo.Text))

            With TbNotaFaturamentoConversao
                While Not .EOF
                    ' Argument order must match the grid's column order: conversion code, currency
                    ' name, rate with four decimals, received, converted, the literal "X", and the
                    ' currency code last.
                    dgvCotacao.Rows.Add(.Fields("CD_CONVERSAO").Value,
                                        .Fields("DS_MOEDA").Value,
                                        Format(.Fields("VL_COTACAO").Value, "N4"),
                                        Format(.Fields("VL_RECEBIDO").Value, "Standard"),
                                        Format(.Fields("VL_CONVERTIDO").Value, "Standard"),
                                        "X",
                                        .Fields("CD_MOEDA").Value)
                    .MoveNext()
                End While
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the currencies into cmbMoeda and clears the value received.
    ''' </summary>
    Private Sub FormataCamposTelaCotacao()
        Try
            Dim moedas As New DataTable
            ' Client-side cursor on the shared connection, opened through Abrir_RecordSet.
            Dim rs As New ADODB.Recordset With {.ActiveConnection = CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient}
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, "SELECT CD_MOEDA, DS_MOEDA FROM DBO.TBL_FINANCEIRO_MOEDAS ORDER BY DS_MOEDA")
            ' Columns added by name only are String-typed, so cmbMoeda.SelectedValue yields the
            ' currency code as text.
            moedas.Columns.Add("CD_MOEDA")
            moedas.Columns.Add("DS_MOEDA")
            While Not rs.EOF
                moedas.Rows.Add(rs.Fields("CD_MOEDA").Value, rs.Fields("DS_MOEDA").Value)
                rs.MoveNext()
            End While
            cmbMoeda.DataSource = moedas
            cmbMoeda.DisplayMember = "DS_MOEDA"
            cmbMoeda.ValueMember = "CD_MOEDA"

            ' Resets the amount each time the screen is prepared.
            txtValorRecebido.Text = "0,00"
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the sale of this entry to the duty-free shop service. True when the service returned
    ''' a processed sale.
    ''' </summary>
    Private Function ProcessarVendaTalroLix() As Boolean
        Try
            ' A non-numeric lbl_Cod makes CInt throw, which lands in the Catch and returns False.
            Dim codigoLancamento As Integer = CInt(lbl_Cod.Text)
            ' Success is decided solely by Processar's return; the message appears only when it is
            ' True.
            Dim processada As Boolean = New IntegracaoTalroLix(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario, ObterCertificado()).Processar(codigoLancamento)
            If processada Then
                MsgBox("Venda processada.", MsgBoxStyle.Information, "TalroLix - Processamento de venda")
            End If
            Return processada
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Enables the productive unit fields when the customer has productive units
    ''' (TBL_CLIENTES_INSCRICOES_PRODUTOR).
    ''' </summary>
    Private Function ClienteTemUnidadeProdutiva(ByVal codigoCliente As String) As Boolean
        Dim temUnidade As Boolean = False
        ' A non-numeric customer code leaves temUnidade False and disables both controls.
        If IsNumeric(codigoCliente) Then
            ' Only existence matters: any row for the customer means it has productive units.
            temUnidade = Not ConsultaParametrizada("SELECT CD_ITEM FROM DBO.TBL_CLIENTES_INSCRICOES_PRODUTOR WHERE CD_ENTIDADE = ?", CLng(codigoCliente)).EOF
        End If
        txtUnidadeProdutiva.Enabled = temUnidade
        btnUnidadeProdutiva.Enabled = temUnidade
        Return temUnidade
    End Function

    ''' <summary>
    ''' Sums the PIS and COFINS withheld on the products of the entry (item total times the
    ''' withholding percentage of the item) and lists the percentages used.
    ''' </summary>
    Private Sub CalcularRetencaoPisCofins()
        ' Totals and lists are reset before the code check, so a non-numeric code leaves zeros and
        ' empty lists.
        total_Retencao_Pis = 0D
        total_Retencao_Cofins = 0D
        lista_Aliquotas_Pis = ""
        lista_Aliquotas_Cofins = ""
        If Not IsNumeric(txt_Codigo.Text) Then Exit Sub
        Try
            Dim rs = ConsultaParametrizada("SELECT VL_TOTAL, ISNULL(NR_PERCENTUAL_RET_PIS, 0) AS NR_PERCENTUAL_RET_PIS, ISNULL(NR_PERCENTUAL_RET_COFINS, 0) AS NR_PERCENTUAL_RET_COFINS FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = ?", CLng(txt_Codigo.Text))
            While Not rs.EOF
                Dim prPis As Decimal = CDec(rs.Fields("NR_PERCENTUAL_RET_PIS").Value)
                Dim prCofins As Decimal = CDec(rs.Fields("NR_PERCENTUAL_RET_COFINS").Value)
                If prPis > 0 Then
                    ' Each item is rounded before summing. For example, 33.33 at 0.65% gives
                    ' 0.216645, which adds 0.22.
                    total_Retencao_Pis += Math.Round(CDec(rs.Fields("VL_TOTAL").Value) * prPis / 100D, 2)
                    ' Wrapping both sides in ";" stops partial matches. ";0.65;" does not contain
                    ' ";0.6;", so 0.6 is appended, and a repeated rate is skipped. Text uses the
                    ' culture's decimal separator.
                    If Not (";" & lista_Aliquotas_Pis & ";").Contains(";" & prPis.ToString() & ";") Then lista_Aliquotas_Pis &= If(lista_Aliquotas_Pis = "", "", ";") & prPis.ToString()
                End If
                If prCofins > 0 Then
                    total_Retencao_Cofins += Math.Round(CDec(rs.Fields("VL_TOTAL").Value) * prCofins / 100D, 2)
                    If Not (";" & lista_Aliquotas_Cofins & ";").Contains(";" & prCofins.ToString() & ";") Then lista_Aliquotas_Cofins &= If(lista_Aliquotas_Cofins = "", "", ";") & prCofins.ToString()
                End If
                rs.MoveNext()
            End While
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a query whose values travel as parameters ("?" markers, in order) and returns its
    ''' rows.
    ''' </summary>
    Private Function ConsultaParametrizada(ByVal sql As String, ParamArray valores() As Object) As ADODB.Recordset
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = CnBanco
        cmd.CommandText = sql
        For Each valor In valores
            ' Strings go as adVarWChar and every other value as adBigInt, so callers here pass
            ' Long or String only.
            Dim tipo As ADODB.DataTypeEnum = If(TypeOf valor Is String, ADODB.DataTypeEnum.adVarWChar, ADODB.DataTypeEnum.adBigInt)
            ' A string's size is its length but at least 1, so an empty string still gets a valid
            ' size. Bigint is fixed-size and takes 0.
            cmd.Parameters.Append(cmd.CreateParameter("", tipo, ADODB.ParameterDirectionEnum.adParamInput, If(TypeOf valor Is String, Math.Max(1, CStr(valor).Length), 0), valor))
        Next
        ' Executes on CnBanco and returns the rows of the command; callers read them forward with
        ' EOF/MoveNext.
        Return cmd.Execute()
    End Function

    ''' <summary>
    ''' Ammunition (CD_CONTROLE_ARMAMENTO 2) may only be sold against a weapon registered to the
    ''' customer: every ammunition item must point (CD_REGISTRO_ARMAMENTO_CD_CODIGO) at a
    ''' registration of the invoice's customer. False, with a message, when one does not.
    ''' </summary>
    Private Function ValidaRegistroMunicaoCliente(ByVal codigoLancamento As String) As Boolean
        Try
            ' Nothing to check for an unsaved invoice, so it passes.
            If Not IsNumeric(codigoLancamento) Then Return True

            Dim sql As New Text.StringBuilder()
            sql.AppendLine("SELECT ITEM.CD_MATERIAL, MATERIAL.DS_MATERIAL")
            sql.AppendLine("  FROM TBL_NOTAS_FATURAMENTO_ITENS AS ITEM")
            sql.AppendLine("  JOIN TBL_NOTAS_FATURAMENTO AS NOTA ON NOTA.CD_LANCAMENTO = ITEM.CD_LANCAMENTO")
            sql.AppendLine("  JOIN TBL_MATERIAIS AS MATERIAL ON MATERIAL.CD_MATERIAL = ITEM.CD_MATERIAL")
            sql.AppendLine(" WHERE ITEM.CD_LANCAMENTO = ?")
            ' Selects ammunition items with no registration row of the invoice's customer at the
            ' code they point to. A null pointer matches no row, so that item is selected too.
            sql.AppendLine("   AND MATERIAL.CD_CONTROLE_ARMAMENTO = 2")
            sql.AppendLine("   AND NOT EXISTS (SELECT 1 FROM TBL_REGISTRO_ARMAMENTO AS ARMA")
            sql.AppendLine("                    WHERE ARMA.CD_CODIGO = ITEM.CD_REGISTRO_ARMAMENTO_CD_CODIGO")
            sql.AppendLine("                      AND ARMA.CD_CLIENTE = NOTA.CD_CLIENTE)")

            Dim rs = ConsultaParametrizada(sql.ToString(), CLng(codigoLancamento))
            ' Only the first offending item is named in the message.
            If Not rs.EOF Then
                MsgBox($"A munição {rs.Fields("CD_MATERIAL").Value} - {rs.Fields("DS_MATERIAL").Value} não está vinculada a um armamento registrado do cliente.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return False
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' An error blocks the sale by returning False.
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' True (stop) when the invoice holds weapons (CD_CONTROLE_ARMAMENTO 1) and the customer has no
    ''' weapon registration (TBL_REGISTRO_ARMAMENTO) for them.
    ''' </summary>
    Private Function ValidarRegistroArmamento() As Boolean
        Try
            ' The sense is the reverse of ValidaRegistroMunicaoCliente: False means go on, and a
            ' non-numeric code does not stop.
            If Not IsNumeric(txt_Codigo.Text) Then Return False

            Dim sql As New Text.StringBuilder()
            sql.AppendLine("SELECT ITEM.CD_MATERIAL, MATERIAL.DS_MATERIAL")
            sql.AppendLine("  FROM TBL_NOTAS_FATURAMENTO_ITENS AS ITEM")
            sql.AppendLine("  JOIN TBL_NOTAS_FATURAMENTO AS NOTA ON NOTA.CD_LANCAMENTO = ITEM.CD_LANCAMENTO")
            sql.AppendLine("  JOIN TBL_MATERIAIS AS MATERIAL ON MATERIAL.CD_MATERIAL = ITEM.CD_MATERIAL")
            sql.AppendLine(" WHERE ITEM.CD_LANCAMENTO = ?")
            sql.AppendLine("   AND MATERIAL.CD_CONTROLE_ARMAMENTO = 1")
            sql.AppendLine("   AND NOT EXISTS (SELECT 1 FROM TBL_REGISTRO_ARMAMENTO AS ARMA")
            sql.AppendLine("                    WHERE ARMA.CD_CLIENTE = NOTA.CD_CLIENTE")
            ' Weapons are matched by customer and material, while ammunition is matched by the
            ' registration code on the item.
            sql.AppendLine("                      AND ARMA.CD_MATERIAL = ITEM.CD_MATERIAL)")

            Dim rs = ConsultaParametrizada(sql.ToString(), CLng(txt_Codigo.Text))
            If Not rs.EOF Then
                MsgBox($"O armamento {rs.Fields("CD_MATERIAL").Value} - {rs.Fields("DS_MATERIAL").Value} não possui registro para o cliente.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return True
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' An error returns True and so stops the caller.
            Return True
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Rebuilds the observation from the sales rules, then adds the Simples Nacional credit text.
    ''' </summary>
    Private Sub Gerar_Mensagem_Regra()

        Try

            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            ' Get_Regra_OBS_NF receives the current observation and mode 1, and its result
            ' replaces the text box.
            txt_OBS.Text = Get_Regra_OBS_NF(lbl_Cod.Text, txt_OBS.Text, 1)

            '---------------------------------------------------------------
            'Rotina Específica Para Empresas de Método Simples Nacional

            If Me.Nr_Tributacao = 3 Then

                ' The text is converted to a number for the comparison. Text that cannot convert
                ' throws and ends in the Catch with the observation already rebuilt.
                If ed_VlTotalNF.Text > 0 Then

                    If Me.Pr_Credito_Simples_Nacional > 0 Then

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Método Base de Cálculo Simples Nacional."
                        Application.DoEvents()

                        Dim Metodo_Base_Calc_Simples As String
                        ' The company's setting in TBL_IMPOSTOS; missing or non-numeric becomes
                        ' "0".
                        Metodo_Base_Calc_Simples = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_BASE_CREDITO_SIMPLES_NACIONAL", "TBL_IMPOSTOS", "CD_EMPRESA = " & Codigo_Empresa, "", "")
                        If IsNumeric(Metodo_Base_Calc_Simples) = False Then Metodo_Base_Calc_Simples = "0"

                        Dim Vl_Baste_Calc_Simples As String = ""

                        ' "0" takes the note total as base. Any other value sums item totals
                        ' except those with DS_SITTRIBUTARIA 060 or 500.
                        If Metodo_Base_Calc_Simples = "0" Then

                            Vl_Baste_Calc_Simples = ed_VlTotalNF.Text

                        Else

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Base de Cálculo Simples Nacional."
                            Application.DoEvents()

                            ' lbl_Cod.Text is concatenated into the filter; it was checked numeric
                            ' at the top.
                            Vl_Baste_Calc_Simples = Sum_Campo_Tabela("VL_TOTAL", "TBL_NOTAS_FATURAMENTO_ITENS", "DS_SITTRIBUTARIA <> '060' AND DS_SITTRIBUTARIA <> '500' AND CD_LANCAMENTO = " & lbl_Cod.Text)

                        End If

                        If IsNumeric(Vl_Baste_Calc_Simples) = False Then Vl_Baste_Calc_Simples = "0"

                        ' A zero base, such as when every item is excluded, adds no sentence.
                        If Vl_Baste_Calc_Simples > 0 Then

                            If Trim(txt_OBS.Text) = "" Then

                                ' Credit = base × rate / 100. A base of 1000 at 1.25 gives 12.50,
                                ' formatted as "Standard" while the rate is printed as stored.
                                txt_OBS.Text = "EMPRESA OPTANTE PELO SIMPLES NACIONAL PERMITE O APROVEITAMENTO DO CRÉDITO DE ICMS NO VALOR DE R$ " & Format(Vl_Baste_Calc_Simples * (Pr_Credito_Simples_Nacional / 100), "Standard") & "; CORRESPONDENTE À ALÍQUOTA DE " & Pr_Credito_Simples_Nacional & "%, NOS TERMOS DO ART. 23 DA LC 123/2006"

                            Else

                                ' A non-empty observation gets the sentence appended after a
                                ' space.
                                txt_OBS.Text = txt_OBS.Text & " EMPRESA OPTANTE PELO SIMPLES NACIONAL PERMITE O APROVEITAMENTO DO CRÉDITO DE ICMS NO VALOR DE R$ " & Format(Vl_Baste_Calc_Simples * (Pr_Credito_Simples_Nacional / 100), "Standard") & "; CORRESPONDENTE À ALÍQUOTA DE " & Pr_Credito_Simples_Nacional & "%, NOS TERMOS DO ART. 23 DA LC 123/2006"

                            End If

                        End If

                    End If

                End If

            End If
            'Fim da Rotina Específica Para Empresas de Método Simples Nacional
            '-----------------------------------------------------------------

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


End Class
