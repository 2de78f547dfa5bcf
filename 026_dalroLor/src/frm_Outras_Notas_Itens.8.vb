' Code-behind for the item form of an "other notes" invoice entry. It reads its header values from
' the open frm_Outras_Notas and the status flags from frm_Notas_Faturamento. It loads the tax and
' value totals of the current item from TBL_NOTAS_EMITIDAS_ITENS into the total fields through the
' shared TbNotaEmitida_Total recordset. After that it refreshes the item grid and reformats the
' fields. Verifica_Frete tells the caller whether the parent note carries any freight, insurance,
' discount or other extra amount.
Imports System.Text
Imports ADODB
Imports nMivorio.Extensions.UserControl
Imports NFe.Classes
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios.ErrorHandler
Imports Mivorio.Empresarial.Utilitarios.Prototipos.Repositorio
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Partial Public Class frm_Outras_Notas_Itens
    Inherits System.Windows.Forms.Form

#Region "Atributos"

#End Region

#Region "Funções"

    ''' <summary>
    ''' Checks the header boxes in a fixed order and stops at the first one above zero. For example,
    ''' outras 0 and seguro 5 returns True without reading the rest.
    ''' </summary>
    Private Function Verifica_Frete() As Boolean
        Try
            ' Set first so the function still returns False when no box is positive, or when CDbl
            ' throws on text that is not a number and the Catch handles it.
            Verifica_Frete = False


            If CDbl(frm_Outras_Notas.txt_VlOutras.Text) > 0 Then
                Return True
            ElseIf CDbl(frm_Outras_Notas.txt_VlSeguro.Text) > 0 Then
                Return True
            ElseIf CDbl(frm_Outras_Notas.txt_VlFrete_NF.Text) > 0 Then
                Return True
            ElseIf CDbl(frm_Outras_Notas.txt_VlDesconto.Text) > 0 Then
                Return True
            ElseIf CDbl(frm_Outras_Notas.txt_VlFrete_Conhecimento.Text) > 0 Then
                Return True
            ElseIf CDbl(frm_Outras_Notas.txt_VlAdicionalUnitario.Text) > 0 Then
                Return True
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf +
                    "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Dados_Cabecalho()
        Try
            ' DoEvents lets the status text repaint before the copying starts.
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()

            ' Copies the key values from the parent form, so that form must still be open and
            ' filled in when this runs.
            ed_Nota.Text = frm_Outras_Notas.lbl_Cod.Text
            ed_Entidade.Text = frm_Outras_Notas.txt_Entidade.Text
            lbl_Entidade.Text = frm_Outras_Notas.lbl_Entidade.Text
            ed_Documento.Text = frm_Outras_Notas.ed_Documento.Text
            ed_DtEmissao.Text = frm_Outras_Notas.txt_DtEmissao.Text

            Ds_UF_Filial = frm_Principal.st_UF.Text
            ' Keeps copies of the launch and NF-e status flags from frm_Notas_Faturamento for
            ' later use by this form.
            _statusLancamento = frm_Notas_Faturamento._statusLancamento
            _statusNfe = frm_Notas_Faturamento._statusNfe

            ' Index 1 of the destination combo is the in-state operation. In that case the entity
            ' is given the branch's own state.
            Dim nrDestinoEstadual As Integer = 1
            If frm_Outras_Notas.cmb_Nr_Destino_Operacao.SelectedIndex = nrDestinoEstadual Then
                Ds_UF_Entidade = Ds_UF_Filial
            Else
                ' Otherwise the state is taken as the last two characters of the entity label. For
                ' example, a label ending in "RJ" gives "RJ".
                Ds_UF_Entidade = Strings.Right(frm_Outras_Notas.lbl_Entidade.Text, 2)
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf +
                    "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Totais_Itens()
        Try
            ' Reads totals only when an item code is present. The grid reload and formatting at
            ' the end run either way.
            If IsNumeric(ed_Item.Text) Then

                st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
                System.Windows.Forms.Application.DoEvents()

                Dim SQL As String

                ' State 1 means the recordset is open. It is closed here so Abrir_RecordSet can
                ' reopen it with the new query.
                If TbNotaEmitida_Total.State = 1 Then TbNotaEmitida_Total.Close()

                Dim vSql As New StringBuilder

                ' The filter picks one note and one item. GROUP BY over every value column turns
                ' NR_QUANTIDADE into the number of matching rows that share those values. When no
                ' row matches, no group comes back and the fields keep their old text.
                vSql.AppendLine("SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, ")
                vSql.AppendLine("VL_CUSTO_OPERACAO, ")
                vSql.AppendLine("VL_PIS, ")
                vSql.AppendLine("VL_COFINS, ")
                vSql.AppendLine("VL_TOTAL As VL_PRODUTOS, ")
                vSql.AppendLine("VL_BASE_ICMS, ")
                vSql.AppendLine("VL_BASE_ICMS_SUBST, ")
                vSql.AppendLine("VL_ICMS, ")
                vSql.AppendLine("VL_IPI, ")
                vSql.AppendLine("VL_ICMS_SUBST, ")
                vSql.AppendLine("VL_DESCONTO_ITEM As VL_DESCONTO, ")
                vSql.AppendLine("VL_BASE_IMPOSTO_SELETIVO, ")
                vSql.AppendLine("VL_IMPOSTO_SELETIVO, ")
                vSql.AppendLine("VL_BASE_CBS, ")
                vSql.AppendLine("VL_IBS_MUNICIPAL, ")
                vSql.AppendLine("VL_IBS_ESTADUAL, ")
                vSql.AppendLine("VL_CBS, ")
                vSql.AppendLine("AL_EFETIVA_IBS_ESTADUAL, ")
                vSql.AppendLine("VL_FUST, ")
                vSql.AppendLine("VL_FUNTTEL ")
                ' Val followed by CLng turns the text into integers before they go into the SQL.
                ' Text that is not a number becomes 0.
                vSql.AppendLine($"FROM DBO.TBL_NOTAS_EMITIDAS_ITENS WHERE (CD_NOTA = {CLng(Val(ed_Nota.Text))}) And (CD_ITEM = {CLng(Val(ed_Item.Text))}) ")
                vSql.AppendLine("GROUP BY VL_CUSTO_OPERACAO, VL_PIS, VL_COFINS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_IPI, VL_ICMS_SUBST, VL_DESCONTO_ITEM, ")
                vSql.AppendLine("VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_CBS, VL_IBS_MUNICIPAL, VL_IBS_ESTADUAL, VL_CBS, AL_EFETIVA_IBS_ESTADUAL, ")
                vSql.AppendLine("VL_FUST, VL_FUNTTEL")

                SQL = vSql.ToString

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbNotaEmitida_Total, SQL)

                SQL = String.Empty

                With TbNotaEmitida_Total

                    ' Requery runs the query again so the values read below are current.
                    .Requery()

                    If .RecordCount > 0 Then
                        ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                        ed_TotalVlBase_ICMS.Text = .Fields("Vl_BASE_ICMS").Value
                        ed_TotalVlBase_ICMSSubst.Text = .Fields("Vl_BASE_ICMS_SUBST").Value
                        ed_TotalVl_ICMS.Text = .Fields("VL_ICMS").Value
                        ed_TotalVl_ICMSSubst.Text = .Fields("VL_ICMS_SUBST").Value
                        ed_TotalVl_IPI.Text = .Fields("Vl_IPI").Value
                        ed_TotalVl_Produtos.Text = .Fields("VL_PRODUTOS").Value
                        ed_TotalVl_PIS.Text = .Fields("VL_PIS").Value
                        ed_TotalVl_Cofins.Text = .Fields("VL_COFINS").Value
                        ed_TotalVlFust.Text = .Fields("VL_FUST").Value
                        ed_TotalVlFunttel.Text = .Fields("VL_FUNTTEL").Value
                        ' The cost is formatted with the configured number of unit decimals. For
                        ' example, 4 decimals gives format "N4", so 12.5 is shown as 12.5000.
                        ed_TotalVl_Custo_Operacao.Text = CDbl(.Fields("VL_CUSTO_OPERACAO").Value).ToString("N" & Numero_Casas_Decimais_Vl_Unitario)
                        ' The net value uses the discount from this form's txt_VlDesconto, not
                        ' VL_DESCONTO from the query. For example, products 100 and discount 10
                        ' give 90.
                        txtValorLiquido.Text = CDbl(ed_TotalVl_Produtos.Text) - CDbl(txt_VlDesconto.Text)
                        txtValorDesconto.Text = txt_VlDesconto.Text
                        ed_ValorBaseImpostoSeletivo.Text = TbNotaEmitida_Total.Fields("VL_BASE_IMPOSTO_SELETIVO").Value
                        ed_ValorImpostoSeletivo.Text = TbNotaEmitida_Total.Fields("VL_IMPOSTO_SELETIVO").Value
                        ed_ValorBaseIbsCbs.Text = TbNotaEmitida_Total.Fields("VL_BASE_CBS").Value
                        ed_ValorIbsMunicipal.Text = TbNotaEmitida_Total.Fields("VL_IBS_MUNICIPAL").Value
                        ed_ValorIbsEstadual.Text = TbNotaEmitida_Total.Fields("VL_IBS_ESTADUAL").Value
                        ed_ValorCbs.Text = TbNotaEmitida_Total.Fields("VL_CBS").Value
                    End If

                End With

            End If

            ' Runs after the totals, so the grid and the formatting see the updated fields.
            Call Carrega_Grid_Itens()

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf +
                    "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

End Class
