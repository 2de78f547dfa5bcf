' Copies the items of a sale into delivery item rows of TBL_ENTREGA_ITENS, each marked "Entrega
' Pendente" with zero delivered, in-transit and load-available quantities. Each method opens a
' local client-side recordset of source items, walks it row by row, and for each item reopens the
' form-level recordset TbEntregaItens filtered by delivery and item before writing a new row. The
' three methods differ in their source: the view SEL_ENTREGA_ITENS_PDV,
' TBL_NOTAS_FATURAMENTO_ITENS, or TBL_PDV_ITENS keyed by CD_PDV. Errors go to Trata_Erros and are
' not rethrown, so callers cannot tell whether every item was written.
Imports ADODB
Imports System.Reflection

Partial Public Class frm_ControleEntrega
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inserts one row per source item without checking whether TBL_ENTREGA_ITENS already holds
    ''' that CD_ENTREGA and CD_ITEM, so each call adds a full set of rows. CD_FILIAL is taken from
    ''' each source row rather than from a parameter.
    ''' </summary>
    Private Sub GravarEntregaItensPDVPendentes(ByVal codigoLancamento As Integer, ByVal codigoEmpresa As Integer, ByVal codigoEntrega As Integer)

        ' Starts as Nothing so the Finally block can hand it to Fechar_Recordset even when the
        ' failure comes before the recordset is created.
        Dim TbItensPDV As Recordset = Nothing

        Try

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação de entregas das Vendas."
            ' DoEvents lets the status bar repaint before the blocking database calls that follow.
            Application.DoEvents()

            Dim SQL As String

            SQL = ""

            Application.DoEvents()

            TbItensPDV = New Recordset
            TbItensPDV.ActiveConnection = CnBanco
            ' A client-side cursor makes RecordCount return the real row count; the loop below
            ' depends on it, and a server-side forward-only cursor can report -1.
            TbItensPDV.CursorLocation = CursorLocationEnum.adUseClient

            'PDV
            st_Pesquisa.Text = "Aguarde... Pesquisando Itens do PDV."
            Application.DoEvents()

            ' codigoLancamento is an Integer, so only digits reach the SQL text; the trailing
            ' vbCrLf is whitespace to the server.
            SQL = "SELECT * FROM SEL_ENTREGA_ITENS_PDV WHERE CD_LANCAMENTO = " & codigoLancamento & vbCrLf
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItensPDV, SQL)

            ' With no source rows the loop is skipped and nothing is written.
            If TbItensPDV.RecordCount > 0 Then

                ' The count is fixed before the loop and the cursor moves with MoveNext at the end
                ' of each pass, e.g. 3 items give I = 0, 1, 2 and three MoveNext calls.
                For I As Integer = 0 To TbItensPDV.RecordCount - 1

                    ' State 0 is closed and 1 is open; Open raises an error on a recordset that is
                    ' already open, so the open case closes it first. Open gets no connection
                    ' argument and uses whatever ActiveConnection the shared recordset already
                    ' carries.
                    If TbEntregaItens.State = 0 Then
                        SQL = "SELECT * FROM DBO.TBL_ENTREGA_ITENS WHERE (CD_ENTREGA = " & codigoEntrega & ") AND (CD_ITEM = " & TbItensPDV.Fields("CD_ITEM").Value & ")"
                        ' Dynamic cursor with pessimistic locking lets AddNew and Update write
                        ' back through this filtered query.
                        TbEntregaItens.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        SQL = String.Empty
                    ElseIf TbEntregaItens.State = 1 Then
                        TbEntregaItens.Close()
                        SQL = "SELECT * FROM DBO.TBL_ENTREGA_ITENS WHERE (CD_ENTREGA = " & codigoEntrega & ") AND (CD_ITEM = " & TbItensPDV.Fields("CD_ITEM").Value & ")"
                        TbEntregaItens.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        SQL = String.Empty
                    End If

                    ' Here the filtered query serves only as the target for AddNew; its result is
                    ' not checked.
                    TbEntregaItens.AddNew()

                    ' CD_ID is requested again for every item, before that item's Update.
                    TbEntregaItens.Fields("CD_ID").Value = Funcoes.Busca_MaxItem("CD_ID", "TBL_ENTREGA_ITENS", "")
                    TbEntregaItens.Fields("CD_ENTREGA").Value = codigoEntrega
                    TbEntregaItens.Fields("CD_ITEM").Value = TbItensPDV.Fields("CD_ITEM").Value
                    TbEntregaItens.Fields("CD_MATERIAL").Value = TbItensPDV.Fields("CD_MATERIAL").Value
                    TbEntregaItens.Fields("DS_OBS_ITEM").Value = ""
                    ' Delivered, available-for-load and in-transit quantities start at 0; only the
                    ' ordered quantity comes from the source.
                    TbEntregaItens.Fields("NR_QUANTIDADE_ENTREGUE").Value = 0
                    TbEntregaItens.Fields("NR_QUANTIDADE_DISPONIVEL_CARGA").Value = 0
                    ' CDec throws on a null quantity, which ends the loop and goes to the Catch
                    ' with earlier items already saved.
                    TbEntregaItens.Fields("NR_QUANTIDADE").Value = CDec(TbItensPDV.Fields("NR_QUANTIDADE").Value)
                    TbEntregaItens.Fields("CD_PONTO_RETIRADA").Value = TbItensPDV.Fields("CD_PONTO_RETIRADA").Value
                    TbEntregaItens.Fields("NR_QUANTIDADE_TRANSITO").Value = 0
                    ' Code that filters on this status must use the same literal text.
                    TbEntregaItens.Fields("STATUS_ENTREGA_ITEM").Value = "Entrega Pendente"
                    TbEntregaItens.Fields("CD_EMPRESA").Value = codigoEmpresa
                    TbEntregaItens.Fields("CD_FILIAL").Value = TbItensPDV.Fields("CD_FILIAL").Value
                    TbEntregaItens.Fields("CD_USUARIO").Value = Codigo_Usuario
                    TbEntregaItens.Fields("CD_USUARIO_AT").Value = Codigo_Usuario

                    ' Each Update commits one row on its own, with no transaction opened here, so
                    ' a failure mid-loop leaves the earlier items in place.
                    TbEntregaItens.Update()

                    ' MoveNext has to stay the last step of the loop body, or the same source item
                    ' would be written again.
                    TbItensPDV.MoveNext()

                Next I

            End If

            Application.DoEvents()

        Catch ex As Exception

            Procedures.Loading_Fim(False)
            Trata_Erros(ex.Message + vbCrLf + "Natureza Do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

            ' TbEntrega is never edited in this method; it is cancelled because it is form state
            ' shared with the rest of the delivery save.
            If TbEntrega.State = ADODB.ObjectStateEnum.adStateOpen Then TbEntrega.CancelUpdate()
            ' CancelUpdate drops only the row pending from AddNew on the current item.
            If TbEntregaItens.State = ADODB.ObjectStateEnum.adStateOpen Then TbEntregaItens.CancelUpdate()

        Finally

            ' Runs on success and on error, so the local source recordset is always handed to
            ' Fechar_Recordset.
            Fechar_Recordset(TbItensPDV)

        End Try

    End Sub

    ''' <summary>
    ''' Builds pending delivery rows from the invoice items of codigoLancamento, skipping items that
    ''' already have a row for this delivery; every inserted row gets the codigoFilial passed in.
    ''' </summary>
    Private Sub GravarEntregaItensVenda(ByVal codigoLancamento As Integer, ByVal codigoEmpresa As Integer, ByVal codigoEntrega As Integer, ByVal codigoFilial As Integer)

        Dim TbItens As Recordset = Nothing

        Try

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação de entregas das Vendas."
            Application.DoEvents()

            Dim SQL As String

            SQL = ""

            ' Same client-side setup as above, so RecordCount gives the loop bound.
            TbItens = New Recordset
            TbItens.ActiveConnection = CnBanco
            TbItens.CursorLocation = CursorLocationEnum.adUseClient

            st_Pesquisa.Text = "Aguarde... Pesquisando Itens de venda."
            Application.DoEvents()

            ' Reads the invoice item table directly by CD_LANCAMENTO.
            SQL = "SELECT * FROM TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & codigoLancamento
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItens, SQL)

            If TbItens.RecordCount > 0 Then

                For I As Integer = 0 To TbItens.RecordCount - 1

                    ' Reopening per item narrows TbEntregaItens to the one delivery and item being
                    ' checked, so its RecordCount answers whether that pair already exists.
                    If TbEntregaItens.State = 0 Then
                        SQL = "SELECT * FROM DBO.TBL_ENTREGA_ITENS WHERE (CD_ENTREGA = " & codigoEntrega & ") AND (CD_ITEM = " & TbItens.Fields("CD_ITEM").Value & ")"
                        TbEntregaItens.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        SQL = String.Empty
                    ElseIf TbEntregaItens.State = 1 Then
                        TbEntregaItens.Close()
                        SQL = "SELECT * FROM DBO.TBL_ENTREGA_ITENS WHERE (CD_ENTREGA = " & codigoEntrega & ") AND (CD_ITEM = " & TbItens.Fields("CD_ITEM").Value & ")"
                        TbEntregaItens.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        SQL = String.Empty
                    End If

                    ' Only a missing pair is inserted, so a repeated call with the same
                    ' codigoEntrega is harmless for existing items: with items 1, 2, 3 where 2
                    ' already has a row, only 1 and 3 are added.
                    If TbEntregaItens.RecordCount < 1 Then

                        TbEntregaItens.AddNew()

                        TbEntregaItens.Fields("CD_ID").Value = Funcoes.Busca_MaxItem("CD_ID", "TBL_ENTREGA_ITENS", "")
                        TbEntregaItens.Fields("CD_ENTREGA").Value = codigoEntrega
                        TbEntregaItens.Fields("CD_ITEM").Value = TbItens.Fields("CD_ITEM").Value
                        TbEntregaItens.Fields("CD_MATERIAL").Value = TbItens.Fields("CD_MATERIAL").Value
                        TbEntregaItens.Fields("DS_OBS_ITEM").Value = ""
                        TbEntregaItens.Fields("NR_QUANTIDADE_ENTREGUE").Value = 0
                        TbEntregaItens.Fields("NR_QUANTIDADE_DISPONIVEL_CARGA").Value = 0
                        TbEntregaItens.Fields("NR_QUANTIDADE").Value = CDec(TbItens.Fields("NR_QUANTIDADE").Value)
                        TbEntregaItens.Fields("CD_PONTO_RETIRADA").Value = TbItens.Fields("CD_PONTO_RETIRADA").Value
                        TbEntregaItens.Fields("NR_QUANTIDADE_TRANSITO").Value = 0
                        TbEntregaItens.Fields("STATUS_ENTREGA_ITEM").Value = "Entrega Pendente"
                        TbEntregaItens.Fields("CD_EMPRESA").Value = codigoEmpresa
                        ' The branch comes from the parameter, not from the source row.
                        TbEntregaItens.Fields("CD_FILIAL").Value = codigoFilial
                        TbEntregaItens.Fields("CD_USUARIO").Value = Codigo_Usuario
                        TbEntregaItens.Fields("CD_USUARIO_AT").Value = Codigo_Usuario

                        ' Commits this item alone; rows committed earlier stay if a later item
                        ' fails.
                        TbEntregaItens.Update()

                    End If

                    ' Runs whether or not a row was inserted, so existing items are passed over
                    ' instead of stopping the loop.
                    TbItens.MoveNext()

                Next I

            End If

            Application.DoEvents()

        Catch ex As Exception

            Procedures.Loading_Fim(False)
            Trata_Erros(ex.Message + vbCrLf + "Natureza Do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

            ' Cancels pending edits on both shared recordsets so a failed save does not leave a
            ' half-filled row for later code.
            If TbEntrega.State = ADODB.ObjectStateEnum.adStateOpen Then TbEntrega.CancelUpdate()
            If TbEntregaItens.State = ADODB.ObjectStateEnum.adStateOpen Then TbEntregaItens.CancelUpdate()

        Finally

            Fechar_Recordset(TbItens)

        End Try

    End Sub

    ''' <summary>
    ''' Same skip-if-present logic as GravarEntregaItensVenda, with the point-of-sale item table as
    ''' its source; codigoLancamento is used as the CD_PDV key.
    ''' </summary>
    Private Sub GravarEntregaItensPDV(ByVal codigoLancamento As Integer, ByVal codigoEmpresa As Integer, ByVal codigoEntrega As Integer, ByVal codigoFilial As Integer)

        Dim TbItens As Recordset = Nothing

        Try

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação de entregas das Vendas."
            Application.DoEvents()

            Dim SQL As String

            SQL = ""

            TbItens = New Recordset
            TbItens.ActiveConnection = CnBanco
            TbItens.CursorLocation = CursorLocationEnum.adUseClient

            'PDV
            st_Pesquisa.Text = "Aguarde... Pesquisando Itens de venda."
            Application.DoEvents()

            ' The filter column is CD_PDV, so the value passed as codigoLancamento must be a
            ' point-of-sale code.
            SQL = "SELECT * FROM TBL_PDV_ITENS WHERE CD_PDV = " & codigoLancamento
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItens, SQL)

            If TbItens.RecordCount > 0 Then

                For I As Integer = 0 To TbItens.RecordCount - 1

                    If TbEntregaItens.State = 0 Then
                        SQL = "SELECT * FROM DBO.TBL_ENTREGA_ITENS WHERE (CD_ENTREGA = " & codigoEntrega & ") AND (CD_ITEM = " & TbItens.Fields("CD_ITEM").Value & ")"
                        TbEntregaItens.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        SQL = String.Empty
                    ElseIf TbEntregaItens.State = 1 Then
                        TbEntregaItens.Close()
                        SQL = "SELECT * FROM DBO.TBL_ENTREGA_ITENS WHERE (CD_ENTREGA = " & codigoEntrega & ") AND (CD_ITEM = " & TbItens.Fields("CD_ITEM").Value & ")"
                        TbEntregaItens.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        SQL = String.Empty
                    End If

                    ' An existing row for this delivery and item is left unchanged, including its
                    ' quantities and status.
                    If TbEntregaItens.RecordCount < 1 Then

                        TbEntregaItens.AddNew()

                        TbEntregaItens.Fields("CD_ID").Value = Funcoes.Busca_MaxItem("CD_ID", "TBL_ENTREGA_ITENS", "")
                        TbEntregaItens.Fields("CD_ENTREGA").Value = codigoEntrega
                        TbEntregaItens.Fields("CD_ITEM").Value = TbItens.Fields("CD_ITEM").Value
                        TbEntregaItens.Fields("CD_MATERIAL").Value = TbItens.Fields("CD_MATERIAL").Value
                        TbEntregaItens.Fields("DS_OBS_ITEM").Value = ""
                        TbEntregaItens.Fields("NR_QUANTIDADE_ENTREGUE").Value = 0
                        TbEntregaItens.Fields("NR_QUANTIDADE_DISPONIVEL_CARGA").Value = 0
                        ' The ordered quantity is copied as a Decimal; a null source value jumps
                        ' to the Catch.
                        TbEntregaItens.Fields("NR_QUANTIDADE").Value = CDec(TbItens.Fields("NR_QUANTIDADE").Value)
                        TbEntregaItens.Fields("CD_PONTO_RETIRADA").Value = TbItens.Fields("CD_PONTO_RETIRADA").Value
                        TbEntregaItens.Fields("NR_QUANTIDADE_TRANSITO").Value = 0
                        TbEntregaItens.Fields("STATUS_ENTREGA_ITEM").Value = "Entrega Pendente"
                        TbEntregaItens.Fields("CD_EMPRESA").Value = codigoEmpresa
                        TbEntregaItens.Fields("CD_FILIAL").Value = codigoFilial
                        TbEntregaItens.Fields("CD_USUARIO").Value = Codigo_Usuario
                        TbEntregaItens.Fields("CD_USUARIO_AT").Value = Codigo_Usuario

                        TbEntregaItens.Update()

                    End If

                    ' Advances the source cursor on every pass, whether or not this item was
                    ' inserted.
                    TbItens.MoveNext()

                Next I

            End If

            Application.DoEvents()

        Catch ex As Exception

            Procedures.Loading_Fim(False)
            ' Reports the error text with the method name; the exception is not rethrown.
            Trata_Erros(ex.Message + vbCrLf + "Natureza Do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

            If TbEntrega.State = ADODB.ObjectStateEnum.adStateOpen Then TbEntrega.CancelUpdate()
            If TbEntregaItens.State = ADODB.ObjectStateEnum.adStateOpen Then TbEntregaItens.CancelUpdate()

        Finally

            ' Releases the source recordset whether the loop completed or failed.
            Fechar_Recordset(TbItens)

        End Try

    End Sub

End Class
