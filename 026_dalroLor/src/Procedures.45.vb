' Helpers for a customer's open advances, value rounding, batch expiry checks and the bookkeeping
' of invoice series and document numbers in TBL_LANCAMENTOS_SERIE. The routines share the open
' CnBanco connection, the frm_Principal status bar and the company, branch and user codes held in
' the module. Text values placed into SQL pass through Literal_Sql_Texto. Writes that need a
' transaction open their own ADO Connection with CnBanco's connection string. The series routines
' store, search and display a launch under CD_LANCAMENTO when the origin is "NFV" and under
' CD_NOTA otherwise. Each public routine catches its errors and passes them to Trata_Erros instead
' of rethrowing.
Imports System.Reflection
Imports ADODB

Partial Module Procedures

    ''' <summary>
    ''' Warns only when advances received exceed advances used. With
    ''' X_Exibir_Adiantamentos_Todas_Filiais False, both queries also filter by Codigo_Filial;
    ''' otherwise they filter by company only.
    ''' </summary>
    Public Sub Verifica_Valor_Adiantamento(ByVal Cod_Cliente As Integer)

        Try

            ' The running totals are held as strings; CDbl turns them back into numbers on each
            ' step, and VB converts the result back to text.
            Dim Vl_Saida As String = 0
            Dim Vl_Entrada As String = 0
            Dim Saldo_Adto As String = 0

            ' ATUALIZA A BARRA DE STATUS
            frm_Principal.st_Status.Text = "Aguarde... Verificando se o Cliente Atual tem Adiantamentos."
            ' DoEvents lets the status bar repaint before the blocking database queries run.
            Application.DoEvents()

            Dim Rst_Adiantamento As New RecordSet

            ' MONTA O SLQ DE PESQUISA
            Dim Sql As String = ""
            With Rst_Adiantamento

                ' CONFIGURA O RECORDSET
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' PESQUISA SE O CLIENTE ATUAL POSSUI ADIANTAMENTO
                If X_Exibir_Adiantamentos_Todas_Filiais = False Then
                    ' The GROUP BY splits the sums per CD_CONTA_CORRENTE_SAIDA, and HAVING keeps
                    ' only this customer's rows with X_ADTO_CLIENTE = 1, so the result can have
                    ' several rows, one per account.
                    Sql = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_SAIDA" & _
                                    " FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS" & _
                                    " WHERE (CD_EMPRESA = " & Codigo_Empresa & ")" & _
                                    " AND (CD_FILIAL = " & Codigo_Filial & ")" & _
                                    " GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE" & _
                                    " HAVING CD_ENTIDADE = " & Cod_Cliente & " AND X_ADTO_CLIENTE = 1 "
                Else
                    Sql = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_SAIDA" & _
                                    " FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS" & _
                                    " WHERE (CD_EMPRESA = " & Codigo_Empresa & ")" & _
                                    " GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE" & _
                                    " HAVING CD_ENTIDADE = " & Cod_Cliente & " AND X_ADTO_CLIENTE = 1 "
                End If

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, Rst_Adiantamento, Sql)
                ' The SQL text is cleared after the open so the same variable can hold the next
                ' query.
                Sql = String.Empty
                Do While Not .EOF
                    ' The sums of all rows are added. With no rows, Vl_Saida stays 0.
                    Vl_Saida = CDbl(Vl_Saida) + CDbl(.Fields("VL_SAIDA").Value)
                    .MoveNext()
                Loop

                ' The recordset object is reused for the second query, so it must be closed before
                ' Abrir_RecordSet opens it again.
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                If X_Exibir_Adiantamentos_Todas_Filiais = False Then
                    ' Same grouping and filters as the first query, but it sums VL_ENTRADA, so
                    ' both totals cover the same set of rows.
                    Sql = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_SAIDA" & _
                                    " FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS" & _
                                    " WHERE (CD_EMPRESA = " & Codigo_Empresa & ")" & _
                                    " AND (CD_FILIAL = " & Codigo_Filial & ")" & _
                                    " GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE" & _
                                    " HAVING CD_ENTIDADE = " & Cod_Cliente & " AND X_ADTO_CLIENTE = 1"
                Else
                    Sql = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_SAIDA" & _
                                    " FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS" & _
                                    " WHERE (CD_EMPRESA = " & Codigo_Empresa & ")" & _
                                    " GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE" & _
                                    " HAVING CD_ENTIDADE = " & Cod_Cliente & " AND X_ADTO_CLIENTE = 1"
                End If

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, Rst_Adiantamento, Sql)
                Sql = String.Empty
                Do While Not .EOF
                    Vl_Entrada = CDbl(Vl_Entrada) + CDbl(.Fields("VL_ENTRADA").Value)
                    .MoveNext()
                Loop

                ' Example: received groups of 500 and 300 and used groups totalling 200 give 800 -
                ' 200 = 600.
                Saldo_Adto = Vl_Entrada - Vl_Saida
                ' The "Standard" format gives two decimals with group separators, so 600 becomes
                ' "600.00", and that text is what the message shows.
                Saldo_Adto = Format(Saldo_Adto, "Standard")
                If Not IsNumeric(Saldo_Adto) Then Saldo_Adto = "0"

                ' A zero or negative balance shows nothing; only a positive one produces the
                ' warning.
                If Saldo_Adto <> 0 Then
                    If Saldo_Adto > 0 Then
                        MsgBox("Atenção!" & vbCrLf & vbCrLf & _
                                "O Cliente Atual Possui Adiantamento em Aberto." & vbCrLf & _
                                "Saldo de Adiantamentos em Aberto R$: " & Saldo_Adto, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If
                End If

                ' This closes the second recordset; the first was already closed before the
                ' reopen.
                If Rst_Adiantamento.State = ObjectStateEnum.adStateOpen Then Rst_Adiantamento.Close()
            End With
            Rst_Adiantamento = Nothing

            ' ATUALIZA A BARRA DE STATUS
            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Wraps a value in single quotes and doubles any quote inside it, so O'Brien becomes
    ''' 'O''Brien' in the SQL text.
    ''' </summary>
    Private Function Literal_Sql_Texto(ByVal Valor As String) As String
        Return "'" & Replace(Valor, "'", "''") & "'"
    End Function

    ''' <summary>
    ''' Comando picks the decimal places: 1 gives 3, 2 gives 2, 3 gives 1 and 4 gives 0. Any other
    ''' value returns Valor unchanged. Math.Round without a MidpointRounding argument rounds halves
    ''' to even, so with Comando 4 a value of 2.5 gives 2 and 3.5 gives 4.
    ''' </summary>
    Public Function Arredonda_Valor(ByVal Valor As Double, ByVal Comando As Integer) As Double
        Try
            Select Case Comando
                Case 1
                    Valor = Math.Round(Valor, 3)
                Case 2
                    Valor = Math.Round(Valor, 2)
                Case 3
                    Valor = Math.Round(Valor, 1)
                Case 4
                    Valor = Math.Round(Valor, 0)
            End Select

            Return Valor

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return Valor
        End Try
    End Function

    ''' <summary>
    ''' Returns True and shows a warning only when the batch has X_VALIDAR_DT_VENCIMENTO set and its
    ''' DT_VENCIMENTO is earlier than the value from Busca_DataHora_Servidor(1). A batch without the
    ''' flag returns False without reading the date, and an error also returns False.
    ''' </summary>
    Public Function Verifica_Lote_Vencido(ByVal Cd_Lote As String) As Boolean
        Try

            If Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, "", "X_VALIDAR_DT_VENCIMENTO", "TBL_LOTES", "CD_LOTE = " & Literal_Sql_Texto(Cd_Lote), "", "") Then

                ' The comparison is strictly less than, so a due date equal to the returned server
                ' value does not count as expired.
                If CDate(Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, "", "DT_VENCIMENTO", "TBL_LOTES", "CD_LOTE = " & Literal_Sql_Texto(Cd_Lote), "", "")) < Busca_DataHora_Servidor(1) Then
                    MsgBox("Lote Informado Está Vencido.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Return True
                End If

                Return False
            End If

            Return False

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stores Documento as NR_ULTIMA_NOTA for the given series, company and branch. It runs inside
    ''' its own transaction on a separate connection.
    ''' </summary>
    Public Sub Gravar_Serie_Atualizada(ByVal Serie As String, ByVal Documento As String,
                                       ByVal Lancamento As String, ByVal CodEmpresa As String,
                                       ByVal CodFilial As String)
        Dim Rst_Salvar_Serie As New Connection

        Try

            ' FAZ A CONEXÃO COM O BANCO DE DADOS
            Rst_Salvar_Serie.ConnectionString = CnBanco.ConnectionString
            Rst_Salvar_Serie.Open()
            Rst_Salvar_Serie.BeginTrans()
            ' All four values go in as quoted text, including the company and branch codes.
            Rst_Salvar_Serie.Execute("UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SET NR_ULTIMA_NOTA = " & Literal_Sql_Texto(Documento) & " WHERE (CD_SERIE = " & Literal_Sql_Texto(Serie) & ") AND (CD_EMPRESA = " & Literal_Sql_Texto(CodEmpresa) & ") AND (CD_FILIAL = " & Literal_Sql_Texto(CodFilial) & ")")

            Rst_Salvar_Serie.CommitTrans()
            Rst_Salvar_Serie.Close()
            Rst_Salvar_Serie = Nothing

        Catch Ex As Exception
            ' CommitTrans is not reached on this path. The inner Try ignores a failure of Close,
            ' so the original error is still the one reported.
            Try
                Rst_Salvar_Serie.Close()
                Rst_Salvar_Serie = Nothing
            Catch
            End Try
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one TBL_LANCAMENTOS_SERIE row that ties a series and document number to a launch,
    ''' together with the current user code and the computer name.
    ''' </summary>
    Public Sub Gravar_Lancamento_Serie(ByVal Serie As String, ByVal Documento As String, ByVal Origem As String,
                                        ByVal Lancamento As String, ByVal CodEmpresa As String,
                                        ByVal CodFilial As String)
        Dim Rst_Salvar_Serie As New Connection

        Try
            ' FAZ A CONEXÃO COM O BANCO DE DADOS
            Rst_Salvar_Serie.ConnectionString = CnBanco.ConnectionString
            Rst_Salvar_Serie.Open()
            Rst_Salvar_Serie.BeginTrans()
            ' With "NFV" the launch code goes into CD_LANCAMENTO. Any other origin puts it into
            ' CD_NOTA, which is the same column split that Busca_Duplicidade_Lancamento_Serie and
            ' Exibe_Duplicidade_Lancamento_Serie read back.
            If Origem = "NFV" Then
                Rst_Salvar_Serie.Execute(" INSERT INTO dbo.TBL_LANCAMENTOS_SERIE" & _
                                         " (   CD_EMPRESA,          CD_FILIAL,         CD_SERIE,     NR_DOCUMENTO,     CD_LANCAMENTO,       CD_USUARIO ,           DS_TERMINAL) " & _
                                         " VALUES                        (        " & Literal_Sql_Texto(CodEmpresa) & ", " & Literal_Sql_Texto(CodFilial) & " , " & Literal_Sql_Texto(Serie) & "," & Literal_Sql_Texto(Documento) & ", " & Literal_Sql_Texto(Lancamento) & ", " & Codigo_Usuario & ", '" & My.Computer.Name & "' )")
            Else
                Rst_Salvar_Serie.Execute(" INSERT INTO dbo.TBL_LANCAMENTOS_SERIE" & _
                                         " (   CD_EMPRESA,          CD_FILIAL,          CD_SERIE,     NR_DOCUMENTO,     CD_NOTA,       CD_USUARIO ,           DS_TERMINAL) " & _
                                         " VALUES                              (  " & Literal_Sql_Texto(CodEmpresa) & ", " & Literal_Sql_Texto(CodFilial) & " , " & Literal_Sql_Texto(Serie) & "," & Literal_Sql_Texto(Documento) & ", " & Literal_Sql_Texto(Lancamento) & ", " & Codigo_Usuario & ", '" & My.Computer.Name & "' )")
            End If


            Rst_Salvar_Serie.CommitTrans()
            Rst_Salvar_Serie.Close()
            Rst_Salvar_Serie = Nothing

        Catch Ex As Exception
            Try
                Rst_Salvar_Serie.Close()
                Rst_Salvar_Serie = Nothing
            Catch
            End Try
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when a conflict exists. It makes two checks in order and runs the second only
    ''' when the first finds nothing. If an error occurs, Trata_Erros is called and the function
    ''' falls through with the Boolean default, False.
    ''' </summary>
    Public Function Busca_Duplicidade_Lancamento_Serie(ByVal Serie As String, ByVal Documento As String, ByVal Origem As String, ByVal Lancamento As String, ByVal CodEmpresa As String, ByVal CodFilial As String) As Boolean

        Try
            ' CONSULTA O BANCO DE DADOS...
            Dim SQL As String = ""
            Dim Rst_FilialSerieNota As New RecordSet
            ' The initial True is overwritten on every path below.
            Dim Existe As Boolean = True

            frm_Principal.st_Status.Text = "Aguarde... Verificando Duplicidade do Número de Documento por lançamento."
            Application.DoEvents()

            With Rst_FilialSerieNota

                ' CONFIGURA O RECORDSET
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                Select Case Origem
                    Case "NFV"
                        ' The first check counts rows for the same launch ("NFV" via
                        ' CD_LANCAMENTO, "NFO" via CD_NOTA) that carry a different document
                        ' number. Example: launch 10 already recorded with document 100, checked
                        ' now with document 101, gives a count of 1.
                        SQL = " SELECT COUNT(*) AS QTD FROM DBO.TBL_LANCAMENTOS_SERIE " & _
                                " WHERE CD_EMPRESA = " & Literal_Sql_Texto(CodEmpresa) & " AND CD_FILIAL = " & Literal_Sql_Texto(CodFilial) & " AND CD_LANCAMENTO = " & Literal_Sql_Texto(Lancamento) & _
                                " AND NR_DOCUMENTO <> " & Literal_Sql_Texto(Documento)
                    Case "NFO"
                        SQL = " SELECT COUNT(*) AS QTD FROM DBO.TBL_LANCAMENTOS_SERIE " & _
                                " WHERE CD_EMPRESA = " & Literal_Sql_Texto(CodEmpresa) & " AND CD_FILIAL = " & Literal_Sql_Texto(CodFilial) & " AND CD_NOTA = " & Literal_Sql_Texto(Lancamento) & _
                                " AND NR_DOCUMENTO <> " & Literal_Sql_Texto(Documento)
                End Select

                Abrir_RecordSet_SemNoLOCK(MethodBase.GetCurrentMethod().Name, "", 0, Rst_FilialSerieNota, SQL)
                SQL = String.Empty

                ' COUNT(*) always returns one row, so the RecordCount check only guards against an
                ' empty result; the decision rests on QTD.
                If .RecordCount > 0 Then
                    If CDbl(.Fields("QTD").Value) > 0 Then
                        Existe = True
                    Else
                        Existe = False
                    End If
                Else
                    Existe = False
                End If

                .Close()

            End With


            ' The second check runs only when the launch is not yet tied to another number.
            If Not Existe Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando Duplicidade do Número de Documento."
                Application.DoEvents()
                With Rst_FilialSerieNota

                    ' CONFIGURA O RECORDSET
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    If .State = ObjectStateEnum.adStateOpen Then .Close()

                    ' The second check looks for another launch already holding this series and
                    ' document. SQL comparisons with NULL are unknown, so a row whose CD_NOTA is
                    ' NULL and whose CD_LANCAMENTO equals Lancamento is not counted, while a row
                    ' for a different launch is counted.
                    SQL = " SELECT COUNT(*) AS QTD FROM  DBO.TBL_LANCAMENTOS_SERIE " & _
                        "WHERE CD_EMPRESA = " & Literal_Sql_Texto(CodEmpresa) & "  AND CD_FILIAL = " & Literal_Sql_Texto(CodFilial) & " AND CD_SERIE =  " & Literal_Sql_Texto(Serie) & _
                        " AND NR_DOCUMENTO = " & Literal_Sql_Texto(Documento) & " AND (CD_LANCAMENTO <>  " & Literal_Sql_Texto(Lancamento) & " OR CD_NOTA <> " & Literal_Sql_Texto(Lancamento) & " )"

                    Abrir_RecordSet_SemNoLOCK(MethodBase.GetCurrentMethod().Name, "", 0, Rst_FilialSerieNota, SQL)
                    SQL = String.Empty

                    If .RecordCount > 0 Then
                        If CDbl(.Fields("QTD").Value) > 0 Then
                            Existe = True
                        Else
                            Existe = False
                        End If
                    Else
                        Existe = False
                    End If

                    .Close()

                End With
            End If
            Rst_FilialSerieNota = Nothing

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()

            Return Existe

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Writes the NF-e access key to the note table chosen by Origem and then calls GravarMD5 with
    ''' the same table and row filter. Both statements run directly on CnBanco with no transaction
    ''' of their own.
    ''' </summary>
    Public Sub Grava_Chave_Acesso_NF(ByVal Origem As String, ByVal ChaveNFe As String, ByVal CodLancamento As String)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Chave de Acesso."
            Application.DoEvents()
            If Origem = "NFV" Then
                ' Quoting the key with Replace and surrounding quotes gives the same text as
                ' Literal_Sql_Texto.
                ConexaoBd.CnBanco.Execute("UPDATE TBL_NOTAS_FATURAMENTO SET NR_CHAVE_NFE = '" & Replace(ChaveNFe, "'", "''") & "' WHERE CD_LANCAMENTO = " & Literal_Sql_Texto(CodLancamento))
                ' GravarMD5 runs after the UPDATE, so it works on the row with the key already
                ' written.
                GravarMD5($"CD_LANCAMENTO = {Literal_Sql_Texto(CodLancamento)}", "TBL_NOTAS_FATURAMENTO", "")
            Else
                ConexaoBd.CnBanco.Execute("UPDATE TBL_NOTAS_EMITIDAS SET NR_CHAVE_NFE = '" & Replace(ChaveNFe, "'", "''") & "' WHERE CD_NOTA = " & Literal_Sql_Texto(CodLancamento))
                GravarMD5($"CD_NOTA = {Literal_Sql_Texto(CodLancamento)}", "TBL_NOTAS_EMITIDAS", "")
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the access key and NF-e status on the TBL_LANCAMENTOS_SERIE row for this series and
    ''' document number, but only while that row has no key yet.
    ''' </summary>
    Public Sub Atualiza_Chave_Lancamento_Serie(ByVal Serie As String, ByVal Documento As String, ByVal ChaveNFe As String, ByVal StatusNFe As String)
        Dim Rst_Atualiza_Chave_NFe As New Connection

        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Chave de Acesso."
            Application.DoEvents()

            ' CONSULTA O BANCO DE DADOS...
            Dim RstVerifica As New RecordSet
            Dim SQL As String = String.Empty
            With RstVerifica
                ' CONFIGURA O RECORDSET
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = ObjectStateEnum.adStateOpen Then .Close()
                ' This filter uses only series and document number, not company or branch.
                SQL = " SELECT NR_CHAVE_NFE, CD_ID FROM TBL_LANCAMENTOS_SERIE WHERE NR_CHAVE_NFE IS NULL AND CD_SERIE = " & Literal_Sql_Texto(Serie) & " AND NR_DOCUMENTO = " & Literal_Sql_Texto(Documento)
                Abrir_RecordSet_SemNoLOCK(MethodBase.GetCurrentMethod().Name, "", 0, RstVerifica, SQL)
                SQL = String.Empty
                ' The UPDATE uses the same filter as the SELECT, so it applies only to the row
                ' that still has NR_CHAVE_NFE NULL. A blank or whitespace StatusNFe
                ' is stored as NULL.
                If .RecordCount = 1 Then
                    ' FAZ A CONEXÃO COM O BANCO DE DADOS
                    Rst_Atualiza_Chave_NFe.ConnectionString = CnBanco.ConnectionString
                    Rst_Atualiza_Chave_NFe.Open()
                    Rst_Atualiza_Chave_NFe.BeginTrans()
                    Rst_Atualiza_Chave_NFe.Execute("UPDATE DBO.TBL_LANCAMENTOS_SERIE SET NR_CHAVE_NFE = '" & Replace(ChaveNFe, "'", "''") & "', CD_STATUS_NFE = " & IIf(Trim(StatusNFe) = vbNullString, "NULL", Literal_Sql_Texto(StatusNFe)) & " WHERE NR_CHAVE_NFE IS NULL AND CD_SERIE = " & Literal_Sql_Texto(Serie) & " AND NR_DOCUMENTO = " & Literal_Sql_Texto(Documento))

                    Rst_Atualiza_Chave_NFe.CommitTrans()
                    Rst_Atualiza_Chave_NFe.Close()
                    Rst_Atualiza_Chave_NFe = Nothing
                End If

                ' Fechar_Recordset closes the check recordset whether or not the update ran.
                Fechar_Recordset(RstVerifica)
            End With

        Catch Ex As Exception
            Try
                Rst_Atualiza_Chave_NFe.Close()
                Rst_Atualiza_Chave_NFe = Nothing
            Catch
            End Try
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets CD_STATUS_NFE on every row with this series and document number, whatever its key,
    ''' company or branch. A blank or whitespace status is written as NULL.
    ''' </summary>
    Public Sub Atualiza_Status_Lancamento_Serie(ByVal Serie As String, ByVal Documento As String, ByVal StatusNFe As String)
        Dim Rst_Atualiza_Chave_NFe As New Connection

        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status NF-e Tabela Lançamentos Série."
            Application.DoEvents()

            ' ATUALIZA TABELA LANCAMENTOS SERIE
            Rst_Atualiza_Chave_NFe.ConnectionString = CnBanco.ConnectionString
            Rst_Atualiza_Chave_NFe.Open()
            Rst_Atualiza_Chave_NFe.BeginTrans()

            ' There is no NR_CHAVE_NFE filter here, unlike Atualiza_Chave_Lancamento_Serie, so
            ' rows that already have a key are updated too.
            Rst_Atualiza_Chave_NFe.Execute("UPDATE DBO.TBL_LANCAMENTOS_SERIE SET CD_STATUS_NFE = " & IIf(Trim(StatusNFe) = vbNullString, "NULL", Literal_Sql_Texto(StatusNFe)) & " WHERE CD_SERIE = " & Literal_Sql_Texto(Serie) & " AND NR_DOCUMENTO = " & Literal_Sql_Texto(Documento))

            Rst_Atualiza_Chave_NFe.CommitTrans()
            Rst_Atualiza_Chave_NFe.Close()
            Rst_Atualiza_Chave_NFe = Nothing

        Catch Ex As Exception
            Try
                Rst_Atualiza_Chave_NFe.Close()
                Rst_Atualiza_Chave_NFe = Nothing
            Catch
            End Try
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows an information message when any TBL_LANCAMENTOS_SERIE row already uses this series and
    ''' document number for the company and branch.
    ''' </summary>
    Public Sub Exibe_Duplicidade_Lancamento_Serie(ByVal Serie As String, ByVal Documento As String, ByVal Origem As String, ByVal Lancamento As String, ByVal CodEmpresa As String, ByVal CodFilial As String)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Duplicidade do Número de Documento."
            Application.DoEvents()
            ' CONSULTA O BANCO DE DADOS...
            Dim Rst_FilialSerieNota As New RecordSet
            Dim SQL As String = ""
            With Rst_FilialSerieNota

                ' CONFIGURA O RECORDSET
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                ' Unlike Busca_Duplicidade_Lancamento_Serie, the current launch is not excluded,
                ' so a row already recorded for the same launch also matches.
                SQL = " SELECT *  FROM  DBO.TBL_LANCAMENTOS_SERIE " & _
                        "WHERE CD_EMPRESA = " & Literal_Sql_Texto(CodEmpresa) & "  AND CD_FILIAL = " & Literal_Sql_Texto(CodFilial) & " AND CD_SERIE =  " & Literal_Sql_Texto(Serie) & _
                        " AND NR_DOCUMENTO = " & Literal_Sql_Texto(Documento)

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, Rst_FilialSerieNota, SQL)
                SQL = String.Empty
                ' Only the first matching row is shown. Its launch number comes from CD_LANCAMENTO
                ' when that is not NULL and from CD_NOTA otherwise, which follows the column split
                ' used by Gravar_Lancamento_Serie.
                If .RecordCount > 0 Then
                    MsgBox("A T E N Ç Ã O ! " & vbCrLf & _
                            "Existe um documento com número IGUAL ao que esta sendo faturado: " & vbCrLf & _
                            "Número do Documento: " & .Fields("NR_DOCUMENTO").Value & vbCrLf & _
                            "Numero do Lançamento: " & IIf(Not IsDBNull(.Fields("CD_LANCAMENTO").Value), .Fields("CD_LANCAMENTO").Value, .Fields("CD_NOTA").Value) & vbCrLf & _
                            "INFORME O ADMINISTRADOR O SISTEMA!", MsgBoxStyle.Information, My.Application.Info.Title)
                End If

                .Close()
            End With
            Rst_FilialSerieNota = Nothing

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub


End Module
