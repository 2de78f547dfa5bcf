' Adjusts this report form's filter controls: one routine fills the salesperson filter from the
' current user and locks it, the other shows, hides or enables controls and resets combo indexes
' to suit the report chosen in cmb_Relatorio. Both routines pass any exception to Trata_Erros
' along with the failing method's name.
Imports System.ComponentModel
Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub Set_Usuario_Vendedor()
        Try

            ' A code of zero or below skips everything here, so the salesperson filter stays
            ' editable and empty.
            If Codigo_Usuario_Vendedor > 0 Then

                Dim Validar As New ComponentModel.CancelEventArgs
                ' The status text is set and DoEvents is called so the message repaints before the
                ' lookup runs.
                frm_Principal.st_Status.Text = "Buscando Vendedor."
                Application.DoEvents()

                txt_Vendedor.Text = Codigo_Usuario_Vendedor
                ' Setting Text does not raise Validating, so the handler is called directly with
                ' new arguments whose Cancel starts as False; this runs the same lookup as a
                ' manual entry.
                txt_Vendedor_Validating(Me, Validar)
                ' The controls are disabled only after validation, so the user cannot swap in
                ' another salesperson.
                txt_Vendedor.Enabled = False
                btn_Vendedor.Enabled = False

                ' txt_DescCampo is cleared once the salesperson lookup has finished.
                txt_DescCampo = ""

            End If

        Catch Ex As Exception
            ' The reflected method name is added to the message so the error report shows which
            ' routine failed.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " &
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Configura_Layout_Combo_Relatorios()
        Try
            ' Matching is on exact display text, accents included, so a renamed combo item falls
            ' through to Case Else. For example, choosing "Comissões" shows the percentage combo,
            ' disables the date filter and leaves cmb_Exibir_Cupom_Fiscal untouched.
            Select Case cmb_Relatorio.Text

                Case "Faturamento"
                    ' This needs at least two items in cmb_Exibir_Cupom_Fiscal; otherwise the
                    ' assignment throws and the Catch reports it.
                    cmb_Exibir_Cupom_Fiscal.SelectedIndex = 1
                    cmb_Data_Filtrar.Enabled = False
                    lab_Data_Filtrar.Enabled = False
                    cmb_Layout.SelectedIndex = 0
                    lab_Percentual.Visible = False
                    cmb_Percentual.Visible = False
                    lab_Gerar_Dados_Gerenciais_Compra.Visible = True
                    cmb_Gerar_Dados_Gerenciais_Compra.Visible = True

                Case "Cupom Fiscal"
                    cmb_Exibir_Cupom_Fiscal.SelectedIndex = 1
                    ' "Cupom Fiscal" is the only case that enables the date filter.
                    cmb_Data_Filtrar.Enabled = True
                    lab_Data_Filtrar.Enabled = True
                    cmb_Layout.SelectedIndex = 0
                    lab_Percentual.Visible = False
                    cmb_Percentual.Visible = False
                    lab_Gerar_Dados_Gerenciais_Compra.Visible = False
                    cmb_Gerar_Dados_Gerenciais_Compra.Visible = False

                Case "Comissões"
                    cmb_Data_Filtrar.Enabled = False
                    lab_Data_Filtrar.Enabled = False
                    cmb_Layout.SelectedIndex = 0
                    ' "Comissões" is the only case that shows the percentage combo.
                    lab_Percentual.Visible = True
                    cmb_Percentual.Visible = True
                    lab_Gerar_Dados_Gerenciais_Compra.Visible = False
                    cmb_Gerar_Dados_Gerenciais_Compra.Visible = False

                Case "Gráficos Faturamento"
                    cmb_Data_Filtrar.Enabled = False
                    lab_Data_Filtrar.Enabled = False
                    cmb_Layout.SelectedIndex = 0
                    lab_Percentual.Visible = False
                    cmb_Percentual.Visible = False
                    lab_Gerar_Dados_Gerenciais_Compra.Visible = False
                    cmb_Gerar_Dados_Gerenciais_Compra.Visible = False

                Case "Mapas Faturamento"
                    cmb_Data_Filtrar.Enabled = False
                    lab_Data_Filtrar.Enabled = False
                    cmb_Layout.SelectedIndex = 0
                    lab_Percentual.Visible = False
                    cmb_Percentual.Visible = False
                    lab_Gerar_Dados_Gerenciais_Compra.Visible = False
                    cmb_Gerar_Dados_Gerenciais_Compra.Visible = False

                Case "Histórico de Movimentação"
                    cmb_Data_Filtrar.Enabled = False
                    lab_Data_Filtrar.Enabled = False
                    cmb_Layout.SelectedIndex = 0
                    lab_Percentual.Visible = False
                    cmb_Percentual.Visible = False
                    lab_Gerar_Dados_Gerenciais_Compra.Visible = False
                    cmb_Gerar_Dados_Gerenciais_Compra.Visible = False

                Case "Ordem de Serviço"
                    cmb_Data_Filtrar.Enabled = False
                    lab_Data_Filtrar.Enabled = False
                    cmb_Layout.SelectedIndex = 0
                    lab_Percentual.Visible = False
                    cmb_Percentual.Visible = False
                    lab_Gerar_Dados_Gerenciais_Compra.Visible = False
                    cmb_Gerar_Dados_Gerenciais_Compra.Visible = False

                Case "Pedidos"
                    cmb_Data_Filtrar.Enabled = False
                    lab_Data_Filtrar.Enabled = False
                    cmb_Layout.SelectedIndex = 0
                    lab_Percentual.Visible = False
                    cmb_Percentual.Visible = False
                    lab_Gerar_Dados_Gerenciais_Compra.Visible = False
                    cmb_Gerar_Dados_Gerenciais_Compra.Visible = False

                Case "Orçamentos"
                    cmb_Data_Filtrar.Enabled = False
                    lab_Data_Filtrar.Enabled = False
                    cmb_Layout.SelectedIndex = 0
                    lab_Percentual.Visible = False
                    cmb_Percentual.Visible = False
                    lab_Gerar_Dados_Gerenciais_Compra.Visible = False
                    cmb_Gerar_Dados_Gerenciais_Compra.Visible = False

                ' An unlisted report only hides the purchase-data controls, so layout, date filter
                ' and percentage keep whatever state the previous selection left.
                Case Else
                    lab_Gerar_Dados_Gerenciais_Compra.Visible = False
                    cmb_Gerar_Dados_Gerenciais_Compra.Visible = False

            End Select

        Catch Ex As Exception
            ' Errors take the same reporting path as in Set_Usuario_Vendedor, tagged with this
            ' method's name.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " &
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
