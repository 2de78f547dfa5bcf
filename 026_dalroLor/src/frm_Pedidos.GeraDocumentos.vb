' Turns the order on screen into another document: a sales invoice, an other-operations note or a
' production order. Each generator first checks the order code and its own preconditions. It then
' runs its writes between Transacao_Iniciar and Transacao_Finalizar, and its Catch calls
' Transacao_Cancelar. Each one ends by handing the new document's number to the shared
' Codigo_Pesquisado, with frm_Nome set to "CHAMOU_CADASTRO", and opening the matching screen.
' Tem_Itens is the item check the two note generators run first; the production order does not run
' it.
Imports System.Reflection

Partial Public Class frm_Pedidos

    ''' <summary>Whether the order on screen has items (TBL_PEDIDOS_ITENS).</summary>
    Private Function Tem_Itens() As Boolean
        ' CLng(lbl_Cod.Text) throws on a non-numeric code, so both callers test IsNumeric before
        ' calling this; COUNT(*) always returns one row, so EOF is never checked.
        Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT COUNT(*) AS NR_ITENS FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = ?", CLng(lbl_Cod.Text))
        Dim Itens As Integer = CInt(Rs.Fields("NR_ITENS").Value)
        Rs.Close()
        Return Itens > 0
    End Function

    ''' <summary>
    ''' Sales invoice (TBL_NOTAS_FATURAMENTO) of the order on screen: the header takes the order's
    ''' client, wallet, payment, freight, seller, carriers, work and notes, each order item becomes an
    ''' invoice item with its taxes calculated (Regra_Calculo_Impostos), the order takes the
    ''' finalization status and the new invoice is opened, as the counter order does it.
    ''' </summary>
    Private Sub Gera_Nota_Venda()
        Try
            ' OrElse short-circuits, so Tem_Itens only runs for a numeric code; an order with no
            ' items exits silently, with no message.
            If Not IsNumeric(lbl_Cod.Text) OrElse Not Tem_Itens() Then Exit Sub

            ' Val of an empty or non-numeric client field gives 0, so the query runs for entity 0.
            Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT X_BLOQUEAR_NF_VENDA FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ?", CLng(Val(txt_Cliente.Text)))
            ' A missing entity row or a null flag counts as not blocked; only a true flag stops
            ' the invoice.
            Dim Bloqueado As Boolean = Not Rs.EOF AndAlso Not IsDBNull(Rs.Fields("X_BLOQUEAR_NF_VENDA").Value) AndAlso CBool(Rs.Fields("X_BLOQUEAR_NF_VENDA").Value)
            Rs.Close()
            If Bloqueado Then
                MsgBox("Não permitida geração de Nota Fiscal para a entidade selecionada! Verifique a configuração ou altere a entidade.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' An empty string from Status_Finalizacao_Pedido means no finalization status is
            ' configured; CLng(Status) below relies on a numeric value otherwise.
            Dim Status As String = Status_Finalizacao_Pedido()
            If Status = "" Then
                MsgBox("Nenhum Status de de Finalização Configurado!" & vbCrLf & "Verifique o Cadastro de Status Global.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Gerar Nota Fiscal de Venda do Pedido " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' Every check and the confirmation come before the transaction, so the exits above
            ' leave nothing to roll back.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Gerando Nota Fiscal de Venda."
            Application.DoEvents()

            Dim Pedido As Long = CLng(lbl_Cod.Text)
            ' The generator takes an array of order codes; this order is passed as a one-element
            ' array, and the new invoice number it returns drives the rest of the method.
            Dim Num_Fatura As Long = Gerar_Nota_Venda_Pedidos(Me, {Pedido})

            ' The status change sits inside the same transaction as the invoice, so an exception
            ' here reaches the Catch and Transacao_Cancelar before anything is finalized.
            Executar_Consulta("UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = ? WHERE CD_PEDIDO = ?", CLng(Status), Pedido)

            ' When finalizing fails, the tax check, the message and the opening of the invoice are
            ' all skipped.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            ' Runs only after the commit; kind 1 is used for the sales invoice, and
            ' Gera_Nota_Outras passes 2 for its note.
            Call Verifica_Regra_Impostos(Me, Num_Fatura, 1)

            MsgBox("NOTA FISCAL DE VENDA GERADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            Codigo_Pesquisado = Num_Fatura
            frm_Nome = "CHAMOU_CADASTRO"
            ' Disposing the open invoice form makes the next reference to the default instance
            ' build a new form, which reads the Codigo_Pesquisado and frm_Nome just set.
            If Not frm_Notas_Faturamento.IsDisposed Then frm_Notas_Faturamento.Dispose()
            Get_Tela_Padrao(2)
        Catch ex As Exception
            ' The rollback is wrapped so that its own failure, or the lack of an open transaction
            ' when the error came from a check, cannot hide the original message passed to
            ' Trata_Erros.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Other-operations invoice (TBL_NOTAS_EMITIDAS) of the order on screen, of the order type's
    ''' document type (TBL_TIPO_PEDIDO.CD_TIPO_DOCUMENTO, its wallet and payment): each order item
    ''' becomes an item, the totals and taxes are worked out and the note is opened. X_Troca gives the
    ''' exchange note the order type asks for (X_PERMITE_TROCA), named so in its notes.
    ''' </summary>
    Private Sub Gera_Nota_Outras(ByVal X_Troca As Boolean)
        Try
            ' The order type must also be numeric, because CLng(txt_Tipo_Pedido.Text) is used in
            ' the query.
            If Not IsNumeric(lbl_Cod.Text) OrElse Not IsNumeric(txt_Tipo_Pedido.Text) OrElse Not Tem_Itens() Then Exit Sub

            ' The LEFT JOIN keeps the order type row even without a matching document type, so
            ' wallet and payment may come back as DBNull.
            Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT T.CD_TIPO_DOCUMENTO, D.CD_CARTEIRA, D.CD_FORMA_PAGAMENTO FROM DBO.TBL_TIPO_PEDIDO AS T " &
                                                          "LEFT JOIN DBO.SEL_TIPO_DOCUMENTOS AS D ON D.CD_TIPODOCUMENTO = T.CD_TIPO_DOCUMENTO WHERE T.CD_TIPO_PEDIDO = ?", CLng(txt_Tipo_Pedido.Text))
            Dim Tipo_Documento As Object = If(Rs.EOF, Nothing, Rs.Fields("CD_TIPO_DOCUMENTO").Value)
            Dim Carteira As Object = If(Rs.EOF, Nothing, Rs.Fields("CD_CARTEIRA").Value)
            Dim Forma_Pagamento As Object = If(Rs.EOF, Nothing, Rs.Fields("CD_FORMA_PAGAMENTO").Value)
            Rs.Close()
            ' IsNumeric is False for both Nothing (no order type row) and DBNull (no document type
            ' set), so either case stops here.
            If Not IsNumeric(Tipo_Documento) Then
                MsgBox("Tipo de Documento não Configurado no Tipo de Pedido " & txt_Tipo_Pedido.Text & "!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Not Transacao_Iniciar(Me) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
            Application.DoEvents()

            ' Example: order 125 as an exchange gives "Nota de Troca do Pedido Nr. 125", otherwise
            ' "Pedido Nr. 125".
            Dim Obs As String = If(X_Troca, "Nota de Troca do Pedido Nr. ", "Pedido Nr. ") & lbl_Cod.Text
            Dim Nr_Nota As Long = Gerar_Nota_Outras_Pedidos({CLng(lbl_Cod.Text)}, CLng(Tipo_Documento), Carteira, Forma_Pagamento, Obs)

            If Not Transacao_Finalizar(Me) Then Exit Sub

            ' The totals procedure and the tax check run after the commit, outside the
            ' transaction.
            Executar_Consulta("EXEC DBO.SP_TOTAL_NOTAS_EMITIDAS ?", Nr_Nota)
            Call Verifica_Regra_Impostos(Me, Nr_Nota, 2)

            MsgBox("NOTA FISCAL GERADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            Codigo_Pesquisado = Nr_Nota
            frm_Nome = "CHAMOU_CADASTRO"
            If Not frm_Outras_Notas.IsDisposed Then frm_Outras_Notas.Dispose()
            Call CentraMDIFilho(frm_Principal, frm_Outras_Notas)
        Catch ex As Exception
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' One production order (TBL_ORDEM_PRODUCAO, origin 19) for the whole order on screen, every
    ''' order item a produced product, as Gera_Ordem_Producao_Individual does per item; the new
    ''' production order is then opened.
    ''' </summary>
    Private Sub Gera_Ordem_Producao()
        Try
            ' No item check here, so an order without items still gets a production order header
            ' with no products.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            Dim Pedido As Long = CLng(lbl_Cod.Text)
            ' A delivery field that is not a date falls back to today; the same value fills both
            ' DT_ENTREGA and DT_ENTRADA.
            Dim Entrega As Date = If(IsDate(txt_DtEntrega.Text), CDate(txt_DtEntrega.Text), Today)

            If Not Transacao_Iniciar(Me) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Gerando Ordem de Produção."
            Application.DoEvents()

            ' The header is copied from the order row with origin 19 and status 1. Example: order
            ' 57 with null notes gives LTRIM(' IMPORTADO PEDIDO NR. 57') = 'IMPORTADO PEDIDO NR.
            ' 57'.
            Executar_Consulta("INSERT INTO DBO.TBL_ORDEM_PRODUCAO (CD_USUARIO, CD_USUARIOAT, CD_EMPRESA, CD_FILIAL, CD_ORIGEM_DADOS, CD_STATUS, CD_CLIENTE, CD_OBRA, CD_PEDIDO, " &
                              "DS_OBS, DT_ENTREGA, DT_ENTRADA, DT_CADASTRO, DT_ATUALIZACAO, CD_TRANSPORTADOR) " &
                              "SELECT ?, ?, CD_EMPRESA, CD_FILIAL, 19, 1, CD_CLIENTE, CD_OBRA, CD_PEDIDO, LTRIM(ISNULL(DS_OBS, '') + ' IMPORTADO PEDIDO NR. ' + CAST(CD_PEDIDO AS VARCHAR(20))), " &
                              "?, ?, GETDATE(), GETDATE(), CD_TRANSPORTADOR FROM DBO.TBL_PEDIDOS WHERE CD_PEDIDO = ?",
                              CLng(Codigo_Usuario), CLng(Codigo_Usuario), Entrega, Entrega, Pedido)
            ' Busca_Identity must run right after the header insert and before the item insert,
            ' because the items are keyed by this value.
            Dim Ordem_Producao As Long = Busca_Identity("TBL_ORDEM_PRODUCAO")

            ' ROW_NUMBER renumbers the items from 1 in CD_ITEM order (items 3, 7, 9 become 1, 2,
            ' 3). Each quantity fills both produced and requested, and null height or width
            ' becomes 0.
            Executar_Consulta("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO (CD_ENTRADA, CD_MATERIAL, CD_ITEM, CD_LOTE, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_UNIDADE, " &
                              "NR_QUANTIDADE_PRODUZIDA, NR_QUANTIDADE_SOLICITADA, NR_ALTURA_ITEM, NR_LARGURA_ITEM, DT_CADASTRO, DT_ATUALIZACAO, CD_ALMOXARIFADO) " &
                              "SELECT ?, CD_MATERIAL, ROW_NUMBER() OVER (ORDER BY CD_ITEM), CD_LOTE, ?, ?, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, NR_QUANTIDADE, " &
                              "ISNULL(NR_ALTURA_ITEM, 0), ISNULL(NR_LARGURA_ITEM, 0), GETDATE(), GETDATE(), CD_ALMOXARIFADO FROM DBO.SEL_PEDIDOS_ITENS WHERE CD_PEDIDO = ?",
                              Ordem_Producao, CLng(Codigo_Usuario), CLng(Codigo_Usuario), Pedido)

            If Not Transacao_Finalizar(Me) Then Exit Sub

            MsgBox("Ordem de Produção Gerada com Sucesso!" & vbNewLine & vbNewLine & "Ordem de Produção Número: " & Ordem_Producao, MsgBoxStyle.Information, My.Application.Info.Title)

            Codigo_Pesquisado = Ordem_Producao
            frm_Nome = "CHAMOU_CADASTRO"
            If Not frm_Ordem_Producao.IsDisposed Then frm_Ordem_Producao.Dispose()
            Call CentraMDIFilho(frm_Principal, frm_Ordem_Producao)
        Catch ex As Exception
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
