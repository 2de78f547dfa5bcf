' Resets the order-item form for a new entry, copies header data from the parent orders form, and
' reloads the item totals from the database. Novo can offer to save a pending edit, then clears
' the fields while keeping the salesperson and packaging type, and re-runs the salesperson
' validation. Carrega_Dados_Cabecalho reads the order, client, salesperson, delivery date, user
' and quote value from frm_Pedidos, and disables deletion when the order's status is the finalized
' one. Carrega_Totais_Itens builds its summary recordset only while that recordset's Source is
' empty, requeries it on every call, fills the total fields, then refreshes the grid and
' formatting. Each method sends errors to Trata_Erros with its own name.
Imports System.ComponentModel

Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando 0 is the button path: it honours the New button state and may offer to save. Comando
    ''' 2 closes the items recordset if it is open. Other values skip both steps.
    ''' </summary>
    Public Sub Novo(ByVal Comando As Byte)
        Try
            If X_Finalizacao Then Exit Sub
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' Lets the status text repaint before the reset work runs.
            System.Windows.Forms.Application.DoEvents()
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then
                    Exit Sub
                End If
                ' When the Edit button is disabled, the user is asked whether to save before the
                ' fields are cleared. Answering No discards the pending values.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        GravarItens()
                    End If
                End If
            End If
            Codigo_Item_Pesquisado = 0
            ed_TotalVl_Produtos.Text = 0
            If Comando = 2 Then
                ' A State of 1 means the ADO recordset is open, so Close is only called on an open
                ' recordset.
                If TbOrcamentosItens.State = 1 Then TbOrcamentosItens.Close()
            End If
            ' Packaging type and salesperson are captured before the reset calls below, so they
            ' can be restored afterwards.
            Dim X_Tipo_Embalagem As Long = 0
            Dim Ds_Tipo_Embalagem As String = ""

            If IsNumeric(txt_Tipo_Embalagem.Text) Then
                ' The text is converted implicitly to Long. IsNumeric has already rejected
                ' non-numeric text.
                X_Tipo_Embalagem = txt_Tipo_Embalagem.Text
                Ds_Tipo_Embalagem = lbl_Tipo_Embalagem.Text
            End If

            Dim Cd_Vendedor As String = txt_Vendedor.Text
            Dim Ds_Vendedor As String = lbl_Vendedor.Text

            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)
            Dim C0 As New CancelEventArgs

            ' The validation handler is called directly with a fresh CancelEventArgs. Its Cancel
            ' result is never checked.
            If IsNumeric(Cd_Vendedor) Then
                txt_Vendedor.Text = Cd_Vendedor
                txt_Vendedor_Validating(Me, C0)
            End If

            ' Only a positive packaging code is restored. For example, "0" leaves the field as the
            ' reset set it.
            If X_Tipo_Embalagem > 0 Then
                txt_Tipo_Embalagem.Text = X_Tipo_Embalagem
                lbl_Tipo_Embalagem.Text = Ds_Tipo_Embalagem
            End If

            Cod_Usuario_Autorizou_Desconto = String.Empty

            txt_DescCampo = ""
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()
            ed_Pedido.Text = frm_Pedidos.lbl_Cod.Text
            ed_Cliente.Text = frm_Pedidos.txt_Cliente.Text
            lbl_Cliente.Text = frm_Pedidos.lbl_Cliente.Text
            ' The parent's salesperson is copied only when this form has no numeric one, so a
            ' salesperson kept by Novo is not overwritten.
            If Not IsNumeric(txt_Vendedor.Text) Then
                txt_Vendedor.Text = frm_Pedidos.txt_Vendedor.Text
                lbl_Vendedor.Text = frm_Pedidos.lbl_Vendedor.Text
                Dim C0 As New CancelEventArgs
                txt_Vendedor_Validating(Me, C0)
            End If
            If IsNumeric(frm_Pedidos.txt_Vendedor_Indicador_Venda.Text) Then
                Cod_Vendedor_Indicador = frm_Pedidos.txt_Vendedor_Indicador_Venda.Text
            End If
            ed_DtEntrega.Text = frm_Pedidos.txt_DtEntrega.Text
            ed_Usuario.Text = frm_Pedidos.lbl_Usuario.Text
            Vl_Ultima_Cotacao = frm_Pedidos.txt_VlCotacao.Text
            Ds_UF_Filial = frm_Principal.st_UF.Text
            ' This is a Boolean comparison, not an assignment chain. It is True when the parent's
            ' status text equals the CD_STATUS flagged with X_FINALIZACAO = 1.
            XPedidoFinalizado = frm_Pedidos.txt_Status.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_FINALIZACAO = 1", "", "")
            If XPedidoFinalizado Then
                btn_Excluir.Enabled = False
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Totais_Itens()
        Try
            Dim Tabela As ADODB.Recordset
            Dim Sql As String
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            System.Windows.Forms.Application.DoEvents()
            ' The query is built and opened only while Source is empty. Later calls skip this
            ' block and just requery.
            If TbOrcamentos_Total.Source = "" Then
                Tabela = TbOrcamentos_Total
                If Tabela.State = 1 Then Tabela.Close()
                ' ISNULL makes an order with no items return one row of zeros. NR_QUANTIDADE
                ' counts item rows, not units. Non-numeric order text becomes CD_PEDIDO = 0
                ' through Val and CLng.
                Sql = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, ISNULL(SUM(VL_PIS),0) AS VL_PIS, ISNULL(SUM(VL_COFINS),0) AS VL_COFINS, " &
                    "ISNULL(SUM(VL_TOTAL),0) AS VL_PRODUTOS, ISNULL(SUM(VL_BASE_ICMS),0) AS VL_BASE_ICMS, ISNULL(SUM(VL_BASE_ICMS_SUBST),0) AS VL_BASE_ICMS_SUBST, " &
                    "ISNULL(SUM(VL_ICMS),0) AS VL_ICMS, ISNULL(SUM(VL_IPI),0) AS VL_IPI, ISNULL(SUM(VL_ICMS_SUBST),0) AS VL_ICMS_SUBST, ISNULL(SUM(VL_DESCONTO),0) AS VL_DESCONTO," &
                    " ISNULL(SUM(VL_BASE_IMPOSTO_SELETIVO),0) AS VL_BASE_IMPOSTO_SELETIVO, ISNULL(SUM(VL_IMPOSTO_SELETIVO),0) AS VL_IMPOSTO_SELETIVO," &
                    " ISNULL(SUM(VL_BASE_CBS),0) AS VL_BASE_CBS, ISNULL(SUM(VL_IBS_MUNICIPAL),0) AS VL_IBS_MUNICIPAL, ISNULL(SUM(VL_IBS_ESTADUAL),0) AS VL_IBS_ESTADUAL," &
                    " ISNULL(SUM(VL_CBS),0) AS VL_CBS" &
              " FROM DBO.TBL_PEDIDOS_ITENS" &
              " WHERE (CD_PEDIDO = " & CLng(Val(ed_Pedido.Text)) & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbOrcamentos_Total, Sql)
                Sql = ""
                Tabela = Nothing
            End If
            With TbOrcamentos_Total
                ' Requery picks up items saved since the recordset was last read.
                .Requery()
                ed_TotalQuantidade.Text = .Fields.Item("NR_QUANTIDADE").Value
                ed_TotalVlBase_ICMS.Text = .Fields.Item("Vl_BASE_ICMS").Value
                ed_TotalVlBase_ICMSSubst.Text = .Fields.Item("Vl_BASE_ICMS_SUBST").Value
                ed_TotalVl_ICMS.Text = .Fields.Item("VL_ICMS").Value
                ed_TotalVl_ICMSSubst.Text = .Fields.Item("VL_ICMS_SUBST").Value
                ed_TotalVl_IPI.Text = .Fields.Item("Vl_IPI").Value
                ed_TotalVl_Produtos.Text = .Fields.Item("VL_PRODUTOS").Value
                ' The net value is the product total minus the discount, for example 1000 - 50 =
                ' 950.
                ed_VlTotal_Liquido.Text = .Fields.Item("VL_PRODUTOS").Value - .Fields.Item("VL_DESCONTO").Value
                ed_VlTotal_Desconto.Text = .Fields.Item("VL_DESCONTO").Value
                ed_TotalVl_PIS.Text = .Fields.Item("VL_PIS").Value
                ed_TotalVl_Cofins.Text = .Fields.Item("VL_COFINS").Value
                ed_ValorBaseImpostoSeletivo.Text = .Fields.Item("VL_BASE_IMPOSTO_SELETIVO").Value

                ed_ValorBaseIbsCbs.Text = .Fields.Item("VL_BASE_CBS").Value
                Dim VL_IMPOSTO_SELETIVO = .Fields.Item("VL_IMPOSTO_SELETIVO").Value
                ed_ValorIbsMunicipal.Text = .Fields.Item("VL_IBS_MUNICIPAL").Value
                ed_ValorIbsEstadual.Text = .Fields.Item("VL_IBS_ESTADUAL").Value
                ed_ValorCbs.Text = .Fields.Item("VL_CBS").Value
                ed_ValorImpostoSeletivo.Text = VL_IMPOSTO_SELETIVO
            End With
            ' The grid and field formatting are refreshed after the totals are written.
            Carrega_Grid_Itens()
            Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
