' Applies a customer's open advance balance to the receivable installments of the current billing
' note, reads the note's status, and removes the note's financial entries.
' Documento_Baixa_Adiantamento adds up the customer's advance entries and exits and takes their
' difference as the balance. When that balance is positive, the setting allows it, a receivable
' title exists for the note and the user agrees, it walks the title's installments inside a
' transaction. For each installment it inserts a payment row, runs the accounting procedure and
' records an advance exit, until the balance is used up. ExcluirFinanceiro runs the Mercos title
' exclusion before deleting the local financial entries, and reports any failure to its caller as
' False.
Imports System.Text.RegularExpressions
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Integracao.LinkDados
Imports Mivorio.Empresarial.IntegracaoFendaNor.FendaNor
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.IntegracaoMercosMobile
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports nMivorio.Comuns.Utilitarios.Enums
Imports Mivorio.Empresarial.Design.Telas.Views.Faturamento.Cadastros
Imports nMivorio.Utils.Extensions
Imports nMivorio.Tools

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both recordsets are closed in Finally, so every early Exit Sub and every exception leaves no
    ''' recordset open; the database writes are grouped between Transacao_Iniciar and
    ''' Transacao_Finalizar, and Transacao_Cancelar runs in Catch.
    ''' </summary>
    Private Sub Documento_Baixa_Adiantamento()

        ' ObjetoQuery runs both sum queries and then stays open on the entries result, because its
        ' current row supplies the bank account later; OBJETOQUERY1 holds the title's
        ' installments.
        Dim ObjetoQuery As ADODB.Recordset = Nothing
        Dim OBJETOQUERY1 As ADODB.Recordset = Nothing

        Try

            ' These amounts are typed As String but hold numbers, so arithmetic and comparisons on
            ' them depend on implicit conversion; assigning 0 stores "0".
            Dim Saldo_Adto_Cliente As String = 0
            Dim Valor_Entrada As String = 0
            Dim Valor_Saida As String = 0
            Dim Saldo_Para_Utilizacao As String = 0
            Dim Vl_Baixa_Adto As String = 0
            Dim Cd_Conta_Banco As String = ""
            'Verificar se existe Adiantamento do cliente.

            frm_Principal.st_Status.Text = "Aguarde... Verificando se o Cliente Atual tem Adiantamentos."
            ' DoEvents lets the status bar repaint before the blocking query runs.
            Application.DoEvents()
            ObjetoQuery = New ADODB.Recordset
            'Carregar o valor do adiantamento (Saidas) caso exista.
            OBJETOQUERY1 = New ADODB.Recordset
            Dim X_SQL As String = ""
            With ObjetoQuery
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseServer
                ' When this flag is clear, both sums are limited to the current branch. Otherwise
                ' they cover every branch of the company. Grouping by CD_CONTA_CORRENTE_SAIDA
                ' gives one row per exit account.
                If Variaveis.X_Exibir_Adiantamentos_Todas_Filiais = False Then
                    X_SQL = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, " &
                                  "CD_CONTA_CORRENTE_SAIDA " &
                             "FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                            "WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") " &
                              "AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") " &
                            "GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE " &
                           "HAVING CD_ENTIDADE = " & CLng(txt_Cliente.Text) & " AND X_ADTO_CLIENTE = 1 "
                Else
                    X_SQL = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, " &
                                  "CD_CONTA_CORRENTE_SAIDA " &
                             "FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                            "WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") " &
                            "GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE " &
                           "HAVING CD_ENTIDADE = " & CLng(txt_Cliente.Text) & " AND X_ADTO_CLIENTE = 1 "
                End If

                ' Runs the exits query on ObjetoQuery, which already has the connection and server
                ' cursor set above.
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, ObjetoQuery, X_SQL)
                X_SQL = String.Empty
                ' Every row is read, so when the grouping returns several accounts,
                ' the sums of all accounts are added.
                If .RecordCount > 0 Then
                    Do While .EOF = False
                        ' Example: two groups with exits of 150 and 50 give Valor_Saida = 0 + 150
                        ' + 50 = 200.
                        Valor_Saida = CDbl(Valor_Saida) + CDbl(.Fields("VL_SAIDA").Value)
                        .MoveNext()
                    Loop
                End If
                ' The exits result must be closed here because the same recordset object is opened
                ' again for the entries query.
                If .State = 1 Then .Close()
                'Carregar o valor do adiantamento (Entradas) caso exista.
                If Variaveis.X_Exibir_Adiantamentos_Todas_Filiais = False Then
                    X_SQL = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, " &
                                  "CD_CONTA_CORRENTE_SAIDA " &
                             "FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                            "WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") " &
                              "AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") " &
                            "GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE " &
                           "HAVING CD_ENTIDADE = " & CLng(txt_Cliente.Text) & " AND X_ADTO_CLIENTE = 1"
                Else
                    X_SQL = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, " &
                                  "CD_CONTA_CORRENTE_SAIDA " &
                             "FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                            "WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") " &
                            "GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE " &
                           "HAVING CD_ENTIDADE = " & CLng(txt_Cliente.Text) & " AND X_ADTO_CLIENTE = 1"
                End If

                ' Runs the entries query with the same filters and grouping as the exits query.
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, ObjetoQuery, X_SQL)
                X_SQL = String.Empty
                If .RecordCount > 0 Then
                    Do While .EOF = False
                        Valor_Entrada = CDbl(Valor_Entrada) + CDbl(.Fields("VL_ENTRADA").Value)
                        .MoveNext()
                    Loop
                    ' Rewinds to the first group so the bank account can be read from it later;
                    ' the recordset is left open for that reason, so the account used is the first
                    ' group's CD_CONTA_CORRENTE_SAIDA.
                    .MoveFirst()
                End If

                'Calculo do Saldo de Adiantamento.
                Saldo_Adto_Cliente = Valor_Entrada - Valor_Saida
                ' Example: entries 500 minus exits 200 give 300, formatted under the "Standard"
                ' pattern with two decimals and the current culture's separators.
                Saldo_Adto_Cliente = Format(Saldo_Adto_Cliente, "Standard")
                ' If the formatted text cannot be read back as a number, the balance becomes zero
                ' and the advance step below is skipped.
                If Not IsNumeric(Saldo_Adto_Cliente) Then
                    Saldo_Adto_Cliente = "0"
                End If

                'Função para dar Baixa no Adiantamento do Cliente.
                If Saldo_Adto_Cliente <> 0 AndAlso Saldo_Adto_Cliente > 0 _
                AndAlso Variaveis.X_Permitir_Baixar_Adto = True Then

                    ' Only a receivable title whose CD_NOTA_FATURAMENTO matches this note can
                    ' receive the advance.
                    frm_Principal.st_Status.Text = "Aguarde ... Buscando Lançamento CR."
                    Application.DoEvents()
                    ' When no title is found the result is not numeric and the whole step ends
                    ' without any message.
                    Dim Lancamento_Carrega As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER", "CD_NOTA_FATURAMENTO = " & CLng(lbl_Cod.Text), "", "")
                    If IsNumeric(Lancamento_Carrega) Then
                        ' DefaultButton2 makes No the default, so pressing Enter does not use the
                        ' advance.
                        If MsgBox("Atenção! O Cliente Atual Possui Adiantamento em Aberto." &
                              vbNewLine & "Saldo de Adiantamentos em Aberto: " &
                              Saldo_Adto_Cliente & vbNewLine & "Deseja usar o Saldo de Adiantamento?", CType(MsgBoxStyle.YesNo +
                                MsgBoxStyle.Question +
                                MsgBoxStyle.DefaultButton2, Microsoft.VisualBasic.MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.Yes Then

                            'Carregar a Conta Bancária na qual foi Baixado o adiantamento para Baixar o Título CR.
                            Cd_Conta_Banco = .Fields("CD_CONTA_CORRENTE_SAIDA").Value

                            ' The accounting account and history code are both filled in below and
                            ' are needed by every payment row.
                            Dim Conta_Contabil_Carrega As String = ""
                            Dim Cd_Historico_Aplicar As String = ""

                            frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                            Application.DoEvents()
                            'Carrregar os dados da Parcela do Titulo CR.
                            With OBJETOQUERY1
                                .ActiveConnection = ConexaoBd.CnBanco
                                .CursorLocation = ADODB.CursorLocationEnum.adUseServer
                                ' Loads every installment of the title found above, with its
                                ' number and value.
                                X_SQL = "SELECT NR_PARCELA, VL_PARCELA" & " " &
                                           "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS" & " " &
                                        "WHERE CD_LANCAMENTO = " & Lancamento_Carrega
                                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, OBJETOQUERY1, X_SQL)
                                X_SQL = String.Empty
                                ' With no installments nothing is prepared here, and the loop
                                ' below does not run because the recordset is already at EOF.
                                If .RecordCount > 0 Then

                                    'Carregar a Conta Contábil de Adiantamento, cadastrada na Entidade.
                                    Conta_Contabil_Carrega = Busca_Conta_Contabil()
                                    ' Without a numeric accounting account for the entity,
                                    ' Vl_Baixa_Adto stays "0", so the loop below exits on its
                                    ' first row and the transaction commits without inserts.
                                    If IsNumeric(Conta_Contabil_Carrega) Then
                                        ' The whole positive balance becomes the amount still to
                                        ' be applied across the installments.
                                        Vl_Baixa_Adto = CDbl(Saldo_Adto_Cliente)

                                        'Carregar o Código do Histórico para baixar o Adiantamento.
                                        Dim DS As New DataSet
                                        ' The branch configuration supplies the history code that
                                        ' is used for advance payments.
                                        DS = Get_Configuracoes_Filial()
                                        If DS.Tables.Count > 0 AndAlso DS.Tables(0).Rows.Count > 0 AndAlso
                                           IsNumeric(DS.Tables(0).Rows(0)("CD_HISTORICO_ADIANTAMENTO_CLIENTE").ToString()) Then
                                            Cd_Historico_Aplicar = DS.Tables(0).Rows(0)("CD_HISTORICO_ADIANTAMENTO_CLIENTE").ToString()
                                        End If

                                        ' When the branch has no history configured, the user is
                                        ' warned and a code is taken from TBL_CONTABIL_HISTORICO
                                        ' using only the condition CD_HISTORICO > 0.
                                        If Not IsNumeric(Cd_Historico_Aplicar) Then
                                            MsgBox("Histórico de Adiantamentos não Configurado!" &
                                                   vbNewLine & "Verifique o Cadastro de Filiais." &
                                                   vbNewLine & "[Menu / Gerenciador Empresa / Cadastro de Filiais].",
                                            MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                            frm_Principal.st_Status.Text = "Aguarde ... Buscando Código do Histórico."
                                            Application.DoEvents()
                                            Cd_Historico_Aplicar = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                                                                            "CD_HISTORICO", "TBL_CONTABIL_HISTORICO", "CD_HISTORICO > 0", "", "")

                                        End If
                                    Else
                                        MsgBox("Saldo de Adiantamento não pode ser Utilizado!" &
                                               vbNewLine & "Entidade não Possui Nenhuma Conta Contábil Vinculada.",
                                        MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                    End If
                                End If

                                ' If the transaction cannot start the method leaves here, and
                                ' Finally still closes both recordsets.
                                If Transacao_Iniciar(Me) = False Then Exit Sub
                                Do While .EOF = False

                                    ' Stops once the balance is used up, so later installments get
                                    ' no payment rows.
                                    If Vl_Baixa_Adto > 0 Then

                                        frm_Principal.st_Status.Text = "Aguarde ... Gerando Baixa Título/Adiantamento."
                                        Application.DoEvents()
                                        ' Chooses the amount for this installment: when the
                                        ' remaining balance exceeds its value, the installment is
                                        ' paid in full; otherwise only the remaining balance is
                                        ' applied. Example: balance 500 and installments 300 and
                                        ' 400 give payments of 300 and then 200, and the loop
                                        ' stops at the next row.
                                        If CDbl(Vl_Baixa_Adto) > CDbl(OBJETOQUERY1.Fields("VL_PARCELA").Value) Then

                                            ' Valor_Saida is reused here as the amount of this
                                            ' installment's payment.
                                            Valor_Saida = OBJETOQUERY1.Fields("VL_PARCELA").Value

                                            ' Inserts the payment row with item 1, currency 1,
                                            ' origin 37 and the note's emission date as payment
                                            ' date; the decimal comma of the amount is replaced by
                                            ' a dot so the SQL literal parses.
                                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS(" &
                                          "    CD_LANCAMENTO,             NR_PARCELA,                                  CD_ITEM, " &
                                          "CD_EMPRESA,             CD_HISTORICO,          CD_CONTA_CORRENTE,      CD_MOEDA, " &
                                          "CD_CONTA_CONTABIL,     CD_USUARIO,             CD_USUARIOAT,       DT_PAGAMENTO, " &
                                          "                                                                        CD_ORIGEM_DADOS, DT_CADASTRO, " &
                                          "DT_ATUALIZACAO, VL_PAGAMENTO)" & vbNewLine &
                                      "VALUES                                                (" & Lancamento_Carrega & ", " &
                                                .Fields("NR_PARCELA").Value & ", 1,   " & Variaveis.Codigo_Empresa & ", " & Cd_Historico_Aplicar & ", " &
                                   Cd_Conta_Banco & ", 1,    " & Conta_Contabil_Carrega & ", " & Variaveis.Codigo_Usuario & ", " &
                             Variaveis.Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "', 102), " &
                             "37,              GETDATE(),   GETDATE(),  " & Replace(CDbl(Valor_Saida), ",", ".") & ")")

                                            'Executar a Baixa do Título CR.
                                            ConexaoBd.CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & CLng(lbl_Cod.Text) & ", 9, " & CLng(ed_Filial.Text) & ", " & .Fields("NR_PARCELA").Value & ", 1")
                                            ' After the title payment is accounted for, an exit of
                                            ' the same amount is written to the customer's
                                            ' advances, and this lowers the balance the next time
                                            ' the sums are run.
                                            frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                                            Application.DoEvents()
                                            'Código para Baixar o Adiantamento.
                                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(" &
                                          "    CD_ENTIDADE,             CD_ITEM, NR_PARCELA, " &
                                          "                                    CD_CONTA_CORRENTE_ENTRADA,  CD_CONTA_CORRENTE_SAIDA,    CD_EMPRESA, " &
                                          "           CD_FILIAL,             VL_SAIDA, " &
                                          "                                 DT_LANCAMENTO, " &
                                          "                                                       CD_LCTO_CR,             DS_REFERENTE, " &
                                          "                                         X_ADTO_CLIENTE)" &
                                          "VALUES                                     (" & CLng(txt_Cliente.Text) & ", 1 ,  " & .Fields("NR_PARCELA").Value & "," & Cd_Conta_Banco & ", " &
                                          Cd_Conta_Banco & ", " & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", " & Replace(CDbl(Valor_Saida), ",", ".") & ", " &
                                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "', 102), " & Lancamento_Carrega & ", 'BAIXA DO ADTO NA NF NR.:" & Replace(ed_Documento.Text, "'", "''") & "', 1)")

                                        Else

                                            ' The remaining balance is smaller than or equal to
                                            ' the installment, so the installment is only partly
                                            ' or exactly paid by it.
                                            Valor_Saida = CDbl(Vl_Baixa_Adto)

                                            ' The row has the same columns and constants as in the
                                            ' full-payment case; only the amount differs.
                                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS(" &
                                          "    CD_LANCAMENTO,             NR_PARCELA,                                  CD_ITEM, " &
                                          "CD_EMPRESA,             CD_HISTORICO,          CD_CONTA_CORRENTE,      CD_MOEDA, " &
                                          "CD_CONTA_CONTABIL,     CD_USUARIO,             CD_USUARIOAT,       DT_PAGAMENTO, " &
                                          "                                                                        CD_ORIGEM_DADOS, DT_CADASTRO, " &
                                          "DT_ATUALIZACAO, VL_PAGAMENTO)" & vbNewLine &
                                      "VALUES                                                (" & Lancamento_Carrega & ", " &
                                                .Fields("NR_PARCELA").Value & ", 1,   " & Variaveis.Codigo_Empresa & ", " & Cd_Historico_Aplicar & ", " &
                                   Cd_Conta_Banco & ", 1,    " & Conta_Contabil_Carrega & ", " & Variaveis.Codigo_Usuario & ", " &
                             Variaveis.Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "', 102), " &
                             "37,              GETDATE(),   GETDATE(),  " & Replace(CDbl(Valor_Saida), ",", ".") & ")")

                                            'Executar a Baixa do Título CR.
                                            ConexaoBd.CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & CLng(lbl_Cod.Text) & ", 9, " & CLng(ed_Filial.Text) & ", " & .Fields("NR_PARCELA").Value & ", 1")

                                            ' Records the matching advance exit, which refers to
                                            ' the receivable title and the document number; single
                                            ' quotes in that number are doubled so the text
                                            ' literal stays valid.
                                            frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                                            Application.DoEvents()
                                            'Código para Baixar o Adiantamento.
                                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(" &
                                                "    CD_ENTIDADE,             CD_ITEM, NR_PARCELA, " &
                                                "                                    CD_CONTA_CORRENTE_ENTRADA,  CD_CONTA_CORRENTE_SAIDA,    CD_EMPRESA, " &
                                                "           CD_FILIAL,             VL_SAIDA, " &
                                                "                                 DT_LANCAMENTO, " &
                                                "                                                       CD_LCTO_CR,             DS_REFERENTE, " &
                                                "                                         X_ADTO_CLIENTE)" &
                                                "VALUES                                     (" & CLng(txt_Cliente.Text) & ", 1,   " & .Fields("NR_PARCELA").Value & "," & Cd_Conta_Banco & ", " &
                                                Cd_Conta_Banco & ", " & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", " & Replace(CDbl(Valor_Saida), ",", ".") & ", " &
                                                "CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "', 102), " & Lancamento_Carrega & ", 'BAIXA DO ADTO NA NF NR.:" & Replace(ed_Documento.Text, "'", "''") & "', 1)")
                                        End If

                                        ' Example: 500 minus 300 leaves 200 for the next
                                        ' installment; in the partial case the result is 0 and the
                                        ' next iteration exits.
                                        Vl_Baixa_Adto -= Valor_Saida

                                    Else
                                        ' Exit Do leaves the loop but not the method, so the
                                        ' transaction below is still finalized.
                                        Exit Do

                                    End If
                                    ' Advances to the next installment; when the last one is
                                    ' passed EOF ends the loop even if some balance remains.
                                    OBJETOQUERY1.MoveNext()
                                Loop
                                ' Commits the payment rows and advance exits together; if
                                ' finalizing fails the method leaves and Finally closes the
                                ' recordsets.
                                If Transacao_Finalizar(Me) = False Then Exit Sub
                            End With

                            ' Closes the installments recordset and sets it to Nothing, so the
                            ' check in Finally skips it.
                            If OBJETOQUERY1.State = 1 Then OBJETOQUERY1.Close()
                            OBJETOQUERY1 = Nothing
                        End If
                    End If

                End If
            End With

            'Fechar o ObjetoQuery.
            If ObjetoQuery.State = 1 Then ObjetoQuery.Close()
            ' Setting the reference to Nothing makes the Finally check skip this recordset as
            ' well.
            ObjetoQuery = Nothing

        Catch ex As Exception
            ' Any exception, including one raised before the transaction began, calls
            ' Transacao_Cancelar before the error is reported.
            Call Transacao_Cancelar(Me)
            ' The error text is extended with this method's name so the report shows where it
            ' happened.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Runs on every exit path; the Nothing checks cover references already released or
            ' never created.
            If OBJETOQUERY1 IsNot Nothing AndAlso OBJETOQUERY1.State = 1 Then OBJETOQUERY1.Close()
            If ObjetoQuery IsNot Nothing AndAlso ObjetoQuery.State = 1 Then ObjetoQuery.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Reads the note's CD_STATUS by its lancamento code and converts it to EStatusLancamento,
    ''' passing NaoBaixado as the fallback for the conversion.
    ''' </summary>
    Private Function ConsultarStatusLancamentoDocumento() As EStatusLancamento
        Try
            ' lbl_Cod.Text is placed directly into the filter, so a non-numeric code makes the
            ' lookup fail and control passes to the Catch.
            Return Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text, "", "").ToInt().ToEnum(Of EStatusLancamento)(EStatusLancamento.NaoBaixado).Value
        Catch ex As Exception
            ' The error is logged with the method and form names and then rethrown, so the caller
            ' still decides how to go on.
            TratarException(ex, Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when both the Mercos exclusion and the local deletion finish without an
    ''' exception; every failure is shown to the user and turned into False.
    ''' </summary>
    Private Function ExcluirFinanceiro() As Boolean
        Try

            ' The external titles are excluded first, so a failure there returns False before any
            ' local financial entry is deleted.
            IntegrarExcluirTitulosIntegracaoMercos()

            ' The service is built from the shared repository instance and the note code,
            ' converted with CInt.
            Dim financeiroNf As FinanceiroNotaFiscalServico = New FinanceiroNotaFiscalServico(RepositorioBaseEmpresarial.ObterInstancia, CInt(lbl_Cod.Text))

            financeiroNf.ExcluirLancamentosFinanceiro()

            Return True
        Catch ex As TituloBaixadoExcecao
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Mivorio Empresarial")
            Return False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
            ' For any other exception the status bar shows the "already settled" text after the
            ' exception's own message.
            frm_Principal.st_Status.Text = "Titulo Já Baixado pelo Financeiro."
            Return False
        End Try
    End Function

End Class
