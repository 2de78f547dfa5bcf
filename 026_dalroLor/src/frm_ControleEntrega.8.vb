' Builds delivery headers (TBL_ENTREGAS) and their item rows (TBL_ENTREGA_ITENS) from the sales
' and point-of-sale records issued in the date range typed on the form. Each header routine reads
' its source view into a local recordset, then for each row finds or creates a delivery in the
' form-level TbEntrega, fills it, saves it, and passes the saved codes to an item routine. The
' item routine uses the form-level TbEntregaItens to insert only the items that are missing. Both
' shared recordsets are closed and reopened for each row. A grid-column button handler is also
' included.
Imports System.Net.Mail
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_ControleEntrega
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the column setup for the items grid only when that grid has focus; in every other case
    ''' it opens the setup for the main search grid.
    ''' </summary>
    Private Sub btnColunasGrid_Click(sender As Object, e As EventArgs) Handles btnColunasGrid.Click
        If dgv_Pesquisa_Itens.Focused Then
            ConfigurarColunasGrid(Name, dgv_Pesquisa_Itens, False)
        Else
            ConfigurarColunasGrid(Name, dgv_Pesquisa, False)
        End If
    End Sub

    ''' <summary>
    ''' Creates or refreshes one sales delivery per sale returned by SEL_ENTREGAS_VENDAS in the date
    ''' range. After each header is saved, it calls GravarEntregaItensVendasPendentes so that the
    ''' items are written while TbEntrega still sits on that header.
    ''' </summary>
    Private Sub GravarEntregaVendasPendentes()

        ' Local source recordset; the Finally block passes it to Fechar_Recordset whether the loop
        ' ends normally or throws.
        Dim TbVendas As New ADODB.Recordset
        Try

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação de entregas das Vendas."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim sSql As String = ""

            With TbVendas
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount exact once the recordset is opened, and
                ' the For loop below depends on that count.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
            End With

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados de vendas sem Entregas."
            Application.DoEvents()

            ' The typed date texts go into the SQL as quoted literals, with single quotes doubled.
            ' BETWEEN includes both ends, and the text must be in a format the database can read
            ' as a date.
            sSql = "SELECT * FROM SEL_ENTREGAS_VENDAS WHERE DT_EMISSAO BETWEEN '" & txt_Data_Inicial.Text.Replace("'", "''") & "' AND '" & txt_Data_Final.Text.Replace("'", "''") & "'" & vbNewLine

            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbVendas, sSql)

            If TbVendas.RecordCount > 0 Then
                For I = 0 To TbVendas.RecordCount - 1

                    ' TbEntrega is shared with the item routine and the error handler, so it is
                    ' reopened here on the current sale's CD_LANCAMENTO and DS_ORIGEM. It uses a
                    ' dynamic cursor with pessimistic locking.
                    If TbEntrega.State = ADODB.ObjectStateEnum.adStateClosed Then
                        sSql = "SELECT * FROM DBO.TBL_ENTREGAS WHERE (CD_LANCAMENTO = " & TbVendas.Fields("CD_LANCAMENTO").Value & " AND DS_ORIGEM = '" & TbVendas.Fields("DS_ORIGEM").Value.ToString.Replace("'", "''") & "')"
                        TbEntrega.Open(sSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        sSql = String.Empty
                    ElseIf TbEntrega.State = ADODB.ObjectStateEnum.adStateOpen Then
                        TbEntrega.Close()
                        sSql = "SELECT * FROM DBO.TBL_ENTREGAS WHERE (CD_LANCAMENTO = " & TbVendas.Fields("CD_LANCAMENTO").Value & " AND DS_ORIGEM = '" & TbVendas.Fields("DS_ORIGEM").Value.ToString.Replace("'", "''") & "')"
                        TbEntrega.Open(sSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        sSql = String.Empty
                    End If

                    ' Works as an upsert. With no match, a new row gets the next CD_ENTREGA from
                    ' Busca_MaxItem. With a match, the existing row is edited, so every field
                    ' below is overwritten, including STATUS_ENTREGA, which goes back to "Entrega
                    ' Pendente" on every run.
                    If TbEntrega.RecordCount < 1 Then
                        TbEntrega.AddNew()
                        TbEntrega.Fields("CD_ENTREGA").Value = Busca_MaxItem("CD_ENTREGA", "TBL_ENTREGAS", "")
                    End If

                    ' The emission date is written as dd/MM/yyyy text, not as a date value.
                    TbEntrega.Fields("DT_EMISSAO").Value = CDate(TbVendas.Fields("DT_EMISSAO").Value).ToString("dd/MM/yyyy")
                    TbEntrega.Fields("CD_LANCAMENTO").Value = TbVendas.Fields("CD_LANCAMENTO").Value
                    TbEntrega.Fields("CD_FILIAL").Value = TbVendas.Fields("CD_FILIAL").Value
                    TbEntrega.Fields("NR_DOCUMENTO").Value = TbVendas.Fields("NR_DOCUMENTO").Value 'nota fiscal
                    TbEntrega.Fields("CD_CLIENTE").Value = TbVendas.Fields("CD_CLIENTE").Value
                    TbEntrega.Fields("CD_SERIE_NF").Value = TbVendas.Fields("CD_SERIE_NF").Value
                    TbEntrega.Fields("CD_VENDEDOR").Value = TbVendas.Fields("CD_VENDEDOR").Value
                    ' The delivery address is read again from the client's entity record on every
                    ' run, so address changes reach existing deliveries.
                    TbEntrega.Fields("ENDERECO_ENTREGA").Value = Busca_Campo_Tabela("", Name, "DS_ENDERECO", "TBL_ENTIDADES", "CD_ENTIDADE = " & TbVendas.Fields("CD_CLIENTE").Value, "", "")
                    ' Text longer than 1000 characters is cut to its first 999; a 1500-character
                    ' note keeps 999, while a note of exactly 1000 characters is copied whole.
                    If TbVendas.Fields("DS_OBS").Value.ToString.Length > 1000 Then
                        TbEntrega.Fields("DS_OBS").Value = TbVendas.Fields("DS_OBS").Value.ToString.Substring(0, 999)
                    Else
                        TbEntrega.Fields("DS_OBS").Value = TbVendas.Fields("DS_OBS").Value
                    End If

                    TbEntrega.Fields("STATUS_ENTREGA").Value = "Entrega Pendente"
                    TbEntrega.Fields("CD_EMPRESA").Value = TbVendas.Fields("CD_EMPRESA").Value
                    TbEntrega.Fields("CD_USUARIO").Value = Codigo_Usuario
                    TbEntrega.Fields("CD_USUARIO_AT").Value = Codigo_Usuario
                    ' The lookup above matches on the view's own DS_ORIGEM value, so it finds this
                    ' row again on a later run only when the view returns "Venda".
                    TbEntrega.Fields("DS_ORIGEM").Value = "Venda"

                    ' Update must run before the call below, which reads CD_ENTREGA from the saved
                    ' row and copies it into each item.
                    TbEntrega.Update()

                    Application.DoEvents()

                    GravarEntregaItensVendasPendentes(TbEntrega.Fields("CD_LANCAMENTO").Value, TbEntrega.Fields("CD_EMPRESA").Value, TbEntrega.Fields("CD_ENTREGA").Value)

                    ' Closing here sends the next iteration through the Closed branch of the
                    ' reopen check.
                    TbEntrega.Close()

                    TbVendas.MoveNext()

                Next
                TbVendas.Close()
                TbVendas = Nothing

            End If

            Application.DoEvents()

        Catch ex As Exception
            ' The first failing sale ends the loop. Headers already updated stay saved, and
            ' pending edits on both shared recordsets are cancelled.
            Call Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            If Me.TbEntrega.State = ADODB.ObjectStateEnum.adStateOpen Then Me.TbEntrega.CancelUpdate()
            If Me.TbEntregaItens.State = ADODB.ObjectStateEnum.adStateOpen Then Me.TbEntregaItens.CancelUpdate()
        Finally
            Call Fechar_Recordset(TbVendas)
        End Try

    End Sub
    ''' <summary>
    ''' Inserts one delivery item for each sale item of codigoLancamento that has no row yet under
    ''' codigoEntrega. Items that already exist are left untouched, so their delivered and
    ''' in-transit quantities survive a rerun.
    ''' </summary>
    Private Sub GravarEntregaItensVendasPendentes(codigoLancamento As Integer, codigoEmpresa As Integer, codigoEntrega As Integer)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação de entregas das Vendas."
            Application.DoEvents()

            Dim sSql As String = ""
            Dim tbVendas As New ADODB.Recordset

            With tbVendas
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
            End With

            st_Pesquisa.Text = "Aguarde... Pesquisando Itens de venda."
            Application.DoEvents()

            ' Items are filtered only by the launch code; codigoEmpresa is used only as a field
            ' value.
            sSql = "SELECT * FROM SEL_ENTREGA_ITENS_VENDA WHERE CD_LANCAMENTO = " & codigoLancamento & vbNewLine

            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, tbVendas, sSql)

            If tbVendas.RecordCount > 0 Then
                For I = 0 To tbVendas.RecordCount - 1

                    ' The lookup key is the delivery code plus the item number, so each item
                    ' appears at most once per delivery.
                    If TbEntregaItens.State = ADODB.ObjectStateEnum.adStateClosed Then
                        sSql = "SELECT * FROM DBO.TBL_ENTREGA_ITENS WHERE (CD_ENTREGA = " & codigoEntrega & ") AND (CD_ITEM = " & tbVendas.Fields("CD_ITEM").Value & ")"
                        TbEntregaItens.Open(sSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        sSql = String.Empty
                    ElseIf TbEntregaItens.State = ADODB.ObjectStateEnum.adStateOpen Then
                        TbEntregaItens.Close()
                        sSql = "SELECT * FROM DBO.TBL_ENTREGA_ITENS WHERE (CD_ENTREGA = " & codigoEntrega & ") AND (CD_ITEM = " & tbVendas.Fields("CD_ITEM").Value & ")"
                        TbEntregaItens.Open(sSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        sSql = String.Empty
                    End If

                    If TbEntregaItens.RecordCount < 1 Then
                        TbEntregaItens.AddNew()
                        TbEntregaItens.Fields("CD_ID").Value = Busca_MaxItem("CD_ID", "TBL_ENTREGA_ITENS", "")
                        ' This takes CD_ENTREGA from TbEntrega, which the caller keeps open on the
                        ' header it just saved, so it matches codigoEntrega.
                        TbEntregaItens.Fields("CD_ENTREGA").Value = TbEntrega.Fields("CD_ENTREGA").Value
                        TbEntregaItens.Fields("CD_ITEM").Value = tbVendas.Fields("CD_ITEM").Value
                        TbEntregaItens.Fields("CD_MATERIAL").Value = tbVendas.Fields("CD_MATERIAL").Value
                        TbEntregaItens.Fields("DS_OBS_ITEM").Value = ""
                        ' Delivered, available-for-load and in-transit counters all start at zero,
                        ' and the full sold quantity is stored as the amount to deliver.
                        TbEntregaItens.Fields("NR_QUANTIDADE_ENTREGUE").Value = 0
                        TbEntregaItens.Fields("NR_QUANTIDADE_DISPONIVEL_CARGA").Value = 0
                        TbEntregaItens.Fields("NR_QUANTIDADE").Value = CDec(tbVendas.Fields("NR_QUANTIDADE").Value)
                        TbEntregaItens.Fields("CD_PONTO_RETIRADA").Value = tbVendas.Fields("CD_PONTO_RETIRADA").Value
                        TbEntregaItens.Fields("NR_QUANTIDADE_TRANSITO").Value = 0
                        TbEntregaItens.Fields("STATUS_ENTREGA_ITEM").Value = "Entrega Pendente"
                        TbEntregaItens.Fields("CD_EMPRESA").Value = codigoEmpresa
                        TbEntregaItens.Fields("CD_FILIAL").Value = tbVendas.Fields("CD_FILIAL").Value
                        TbEntregaItens.Fields("CD_USUARIO").Value = Codigo_Usuario
                        TbEntregaItens.Fields("CD_USUARIO_AT").Value = Codigo_Usuario
                        TbEntregaItens.Update()
                    End If

                    tbVendas.MoveNext()

                Next
            End If
            ' The item recordset is closed only on the normal path.
            tbVendas.Close()

            Application.DoEvents()

        Catch ex As Exception
            ' The error is handled here and not rethrown, so the calling routine goes on to close
            ' TbEntrega and process the next header.
            Call Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            If Me.TbEntrega.State = ADODB.ObjectStateEnum.adStateOpen Then Me.TbEntrega.CancelUpdate()
            If Me.TbEntregaItens.State = ADODB.ObjectStateEnum.adStateOpen Then Me.TbEntregaItens.CancelUpdate()
        End Try

    End Sub
    ''' <summary>
    ''' Does the same as the sales routine for PDV sales in SEL_ENTREGAS_VENDAS's counterpart view
    ''' SEL_ENTREGAS_PDV. The differences: CD_PDV goes into CD_LANCAMENTO, the fiscal receipt number
    ''' goes into NR_DOCUMENTO, the origin is "PDV", and items come from
    ''' GravarEntregaItensPDVPendentes.
    ''' </summary>
    Private Sub GravarEntregaPDVPendentes()

        Dim TbPdv As New ADODB.Recordset
        Try

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação de entregas de PDV."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim sSql As String = ""

            With TbPdv
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
            End With

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados de PDV sem Entregas."
            Application.DoEvents()

            sSql = "SELECT * FROM SEL_ENTREGAS_PDV WHERE DT_EMISSAO BETWEEN '" & txt_Data_Inicial.Text.Replace("'", "''") & "' AND '" & txt_Data_Final.Text.Replace("'", "''") & "'" & vbNewLine

            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPdv, sSql)

            If TbPdv.RecordCount > 0 Then
                For I = 0 To TbPdv.RecordCount - 1

                    If TbEntrega.State = ADODB.ObjectStateEnum.adStateClosed Then
                        ' PDV codes share the CD_LANCAMENTO column with sales codes, and DS_ORIGEM
                        ' keeps the two apart in this lookup.
                        sSql = "SELECT * FROM DBO.TBL_ENTREGAS WHERE (CD_LANCAMENTO = " & TbPdv.Fields("CD_PDV").Value & " AND DS_ORIGEM = '" & TbPdv.Fields("DS_ORIGEM").Value.ToString.Replace("'", "''") & "')"
                        TbEntrega.Open(sSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        sSql = String.Empty
                    ElseIf TbEntrega.State = ADODB.ObjectStateEnum.adStateOpen Then
                        TbEntrega.Close()
                        sSql = "SELECT * FROM DBO.TBL_ENTREGAS WHERE (CD_LANCAMENTO = " & TbPdv.Fields("CD_PDV").Value & " AND DS_ORIGEM = '" & TbPdv.Fields("DS_ORIGEM").Value.ToString.Replace("'", "''") & "')"
                        TbEntrega.Open(sSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        sSql = String.Empty
                    End If

                    ' As with sales, a missing delivery gets a new CD_ENTREGA; an existing one is
                    ' edited and its status reset to "Entrega Pendente".
                    If TbEntrega.RecordCount < 1 Then
                        TbEntrega.AddNew()
                        TbEntrega.Fields("CD_ENTREGA").Value = Busca_MaxItem("CD_ENTREGA", "TBL_ENTREGAS", "")
                    End If

                    TbEntrega.Fields("DT_EMISSAO").Value = CDate(TbPdv.Fields("DT_EMISSAO").Value).ToString("dd/MM/yyyy")
                    TbEntrega.Fields("CD_LANCAMENTO").Value = TbPdv.Fields("CD_PDV").Value
                    TbEntrega.Fields("CD_FILIAL").Value = TbPdv.Fields("CD_FILIAL").Value
                    ' For PDV sales the fiscal receipt number takes the place of the invoice
                    ' number.
                    TbEntrega.Fields("NR_DOCUMENTO").Value = TbPdv.Fields("NR_CUPOM_FISCAL").Value 'nota fiscal
                    TbEntrega.Fields("CD_CLIENTE").Value = TbPdv.Fields("CD_CLIENTE").Value
                    TbEntrega.Fields("CD_SERIE_NF").Value = TbPdv.Fields("CD_SERIE_NF").Value
                    TbEntrega.Fields("CD_VENDEDOR").Value = TbPdv.Fields("CD_VENDEDOR").Value
                    TbEntrega.Fields("ENDERECO_ENTREGA").Value = Busca_Campo_Tabela("", Name, "DS_ENDERECO", "TBL_ENTIDADES", "CD_ENTIDADE = " & TbPdv.Fields("CD_CLIENTE").Value, "", "")
                    ' Same cut as for sales: text over 1000 characters keeps its first 999.
                    If TbPdv.Fields("DS_OBS").Value.ToString.Length > 1000 Then
                        TbEntrega.Fields("DS_OBS").Value = TbPdv.Fields("DS_OBS").Value.ToString.Substring(0, 999)
                    Else
                        TbEntrega.Fields("DS_OBS").Value = TbPdv.Fields("DS_OBS").Value
                    End If

                    TbEntrega.Fields("STATUS_ENTREGA").Value = "Entrega Pendente"
                    TbEntrega.Fields("CD_EMPRESA").Value = TbPdv.Fields("CD_EMPRESA").Value
                    TbEntrega.Fields("CD_USUARIO").Value = Codigo_Usuario
                    TbEntrega.Fields("CD_USUARIO_AT").Value = Codigo_Usuario
                    ' A later run finds this row only if SEL_ENTREGAS_PDV returns "PDV" as its
                    ' DS_ORIGEM.
                    TbEntrega.Fields("DS_ORIGEM").Value = "PDV"

                    TbEntrega.Update()

                    Application.DoEvents()

                    ' Passes the saved PDV code, company and delivery code while TbEntrega is
                    ' still positioned on this header.
                    GravarEntregaItensPDVPendentes(TbEntrega.Fields("CD_LANCAMENTO").Value, TbEntrega.Fields("CD_EMPRESA").Value, TbEntrega.Fields("CD_ENTREGA").Value)

                    TbEntrega.Close()

                    TbPdv.MoveNext()

                Next
                TbPdv.Close()
                TbPdv = Nothing

            End If

            Application.DoEvents()

        Catch ex As Exception
            ' A failure stops the PDV loop at that row, and headers saved earlier remain.
            Call Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            If Me.TbEntrega.State = ADODB.ObjectStateEnum.adStateOpen Then Me.TbEntrega.CancelUpdate()
            If Me.TbEntregaItens.State = ADODB.ObjectStateEnum.adStateOpen Then Me.TbEntregaItens.CancelUpdate()
        Finally
            ' Runs after both the normal and the error path.
            Call Fechar_Recordset(TbPdv)
        End Try

    End Sub

End Class
