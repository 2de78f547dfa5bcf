' Removes one item from an inbound invoice, or abandons an unsaved new item, and keeps the parent
' invoice form in step. Excluir passes the entry, item and invoice codes through Codigo_Numerico
' before splicing them into SQL text, deletes the item's rows from three tables, and has the
' database recompute the invoice totals. When Verifica_Frete returns True, it also zeroes the
' header's freight, insurance, other and discount values and the matching boxes on
' frm_NotaFiscal_Entrada.
Imports ADODB
Imports Mivorio.Empresarial.BD.ConexaoBd

Partial Public Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

    Private Sub Excluir()
        Try
            ' The whole routine is skipped while the delete button is disabled.
            If btn_Excluir.Enabled Then
                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()
                ' A numeric ID means the item is already stored; otherwise only a cancel prompt is
                ' shown.
                If IsNumeric(lbl_ID.Text) Then
                    If MsgBox("Confirma Exclusão do Item de Entrada : " & lbl_Produto.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    End If
                    ' All three codes are checked before any delete runs, so a bad value raises a
                    ' FormatException into the Catch and nothing is removed.
                    Dim Entrada As String = Codigo_Numerico(ed_Entrada.Text)
                    Dim Item As String = Codigo_Numerico(ed_Item.Text)
                    Dim Nota As String = Codigo_Numerico(frm_NotaFiscal_Entrada.lbl_Cod.Text)
                    Procedures.Loading_Inicia(False)
                    Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE", "CD_ENTRADA = " & Entrada & " AND CD_ITEM = " & Item)
                    Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "(CD_ENTRADA = " & Entrada & ") AND (CD_ITEM = " & Item & ")")
                    Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", String.Format("(CD_LANCAMENTO = '{0}') AND (CD_ITEM = {1})", Entrada, Item))

                    Linha_Atual -= 1
                    Atualiza_Item()

                    If Verifica_Frete() Then
                        CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA " & _
                                            "SET VL_FRETEAP = 0, " & _
                                            "VL_FRETENF = 0, " & _
                                            "VL_SEGURO = 0, " & _
                                            "VL_OUTRAS = 0, " & _
                                            "VL_DESCONTO = 0 " & _
                                            "WHERE CD_ENTRADA = " & Entrada)
                        frm_NotaFiscal_Entrada.txt_VlFrete_Conhecimento.Text = "0,00"
                        frm_NotaFiscal_Entrada.txt_VlFrete_NF.Text = "0,00"
                        frm_NotaFiscal_Entrada.txt_VlOutras.Text = "0,00"
                        frm_NotaFiscal_Entrada.txt_VlSeguro.Text = "0,00"
                        frm_NotaFiscal_Entrada.txt_VlDesconto.Text = "0,00"
                    End If

                    CnBanco.Execute("SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA " & Nota)
                Else
                    If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    End If
                End If
                ' This runs after either branch, so the totals and the blank entry from Novo(2)
                ' follow both a deletion and a cancelled entry.
                Carrega_Totais_Itens()
                Novo(2)
                If txt_Produto.Enabled Then txt_Produto.Focus()
                st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts only whole-number text with optional surrounding spaces and no sign, and returns the
    ''' original text unchanged; for example " 42 " returns " 42 ", while "-5" or "4a" throws.
    ''' </summary>
    Private Shared Function Codigo_Numerico(ByVal Valor As String) As String
        Dim Numero As Long
        If Not Long.TryParse(Valor, Globalization.NumberStyles.AllowLeadingWhite Or Globalization.NumberStyles.AllowTrailingWhite, Globalization.CultureInfo.InvariantCulture, Numero) Then
            Throw New FormatException("Código inválido: " & Valor)
        End If
        Return Valor
    End Function

End Class
