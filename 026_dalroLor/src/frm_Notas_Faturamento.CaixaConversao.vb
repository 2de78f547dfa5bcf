' Creates the cash-book entry for one currency conversion of the invoice in lbl_Cod, then finishes
' the follow-up work on that entry. GeraCaixaConversao drives the flow. It first checks whether
' that invoice and conversion already have an entry, then runs the SELECT from
' ObterSQLConversaoLancamentoDiario to check the branch setup, and feeds the SELECT from
' ObterQueryDinamicaInsercaoLancamentoDiario into an INSERT. After the insert it may lower the
' entry by withheld PIS/COFINS, may post accounting and passes the new entry to
' Gera_Desdobramento_Automatico. Every step shares the CnBanco connection, the form fields for
' invoice, client, payment form and branch, and the main form's status bar.
Imports ADODB
Imports AutoMapper
Imports Mivorio.Empresarial.Enums.Faturamento
Imports Mivorio.Empresarial.Financeiro.Faturamento
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Servico.DocumentosEdoc
Imports Mivorio.Empresarial.Servico.Faturamento
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports TalsaRo
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Net.Http
Imports System.Text
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TrackBar

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the entry already exists or when the flow reaches its end. Returns False
    ''' when the branch lacks the revenue history or the cash account, or when an exception is
    ''' reported through Trata_Erros. Each status text is followed by Application.DoEvents so the
    ''' status bar repaints while the queries run on the UI thread.
    ''' </summary>
    Private Function GeraCaixaConversao(ByVal codigoConversao As Integer) As Boolean
        Try
            Dim Rst_Tabela As New ADODB.Recordset
            Dim Codigo_Caixa, Codigo_Desdobramento_Retencao As Long
            Dim Sql As String = ""

            Codigo_Caixa = 0
            Codigo_Desdobramento_Retencao = 0


            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lançamento no Caixa."
            Application.DoEvents()

            ' A client-side cursor makes RecordCount return the real row count, and the checks
            ' below depend on it; with a server-side cursor ADO can report -1.
            Rst_Tabela.ActiveConnection = CnBanco
            Rst_Tabela.CursorLocation = CursorLocationEnum.adUseClient

            ' Looking up by invoice and conversion makes the method repeatable: a second call for
            ' the same pair finds the row and returns True at once, with no new insert, tax
            ' deduction or accounting.
            Sql = $"SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_NOTA_FATURAMENTO  = {lbl_Cod.Text} AND CD_CONVERSAO = {codigoConversao}"
            Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Tabela, Sql)
            Sql = ""

            If Rst_Tabela.RecordCount > 0 Then 'Ja possui lancamento diario...
                Rst_Tabela.Close()
                Rst_Tabela = Nothing
                Return True
            End If


            If Rst_Tabela.RecordCount = 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Gerando Lançamento no Caixa."
                Application.DoEvents()


                ' State 1 is the ADO open state; the recordset is closed so Abrir_RecordSet can
                ' reuse the same object for the configuration query.
                If Rst_Tabela.State = 1 Then : Rst_Tabela.Close() : End If

                ' The configuration query returns one row per invoice item for this conversion,
                ' and only the first row's history, cash account and item account are inspected
                ' below. If it returns no rows, nothing is inserted and Codigo_Caixa stays 0.
                Sql = ObterSQLConversaoLancamentoDiario(lbl_Cod.Text, codigoConversao)
                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Tabela, Sql)
                Sql = ""

                If Rst_Tabela.RecordCount > 0 Then

                    ' A null history or cash account stops the flow with False before anything is
                    ' written, so the user can correct the branch record and run the step again.
                    If IsDBNull(Rst_Tabela.Fields("CD_HISTORICO").Value) Then
                        MsgBox("Código do Histórico Contábil de Recebimentos não Configurado." & vbCrLf & "Verifique o Cadastro da Filial.", vbExclamation +
                            vbOKOnly, My.Application.Info.Title)
                        Rst_Tabela.Close()
                        Rst_Tabela = Nothing
                        Return False
                    ElseIf IsDBNull(Rst_Tabela.Fields("CD_CONTA_CORRENTE").Value) Then
                        MsgBox("Código da Conta Caixa de Recebimentos não Configurado." & vbCrLf & "Verifique o Cadastro da Filial.", vbExclamation +
                            vbOKOnly, My.Application.Info.Title)
                        Rst_Tabela.Close()
                        Rst_Tabela = Nothing
                        Return False
                    Else
                        If IsNumeric(Rst_Tabela.Fields("CD_CONTA_CTB_CREDITO_ITEN").Value) Then
                            ' The insert takes its values through INSERT…SELECT, so they come
                            ' straight from the database; the nineteen listed columns are filled
                            ' in order by the nineteen expressions built in
                            ' ObterQueryDinamicaInsercaoLancamentoDiario.
                            CnBanco.Execute($"INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS(CD_ENTIDADE, CD_CONTA_ENTRADA," &
                                             $"          CD_ORIGEM_DADOS, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, DT_LANCAMENTO, DT_CONTABIL, DT_CADASTRO, DT_ATUALIZACAO, DS_REFERENTE," &
                                             $"                                  DS_OBS, NR_DOCUMENTO, VL_ENTRADA, CD_NOTA_FATURAMENTO, CD_MOEDA) {ObterQueryDinamicaInsercaoLancamentoDiario(lbl_Cod.Text, codigoConversao)}")
                        Else
                            CnBanco.Execute(
                                 $"INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS(CD_ENTIDADE, CD_CONTA_ENTRADA, " &
                                 $"CD_ORIGEM_DADOS, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, DT_LANCAMENTO, DT_CONTABIL, DT_CADASTRO, DT_ATUALIZACAO, DS_REFERENTE," &
                                 $"                                  DS_OBS, NR_DOCUMENTO, VL_ENTRADA, CD_NOTA_FATURAMENTO, CD_MOEDA) {ObterQueryDinamicaInsercaoLancamentoDiario(lbl_Cod.Text, codigoConversao)}")
                        End If

                        ' The identity read here is the key used by the PIS/COFINS deduction and
                        ' the automatic breakdown below; it stays 0 if the configuration query
                        ' found no rows.
                        Codigo_Caixa = Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")

                    End If

                End If


                Dim X_Desconta_Retencao, X_Desconta_Parcelas, X_Desconta_Retencao_Pis_Cofins As Boolean

                X_Desconta_Retencao = False
                X_Desconta_Parcelas = False
                X_Desconta_Retencao_Pis_Cofins = False

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configurações da Entidade."
                Application.DoEvents()

                ' Reads the client's X_DESCONTA_RETENCAO_TOTAL_NF; Val turns blank client text
                ' into 0, so the lookup then uses CD_ENTIDADE = 0.
                X_Desconta_Retencao = Funcoes.Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "X_DESCONTA_RETENCAO_TOTAL_NF", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(txt_Cliente.Text))


                Dim Rst_Tabela_Fp As New ADODB.Recordset
                Rst_Tabela_Fp.ActiveConnection = CnBanco
                Rst_Tabela_Fp.CursorLocation = CursorLocationEnum.adUseClient

                ' Val turns the payment-form text into a number, so blank text looks up form 0.
                Sql = "SELECT X_DESCONTA_RETENCAO_PIS_COFINS_PARCELAS, X_DESCONTA_RETENCAO_PARCELAS " & _
                      "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE (CD_FORMA_PAGAMENTO = " & Val(txt_FrPagto.Text) & ")"
                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Tabela_Fp, Sql)
                Sql = ""

                ' If the payment form is not found, both of its flags stay False.
                If Rst_Tabela_Fp.RecordCount > 0 Then

                    X_Desconta_Parcelas = CBool(Rst_Tabela_Fp.Fields("X_DESCONTA_RETENCAO_PARCELAS").Value)
                    X_Desconta_Retencao_Pis_Cofins = CBool(Rst_Tabela_Fp.Fields("X_DESCONTA_RETENCAO_PIS_COFINS_PARCELAS").Value)

                End If

                Rst_Tabela_Fp.Close()
                Rst_Tabela_Fp = Nothing


                'Desconta os impostos de Pis/Cofins
                If Codigo_Caixa > 0 Then

                    ' The flags are Booleans compared with 0, and False equals 0 in Visual Basic.
                    ' This test therefore passes only when neither the client flag nor the
                    ' payment-form parcel flag is set, and the PIS/COFINS flag below must also be
                    ' True for any deduction.
                    If X_Desconta_Retencao = 0 And X_Desconta_Parcelas = 0 Then

                        If X_Desconta_Retencao_Pis_Cofins Then

                            'Desconto de Pis
                            If CDbl(ed_VlRetencoes_Produtos.Text) > 0 Then

                                frm_Principal.st_Status.Text = "Aguarde... Calculando Desconto Retenção Imposto - PIS/COFINS."
                                Application.DoEvents()

                                ' Subtracts the product retention shown on the form. The number is
                                ' turned back into text in the current culture, and the comma
                                ' becomes a dot so SQL reads a decimal: with comma decimals,
                                ' "12,50" gives 12.5, written "12,5" and sent as "VL_ENTRADA -
                                ' 12.5".
                                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS SET" &
                                             " VL_ENTRADA = VL_ENTRADA - " & Replace(CDbl(ed_VlRetencoes_Produtos.Text), ",", ".") &
                                             " WHERE CD_LANCAMENTO = " & Codigo_Caixa)

                            Else

                                ' With no product retention on the form, the deduction uses the
                                ' PIS and COFINS stored on the invoice instead. Example: PIS 6,50
                                ' and COFINS 30,00 add up to 36.5, sent as "VL_ENTRADA - 36.5".
                                Dim Valor_Pis_Retido, Valor_Cofins_Retido As String

                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Pis Retido."
                                Application.DoEvents()
                                Valor_Pis_Retido = Funcoes.Sum_Campo_Tabela("VL_PIS", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text)
                                ' A non-numeric sum, such as an empty result, counts as 0 so CDbl
                                ' below does not fail.
                                If Not IsNumeric(Valor_Pis_Retido) Then : Valor_Pis_Retido = "0" : End If


                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Cofins Retido."
                                Application.DoEvents()
                                Valor_Cofins_Retido = Funcoes.Sum_Campo_Tabela("VL_COFINS", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text)
                                If Not IsNumeric(Valor_Cofins_Retido) Then : Valor_Cofins_Retido = "0" : End If

                                frm_Principal.st_Status.Text = "Aguarde... Calculando Desconto Retenção Imposto - PIS/COFINS."
                                Application.DoEvents()

                                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS SET" &
                                             " VL_ENTRADA = VL_ENTRADA - " & Replace(CDbl(Valor_Pis_Retido) + CDbl(Valor_Cofins_Retido), ",", ".") &
                                             " WHERE CD_LANCAMENTO = " & Codigo_Caixa)
                            End If

                        End If


                    End If

                End If

                ' When accounting is enabled, every cash entry linked to the invoice goes to
                ' SP_CONTABIL_CONTABILIZAR, not only the one just created, because the query below
                ' filters on the invoice alone and not on CD_CONVERSAO.
                If X_Contabilizar Then

                    Dim RstTabela_Contabilizar As New Recordset
                    With RstTabela_Contabilizar
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        Sql = $"SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_NOTA_FATURAMENTO = {lbl_Cod.Text}"
                        Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RstTabela_Contabilizar, Sql)
                        Sql = ""

                        If RstTabela_Contabilizar.RecordCount > 0 Then

                            Dim lancamentoDiario As Long = 0

                            Do While Not (.EOF)

                                lancamentoDiario = CLng(.Fields("CD_LANCAMENTO").Value)

                                frm_Principal.st_Status.Text = "Aguarde... Gerando Contabilizacao."
                                Application.DoEvents()

                                ' The entry number, the branch from ed_Filial (0 when blank,
                                ' through Val) and the fixed arguments 3, 1, 1 are concatenated
                                ' into the call in that order.
                                CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & lancamentoDiario & ", 3, " & Val(ed_Filial.Text) & ", 1, 1")

                                lancamentoDiario = 0

                                .MoveNext()
                            Loop

                        End If

                        .Close()
                        RstTabela_Contabilizar = Nothing
                    End With

                End If

            End If

            Rst_Tabela.Close()
            Rst_Tabela = Nothing

            ' Gera_Desdobramento_Automatico receives Codigo_Caixa even when it is 0, that is, when
            ' no entry was inserted.
            Gera_Desdobramento_Automatico(Me, Codigo_Caixa)
            Gera_Desdobramento_Automatico(Me, Codigo_Desdobramento_Retencao)


            ' "Pronto." is set only on normal completion; the early returns leave the last status
            ' text on the bar.
            frm_Principal.st_Status.Text = "Pronto."

            Return True
        Catch Ex As Exception
            ' The method opens no transaction, so an insert or update that ran before the
            ' exception stays in the database. The error text carries the method name, and the
            ' caller gets False.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds the SELECT that checks the branch setup before the insert. CD_CLIENTE comes from a
    ''' CASE: when the payment form has X_TEF_POS = 1 and CD_ENTIDADE_TEF above 0, that entity
    ''' replaces the invoice client. For example, X_TEF_POS 1 with CD_ENTIDADE_TEF 0 keeps the
    ''' invoice client, and X_TEF_POS 0 always keeps it.
    ''' </summary>
    Private Function ObterSQLConversaoLancamentoDiario(ByVal codigoLancamento As String, ByVal codigoConversao As Integer) As String
        Dim sql As New StringBuilder
        sql.AppendLine("SELECT TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO,")
        sql.AppendLine("CASE")
        sql.AppendLine("WHEN TBL_FINANCEIRO_FORMAS_PAGAMENTO.X_TEF_POS = 1 THEN")
        sql.AppendLine("CASE")
        sql.AppendLine("	WHEN TBL_FINANCEIRO_FORMAS_PAGAMENTO.CD_ENTIDADE_TEF > 0 THEN")
        sql.AppendLine("	TBL_FINANCEIRO_FORMAS_PAGAMENTO.CD_ENTIDADE_TEF")
        sql.AppendLine("	ELSE TBL_NOTAS_FATURAMENTO.CD_CLIENTE END")
        sql.AppendLine("	ELSE TBL_NOTAS_FATURAMENTO.CD_CLIENTE")
        sql.AppendLine("END AS CD_CLIENTE, ")

        'Contas Contábeis
        sql.AppendLine("TBL_EMPRESAS_FILIAIS.CD_CONTA_CORRENTE_CAIXA AS CD_CONTA_CORRENTE, ")  '1.1
        sql.AppendLine("TBL_EMPRESAS_FILIAIS.CD_CONTA_CTB_RECEITA_AVISTA AS CD_CONTA_ENTRADA, ")  '1.2
        sql.AppendLine("TBL_EMPRESAS_FILIAIS.CD_HISTORICO_RECEITAS AS CD_HISTORICO, ")
        sql.AppendLine("TBL_NOTAS_FATURAMENTO.CD_EMPRESA, ")  '1.5
        sql.AppendLine("TBL_NOTAS_FATURAMENTO.CD_FILIAL, ")  '1.6
        sql.AppendLine("TBL_NOTAS_FATURAMENTO.CD_USUARIO, ")  '1.7
        sql.AppendLine("TBL_NOTAS_FATURAMENTO.CD_USUARIOAT, ")  '1.8
        sql.AppendLine("TBL_NOTAS_FATURAMENTO.DT_EMISSAO, ")  '1.9
        sql.AppendLine("TBL_NOTAS_FATURAMENTO.DT_CADASTRO,")  '1.10
        sql.AppendLine(" TBL_NOTAS_FATURAMENTO.DT_ATUALIZACAO, ")
        sql.AppendLine(" TBL_NOTAS_FATURAMENTO.NR_DOCUMENTO, ")
        sql.AppendLine(" TBL_NOTAS_FATURAMENTO.DS_OBS, ")
        sql.AppendLine(" TBL_NOTAS_FATURAMENTO_ITENS.CD_CONTA_CTB AS CD_CONTA_CTB_CREDITO_ITEN, ")  '2.3
        sql.AppendLine(" TBL_NOTAS_FATURAMENTO_CONVERSAO.VL_CONVERTIDO AS VL_TOTAL,")

        sql.AppendLine("  TBL_NOTAS_FATURAMENTO_CONVERSAO.CD_CONVERSAO, ")
        sql.AppendLine("    TBL_NOTAS_FATURAMENTO_CONVERSAO.CD_MOEDA")
        sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO")

        ' WITH (NOLOCK) makes SQL Server read these tables without shared locks, so rows not yet
        ' committed by other sessions can be returned.
        sql.AppendLine("WITH (NOLOCK)")
        sql.AppendLine("INNER JOIN TBL_EMPRESAS_FILIAIS")

        sql.AppendLine("WITH (NOLOCK)")
        sql.AppendLine("    ON TBL_NOTAS_FATURAMENTO.CD_FILIAL = TBL_EMPRESAS_FILIAIS.CD_FILIAL")

        sql.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO_ITENS")

        sql.AppendLine("WITH (NOLOCK)")
        sql.AppendLine("    ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO")

        sql.AppendLine("INNER JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO")

        sql.AppendLine("WITH (NOLOCK)")
        sql.AppendLine("    ON TBL_NOTAS_FATURAMENTO.CD_FORMA_PAGAMENTO = TBL_FINANCEIRO_FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO")

        ' Although this is a LEFT JOIN, the CD_CONVERSAO test in the WHERE clause drops rows with
        ' no matching conversion, so rows come back only for an existing conversion of the
        ' invoice.
        sql.AppendLine("LEFT JOIN TBL_NOTAS_FATURAMENTO_CONVERSAO")
        sql.AppendLine("WITH (NOLOCK)")
        sql.AppendLine("	ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_CONVERSAO.CD_LANCAMENTO")

        ' Val turns the invoice code text into a number, so blank or non-numeric text becomes 0 in
        ' the filter.
        sql.AppendLine(String.Format("WHERE TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO  = {0} AND CD_CONVERSAO = {1}", Val(codigoLancamento), codigoConversao))
        Return sql.ToString
    End Function

    ''' <summary>
    ''' Builds the SELECT whose columns feed the INSERT in GeraCaixaConversao by position, so its
    ''' nineteen expressions must keep the order of the nineteen insert columns. The item's
    ''' accounting account fills CD_CONTA_ENTRADA and the literal 14 fills CD_ORIGEM_DADOS. The
    ''' emission date fills both DT_LANCAMENTO and DT_CONTABIL, the converted value fills
    ''' VL_ENTRADA, and the invoice code fills CD_NOTA_FATURAMENTO.
    ''' </summary>
    Private Function ObterQueryDinamicaInsercaoLancamentoDiario(ByVal codigoLancamento As String, ByVal codigoConversao As Integer) As String
        Dim SqlQuery As StringBuilder = New StringBuilder

        SqlQuery.AppendLine("SELECT" & vbTab)
        ' CD_CLIENTE is read here as stored, without the TEF entity CASE used in
        ' ObterSQLConversaoLancamentoDiario.
        SqlQuery.AppendLine("CD_CLIENTE, TBL_NOTAS_FATURAMENTO_ITENS.CD_CONTA_CTB AS CD_CONTA_CTB_CREDITO_ITEN, 14, ")
        SqlQuery.AppendLine("TBL_EMPRESAS_FILIAIS.CD_EMPRESA, TBL_EMPRESAS_FILIAIS.CD_FILIAL, ")
        SqlQuery.AppendLine("TBL_EMPRESAS_FILIAIS.CD_CONTA_CORRENTE_CAIXA AS CD_CONTA_CORRENTE, ")
        SqlQuery.AppendLine("TBL_NOTAS_FATURAMENTO.CD_USUARIO, TBL_NOTAS_FATURAMENTO.CD_USUARIOAT, TBL_EMPRESAS_FILIAIS.CD_HISTORICO_RECEITAS AS CD_HISTORICO, ")
        SqlQuery.AppendLine("TBL_NOTAS_FATURAMENTO.DT_EMISSAO, TBL_NOTAS_FATURAMENTO.DT_EMISSAO, TBL_NOTAS_FATURAMENTO.DT_CADASTRO, ")
        ' The fixed text fills DS_REFERENTE for every entry created this way.
        SqlQuery.AppendLine(" TBL_NOTAS_FATURAMENTO.DT_ATUALIZACAO, 'Lancamento Automático Nota de Venda a Vista', ")
        SqlQuery.AppendLine("DS_OBS, NR_DOCUMENTO, TBL_NOTAS_FATURAMENTO_CONVERSAO.VL_CONVERTIDO AS VL_TOTAL, ")
        SqlQuery.AppendLine("TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO,")
        SqlQuery.AppendLine("TBL_NOTAS_FATURAMENTO_CONVERSAO.CD_MOEDA")
        SqlQuery.AppendLine("FROM TBL_NOTAS_FATURAMENTO")
        SqlQuery.AppendLine("WITH (NOLOCK)")
        SqlQuery.AppendLine("INNER JOIN TBL_EMPRESAS_FILIAIS")
        SqlQuery.AppendLine("WITH (NOLOCK)")
        SqlQuery.AppendLine("    ON TBL_NOTAS_FATURAMENTO.CD_FILIAL = TBL_EMPRESAS_FILIAIS.CD_FILIAL")
        SqlQuery.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO_ITENS")
        SqlQuery.AppendLine("WITH (NOLOCK)")
        SqlQuery.AppendLine("    ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO")
        SqlQuery.AppendLine("INNER JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO")
        SqlQuery.AppendLine("WITH (NOLOCK)")
        SqlQuery.AppendLine("    ON TBL_NOTAS_FATURAMENTO.CD_FORMA_PAGAMENTO = TBL_FINANCEIRO_FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO")
        SqlQuery.AppendLine("LEFT JOIN TBL_NOTAS_FATURAMENTO_CONVERSAO")
        SqlQuery.AppendLine("WITH (NOLOCK)")
        SqlQuery.AppendLine(vbTab & "ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_CONVERSAO.CD_LANCAMENTO ")
        ' codigoLancamento goes into the filter as given, without the Val conversion used in the
        ' other builder.
        SqlQuery.AppendLine($"WHERE TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = {codigoLancamento}")
        SqlQuery.AppendLine($"AND TBL_NOTAS_FATURAMENTO_CONVERSAO.CD_CONVERSAO = {codigoConversao}")

        Return SqlQuery.ToString()
    End Function
End Class
