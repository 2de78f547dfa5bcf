' Turns the order shown on the form into a pre-sale: it checks that the order can be converted and
' gets the user's confirmation, then copies the order header and items into the pre-sale tables
' inside one transaction. It then marks the order with the finalization status, reloads the order,
' and opens the pre-sale form on the new record. Any exception sends control to Transacao_Cancelar
' and re-enables the item trigger.
Imports ADODB
Imports ADODB._Recordset

Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    Private Sub Gera_PreVenda()

        Try

            Dim _Codigo_PreVenda As String
            ' lbl_Cod.Text is concatenated into every SQL statement below, so a non-numeric value
            ' makes the method return silently.
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            Dim Status_Preencher As String

            ' The status whose X_FINALIZACAO is 1 is both the "already converted" marker tested
            ' next and the status written to the order at the end.
            Status_Preencher = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_FINALIZACAO = 1", "", "")

            frm_Principal.st_Status.Text = "Atualizando Status do Pedido."
            Application.DoEvents()

            If txt_Status.Text = Status_Preencher Then
                MsgBox("ATENÇÃO!" & vbCrLf & "LANÇAMENTO JÁ FATURADO EM PRÉ-VENDA.", vbInformation, My.Application.Info.Title)
                Exit Sub
            End If

            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            If MsgBox("Confirma Gerar Pré-Venda do Pedido Nr: " & lbl_Cod.Text & "?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub


            _Codigo_PreVenda = ""
            Dim SQL As String = String.Empty
            Dim Tabela As String = String.Empty

            ' Copies the order header into a new pre-sale row with status 1 and the current user
            ' as creator and updater. DS_OBS is cut to 300 characters, the item discount and
            ' merged flags are set to 0, and CD_PEDIDO links the row back to the order.
            SQL = "INSERT INTO dbo.TBL_PDV_PRE_VENDA (  CD_VENDEDOR,    CD_USUARIO,             CD_USUARIOAT,       CD_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_STATUS, DT_EMISSAO, DT_CADASTRO, DT_ATUALIZACAO, DS_OBSERVACOES,		     VL_DESCONTO, NR_ITENS, VL_TOTAL, CD_EMPRESA,CD_FILIAL,VL_DESCONTO_ITEM, X_PRE_VENDA_MESCLADA,  NR_REGISTRO_BLOQUEADO_EDICAO, CD_USUARIO_EDITANDO_REGISTRO, CD_ENTIDADE_AUTORIZADA, CD_PEDIDO) SELECT                              CD_VENDEDOR, " & Codigo_Usuario & "," & Codigo_Usuario & ", CD_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, 1	    , DT_EMISSAO, GETDATE(),   GETDATE(),      SUBSTRING(DS_OBS, 1,300), VL_DESCONTO, NR_ITENS, VL_TOTAL, CD_EMPRESA,CD_FILIAL,				  0,					0,  NR_REGISTRO_BLOQUEADO_EDICAO, CD_USUARIO_EDITANDO_REGISTRO, CD_ENTIDADE_AUTORIZADA, " & lbl_Cod.Text & " FROM dbo.TBL_PEDIDOS WHERE CD_PEDIDO = " & lbl_Cod.Text

            ' Every statement from here to CommitTrans runs on the same connection, so the order
            ' and the pre-sale change together. The Catch path calls Transacao_Cancelar.
            ConexaoBd.CnBanco.BeginTrans()

            ConexaoBd.CnBanco.Execute(SQL)

            _Codigo_PreVenda = Busca_Identity("TBL_PDV_PRE_VENDA")


            ' The insert trigger on the item table is off only for the item copy that follows. The
            ' same enable statement is issued after the copy and again in the Catch block.
            ConexaoBd.CnBanco.Execute("ALTER TABLE DBO.TBL_PDV_PRE_VENDA_ITENS DISABLE TRIGGER TRG_TBL_PDV_PRE_VENDA_ITENS_REGINSERIR ")

            Tabela = "TBL_PDV_PRE_VENDA_ITENS"
            ' CD_MATERIAL from the order item goes into CD_PRODUTO, and every copied item starts
            ' with X_CANCELADO = 0.
            SQL = "INSERT INTO dbo.TBL_PDV_PRE_VENDA_ITENS (CD_PRE_VENDA,      CD_ITEM, CD_PRODUTO,  CD_TABELA_PRECO,     CD_USUARIO,            CD_USUARIOAT,        DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, VL_DESCONTO, DS_MOTIVO_VL_UNITARIO, X_PROMOCAO, X_CANCELADO, CD_VENDEDOR, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_DESCONTO_CASCATA)  SELECT									" & _Codigo_PreVenda & ",CD_ITEM, CD_MATERIAL, CD_TABELA_PRECO, " & Codigo_Usuario & "," & Codigo_Usuario & ",  GETDATE(),	 GETDATE(),		 NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, VL_DESCONTO, DS_MOTIVO_VL_UNITARIO, X_PROMOCAO, 0,			 CD_VENDEDOR, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_DESCONTO_CASCATA FROM dbo.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO =  " & lbl_Cod.Text

            ConexaoBd.CnBanco.Execute(SQL)

            ConexaoBd.CnBanco.Execute("ALTER TABLE DBO.TBL_PDV_PRE_VENDA_ITENS ENABLE TRIGGER TRG_TBL_PDV_PRE_VENDA_ITENS_REGINSERIR ")

            ' Runs after all items are inserted, so the procedure sees the complete item set for
            ' the new pre-sale.
            ConexaoBd.CnBanco.Execute(" EXEC DBO.SP_TOTAL_PRE_VENDA " & _Codigo_PreVenda)


            ' CDbl throws on non-numeric text, which sends control to the Catch path.
            If CDbl(txt_VlDesconto.Text) > 0 Then
                ' Replace gives the SQL a dot decimal: in a comma-decimal culture, "12,50" becomes
                ' 12.5, then the string "12,5", then "12.5".
                ConexaoBd.CnBanco.Execute(" UPDATE dbo.TBL_PDV_PRE_VENDA SET VL_DESCONTO = " & Replace(CDbl(txt_VlDesconto.Text), ",", ".") & " WHERE CD_PRE_VENDA = " & _Codigo_PreVenda)
            End If

            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = " & Status_Preencher & " WHERE CD_PEDIDO = " & lbl_Cod.Text)

            ConexaoBd.CnBanco.CommitTrans()

            ' Setting the status here makes a repeated click hit the "already converted" check.
            txt_Status.Text = Status_Preencher

            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            Call Localizar()

            MsgBox("LANÇAMENTO DE PRE-VENDA GERADO COM SUCESSO!" & vbCrLf & "Código de Lançamento Número: " & _Codigo_PreVenda, vbInformation, My.Application.Info.Title)

            ' Codigo_Pesquisado is reused: Localizar got the order number, and it now holds the
            ' new pre-sale code before the pre-sale form opens.
            Codigo_Pesquisado = _Codigo_PreVenda

            If Codigo_Pesquisado > 0 Then
                frm_Nome = "CHAMOU_CADASTRO"
                ' An existing pre-sale form instance is disposed before CentraMDIFilho shows it,
                ' so the form is not reused in its current state.
                If frm_Pre_Venda.IsDisposed = False Then frm_Pre_Venda.Dispose()
                Call CentraMDIFilho(frm_Principal, frm_Pre_Venda, 0)
            End If


        Catch ex As Exception
            Call Transacao_Cancelar(Me)
            ConexaoBd.CnBanco.Execute("ALTER TABLE DBO.TBL_PDV_PRE_VENDA_ITENS ENABLE TRIGGER TRG_TBL_PDV_PRE_VENDA_ITENS_REGINSERIR ")
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

End Class
