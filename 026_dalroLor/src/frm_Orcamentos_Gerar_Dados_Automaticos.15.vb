' Posts an invoice's amounts as daily cash-account entries, and can also trigger accounting
' posting for them. The same code also appends redispatch-carrier details and a Simples Nacional
' ICMS credit note to invoice observations, and checks a payment method's type. Every procedure
' works through the shared connection CnBanco and reads form-level settings such as
' X_Gerar_Outras, X_Contabilizar, Ds_Tabela_Gerar_NF and Nr_Tributacao, so these must be set
' before the calls. Progress goes to frm_Principal's status bar, with DoEvents so it repaints.
' Exceptions are passed to Trata_Erros rather than rethrown, and numeric keys are forced through
' CLng before being concatenated into SQL.
Imports ADODB

Partial Public Class frm_Orcamentos_Gerar_Dados_Automaticos
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True when cash entries exist or were created, and False when filial configuration is
    ''' missing or any step throws. Product and service totals are handled one after the other on
    ''' the same recordset. Each insert is an INSERT ... SELECT from a view filtered by the invoice
    ''' key, so rows are written only for what that view returns.
    ''' </summary>
    Private Function Gera_Caixa(ByVal Vl_Total_NF As String, ByVal Vl_Total_Servicos As String, ByVal Cod_Filial As String, ByVal Cod_Lancamento_NF As String, ByVal Nr_Documento As String) As Boolean

        Try

            ' When X_Gerar_Outras is set, the method reports success without reading or writing
            ' anything.
            If X_Gerar_Outras Then
                Return True
            End If

            Dim Rst_Fatura As New ADODB.Recordset
            Dim SQL As String

            With Rst_Fatura
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Entries are linked to the invoice through CD_NOTA_FATURAMENTO. If any already
                ' exist, the method returns True at once, so calling it again for the same invoice
                ' does not create duplicates.
                SQL = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_NOTA_FATURAMENTO  = " & CLng(Cod_Lancamento_NF)
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Fatura, SQL)
                SQL = String.Empty
                If .RecordCount > 0 Then
                    .Close()
                    Rst_Fatura = Nothing
                    Return True
                End If

                If .RecordCount = 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Lançamento no Caixa."
                    Application.DoEvents()
                    ' The recordset is reused for the next query. It must be closed first (State 1
                    ' is adStateOpen in ADO) before Abrir_RecordSet opens it again.
                    If .State = 1 Then .Close()

                    SQL = "SELECT * FROM DBO.SEL_GERA_CAIXA_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & CLng(Cod_Lancamento_NF)
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Fatura, SQL)
                    SQL = String.Empty

                    If .RecordCount > 0 Then
                        ' A missing history code or cash account stops the method with a message
                        ' and False before anything is inserted. The service section below repeats
                        ' the same check.
                        If IsDBNull(.Fields("CD_HISTORICO").Value) Then
                            MsgBox("Código do Histórico Contábil de Recebimentos não Configurado." & vbCrLf & "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            .Close()
                            Rst_Fatura = Nothing
                            Return False
                        End If

                        If IsDBNull(.Fields("CD_CONTA_CORRENTE").Value) Then
                            MsgBox("Código da Conta Caixa de Recebimentos não Configurado." & vbCrLf & "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            .Close()
                            Rst_Fatura = Nothing
                            Return False
                        End If

                        ' When the view supplies a numeric credit account, the entry is booked to
                        ' that account for the view's VL_TOTAL. Otherwise it goes to
                        ' CD_CONTA_ENTRADA, and the amount comes from the parameters instead.
                        If IsNumeric(.Fields("CD_CONTA_CTB_CREDITO_ITEN").Value) Then
                            ' CD_NOTA_FATURAMENTO receives the view's CD_LANCAMENTO, which is the
                            ' link the duplicate check above looks for. Nr_Documento goes through
                            ' CLng, so a non-numeric document number throws and ends in the Catch
                            ' with False.
                            CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS(CD_ENTIDADE, CD_CONTA_ENTRADA,          " &
                                        "CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, DT_LANCAMENTO, " &
                                        "DT_CONTABIL, DT_CADASTRO, DT_ATUALIZACAO, DS_REFERENTE,                                  " &
                                        "DS_OBS, NR_DOCUMENTO, VL_ENTRADA, CD_NOTA_FATURAMENTO) SELECT " & vbTab & "    " & vbTab & vbTab & "                                           " &
                                        "CD_CLIENTE,  CD_CONTA_CTB_CREDITO_ITEN, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, " &
                                        "CD_HISTORICO, DT_EMISSAO,    DT_EMISSAO,  DT_CADASTRO, DT_ATUALIZACAO, " &
                                        "'Lancamento Automático Nota de Venda a Vista', DS_OBS, " & CLng(Nr_Documento) & ", " & "VL_TOTAL,   " &
                                        "CD_LANCAMENTO FROM DBO.SEL_GERA_CAIXA_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & CLng(Cod_Lancamento_NF))
                        Else
                            ' Vl_Total_NF minus Vl_Total_Servicos is computed from the string
                            ' parameters in the current culture, then given a dot decimal for SQL.
                            ' For example, "150,50" minus "50,00" gives 100.5, which prints as
                            ' "100,5" and is sent as "100.5". These two parameters are used only
                            ' in this branch.
                            CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS(CD_ENTIDADE, CD_CONTA_ENTRADA, " &
                                        "CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, DT_LANCAMENTO, " &
                                        "DT_CONTABIL, DT_CADASTRO, DT_ATUALIZACAO, DS_REFERENTE,                                  " &
                                        "DS_OBS, NR_DOCUMENTO,     VL_ENTRADA,                                                                      " &
                                        "CD_NOTA_FATURAMENTO) SELECT " & vbTab & "    " & vbTab & vbTab & "                                           " &
                                        "CD_CLIENTE,  CD_CONTA_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_USUARIO, " &
                                        "CD_USUARIOAT, CD_HISTORICO, DT_EMISSAO,    " &
                                        "DT_EMISSAO,  DT_CADASTRO, DT_ATUALIZACAO, " &
                                        "'Lancamento Automático Nota de Venda a Vista', DS_OBS, " & CLng(Nr_Documento) & ", " & Replace(Vl_Total_NF - Vl_Total_Servicos, ",", ".") & ", " &
                                        "CD_LANCAMENTO FROM DBO.SEL_GERA_CAIXA_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & CLng(Cod_Lancamento_NF))
                        End If

                        ' With X_Contabilizar on, every entry now linked to the invoice is re-read
                        ' and passed one by one to SP_CONTABIL_CONTABILIZAR, with the filial
                        ' converted by CLng and the other arguments fixed.
                        If X_Contabilizar = True Then

                            Dim Rst_Sel_Fatura As New Recordset

                            With Rst_Sel_Fatura

                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient

                                SQL = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_NOTA_FATURAMENTO = " & CLng(Cod_Lancamento_NF)
                                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Sel_Fatura, SQL)
                                SQL = String.Empty

                                If .RecordCount > 0 Then
                                    While .EOF = False
                                        frm_Principal.st_Status.Text = "Aguarde... Gerando Contabilizacao."
                                        Application.DoEvents()
                                        Dim Cod_Lancamento As Long = .Fields("CD_LANCAMENTO").Value
                                        CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & Cod_Lancamento & ", 3, " &
                                                       CLng(Cod_Filial) & ", 1, 1")
                                        Cod_Lancamento = Nothing
                                        .MoveNext()
                                    End While
                                End If

                                .Close()
                                Rst_Sel_Fatura = Nothing
                            End With
                        End If

                    End If

                    ' The service section runs whether or not the product view returned rows. It
                    ' needs the recordset closed for the same reason as before.
                    If .State = 1 Then .Close()

                    SQL = "SELECT * FROM DBO.SEL_GERA_CAIXA_NOTAS_FATURAMENTO_SERVICO_AVISTA WHERE CD_LANCAMENTO = " & CLng(Cod_Lancamento_NF)
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Fatura, SQL)
                    SQL = String.Empty

                    If .RecordCount > 0 Then
                        If IsDBNull(.Fields("CD_HISTORICO").Value) Then
                            MsgBox("Código do Histórico Contábil de Recebimentos não Configurado." & vbCrLf & "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            .Close()
                            Rst_Fatura = Nothing
                            Return False
                        End If

                        If IsDBNull(.Fields("CD_CONTA_CORRENTE").Value) Then
                            MsgBox("Código da Conta Caixa de Recebimentos não Configurado." & vbCrLf & "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            .Close()
                            Rst_Fatura = Nothing
                            Return False
                        End If

                        ' Unlike the product branch, the document number and amount here come from
                        ' the service view itself, not from the parameters.
                        CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS(CD_ENTIDADE, CD_CONTA_ENTRADA, " &
                                    "CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, DT_LANCAMENTO, " &
                                    "DT_CONTABIL, DT_CADASTRO, DT_ATUALIZACAO, DS_REFERENTE,                                 " &
                                    "DS_OBS, NR_DOCUMENTO, VL_ENTRADA, CD_NOTA_FATURAMENTO) SELECT " & vbTab & "    " & vbTab & vbTab & "                                           " &
                                    "CD_CLIENTE,  CD_CONTA_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, " &
                                    "CD_HISTORICO, DT_EMISSAO,    DT_EMISSAO,  DT_CADASTRO, DT_ATUALIZACAO, " &
                                    "'Lanc Automático NF Venda a Vista Servicos.', DS_OBS, NR_DOCUMENTO, VL_TOTAL,   " &
                                    "CD_LANCAMENTO FROM DBO.SEL_GERA_CAIXA_NOTAS_FATURAMENTO_SERVICO_AVISTA WHERE CD_LANCAMENTO = " & CLng(Cod_Lancamento_NF))

                        If X_Contabilizar = True Then
                            ' Only the identity returned by Busca_Identity for the entries table
                            ' is posted here. The product branch instead re-reads the entries
                            ' linked to the invoice.
                            Dim Rst_Sel_Fatura As Long = Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")
                            CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & Rst_Sel_Fatura & ", 3, " &
                                           CLng(Cod_Filial) & ", 1, 1")
                            Rst_Sel_Fatura = Nothing
                        End If

                    End If

                End If

                ' Reached on every path that did not exit early. The status bar is reset to
                ' "Pronto." only here, so the early returns leave the last "Aguarde..." message
                ' showing.
                .Close()

                Rst_Fatura = Nothing
                Rst_Fatura = Nothing

                frm_Principal.st_Status.Text = "Pronto."
                Return True

            End With

        Catch ex As Exception
            ' Any failure, including a non-numeric key rejected by CLng, is reported and turned
            ' into False. Inserts that ran before the failure are not undone here.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds a one-line description of the redispatch carrier and writes it into the DS_OBS column
    ''' of the row keyed by Cod_Lancamento_NF. The table and key column come from Ds_Tabela_Gerar_NF
    ''' and Ds_Campo_Gerar_NF.
    ''' </summary>
    Private Sub Atualiza_Observacoes_Transportador_Redespacho(ByVal Cod_Transportador_Redespacho As String, ByVal Ds_Observacao As String, ByVal Cod_Lancamento_NF As String)

        Try
            ' A non-numeric code, zero or a negative code means there is no redispatch carrier, so
            ' nothing is changed.
            If Not IsNumeric(Cod_Transportador_Redespacho) Then Exit Sub
            If Cod_Transportador_Redespacho <= 0 Then Exit Sub

            Dim Rst_Entidades As New ADODB.Recordset
            Dim Str_Transportador As String = ""
            Dim SQL As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador Redespacho."
            Application.DoEvents()

            With Rst_Entidades
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                SQL = "SELECT * FROM DBO.SEL_ENTIDADES WHERE (CD_ENTIDADE = " & CLng(Cod_Transportador_Redespacho) & ")"
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Entidades, SQL)
                SQL = String.Empty
                If .RecordCount > 0 Then

                    ' Each field is appended only when it is not null, so missing parts just drop
                    ' out. A complete record yields, for example, "Transportador Redespacho -
                    ' NAME,STREET, 10, CITY/UF, IE, CNPJ". There is no space after the first
                    ' comma, and the CNPJ has no trailing separator.
                    If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then Str_Transportador &= "Transportador Redespacho - " & .Fields("DS_ENTIDADE").Value & ","
                    If Not IsDBNull(.Fields("DS_ENDERECO").Value) Then Str_Transportador &= .Fields("DS_ENDERECO").Value & ", "
                    If Not IsDBNull(.Fields("NR_NUMERO").Value) Then Str_Transportador &= .Fields("NR_NUMERO").Value & ", "
                    If Not IsDBNull(.Fields("DS_CIDADE").Value) Then Str_Transportador &= .Fields("DS_CIDADE").Value & "/"
                    If Not IsDBNull(.Fields("DS_UF").Value) Then Str_Transportador &= .Fields("DS_UF").Value & ", "
                    If Not IsDBNull(.Fields("NR_IE").Value) Then Str_Transportador &= .Fields("NR_IE").Value & ", "
                    If Not IsDBNull(.Fields("NR_CPFCNPJ").Value) Then Str_Transportador &= .Fields("NR_CPFCNPJ").Value

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações do Lançamento."
                    Application.DoEvents()
                    ' The choice between replacing and appending is made from the Ds_Observacao
                    ' passed in, not from the stored DS_OBS. When appending, ISNULL keeps a null
                    ' column from making the whole result null, and a leading space separates the
                    ' new text. Apostrophes are doubled so the text stays inside the SQL literal.
                    If Trim(Ds_Observacao) = "" Then
                        CnBanco.Execute("UPDATE DBO." & Ds_Tabela_Gerar_NF & " SET DS_OBS = '" & Replace(Str_Transportador, "'", "''") & "' WHERE (" & Ds_Campo_Gerar_NF & " = " & CLng(Cod_Lancamento_NF) & ")")
                    Else
                        CnBanco.Execute("UPDATE DBO." & Ds_Tabela_Gerar_NF & " SET DS_OBS = ISNULL(DS_OBS, '') + ' " & Replace(Str_Transportador, "'", "''") & "' WHERE (" & Ds_Campo_Gerar_NF & " = " & CLng(Cod_Lancamento_NF) & ")")
                    End If

                End If

            End With
            ' The recordset is closed here even when no entity row was found.
            Rst_Entidades.Close()
            Rst_Entidades = Nothing
            Rst_Entidades = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the payment method's CD_TIPO_PAGAMENTO is 0, and False for any other
    ''' value. The function also returns False (the Boolean default) after an error, such as reading
    ''' the field when no row matched, which ends in the Catch.
    ''' </summary>
    Public Function Verifica_Forma_Pagamento(ByVal Cod_Forma_Pagamento As Long) As Boolean

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Parcelas."
            Application.DoEvents()

            Dim Rst_Formas_Pagamento As New Recordset
            Dim SQL As String

            With Rst_Formas_Pagamento
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                SQL = "SELECT CD_TIPO_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Formas_Pagamento, SQL)
                SQL = String.Empty

                If .Fields("CD_TIPO_PAGAMENTO").Value = 0 Then
                    .Close()
                    Return True
                End If

                .Close()
                Return False

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Adds the Simples Nacional ICMS credit sentence to an invoice's note. It also calls the
    ''' procedure that shares out the credit, then writes the note back to TBL_NOTAS_FATURAMENTO.
    ''' Observacao is passed ByVal, so the extended note reaches only the database, not the caller.
    ''' </summary>
    Private Sub Observacao_Simples_Nacional(ByVal Cod_Lancamento_NF As String, ByVal Observacao As String, ByVal Vl_Produtos As String, ByVal Vl_Total As String)

        ' Without a numeric invoice key nothing is done. Non-numeric product or total values are
        ' treated as 0, which makes the product check below skip the note.
        If Not IsNumeric(Cod_Lancamento_NF) Then Exit Sub
        If Not IsNumeric(Vl_Produtos) Then Vl_Produtos = 0
        If Not IsNumeric(Vl_Total) Then Vl_Total = 0

        Try
            ' If the note already contains the credit sentence, the method stops, so running it
            ' twice does not repeat the text.
            If Observacao.IndexOf("EMPRESA OPTANTE PELO SIMPLES NACIONAL PERMITE O APROVEITAMENTO DO CRÉDITO DE ICMS NO VALOR DE R$") >= 0 Then Exit Sub
            ' The note is added only when Nr_Tributacao is 3, the product value is positive and
            ' Pr_Credito_Simples_Nacional is positive.
            If Nr_Tributacao = 3 Then

                If Vl_Produtos > 0 Then
                    If Pr_Credito_Simples_Nacional > 0 Then
                        Dim Vl_Icms As String = ""
                        ' The base is chosen by Nr_Base_Simples_Nacional. "0" uses the invoice
                        ' total passed in. Any other value sums VL_TOTAL of the invoice items
                        ' whose DS_SITTRIBUTARIA is 101, 201 or 900.
                        Select Case Nr_Base_Simples_Nacional
                            Case "0"
                                Vl_Icms = Vl_Total
                            Case Else
                                frm_Principal.st_Status.Text = "Aguarde... Buscando Base de Cálculo Simples Nacional."
                                Application.DoEvents()
                                Vl_Icms = Sum_Campo_Tabela("VL_TOTAL", "TBL_NOTAS_FATURAMENTO_ITENS", "(DS_SITTRIBUTARIA = '101' OR DS_SITTRIBUTARIA = '201' OR DS_SITTRIBUTARIA = '900') AND (CD_LANCAMENTO = " & Cod_Lancamento_NF & ")")
                        End Select
                        ' A non-numeric sum (for example, when no items match) becomes "0", which
                        ' the next test skips.
                        If Not IsNumeric(Vl_Icms) Then Vl_Icms = "0"
                        If Vl_Icms > 0 Then
                            If Trim(Observacao) = "" Then
                                ' The credit is the base times the percentage over 100. For
                                ' example, 1000 at 1.25% gives 12.5, printed through "Standard"
                                ' with two decimals. The sentence starts the note when the note is
                                ' blank and is appended after a space otherwise.
                                Observacao = "EMPRESA OPTANTE PELO SIMPLES NACIONAL PERMITE O APROVEITAMENTO DO CRÉDITO DE ICMS NO VALOR DE R$ " & Format((Vl_Icms * (Pr_Credito_Simples_Nacional / 100)), "Standard") & "; CORRESPONDENTE À ALÍQUOTA DE " & Pr_Credito_Simples_Nacional & "%, NOS TERMOS DO ART. 23 DA LC 123/2006"
                            Else
                                Observacao &= " EMPRESA OPTANTE PELO SIMPLES NACIONAL PERMITE O APROVEITAMENTO DO CRÉDITO DE ICMS NO VALOR DE R$ " & Format((Vl_Icms * (Pr_Credito_Simples_Nacional / 100)), "Standard") & "; CORRESPONDENTE À ALÍQUOTA DE " & Pr_Credito_Simples_Nacional & "%, NOS TERMOS DO ART. 23 DA LC 123/2006"
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Observação Simples Nacional."
                            Application.DoEvents()
                            ' Each number is rounded to two decimals through "Standard", parsed
                            ' back to drop the thousands separator, and then given a dot decimal.
                            ' Under a comma-decimal culture, 1234.567 becomes "1.234,57", then
                            ' 1234.57, then "1234.57". Nr_Base_Simples_Nacional is passed as is.
                            ' The share-out runs before the note is written, so a failed share-out
                            ' leaves the invoice for a later run to complete.
                            CnBanco.Execute("SP_RATEIO_CREDITO_ICMS_SIMPLES_NACIONAL_NOTAS_FATURAMENTOS " & Cod_Lancamento_NF & ", " & Nr_Base_Simples_Nacional & ", " & Replace(CDbl(Format(CDbl(Pr_Credito_Simples_Nacional), "Standard").ToString), ",", ".") & ", " & Replace(CDbl(Format(CDbl(Vl_Icms), "Standard").ToString), ",", ".") & ", " & Replace(CDbl(Format((Vl_Icms * (Pr_Credito_Simples_Nacional / 100)), "Standard").ToString), ",", "."))
                            ' The note is written only after the share-out call succeeds. The
                            ' apostrophe doubling keeps user text inside the literal.
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = '" & Replace(Observacao, "'", "''") & "' WHERE CD_LANCAMENTO = " & Cod_Lancamento_NF)
                            ' GravarMD5 runs after the update, so it works on the row as it stands
                            ' with the new note.
                            Call GravarMD5(String.Format("CD_LANCAMENTO = {0}", Cod_Lancamento_NF), "TBL_NOTAS_FATURAMENTO", "")
                        End If
                    End If
                End If

            End If

        Catch ex As Exception
            ' Errors are reported and swallowed, so the caller cannot tell whether the note was
            ' written.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


End Class
