' Sets the purchase-report form's filter controls for the report chosen in cmb_Relatorio,
' switching the date-filter choice on or off and returning the layout choice to its first entry.
Imports Mivorio.Empresarial.Negocios.Empresas

Partial Public Class frm_Rel_Compras
    Inherits System.Windows.Forms.Form

    Private Sub Configura_Layout_Combo_Relatorios()
        Try
            ' Some case labels come from FormatarMensagemRamoAtividade at run time, so the combo
            ' text must match that output exactly; unmatched text leaves every control unchanged.
            Select Case cmb_Relatorio.Text
                Case _adequacaoRamoAtividade.FormatarMensagemRamoAtividade("Compras")
                    ' Only this report enables the date filter; every other listed report disables
                    ' it.
                    cmb_Data_Filtrar.Enabled = True
                    lab_Data_Filtrar.Enabled = True
                    ' Every case resets the layout to index 0, so cmb_Layout must hold at least
                    ' one item.
                    cmb_Layout.SelectedIndex = 0

                Case "Impostos Retidos"
                    cmb_Data_Filtrar.Enabled = False
                    lab_Data_Filtrar.Enabled = False
                    cmb_Layout.SelectedIndex = 0

                Case "Solicitação"
                    cmb_Data_Filtrar.Enabled = False
                    lab_Data_Filtrar.Enabled = False
                    cmb_Layout.SelectedIndex = 0

                Case "Cotação"
                    cmb_Data_Filtrar.Enabled = False
                    lab_Data_Filtrar.Enabled = False
                    cmb_Layout.SelectedIndex = 0

                Case _adequacaoRamoAtividade.FormatarMensagemRamoAtividade("Ordem de Compra")
                    cmb_Data_Filtrar.Enabled = False
                    lab_Data_Filtrar.Enabled = False
                    cmb_Layout.SelectedIndex = 0

                Case _adequacaoRamoAtividade.FormatarMensagemRamoAtividade("Outras Entradas")
                    cmb_Data_Filtrar.Enabled = False
                    lab_Data_Filtrar.Enabled = False
                    cmb_Layout.SelectedIndex = 0

            End Select
        Catch ex As Exception
            ' Errors go to Trata_Erros with the form name and this method's name instead of being
            ' rethrown.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
