' Hides the productive-unit filter panel on this report form when the chosen layout is one of five
' fixed layout names, and leaves the panel as it was for any other choice.
Partial Public Class frm_Rel_Fiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compares the combo's displayed text exactly against each name, so at most one branch runs,
    ''' and nothing here turns the panel back on.
    ''' </summary>
    Private Function DesabilitaFiltros()
        If cmb_Layout.Text = "Polícia Civil" Then
            pnlUnidadeProdutiva.Enabled = False
            pnlUnidadeProdutiva.Visible = False
        End If
        If cmb_Layout.Text = "Retenções" Then
            pnlUnidadeProdutiva.Enabled = False
            pnlUnidadeProdutiva.Visible = False
        End If
        If cmb_Layout.Text = "Impostos Previstos" Then
            pnlUnidadeProdutiva.Enabled = False
            pnlUnidadeProdutiva.Visible = False
        End If
        If cmb_Layout.Text = "Extrato IR" Then
            pnlUnidadeProdutiva.Enabled = False
            pnlUnidadeProdutiva.Visible = False
        End If
        If cmb_Layout.Text = "Ressarcimento ICMS ST" Then
            pnlUnidadeProdutiva.Enabled = False
            pnlUnidadeProdutiva.Visible = False
        End If
    End Function
End Class
