' Builds a production order from the sales order open on frm_Pedidos inside one transaction. It
' inserts the header, reads back its identity, then inserts one produced product per row of the
' lot table named by NomeTabela. The header takes the client, order code, observation and delivery
' date from frm_Pedidos. The product rows take the material, quantity, lot and warehouse from the
' lot rows. Any exception calls Transacao_Cancelar and reports the error.
Imports System.Reflection

Partial Public Class frm_Ordem_Producao_Controle_Lotes

    ''' <summary>
    ''' The order's production order (origin 19), as GerarOrdemProducaoOrigemOrcamento makes the
    ''' quote's: the header from the order on frm_Pedidos, one produced product per row of the lot
    ''' table with the lot and warehouse chosen here.
    ''' </summary>
    Private Sub GerarOrdemProducaoOrigemPedido()
        Try
            ' When Transacao_Iniciar returns False, the method leaves before any insert and shows
            ' no message.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Gerando Ordem de Produção."
            ' DoEvents lets the status bar repaint before the inserts block the UI.
            Application.DoEvents()

            ' An unparsable or blank delivery field falls back to Today, and any time part is
            ' dropped. The one date fills both DT_ENTREGA and DT_ENTRADA.
            Dim Entrega As Date = If(IsDate(frm_Pedidos.txt_DtEntrega.Text), CDate(frm_Pedidos.txt_DtEntrega.Text).Date, Today)
            ' Placeholders bind in argument order. Origin 19 and status 1 are fixed in the SQL.
            ' DS_OBS gets the observation plus a space and the order mark, e.g. "URGENTE" and
            ' order 57 give "URGENTE IMPORTADO PEDIDO NR. 57". A blank observation gives only the
            ' mark. A non-numeric client or code makes CLng throw into the Catch.
            Executar_Consulta("INSERT INTO DBO.TBL_ORDEM_PRODUCAO (CD_USUARIO, CD_USUARIOAT, CD_EMPRESA, CD_FILIAL, CD_ORIGEM_DADOS, CD_STATUS, CD_CLIENTE, CD_PEDIDO, DS_OBS, " &
                              "DT_ENTREGA, DT_ENTRADA, DT_CADASTRO, DT_ATUALIZACAO) VALUES (?, ?, ?, ?, 19, 1, ?, ?, ?, ?, ?, GETDATE(), GETDATE())",
                              CLng(Codigo_Usuario), CLng(Codigo_Usuario), CLng(Codigo_Empresa), CLng(Codigo_Filial), CLng(frm_Pedidos.txt_Cliente.Text), CLng(frm_Pedidos.lbl_Cod.Text),
                              If(Trim(frm_Pedidos.txt_OBS.Text) = "", "", frm_Pedidos.txt_OBS.Text & " ") & "IMPORTADO PEDIDO NR. " & frm_Pedidos.lbl_Cod.Text, Entrega, Entrega)
            ' Read straight after the header insert. It becomes CD_ENTRADA of every product row
            ' below.
            Dim Cd_Entrada As Long = Busca_Identity("TBL_ORDEM_PRODUCAO")

            Dim Itens As DataTable = Tabela_Recordset(Executar_Consulta("SELECT * FROM DBO." & NomeTabela & " WHERE " & CampoCodigoLancamento & " = ?", CLng(CodigoLancamento)))
            ' With no lot rows, Transacao_Cancelar is called and the method leaves without
            ' inserting any product or showing a message.
            If Itens.Rows.Count = 0 Then
                Transacao_Cancelar(Me)
                Exit Sub
            End If

            ' CD_ITEM numbers the products 1, 2, 3… in the DataTable's row order.
            Dim Item As Long = 1
            For Each Linha As DataRow In Itens.Rows
                ' A non-numeric warehouse or lot is sent as DBNull, so the column gets NULL.
                ' NR_QUANTIDADE fills both the produced and the requested quantity.
                Executar_Consulta("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO (CD_ENTRADA, CD_MATERIAL, CD_ITEM, CD_ALMOXARIFADO, CD_LOTE, CD_USUARIO, CD_USUARIOAT, " &
                                  "DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE_PRODUZIDA, NR_QUANTIDADE_SOLICITADA, DT_CADASTRO, DT_ATUALIZACAO) " &
                                  "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, GETDATE(), GETDATE())",
                                  Cd_Entrada, CLng(Linha("CD_MATERIAL")), Item,
                                  If(IsNumeric(Linha("CD_ALMOXARIFADO")), CObj(CLng(Linha("CD_ALMOXARIFADO"))), DBNull.Value),
                                  If(IsNumeric(Linha("CD_LOTE")), CObj(CLng(Linha("CD_LOTE"))), DBNull.Value),
                                  CLng(Codigo_Usuario), CLng(Codigo_Usuario), Linha("DS_MATERIAL").ToString, Linha("DS_UNIDADE").ToString,
                                  CDbl(Linha("NR_QUANTIDADE")), CDbl(Linha("NR_QUANTIDADE")))
                Item += 1
            Next

            ' If Transacao_Finalizar returns False, no success message is shown.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            MsgBox("Ordem de Produção Gerada com Sucesso!" & vbNewLine & vbNewLine & "Ordem de Produção Número: " & Cd_Entrada, MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As Exception
            ' The cancel has its own Try, so a failure while cancelling cannot replace the
            ' original exception being reported.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
