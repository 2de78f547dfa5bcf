' Fills the user's work table of orders to invoice and turns the orders the user marks into
' grouped notes. Get_Pedidos builds a parameterized filter from the screen, then refills
' TMP_PEDIDOS_FATURAMENTO_AGRUPADO for the current user and reloads the grid. Gerar_Nota reads the
' marked rows from Ds_Pedidos and groups them. It writes one note per group, and each group gets
' its own transaction. After all groups, it runs the tax rules on every new note and calls
' Get_Pedidos again, so the finalized orders drop out of the list.
Imports System.Reflection

Partial Public Class frm_Pedidos_Faturamento_Agrupado

    ''' <summary>
    ''' The company's orders still to invoice (status not the finalization one) that match the
    ''' screen's filters (branches, clients, wallets, payment forms, sellers, order types ";" lists,
    ''' issue dates and total range) go to the user's TMP_PEDIDOS_FATURAMENTO_AGRUPADO, unmarked, their
    ''' clients with overdue receivables are marked (Valida_Pendencias_Cliente) and the order grid is
    ''' reloaded.
    ''' </summary>
    Private Sub Get_Pedidos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Pedidos."
            Application.DoEvents()

            ' The user code goes first because the INSERT's own SELECT placeholder comes before
            ' the WHERE clause. The company code that follows matches the first placeholder of
            ' Filtro.
            Dim Valores As New List(Of Object) From {CLng(Codigo_Usuario), CLng(Codigo_Empresa)}
            Dim Filtro As String = "P.CD_EMPRESA = ? AND P.CD_STATUS NOT IN (SELECT CD_STATUS FROM DBO.TBL_STATUS_GLOBAL WHERE X_FINALIZACAO = 1)"

            For Each Campo In {New KeyValuePair(Of String, TextBox)("P.CD_FILIAL", txt_Filial), New KeyValuePair(Of String, TextBox)("P.CD_CLIENTE", txt_Entidade),
                               New KeyValuePair(Of String, TextBox)("P.CD_CARTEIRA", txt_Carteira), New KeyValuePair(Of String, TextBox)("P.CD_FORMA_PAGAMENTO", txt_FrPagto),
                               New KeyValuePair(Of String, TextBox)("P.CD_VENDEDOR", txt_Vendedor), New KeyValuePair(Of String, TextBox)("P.CD_TIPO_PEDIDO", txt_tipoPedido)}
                ' An empty field yields no codes and adds no condition. For a filled field, one
                ' value is added per code, which keeps Valores in step with the placeholders
                ' appended to Filtro.
                Dim Codigos = Codigos_Lista(Campo.Value.Text)
                If Codigos.Count = 0 Then Continue For
                Filtro &= " AND " & Campo.Key & " IN (" & Marcadores(Codigos.Count) & ")"
                Valores.AddRange(Codigos.Cast(Of Object)())
            Next
            ' The date range applies only when both dates are valid. If only one is valid, there
            ' is no date filter at all.
            If IsDate(txt_DtEmissao_Inicial.Text) AndAlso IsDate(txt_DtEmissao_Final.Text) Then
                Filtro &= " AND P.DT_EMISSAO BETWEEN ? AND ?"
                Valores.Add(CDate(txt_DtEmissao_Inicial.Text).Date)
                Valores.Add(CDate(txt_DtEmissao_Final.Text).Date)
            End If
            ' The final value switches on the total range. A non-numeric initial value becomes 0
            ' through Val, so an initial of "abc" and a final of 500 filter BETWEEN 0 AND 500.
            If IsNumeric(txt_VlFinal.Text) AndAlso CDbl(txt_VlFinal.Text) > 0 Then
                Filtro &= " AND P.VL_TOTAL BETWEEN ? AND ?"
                Valores.Add(CDbl(Val(txt_VlInicial.Text)))
                Valores.Add(CDbl(txt_VlFinal.Text))
            End If

            ' This user's previous result is cleared first so that searching again does not
            ' duplicate rows. Rows of other users stay untouched.
            Executar_Consulta("DELETE FROM DBO.TMP_PEDIDOS_FATURAMENTO_AGRUPADO WHERE CD_USUARIO = ?", CLng(Codigo_Usuario))
            ' Each order is copied with X_FATURAR = 0, so a new search always starts with nothing
            ' marked. NR_DESTINO_GERAR_NF and CD_TIPO_DOCUMENTO come from the order type through a
            ' LEFT JOIN, so an order without a type gets them as null.
            Executar_Consulta("INSERT INTO DBO.TMP_PEDIDOS_FATURAMENTO_AGRUPADO (CD_USUARIO, CD_PEDIDO, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, DS_CLIENTE, CD_CARTEIRA, DS_CARTEIRA, " &
                              "CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO, CD_VENDEDOR, CD_TIPO_PEDIDO, NR_DESTINO_GERAR_NF, CD_TIPO_DOCUMENTO, " &
                              "DT_EMISSAO, VL_TOTAL, DS_OBS, X_FATURAR) " &
                              "SELECT ?, P.CD_PEDIDO, P.CD_EMPRESA, P.CD_FILIAL, P.CD_CLIENTE, P.DS_CLIENTE, P.CD_CARTEIRA, P.DS_CARTEIRA, P.CD_FORMA_PAGAMENTO, P.DS_FORMA_PAGAMENTO, " &
                              "P.CD_TRANSPORTADOR, P.CD_TRANSPORTADOR_REDESPACHO, P.CD_VENDEDOR, P.CD_TIPO_PEDIDO, T.NR_DESTINO_GERAR_NF, T.CD_TIPO_DOCUMENTO, P.DT_EMISSAO, P.VL_TOTAL, P.DS_OBS, 0 " &
                              "FROM DBO.SEL_PEDIDOS AS P LEFT JOIN DBO.TBL_TIPO_PEDIDO AS T ON T.CD_TIPO_PEDIDO = P.CD_TIPO_PEDIDO WHERE " & Filtro,
                              Valores.ToArray())

            Call Valida_Pendencias_Cliente()
            Call Carrega_Grid_Pedidos()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' One invoice per client, wallet, payment form and destination of the orders marked to
    ''' invoice (X_FATURAR): the sales invoice of the orders (Gerar_Nota_Venda_Pedidos), or, for an
    ''' order type whose destination is the other-operations note (NR_DESTINO_GERAR_NF = 1), the note
    ''' of its document type. The orders take the finalization status, the new notes are listed in
    ''' the note grid to be invoiced and the order grid is reloaded.
    ''' </summary>
    Private Sub Gerar_Nota()
        Try
            ' Ending the edit first commits a check box that was just clicked into its DataRow.
            ' Without it, the last click would be missed by the X_FATURAR read below.
            dgv_Pedidos.EndEdit()
            Bs_Pedidos.EndEdit()

            Dim Marcados = Ds_Pedidos.Tables("TMP_PEDIDOS_FATURAMENTO_AGRUPADO").Rows.Cast(Of DataRow)().
                           Where(Function(r) Not IsDBNull(r("X_FATURAR")) AndAlso CBool(r("X_FATURAR"))).ToList()
            If Marcados.Count = 0 Then
                MsgBox("Nenhum Pedido Selecionado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Every order that gets a note takes this status. Without it, nothing is generated.
            Dim Status As String = Status_Finalizacao_Pedido()
            If Status = "" Then
                MsgBox("Nenhum Status de de Finalização Configurado!" & vbCrLf & "Verifique o Cadastro de Status Global.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Gerar as Notas dos " & Marcados.Count & " Pedidos Selecionados?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Dim Notas_Venda As New List(Of Long)
            Dim Notas_Outras As New List(Of Long)

            ' Example key: client 10, wallet 2, payment 3 and destination 1 with document type 55
            ' give "10|2|3|OUT|55", while any other destination gives "10|2|3|NFV". Orders going
            ' to other-operations notes with different document types therefore land in separate
            ' groups.
            Dim Grupos = Marcados.GroupBy(Function(r) String.Join("|", r("CD_CLIENTE").ToString, r("CD_CARTEIRA").ToString, r("CD_FORMA_PAGAMENTO").ToString,
                                                                   If(r("NR_DESTINO_GERAR_NF").ToString = "1", "OUT|" & r("CD_TIPO_DOCUMENTO").ToString, "NFV")))
            For Each Grupo In Grupos
                Dim Pedidos As List(Of Long) = Grupo.Select(Function(r) CLng(r("CD_PEDIDO"))).ToList()
                ' Every row of a group shares the key, so the first row stands for the whole group
                ' when the destination and document type are read.
                Dim Primeiro As DataRow = Grupo.First()

                ' Each group opens and finalizes its own transaction. When the start or the finish
                ' reports False, the method stops, and groups already finalized keep their notes.
                If Not Transacao_Iniciar(Me) Then Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Gerando Nota dos Pedidos " & String.Join(", ", Pedidos)
                Application.DoEvents()

                ' A destination of 1 with a non-numeric document type falls through to the sales
                ' note.
                If Primeiro("NR_DESTINO_GERAR_NF").ToString = "1" AndAlso IsNumeric(Primeiro("CD_TIPO_DOCUMENTO")) Then
                    Notas_Outras.Add(Gerar_Nota_Outras_Pedidos(Pedidos, CLng(Primeiro("CD_TIPO_DOCUMENTO")), Nothing, Nothing, "PEDIDOS NR. " & String.Join(", ", Pedidos)))
                Else
                    Notas_Venda.Add(Gerar_Nota_Venda_Pedidos(Me, Pedidos))
                End If

                ' The status change of each order runs inside the group's transaction, together
                ' with its note.
                For Each Pedido In Pedidos
                    Executar_Consulta("UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = ? WHERE CD_PEDIDO = ?", CLng(Status), Pedido)
                Next

                If Not Transacao_Finalizar(Me) Then Exit Sub
            Next

            ' The totals and tax rules run after all the group transactions. Other-operations
            ' notes are first totaled by the procedure, then checked with rule kind 2; sales notes
            ' use kind 1.
            For Each Nota In Notas_Outras
                Executar_Consulta("EXEC DBO.SP_TOTAL_NOTAS_EMITIDAS ?", Nota)
                Call Verifica_Regra_Impostos(Me, Nota, 2)
            Next
            For Each Nota In Notas_Venda
                Call Verifica_Regra_Impostos(Me, Nota, 1)
            Next

            MsgBox("Notas Geradas com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' The note codes are passed as comma-separated lists. A kind with no notes gets an
            ' empty string.
            Get_Notas_Pendentes(String.Join(",", Notas_Venda), String.Join(",", Notas_Outras))
            Call Get_Pedidos()
        Catch ex As Exception
            ' The cancel has its own Try so that a failure there, for instance when no transaction
            ' is open, cannot hide the original error reported next.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
