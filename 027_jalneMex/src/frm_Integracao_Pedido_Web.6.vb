' Copies reference data from the main database (CnBanco) into the web-orders database
' (CnBanco_PedidosWeb), always writing under Cod_Empresa_Pedido_Web. The Integrar_ routines upsert
' every wallet from Ct00600 into Ctcarteira and every payment form from Ct00500 into
' Ctformapagamento, and each upsert resets Recebe to 0. The matching Validar_ routines then walk
' the web table and set Recebe from the number of source rows that match, so they must run after
' integration or every flag stays 0. Validar_Pedido_Cancelado removes web clients whose orders
' were cancelled in the selected date range. Progress is shared through Nr_Registro,
' Nr_Registro_Atual, ProgressBar, txt_Processados and the status text.
Imports ADODB

Partial Public Class frm_Integracao_Pedido_Web
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the PdCliente row of each client with a cancelled web order for the company, branch
    ''' and date range typed on the form. There is no Try block here, so a failure goes to the
    ''' caller, for example when CLng rejects a non-numeric txt_Empresa.
    ''' </summary>
    Private Sub Validar_Pedido_Cancelado()
        Dim Rss_Query As New ADODB.Recordset
        Dim Rst_Cnx As New ADODB.Recordset
        Dim Ds_Sql As String

        Ds_Sql = ""
        ' The source query runs on the main database, while the deletes below run on the web
        ' database.
        Rss_Query.ActiveConnection = CnBanco
        Rss_Query.CursorLocation = CursorLocationEnum.adUseClient
        Rst_Cnx.ActiveConnection = CnBanco_PedidosWeb
        Rst_Cnx.CursorLocation = CursorLocationEnum.adUseClient
        With Rss_Query
            If .State = 1 Then .Close()
            ' The backslash-escaped quotes in the format string make each date a quoted
            ' day.month.year literal inside BETWEEN, so both typed dates must be valid dates for
            ' CDate.
            Ds_Sql = "SELECT * FROM Pd00901 C " & _
                     "WHERE C.Cod_Empresa = " & CLng(txt_Empresa.Text) & " " & _
                     "AND C.Cod_Filial = " & CLng(txt_Filial.Text) & " " & _
                     "AND C.Dt_Cancelamento_PedidoWeb BETWEEN " & Format(CDate(txt_DtInicial.Text), "\'dd.MM.yyyy\'") & " AND " & Format(CDate(txt_DtFinal.Text), "\'dd.MM.yyyy\'") & " " & _
                     "AND C.Cancelar_PedidoWeb = 1"
            With Rss_Query
                .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            End With
            Ds_Sql = ""
            ' If several cancelled orders share a client, the later DELETE for that client simply
            ' matches no rows.
            If .RecordCount > 0 Then
                Do Until .EOF
                    With CnBanco_PedidosWeb
                        ' The client is deleted under the web company code, not the Cod_Empresa
                        ' typed on the form that filtered the orders.
                        .Execute("DELETE FROM PdCliente WHERE Cod_Empresa = " & Cod_Empresa_Pedido_Web & " " & _
                                                                "AND Cod_Cliente = " & Rss_Query.Fields("Cod_Cliente").Value)
                    End With
                    .MoveNext()
                Loop
            End If
            ' The recordset is closed explicitly here, because this routine has no Finally to
            ' release it.
            .Close()
        End With
    End Sub
    ''' <summary>
    ''' Upserts each Ct00600 wallet into Ctcarteira, keyed by web company and Cod_Carteira.
    ''' </summary>
    Private Sub Integrar_Carteira()
        'variaveis do tipo objeto e recordset para consultas e acoes dentro do banco de dados
        Dim Rss_Query As New ADODB.Recordset
        Dim Rst_Cnx As New ADODB.Recordset
        Try
            Dim Ds_Sql As String

            Ds_Sql = ""
            Rss_Query.ActiveConnection = CnBanco
            Rss_Query.CursorLocation = CursorLocationEnum.adUseClient
            Rst_Cnx.ActiveConnection = CnBanco_PedidosWeb
            Rst_Cnx.CursorLocation = CursorLocationEnum.adUseClient
            With Rss_Query
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' State 1 is adStateOpen. Closing first lets Open run even if the recordset was
                ' left open.
                If .State = 1 Then .Close()
                Variaveis.st_Status.Text = "Aguarde, analisando carteiras..."
                System.Windows.Forms.Application.DoEvents()

                Ds_Sql = "SELECT * FROM Ct00600 "
                .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                Ds_Sql = ""
                ' RecordCount is reliable here because the cursor is client-side, so it also sets
                ' the progress bar's range.
                Nr_Registro = .RecordCount
                Nr_Registro_Atual = 1
                ProgressBar.Value = 0
                ProgressBar.Maximum = Nr_Registro

                If Nr_Registro > 0 Then
                    Do Until .EOF
                        ' The percentage uses the row number before it is processed. With 8 rows,
                        ' the title shows 12.50% on the first row and 100.00% on the last, with
                        ' separators taken from the current culture.
                        Me.Text = "Aguarde...integrando Carteiras..." & Format(((Nr_Registro_Atual / Nr_Registro) * 100), "###,##0.00") & "%"
                        txt_Processados.Text = "Processando: " & Nr_Registro_Atual & "/" & Nr_Registro & " - Cod.: " & .Fields("Nome_Carteira").Value
                        System.Windows.Forms.Application.DoEvents()

                        With Rst_Cnx
                            If .State = 1 Then .Close()
                        End With

                        ' Cod_Carteira is concatenated without quotes, so the lookup assumes a
                        ' numeric code.
                        Ds_Sql = "SELECT * FROM Ctcarteira WHERE Cod_Empresa = " & Cod_Empresa_Pedido_Web & " " & _
                                                        "AND Cod_Carteira = " & .Fields("Cod_Carteira").Value
                        With Rst_Cnx
                            .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        End With

                        Ds_Sql = ""

                        ' With no match a new row is appended. Otherwise the fields below
                        ' overwrite the first matching row, so rerunning the integration updates
                        ' rows instead of duplicating them.
                        If Rst_Cnx.RecordCount <= 0 Then
                            Rst_Cnx.AddNew()
                        End If

                        With Rst_Cnx
                            .Fields("Cod_Empresa").Value = Cod_Empresa_Pedido_Web
                            .Fields("Cod_Carteira").Value = Rss_Query.Fields("Cod_Carteira").Value
                            .Fields("Nome_Carteira").Value = Rss_Query.Fields("Nome_Carteira").Value
                            ' Every upserted wallet starts with Recebe = 0. Only
                            ' Validar_Carteiras_Excluidas sets it to 1.
                            .Fields("Recebe").Value = 0
                            .Fields("Ds_Usuario_Alteracao").Value = Ds_Usuario_QE
                            .Update()
                        End With

                        ProgressBar.Value = ProgressBar.Value + 1
                        Nr_Registro_Atual = Nr_Registro_Atual + 1

                        .MoveNext()
                    Loop
                    ' Forces the bar to its maximum once the loop has ended.
                    ProgressBar.Value = Nr_Registro

                    With Rst_Cnx
                        .Close()
                    End With
                    Rst_Cnx = Nothing
                End If
            End With

            Variaveis.st_Status.Text = ""
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            ' The error is reported together with the method name and is not rethrown, so a caller
            ' running the whole sequence continues with its next step.
            Call Trata_Erros(ex.Message + ": " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        Finally
            ' Both recordsets are handed to Fechar_Recordset whether the loop finished or failed.
            ' After a completed loop Rst_Cnx is already Nothing.
            Fechar_Recordset(Rss_Query)
            Fechar_Recordset(Rst_Cnx)
        End Try
    End Sub
    ''' <summary>
    ''' Walks every Ctcarteira row of the web company and sets its Recebe flag from a lookup of the
    ''' same code in Ct00600, so wallets no longer present in the source are marked 0.
    ''' </summary>
    Private Sub Validar_Carteiras_Excluidas()
        'variaveis do tipo objeto e recordset para consultas e acoes dentro do banco de dados
        Dim Rss_Query As New ADODB.Recordset
        Dim Rst_Cnx As New ADODB.Recordset
        Try
            Dim Ds_Sql As String

            Ds_Sql = ""
            Rss_Query.ActiveConnection = CnBanco
            Rss_Query.CursorLocation = CursorLocationEnum.adUseClient
            Rst_Cnx.ActiveConnection = CnBanco_PedidosWeb
            Rst_Cnx.CursorLocation = CursorLocationEnum.adUseClient
            With Rst_Cnx
                If .State = 1 Then .Close()
            End With

            Variaveis.st_Status.Text = "Aguarde, validando carteiras excluidas..."
            System.Windows.Forms.Application.DoEvents()

            ' The web table is the driver here, the reverse of Integrar_Carteira, so rows that
            ' exist only on the web side are also visited.
            Ds_Sql = "SELECT * FROM Ctcarteira WHERE Cod_Empresa = " & Cod_Empresa_Pedido_Web
            With Rst_Cnx
                .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            End With

            Ds_Sql = ""
            If Rst_Cnx.RecordCount > 0 Then
                Do Until Rst_Cnx.EOF
                    With Rss_Query
                        ' The lookup recordset is reused for every wallet, so it has to be closed
                        ' before each new Open.
                        If .State = 1 Then .Close()

                        Variaveis.st_Status.Text = "Aguarde, validando carteiras Excluidas..."
                        System.Windows.Forms.Application.DoEvents()

                        Ds_Sql = "SELECT * FROM Ct00600 " & _
                                                    "WHERE Cod_Carteira = " & Rst_Cnx.Fields("Cod_Carteira").Value & " "
                        With Rss_Query
                            .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        End With

                        Ds_Sql = ""

                        ' Recebe becomes 1 only when exactly one Ct00600 row has this wallet code.
                        ' With no match the flag is reset to 0; with duplicates it keeps its
                        ' earlier value. The lookup does not filter by company.
                        If Rss_Query.RecordCount = 1 Then
                            With Rst_Cnx
                                .Fields("Recebe").Value = 1
                                .Update()
                            End With
                        ElseIf Rss_Query.RecordCount = 0 Then
                            With Rst_Cnx
                                .Fields("Recebe").Value = 0
                                .Update()
                            End With
                        End If
                    End With
                    ' Update has already written the current row, so moving on does not lose the
                    ' change.
                    Rst_Cnx.MoveNext()
                Loop
            End If

            Variaveis.st_Status.Text = ""
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ": " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        Finally
            Fechar_Recordset(Rss_Query)
            Fechar_Recordset(Rst_Cnx)
        End Try
    End Sub
    ''' <summary>
    ''' Upserts each Ct00500 payment form into Ctformapagamento, following the same steps as
    ''' Integrar_Carteira. The recordsets are declared inside Try and are not passed to
    ''' Fechar_Recordset.
    ''' </summary>
    Private Sub Integrar_FormaPagamento()
        Try
            'variaveis do tipo objeto e recordset para consultas e acoes dentro do banco de dados
            Dim Rss_Query As New ADODB.Recordset
            Dim Rst_Cnx As New ADODB.Recordset
            Dim Ds_Sql As String

            Ds_Sql = ""
            Rss_Query.ActiveConnection = CnBanco
            Rss_Query.CursorLocation = CursorLocationEnum.adUseClient
            Rst_Cnx.ActiveConnection = CnBanco_PedidosWeb
            Rst_Cnx.CursorLocation = CursorLocationEnum.adUseClient
            With Rss_Query
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
                Variaveis.st_Status.Text = "Aguarde, analisando formas de Pagamentos..."
                System.Windows.Forms.Application.DoEvents()

                Ds_Sql = "SELECT * FROM Ct00500 "
                .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                Ds_Sql = ""
                Nr_Registro = .RecordCount
                Nr_Registro_Atual = 1
                ProgressBar.Value = 0
                ProgressBar.Maximum = Nr_Registro

                If Nr_Registro > 0 Then
                    Do Until .EOF
                        Me.Text = "Aguarde...integrando Carteiras..." & Format(((Nr_Registro_Atual / Nr_Registro) * 100), "###,##0.00") & "%"
                        txt_Processados.Text = "Processando: " & Nr_Registro_Atual & "/" & Nr_Registro & " - Cod.: " & .Fields("Desc_Forma_Pagamento").Value
                        System.Windows.Forms.Application.DoEvents()

                        With Rst_Cnx
                            If .State = 1 Then .Close()
                        End With

                        ' The key is web company plus Cod_Forma_Pagamento, concatenated without
                        ' quotes.
                        Ds_Sql = "SELECT * FROM Ctformapagamento WHERE Cod_Empresa = " & Cod_Empresa_Pedido_Web & " " & _
                                                       "AND Cod_Forma_Pagamento = " & .Fields("Cod_Forma_Pagamento").Value
                        With Rst_Cnx
                            .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        End With

                        Ds_Sql = ""

                        ' A missing row is appended. An existing one is overwritten in place by
                        ' the assignments below.
                        If Rst_Cnx.RecordCount <= 0 Then
                            Rst_Cnx.AddNew()
                        End If

                        With Rst_Cnx
                            .Fields("Cod_Empresa").Value = Cod_Empresa_Pedido_Web
                            .Fields("Cod_Forma_Pagamento").Value = Rss_Query.Fields("Cod_Forma_Pagamento").Value
                            .Fields("Desc_Forma_Pagamento").Value = Rss_Query.Fields("Desc_Forma_Pagamento").Value
                            ' Recebe is reset for every form and is raised again only by
                            ' Validar_FormaPagamento_Excluidas.
                            .Fields("Recebe").Value = 0
                            .Fields("Ds_Usuario_Alteracao").Value = Ds_Usuario_QE
                            .Update()
                        End With

                        Nr_Registro_Atual = Nr_Registro_Atual + 1
                        ProgressBar.Value = ProgressBar.Value + 1

                        .MoveNext()
                    Loop
                    With Rst_Cnx
                        .Close()
                    End With
                    Rst_Cnx = Nothing
                End If
            End With
            ' This runs outside the row check, so with an empty Ct00500 the bar ends at 0.
            ProgressBar.Value = Nr_Registro

            Variaveis.st_Status.Text = ""
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ": " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Sets Recebe on every Ctformapagamento row of the web company from a lookup of its code in
    ''' Ct00500, so forms removed from the source drop to 0.
    ''' </summary>
    Private Sub Validar_FormaPagamento_Excluidas()
        'variaveis do tipo objeto e recordset para consultas e acoes dentro do banco de dados
        Dim Rss_Query As New ADODB.Recordset
        Dim Rst_Cnx As New ADODB.Recordset
        Try
            Dim Ds_Sql As String

            Ds_Sql = ""
            Rss_Query.ActiveConnection = CnBanco
            Rss_Query.CursorLocation = CursorLocationEnum.adUseClient
            Rst_Cnx.ActiveConnection = CnBanco_PedidosWeb
            Rst_Cnx.CursorLocation = CursorLocationEnum.adUseClient
            With Rst_Cnx
                If .State = 1 Then .Close()
            End With

            Variaveis.st_Status.Text = "Aguarde, validando formas de pagamentos excluidas..."
            System.Windows.Forms.Application.DoEvents()

            Ds_Sql = "SELECT * FROM Ctformapagamento WHERE Cod_Empresa = " & Cod_Empresa_Pedido_Web
            With Rst_Cnx
                .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            End With

            Ds_Sql = ""
            If Rst_Cnx.RecordCount > 0 Then
                Do Until Rst_Cnx.EOF
                    With Rss_Query
                        If .State = 1 Then .Close()

                        Variaveis.st_Status.Text = "Aguarde, validando formas de Pagamentos Excluidos..."
                        System.Windows.Forms.Application.DoEvents()

                        ' Each web row triggers its own query on the main database, so the cost
                        ' grows with the number of payment forms.
                        Ds_Sql = "SELECT * FROM Ct00500 " & _
                                                    "WHERE Cod_Forma_Pagamento = " & Rst_Cnx.Fields("Cod_Forma_Pagamento").Value & " "
                        With Rss_Query
                            .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        End With

                        Ds_Sql = ""

                        ' Recebe becomes 1 only when exactly one Ct00500 row has this payment
                        ' code. With no match the flag is reset to 0; with duplicates it keeps its
                        ' earlier value. The lookup does not filter by company.
                        If Rss_Query.RecordCount = 1 Then
                            With Rst_Cnx
                                .Fields("Recebe").Value = 1
                                .Update()
                            End With
                        ElseIf Rss_Query.RecordCount = 0 Then
                            With Rst_Cnx
                                .Fields("Recebe").Value = 0
                                .Update()
                            End With
                        End If
                    End With
                    ' The loop advances only the web recordset. Rss_Query is closed and reopened
                    ' at the top of the next pass.
                    Rst_Cnx.MoveNext()
                Loop
            End If

            Variaveis.st_Status.Text = ""
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ": " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        Finally
            Fechar_Recordset(Rss_Query)
            Fechar_Recordset(Rst_Cnx)
        End Try
    End Sub
End Class
