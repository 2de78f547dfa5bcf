' Applies the edited grid values to the import staging table, then produces the target document
' for whichever form started the import. Gravar updates price and quantities in
' TMP_IMPORTAR_LANCAMENTOS row by row. It rebuilds frm_Notas_Faturamento.listaSaldoPedido from the
' same rows. It then uses frm_Importar to pick one generation routine. The loading indicator
' frames the work and is closed on both success and error.
Imports ADODB
Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

#Region "Declaração de Variáveis"

#End Region

#Region "Gravar"

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' The balance list is emptied first, so each call rebuilds it only from the current
            ' grid rows. It is also cleared when the method exits early below.
            frm_Notas_Faturamento.listaSaldoPedido.Clear()

            If btn_Executar.Enabled = False Then
                Exit Sub
            End If

            ' Sends a Tab keystroke to move focus off the current control before grid values are
            ' read.
            SendKeys.Send("{TAB}")
            Loading_Inicia(False) '-- Inicia Processo.

            ' An unlinked payment method only marks the field through the error provider;
            ' processing still continues.
            If Not Get_Forma_Pagamento_Vinculada_Carteira(txt_Carteira.Text, txt_FrPagto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento Não Vinculado à Carteira.", ErrorIconAlignment.MiddleLeft)
            End If

            If dgv_Detalhamento.RowCount > 0 Then
                ' Each row's unit price and quantity to bill are written back by CD_ID. Under a
                ' comma-decimal culture CDbl yields 12,5, and Replace turns it into 12.5 so SQL
                ' reads it as a decimal.
                For X As Integer = 0 To dgv_Detalhamento.RowCount - 1
                    st_Pesquisa.Text = "Aguarde... Atualizando Valores."
                    ' DoEvents lets the status label repaint while the loop runs.
                    Application.DoEvents()

                    '-- Atualiza o Valor Total.
                    Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS " & _
                                                   "SET VL_TOTAL = NR_QUANTIDADE * " & Replace((CDbl(dgv_Detalhamento.Rows(X).Cells("VL_UNITARIO").Value)), ",", ".") & _
                                                   ", VL_UNITARIO = " & Replace((CDbl(dgv_Detalhamento.Rows(X).Cells("VL_UNITARIO").Value)), ",", ".") & _
                                                   ", NR_QUANTIDADE_FATURAR = " & Replace((CDbl(dgv_Detalhamento.Rows(X).Cells("NR_QUANTIDADE_FATURAR").Value)), ",", ".") & _
                                                   " WHERE CD_ID = " & dgv_Detalhamento.Rows(X).Cells("CD_ID").Value)

                    ' A null CD_LANCAMENTO becomes 0. DirectCast requires the balance and billing
                    ' cells to hold boxed Decimal values; any other type throws and lands in the
                    ' Catch below.
                    frm_Notas_Faturamento.listaSaldoPedido.Add(New frm_Notas_Faturamento_Simplificado.SaldoPedido(DirectCast(If(IsDBNull(dgv_Detalhamento.Rows(X).Cells("CD_LANCAMENTO").Value), 0, dgv_Detalhamento.Rows(X).Cells("CD_LANCAMENTO").Value), Integer),
                                                                                                      DirectCast(dgv_Detalhamento.Rows(X).Cells("NR_QUANTIDADE_SALDO").Value, Decimal),
                                                                                                      DirectCast(dgv_Detalhamento.Rows(X).Cells("NR_QUANTIDADE_FATURAR").Value, Decimal)))
                Next
            End If

            ' A form name matching no case generates nothing, but the method still finishes
            ' normally.
            Select Case frm_Importar

                Case "frm_Notas_Faturamento",
                     "frm_Notas_Faturamento_NFSe",
                     "frm_Busca_Orcamentos_Pendentes"
                    '### Lançamentos de Notas Fiscais de Saída.
                    Call Gera_Nota_Venda()

                Case "frm_Busca_Pedidos_Pendentes"
                    '### Pesquisa Tipo de Destino do Pedido
                    Dim fNR_DESTINO_GERAR_NF As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_DESTINO_GERAR_NF", "SEL_PEDIDOS_PESQUISA_SIMPLIFICADA", "CD_PEDIDO = " & lbl_Codigo.Text, "", "")

                    ' Only a destination of "1" takes the other-notes path; any other value, empty
                    ' included, generates a sales note.
                    If fNR_DESTINO_GERAR_NF = "1" Then
                        '### Outras Saídas que Não Movimentam Estoque.
                        Call Gera_Nota_Outras()
                    Else
                        Call Gera_Nota_Venda()
                    End If

                Case "frm_Compras_Ordem_Compra"
                    '### Pedido de Compras.
                    Call Gera_Ordem_Compra()

                Case "frm_NotaFiscal_Entrada"
                    '### Lançamentos de Entradas de Mercadorias.
                    Call Gera_Nota_Entrada()

                Case "frm_Outras_Notas"
                    '### Lançamentos de Outras Notas Fiscais. 
                    Call Gera_Nota_Outras()

                Case "frm_Orcamentos"
                    '### Lançamentos de Orçamentos.
                    Call Gera_Orcamentos()

                Case "frm_Pedidos",
                     "frm_Pedidos_Rapido"
                    '### Lançamentos de Pedidos.
                    Call Gera_Pedidos()

                ' Uses the same routine as frm_Outras_Notas.
                Case "frm_Notas_Faturamento_Venda_Ordem"
                    '-- Lançamentos de Outras Notas Fiscais.
                    Call Gera_Nota_Outras()

            End Select

            '### Finaliza Barra de Progresso.
            Call Loading_Fim(False)

            ' Vendor controls are re-enabled according to the permission flag only after
            ' generation succeeds.
            txt_Vendedor.Enabled = Me.X_Permite_Alterar_Vendedor
            btn_Vendedor.Enabled = Me.X_Permite_Alterar_Vendedor

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            '### Finaliza Barra de Progresso.
            Call Loading_Fim(False)

            ' Pending changes on TbImportar_Faturamento are cancelled before the error is
            ' reported.
            Me.TbImportar_Faturamento.CancelUpdate()
            ' The method name is appended to the message so the error log shows where it occurred.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
