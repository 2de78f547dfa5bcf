' Copies data from the main database connection (CnBanco) to the web-order database connection
' (CnBanco_PedidosWeb). One function copies a customer's receivable installments into a financial
' history table. The other copies the company/branch configuration. Both use the same pattern:
' open a read-only client-side recordset on the source, open a pessimistically locked recordset on
' the destination, insert or edit a row, call Update, and close both recordsets through
' Fechar_Recordset. Progress is shown on the form's caption and status controls, and DoEvents lets
' the form repaint during the loop.
Imports ADODB

Partial Public Class frm_Integracao_Pedido_Web
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Upserts one destination row per source installment of the given customer. The source rows
    ''' are filtered by the company and branch typed on the form. Non-numeric text in txt_Empresa or
    ''' txt_Filial makes CLng throw, and the Catch block reports that error.
    ''' </summary>
    Public Function Integrar_Historico_Financeiro(ByVal Cd_Cliente As Integer)
        Dim RsOrigem As Recordset = Nothing
        Dim RsDestino As Recordset = Nothing
        Try

            Dim SQL As String
            Dim Reg_Inseridos As Integer
            Dim Reg_Atualizados As Integer
            Dim Ds_SQL As String
            Dim DT_Base As String


            Ds_SQL = ""

            SQL = ""

            RsOrigem = New Recordset
            RsDestino = New Recordset

            Reg_Inseridos = 0
            Reg_Atualizados = 0

            ' The server's date/time, taken once before the loop, is the reference for classifying
            ' each installment as due or overdue.
            DT_Base = Busca_DataHora_Servidor(1)

            RsOrigem.ActiveConnection = CnBanco
            RsOrigem.CursorLocation = CursorLocationEnum.adUseClient
            RsDestino.ActiveConnection = CnBanco_PedidosWeb
            RsDestino.CursorLocation = CursorLocationEnum.adUseClient

            '---------------------------------------------------------------------------------------
            'Montagem da SQL
            '---------------------------------------------------------------------------------------
            st_Status.Text = "Montando SQL..."
            System.Windows.Forms.Application.DoEvents()

            With RsOrigem

                SQL = "WHERE Nr_Empresa = " & CLng(txt_Empresa.Text) & " AND Cd_Filial = " & CLng(txt_Filial.Text) & " AND Cd_Cliente = " & Cd_Cliente & " "

                If .State = 1 Then .Close()

                ' The same WHERE clause is applied to both sides of the UNION. UNION drops
                ' duplicate rows from the combined result.
                Ds_SQL = "SELECT * FROM VIEW_CONTAS_RECEBER_INTEGRA_PEDIDO_WEB " & SQL & "UNION SELECT * FROM VIEW_CONTAS_RECEBER_INTEGRA_PEDIDO_WEB " & SQL & ""

                .Open(Ds_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                Ds_SQL = ""

                ' Reg_Inseridos holds the total row count and Reg_Atualizados the 1-based current
                ' row. With 4 rows, the caption reads 25.00% on the first row and 100.00% on the
                ' last.
                Reg_Inseridos = .RecordCount
                Reg_Atualizados = 1

                If Nr_Registro > 0 Then
                    While Not .EOF

                        Me.Text = "Atualizando " & Format(((Reg_Atualizados / Reg_Inseridos) * 100), "0.00") & "%"
                        txt_Processados.Text = "Parcela(s) Processada(s):" & CStr(Reg_Atualizados) & " de " & CStr(Reg_Inseridos) & vbCrLf & _
                                              "Histórico Financeiro: " & RsOrigem.Fields("Ds_Historico").Value
                        System.Windows.Forms.Application.DoEvents()

                        With RsDestino

                            If .State = 1 Then .Close()

                            st_Status.Text = "Inserindo Histórico: " & RsOrigem.Fields("Fatura").Value & " --> " & RsOrigem.Fields("Ds_Historico").Value
                            System.Windows.Forms.Application.DoEvents()

                            Ds_SQL = "SELECT * FROM TB_NQ_HISTORICO_FINANCEIRO_NRD " & _
                                    "WHERE Cd_Empresa_Pedido_Web = " & Cod_Empresa_Pedido_Web & " AND Nr_Empresa = " & RsOrigem.Fields("Nr_Empresa").Value & " And Cd_Filial = " & RsOrigem.Fields("Cd_Filial").Value & " AND Nr_Titulo_Receber = " & RsOrigem.Fields("Nr_Titulo").Value

                            ' The destination lookup is keyed by web company, company, branch and
                            ' receivable title number. Pessimistic locking lets the matched or new
                            ' row be edited and saved in place.
                            .Open(Ds_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                            Ds_SQL = ""

                            ' When no row matches, AddNew starts an insert. Otherwise the field
                            ' assignments below edit the first matching row, so re-running the
                            ' function updates rows instead of duplicating them.
                            If .RecordCount <= 0 Then
                                .AddNew()
                            End If

                            .Fields("Cd_Empresa_Pedido_Web").Value = Cod_Empresa_Pedido_Web
                            .Fields("Nr_Titulo_Receber").Value = RsOrigem.Fields("Nr_Titulo").Value
                            .Fields("Nr_Cheque").Value = RsOrigem.Fields("Fatura").Value
                            .Fields("Nr_Empresa").Value = RsOrigem.Fields("Nr_Empresa").Value
                            .Fields("Vl_Pedido").Value = RsOrigem.Fields("Vl_Pedido").Value
                            .Fields("Dt_Emissao").Value = RsOrigem.Fields("Dt_Emissao").Value
                            .Fields("Dt_Vencimento").Value = RsOrigem.Fields("Dt_Vencimento").Value
                            .Fields("Sq_Parcela").Value = RsOrigem.Fields("Sq_Parcela").Value
                            .Fields("Cd_Usuario_Execucao").Value = RsOrigem.Fields("Cd_Cliente").Value
                            .Fields("Vl_Pago").Value = RsOrigem.Fields("Vl_Pago").Value
                            .Fields("Dt_Pagamento").Value = RsOrigem.Fields("Dt_Pagamento").Value
                            .Fields("Pr_Juros").Value = RsOrigem.Fields("Pr_Juros").Value
                            .Fields("Tp_Recebimento").Value = RsOrigem.Fields("Tp_Recebimento").Value

                            ' Tp_Titulo is 1 when the installment falls due on or after the base
                            ' date and Sq_Parcela is above 0, and 2 when it fell due before it.
                            ' When Sq_Parcela is 0 the value is 4. A negative Sq_Parcela matches
                            ' no branch, so the field keeps its existing or default value.
                            If RsOrigem.Fields("Dt_Vencimento").Value >= DT_Base And RsOrigem.Fields("Sq_Parcela").Value > 0 Then
                                .Fields("Tp_Titulo").Value = 1
                            ElseIf RsOrigem.Fields("Dt_Vencimento").Value < DT_Base And RsOrigem.Fields("Sq_Parcela").Value > 0 Then
                                .Fields("Tp_Titulo").Value = 2
                            ElseIf (RsOrigem.Fields("Dt_Vencimento").Value <= DT_Base Or RsOrigem.Fields("Dt_Vencimento").Value > DT_Base) And RsOrigem.Fields("Sq_Parcela").Value > 0 Then
                                .Fields("Tp_Titulo").Value = 3
                            ElseIf RsOrigem.Fields("Sq_Parcela").Value = 0 Then
                                .Fields("Tp_Titulo").Value = 4
                            End If

                            .Fields("Cd_Filial").Value = RsOrigem.Fields("Cd_Filial").Value

                            ' Update writes the inserted or edited row before the next source row
                            ' reopens RsDestino.
                            .Update()

                        End With

                        Reg_Atualizados = Reg_Atualizados + 1
                        ' Advancing the outer source recordset ends the loop at EOF, so an empty
                        ' result runs no iterations.
                        .MoveNext()
                    End While
                End If

            End With

            Fechar_Recordset(RsOrigem)
            Fechar_Recordset(RsDestino)
            ' Once both variables are Nothing, the Finally calls to Fechar_Recordset return
            ' immediately instead of closing the recordsets a second time.
            RsOrigem = Nothing
            RsDestino = Nothing

            st_Status.Text = "Processamento Concluído!!!"
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            ' Errors are passed to Trata_Erros together with the current method name instead of
            ' being rethrown. Any rows already updated stay written.
            Trata_Erros(ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        Finally
            Fechar_Recordset(RsDestino)
            Fechar_Recordset(RsOrigem)
        End Try

    End Function

    ''' <summary>
    ''' Copies the logo and NFe environment settings for the form's company and branch into the web
    ''' configuration table. It writes to that table only if a source configuration exists.
    ''' </summary>
    Public Function Integrar_Configuracoes()
        Dim RsOrigem As Recordset = Nothing
        Dim RsDestino As Recordset = Nothing
        Try
            Dim DS_SQL As String

            RsOrigem = New Recordset
            RsDestino = New Recordset

            DS_SQL = ""

            RsOrigem.ActiveConnection = CnBanco
            RsOrigem.CursorLocation = CursorLocationEnum.adUseClient
            RsDestino.ActiveConnection = CnBanco_PedidosWeb
            RsDestino.CursorLocation = CursorLocationEnum.adUseClient

            With RsOrigem

                If .State = 1 Then .Close()

                st_Status.Text = "Configurações da Empresa"
                System.Windows.Forms.Application.DoEvents()

                DS_SQL = "SELECT Nr_Empresa,Cd_Filial,Ar_Logomarca_Empresa,Ar_Logomarca_Versao,TP_Ambiente_Nfe FROM TB_CONFIGURACOES WHERE Nr_Empresa = " & CLng(txt_Empresa.Text) & " AND Cd_Filial = " & CLng(txt_Filial.Text)

                .Open(DS_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                DS_SQL = ""

                ' Only the first source row is read. When there is none, the destination table is
                ' left untouched.
                If .RecordCount > 0 Then

                    With RsDestino

                        ' The destination row is identified by the web company code alone, so
                        ' there is a single configuration row per web company.
                        DS_SQL = "SELECT * FROM TB_NQ_CONFIGURACOES_NRD WHERE Cd_Empresa_Pedido_Web = " & Cod_Empresa_Pedido_Web

                        .Open(DS_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                        DS_SQL = ""

                        ' The key is set only on a newly added row. An existing row already
                        ' carries the key from its filter.
                        If .RecordCount <= 0 Then
                            .AddNew()
                            .Fields("Cd_Empresa_Pedido_Web").Value = Cod_Empresa_Pedido_Web
                        End If

                        .Fields("Cd_Filial").Value = RsOrigem.Fields("Cd_Filial").Value
                        .Fields("Ar_Logomarca_Empresa").Value = RsOrigem.Fields("Ar_Logomarca_Empresa").Value
                        .Fields("Ar_Logomarca_Versao").Value = RsOrigem.Fields("Ar_Logomarca_Versao").Value
                        .Fields("TP_Ambiente_Nfe").Value = RsOrigem.Fields("TP_Ambiente_Nfe").Value

                        .Update()

                    End With

                End If

            End With


        Catch ex As Exception
            Trata_Erros(ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        Finally
            Fechar_Recordset(RsDestino)
            Fechar_Recordset(RsOrigem)
        End Try

    End Function

    ''' <summary>
    ''' Closes a recordset only if it exists and is open (State 1). This makes it safe to call from
    ''' Finally blocks on recordsets that were never opened or were already released.
    ''' </summary>
    Private Sub Fechar_Recordset(ByVal Rs As Recordset)
        If Rs Is Nothing OrElse Rs.State <> 1 Then Exit Sub
        ' In immediate update mode, ADO raises an error when Close is called with an edit pending.
        ' Cancelling first discards any AddNew or field change left unsaved by an exception.
        If Rs.EditMode <> EditModeEnum.adEditNone Then Rs.CancelUpdate()
        Rs.Close()
    End Sub

End Class
