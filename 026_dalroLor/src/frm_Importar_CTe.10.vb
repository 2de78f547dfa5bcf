' Uses a supplier's open advance payments to settle the payable title created for an imported
' entry. Documento_Baixa_Adiantamento computes the advance balance of the supplier's account with
' the largest balance. After the user agrees, it walks that title's installments, writing a
' payment row and a matching advance-consumption row for each until the balance is used up.
' Busca_Conta_Contabil supplies the ledger account those rows need, found either by CNPJ/CPF in
' the chart of accounts or through the entity's linked account, depending on company settings.
' Both methods share the open connection CnBanco and the current company and filial codes, and
' report progress in the main form's status bar.
Partial Public Class frm_Importar_CTe
    Inherits System.Windows.Forms.Form

#Region "Funções"
    ''' <summary>
    ''' Returns the ledger account code for a supplier code, or an empty string when none is found
    ''' or an error occurs; callers test the result with IsNumeric. Fornecedor is concatenated into
    ''' the SQL unquoted, so it must be a numeric entity code.
    ''' </summary>
    Private Function Busca_Conta_Contabil(ByVal Fornecedor As String) As String

        ' Declared outside the Try so the Catch can return whatever was found so far, normally the
        ' empty string.
        Dim Conta_Contabil As String = ""
        Dim Cnpj_Cpfe As String = ""

        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ/CPF do Fornecedor."
            ' DoEvents lets the form repaint, so the new status text shows before the blocking
            ' query runs.
            Application.DoEvents()
            Cnpj_Cpfe = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "CD_ENTIDADE = " & Fornecedor, "", "")

            Dim Rst As New ADODB.Recordset
            Dim SQL As String = ""

            Rst.ActiveConnection = CnBanco
            Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' Two lookup strategies: with automatic account generation, the account is matched by
            ' document number in the chart of accounts; otherwise the account linked to the entity
            ' is read from SEL_ENTIDADES_CONTA_CONTABEIS.
            If Funcoes.Verifica_Empresa_Gera_Conta_Ctb_Automatica = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configuração Empresa."
                Application.DoEvents()

                Dim Usa_Conta_Cnpj_Base As Boolean = False

                ' CBool throws on a value that is neither boolean nor numeric, such as an empty
                ' result, and the Catch then returns an empty account.
                Usa_Conta_Cnpj_Base = CBool(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_USA_CONTA_CTB_MATRIZ_FILIAL", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", ""))

                frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil do Fornecedor."
                Application.DoEvents()

                ' State 1 is adStateOpen; the recordset was just created, so this only guards
                ' against reuse of an open one.
                If Rst.State = 1 Then Rst.Close()

                If Usa_Conta_Cnpj_Base = True Then

                    ' The first ten characters of the document, with quotes doubled, are matched
                    ' anywhere in NR_CPFCNPJ, so accounts registered under other documents sharing
                    ' that prefix also match; a value shorter than ten characters is used whole.
                    SQL = "SELECT CD_CONTA, DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS " &
                          "WHERE (NR_CPFCNPJ Like '%" & Replace(Mid(Cnpj_Cpfe, 1, 10), "'", "''") & "%') AND (X_ATRIBUTO = 2) AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                Else

                    ' Otherwise the stored document must match exactly, character for character,
                    ' including any punctuation.
                    SQL = "SELECT CD_CONTA, DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS " &
                          "WHERE (NR_CPFCNPJ = '" & Replace(Cnpj_Cpfe, "'", "''") & "') AND (X_ATRIBUTO = 2) AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                End If

                Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, SQL)
                SQL = String.Empty

                ' When several accounts match, the first row returned wins, since the query has no
                ' ORDER BY.
                If Rst.RecordCount > 0 Then
                    Conta_Contabil = Rst.Fields("CD_CONTA").Value
                End If

                Rst.Close()

                Rst = Nothing

            Else

                frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil Vinculado do Fornecedor."
                Application.DoEvents()

                If Rst.State = 1 Then Rst.Close()

                SQL = "SELECT CD_CONTA_CTB_FOR FROM DBO.SEL_ENTIDADES_CONTA_CONTABEIS WHERE (CD_ENTIDADE = " & Fornecedor & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, SQL)
                SQL = String.Empty

                ' A NULL or non-numeric linked account is treated as no account, leaving the empty
                ' string.
                If Rst.RecordCount > 0 AndAlso IsNumeric(Rst.Fields("CD_CONTA_CTB_FOR").Value) Then
                    Conta_Contabil = Rst.Fields("CD_CONTA_CTB_FOR").Value
                End If

                Rst.Close()

                Rst = Nothing

            End If

            Return Conta_Contabil

        Catch Ex As Exception

            ' Errors are reported through Trata_Erros rather than rethrown, so the caller only
            ' sees an empty or partial result.
            Call Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            Return Conta_Contabil

        End Try

    End Function

    ''' <summary>
    ''' Offers to pay the installments of the payable title generated for entry Cod_Entrada from the
    ''' supplier's open advance balance. DtEmissao must be a date string that CDate can parse; it
    ''' becomes the payment and advance dates. Documento is written into the advance description
    ''' with its quotes doubled.
    ''' </summary>
    Private Sub Documento_Baixa_Adiantamento(ByVal Fornecedor As String, ByVal Cod_Entrada As String, ByVal DtEmissao As String, ByVal Documento As String)

        Try

            ' Amounts are held as strings and converted implicitly; Total_Saldo becomes formatted
            ' text further down.
            Dim Total_Adiantamento As String = 0
            Dim Total_Abatido As String = 0
            Dim Total_Saldo As String = 0
            Dim Valor_Disponivel As String = 0
            Dim Valor_Abatido As String = 0

            Dim Conta_Corrente_Entrada As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Verificando se o Fornecedor Atual tem Adiantamentos."
            Application.DoEvents()

            Dim Rst As New ADODB.Recordset
            Dim Rst_Parcelas As New ADODB.Recordset

            Dim SQL As String = ""
            Dim Cd_Entrada_Compra As String = ""

            Rst.ActiveConnection = CnBanco
            Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' When the setting is off, only advances of the current filial count; otherwise those
            ' of every filial of the company.
            If Variaveis.X_Exibir_Adiantamentos_Todas_Filiais = False Then
                ' HAVING on the grouped columns keeps only the supplier's advance rows; the ORDER
                ' BY ranks accounts by total outflow minus total inflow.
                SQL = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_ENTRADA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ") GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR HAVING CD_ENTIDADE = " & Fornecedor & " AND X_ADTO_FORNECEDOR = 1 ORDER BY ISNULL(SUM(VL_SAIDA),0) - ISNULL(SUM(VL_ENTRADA),0) DESC"
            Else
                SQL = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_ENTRADA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR HAVING CD_ENTIDADE = " & Fornecedor & " AND X_ADTO_FORNECEDOR = 1 ORDER BY ISNULL(SUM(VL_SAIDA),0) - ISNULL(SUM(VL_ENTRADA),0) DESC"
            End If

            Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, SQL)
            SQL = String.Empty

            ' One row per account, the account with the largest open balance first: the balance and
            ' the write-off below are of that account.
            If Rst.RecordCount > 0 Then
                Total_Adiantamento = Rst.Fields("VL_SAIDA").Value
                Conta_Corrente_Entrada = Rst.Fields("CD_CONTA_CORRENTE_ENTRADA").Value.ToString()
            End If

            ' Closing is required before Rst is reopened with a new query.
            If Rst.State = 1 Then Rst.Close()

            If Variaveis.X_Exibir_Adiantamentos_Todas_Filiais = False Then
                ' Sums what was already consumed from the same account chosen above; Val turns an
                ' empty account into 0. This recordset stays open, because its account field is
                ' read again after the user answers.
                SQL = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_ENTRADA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ") GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR HAVING CD_ENTIDADE = " & Fornecedor & " AND X_ADTO_FORNECEDOR = 1 AND CD_CONTA_CORRENTE_ENTRADA = " & Val(Conta_Corrente_Entrada)
            Else
                SQL = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_ENTRADA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR HAVING CD_ENTIDADE = " & Fornecedor & " AND X_ADTO_FORNECEDOR = 1 AND CD_CONTA_CORRENTE_ENTRADA = " & Val(Conta_Corrente_Entrada)
            End If

            Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, SQL)
            SQL = String.Empty

            If Rst.RecordCount > 0 Then
                Total_Abatido = Rst.Fields("VL_ENTRADA").Value
            End If

            ' Example: 1500 advanced and 400 already consumed give an open balance of 1100.
            Total_Saldo = CDbl(Total_Adiantamento) - CDbl(Total_Abatido)

            ' The Standard format gives two decimals with group separators in the current culture,
            ' which is also how the balance is shown to the user.
            Total_Saldo = Format(Total_Saldo, "Standard")

            If IsNumeric(Total_Saldo) = False Then Total_Saldo = "0"

            ' A write-off is offered only for a positive balance, and only when the setting allows
            ' using advances.
            If CDbl(Total_Saldo) <> 0 AndAlso CDbl(Total_Saldo) > 0 AndAlso Variaveis.X_Permitir_Baixar_Adto = True Then

                frm_Principal.st_Status.Text = "Aguarde ... Buscando Lançamento CR."
                Application.DoEvents()
                ' CD_LANCAMENTO of the payable title created for this entry; without a numeric one
                ' there is nothing to settle, and the user is not asked.
                Cd_Entrada_Compra = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_LANCAMENTO", "TBL_FINANCEIRO_TITULOS_APAGAR", "CD_ENTRADA_COMPRA = " & Cod_Entrada, "", "")

                If IsNumeric(Cd_Entrada_Compra) = True Then

                    ' The default button is No, so pressing Enter skips the write-off.
                    If MsgBox("Atenção! O Fornecedor Atual Possui Adiantamento em Aberto." & vbCrLf & "Saldo de Adiantamentos em Aberto: " & Total_Saldo & vbCrLf & "Deseja usar o Saldo de Adiantamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then

                        ' Re-read from the second query's row, which carries the same account as
                        ' the first query's top row.
                        Conta_Corrente_Entrada = Rst.Fields("CD_CONTA_CORRENTE_ENTRADA").Value

                        Dim Conta_Contabil As String = ""
                        Dim Cod_Historico As String = ""

                        frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Fornecedor informado."
                        Application.DoEvents()

                        Rst_Parcelas.ActiveConnection = CnBanco
                        Rst_Parcelas.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        SQL = "SELECT NR_PARCELA, VL_PARCELA FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE CD_LANCAMENTO = " & Cd_Entrada_Compra
                        Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Parcelas, SQL)
                        SQL = String.Empty

                        If Rst_Parcelas.RecordCount > 0 Then

                            ' Both inserts need a ledger account; without one the user is told and
                            ' nothing is written.
                            Conta_Contabil = Busca_Conta_Contabil(Fornecedor)

                            If IsNumeric(Conta_Contabil) = True Then

                                Valor_Disponivel = CDbl(Total_Saldo)

                                Dim ds As New DataSet
                                ' The advance history code comes from the filial configuration
                                ' when that configuration holds a numeric value.
                                ds = Funcoes.Get_Configuracoes_Filial

                                If ds.Tables.Count > 0 Then

                                    If ds.Tables(0).Rows.Count > 0 Then

                                        If IsNumeric(ds.Tables(0).Rows(0).Item("CD_HISTORICO_ADIANTAMENTO_FORNECEDOR").ToString) = True Then
                                            Cod_Historico = ds.Tables(0).Rows(0).Item("CD_HISTORICO_ADIANTAMENTO_FORNECEDOR").ToString
                                        End If

                                    End If

                                End If

                                If IsNumeric(Cod_Historico) = False Then

                                    MsgBox("Histórico de Adiantamentos não Configurado!" & vbCrLf & "Verifique o Cadastro de Filiais." & vbCrLf & "[Menu / Gerenciador Empresa / Cadastro de Filiais].", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                    frm_Principal.st_Status.Text = "Aguarde ... Buscando Código do Histórico."
                                    Application.DoEvents()
                                    ' Fallback after the warning: whatever positive history code
                                    ' Busca_Campo_Tabela returns is used, so the write-off still
                                    ' proceeds.
                                    Cod_Historico = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_HISTORICO", "TBL_CONTABIL_HISTORICO", "CD_HISTORICO > 0", "", "")

                                End If

                                ' Installments are consumed in the order the query returns them
                                ' until the balance runs out. Example: a balance of 500 with
                                ' installments of 300 and 400 pays the first 300 in full, then 200
                                ' of the second, leaving 0 and ending the loop.
                                Do While Not Rst_Parcelas.EOF AndAlso Valor_Disponivel > 0

                                    frm_Principal.st_Status.Text = "Aguarde ... Gerando Baixa Título/Adiantamento."
                                    Application.DoEvents()

                                    ' The test is strictly greater: when the balance equals the
                                    ' installment, the else branch pays that same amount and the
                                    ' balance reaches 0.
                                    If CDbl(Valor_Disponivel) > CDbl(Rst_Parcelas.Fields("VL_PARCELA").Value) Then

                                        Valor_Abatido = Rst_Parcelas.Fields("VL_PARCELA").Value

                                        ' Payment row with origin 38, currency 1 and item 1, paid
                                        ' on the issue date; CONVERT style 102 reads the
                                        ' yyyy/MM/dd text. The amount has any decimal comma
                                        ' replaced with a dot for the SQL literal.
                                        CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS(    CD_LANCAMENTO,             NR_PARCELA,                                  CD_ITEM, CD_EMPRESA,             CD_HISTORICO,          CD_CONTA_CORRENTE,      CD_MOEDA, CD_CONTA_CONTABIL,     CD_USUARIO,             CD_USUARIOAT,       DT_PAGAMENTO,                                                                         CD_ORIGEM_DADOS, DT_CADASTRO, DT_ATUALIZACAO, VL_PAGAMENTO)" &
                                        vbCrLf & "VALUES                                              (" & Cd_Entrada_Compra & ", " & Rst_Parcelas.Fields("NR_PARCELA").Value & ", 1,   " & Codigo_Empresa & ", " & Cod_Historico & ", " & Conta_Corrente_Entrada & ", 1,    " & Conta_Contabil & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(DtEmissao), "yyyy/MM/dd") & "', 102), 38,              GETDATE(),   GETDATE(),  " & Replace(CDbl(Valor_Abatido), ",", ".") & ")")

                                        frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Fornecedor informado."
                                        Application.DoEvents()

                                        ' The matching VL_ENTRADA row records consumption of the
                                        ' advance against this title through CD_LCTO_CP, so later
                                        ' balance queries subtract it; the same account fills both
                                        ' the entry and exit columns.
                                        CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(       CD_ENTIDADE,             CD_ITEM, NR_PARCELA,                                     CD_CONTA_CORRENTE_ENTRADA,  CD_CONTA_CORRENTE_SAIDA,    CD_EMPRESA,             CD_FILIAL,             VL_ENTRADA,                                DT_LANCAMENTO,                                                                            CD_LCTO_CP,             DS_REFERENTE,                                          X_ADTO_FORNECEDOR)" &
                                         "VALUES                                     (" & Fornecedor & ", 1 ,  " & Rst_Parcelas.Fields("NR_PARCELA").Value & "," & Conta_Corrente_Entrada & ", " & Conta_Corrente_Entrada & ", " & Codigo_Empresa & ", " & Codigo_Filial & ", " & Replace(CDbl(Valor_Abatido), ",", ".") & ", CONVERT(DATETIME, '" & Format(CDate(DtEmissao), "yyyy/MM/dd") & "', 102), " & Cd_Entrada_Compra & ", 'BAIXA DO ADTO NA NF NR.:" & Replace(Documento, "'", "''") & "', 1)")

                                    Else

                                        ' Last, partial payment: the whole remaining balance goes
                                        ' to this installment.
                                        Valor_Abatido = CDbl(Valor_Disponivel)

                                        CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS(    CD_LANCAMENTO,             NR_PARCELA,                                  CD_ITEM, CD_EMPRESA,             CD_HISTORICO,          CD_CONTA_CORRENTE,      CD_MOEDA, CD_CONTA_CONTABIL,     CD_USUARIO,             CD_USUARIOAT,       DT_PAGAMENTO,                                                                         CD_ORIGEM_DADOS, DT_CADASTRO, DT_ATUALIZACAO, VL_PAGAMENTO)" &
                                        vbCrLf & "VALUES                                              (" & Cd_Entrada_Compra & ", " & Rst_Parcelas.Fields("NR_PARCELA").Value & ", 1,   " & Codigo_Empresa & ", " & Cod_Historico & ", " & Conta_Corrente_Entrada & ", 1,    " & Conta_Contabil & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(DtEmissao), "yyyy/MM/dd") & "', 102), 38,              GETDATE(),   GETDATE(),  " & Replace(CDbl(Valor_Abatido), ",", ".") & ")")

                                        frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Fornecedor informado."
                                        Application.DoEvents()

                                        CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(    CD_ENTIDADE,                CD_ITEM, NR_PARCELA,                                     CD_CONTA_CORRENTE_ENTRADA,  CD_CONTA_CORRENTE_SAIDA,    CD_EMPRESA,             CD_FILIAL,             VL_ENTRADA,                                DT_LANCAMENTO,                                                                            CD_LCTO_CP,             DS_REFERENTE,                                           X_ADTO_FORNECEDOR)" &
                                        "VALUES                                     (" & Fornecedor & ", 1,   " & Rst_Parcelas.Fields("NR_PARCELA").Value & "," & Conta_Corrente_Entrada & ", " & Conta_Corrente_Entrada & ", " & Codigo_Empresa & ", " & Codigo_Filial & ", " & Replace(CDbl(Valor_Abatido), ",", ".") & ", CONVERT(DATETIME, '" & Format(CDate(DtEmissao), "yyyy/MM/dd") & "', 102), " & Cd_Entrada_Compra & ", 'BAIXA DO ADTO NA NF NR.:" & Replace(Documento, "'", "''") & "', 1)")

                                    End If

                                    ' The strings subtract as numbers here, and the result drives
                                    ' the loop test.
                                    Valor_Disponivel = Valor_Disponivel - Valor_Abatido

                                    Rst_Parcelas.MoveNext()

                                Loop

                            Else

                                MsgBox("Saldo de Adiantamento não pode ser Utilizado!" & vbCrLf & "Entidade não Possui Nenhuma Conta Contábil Vinculada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            End If

                        End If

                        ' The installments recordset is created on every call but opened and
                        ' closed only in this branch.
                        If Rst_Parcelas.State = 1 Then Rst_Parcelas.Close()

                        Rst_Parcelas = Nothing

                    End If

                End If

            End If

            If Rst.State = 1 Then Rst.Close()

            Rst = Nothing

        Catch Ex As Exception

            ' Any error is only reported; rows already inserted by earlier Execute calls stay in
            ' the database.
            Call Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
