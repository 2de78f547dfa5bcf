' Two private routines of the financial report form prepare its filter controls. One of them
' pre-fills the salesperson filter from the shared Variaveis code and then locks that filter. The
' other switches the remaining filters on or off according to the report picked in cmb_Relatorio.
' Both read or write shared state outside the form: Variaveis, and the status bar of
' frm_Principal. Neither lets an exception escape. Each passes the message, the current method's
' name and the form name to Trata_Erros.
Imports Mivorio.Empresarial.Bibliotecas
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only when the shared salesperson code is above zero; with zero or a negative code the
    ''' salesperson controls are left untouched. The code goes through the same validation handler a
    ''' typed value would, and afterwards the field and its search button are disabled so the filter
    ''' cannot be changed.
    ''' </summary>
    Private Sub Set_Usuario_Vendedor()
        Try

            If Variaveis.Codigo_Usuario_Vendedor > 0 Then

                ' The handler needs an event-args object, so a fresh CancelEventArgs is built
                ' here. e.Cancel is not read after the call, so the controls are locked whatever
                ' the handler sets.
                Dim e As System.ComponentModel.CancelEventArgs = New System.ComponentModel.CancelEventArgs

                frm_Principal.st_Status.Text = "Buscando Vendedor."
                ' Processes pending window messages so the status text can repaint before the
                ' lookup runs on the UI thread.
                Application.DoEvents()

                ' The numeric code is turned into text by implicit conversion; for example, code
                ' 12 becomes "12".
                txt_Vendedor.Text = Variaveis.Codigo_Usuario_Vendedor
                ' Calls the handler directly, with the form as sender, instead of waiting for
                ' focus to leave the field.
                txt_Vendedor_Validating(Me, e)

                txt_Vendedor.Enabled = False
                btn_Vendedor.Enabled = False
                ' Once the lookup has run, the shared Variaveis.txt_DescCampo is reset to an empty
                ' string.
                Variaveis.txt_DescCampo = ""

            End If

        Catch ex As Exception
            ' The exception message is joined with the name of the running method, so the error
            ' report shows which routine failed.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets which filter controls are usable for the report chosen in cmb_Relatorio. Names are
    ''' matched by exact text, including accents. There is no Case Else, so an unlisted name leaves
    ''' every control but the CME panel as the previous report left it.
    ''' </summary>
    Private Sub Configura_Layout_Combo_Relatorios()
        ' Any exception in the block below is caught here, including a bad index on one of the
        ' combos.
        Try

            ' Runs for every report name, listed or not, so the transfer combo always returns to
            ' its second entry. A combo with fewer than two items throws here, and the handler
            ' below catches it.
            cmb_Transferencia_Cheques.SelectedIndex = 1

            ' Hidden and disabled first, so that only a matching branch can bring the panel back.
            pnlCME.Visible = False
            pnlCME.Enabled = False

            ' Matching uses the displayed text, not the index, so renaming an item in the combo
            ' disconnects it from its branch.
            Select Case cmb_Relatorio.Text

                Case "Contas a Receber"
                    ' Each branch resets the layout to the first entry, except "Fluxo de Caixa
                    ' Realizado", which keeps whatever layout was selected before.
                    cmb_Layout.SelectedIndex = 0

                    cmb_Data_Filtrar.Enabled = True
                    lab_Data_Filtrar.Enabled = True

                    lab_Pr_Juros.Enabled = False
                    txt_Pr_Juros.Enabled = False

                    cmb_Pedidos_Previsao_Fluxo.Enabled = False
                    cmb_Filtro_Fluxo_Caixa_Previsto.Enabled = False
                    lab_Filtro_Fluxo_Caixa_Previsto.Enabled = False

                Case "Contas a Receber - Posição"
                    cmb_Layout.SelectedIndex = 0

                    cmb_Data_Filtrar.Enabled = True
                    lab_Data_Filtrar.Enabled = True

                    lab_Pr_Juros.Enabled = False
                    txt_Pr_Juros.Enabled = False

                    cmb_Pedidos_Previsao_Fluxo.Enabled = False
                    cmb_Filtro_Fluxo_Caixa_Previsto.Enabled = False
                    lab_Filtro_Fluxo_Caixa_Previsto.Enabled = False

                    ' No branch ever disables txtDataPosicao. After choosing "Contas a Receber -
                    ' Posição" and then "Contas a Receber", the position date stays enabled.
                    txtDataPosicao.Enabled = True

                ' The interest-rate label and box are enabled only here and in "Contas a Pagar -
                ' Juros".
                Case "Contas a Receber - Juros"
                    cmb_Layout.SelectedIndex = 0

                    cmb_Data_Filtrar.Enabled = True
                    lab_Data_Filtrar.Enabled = True

                    lab_Pr_Juros.Enabled = True
                    txt_Pr_Juros.Enabled = True

                    cmb_Pedidos_Previsao_Fluxo.Enabled = False
                    cmb_Filtro_Fluxo_Caixa_Previsto.Enabled = False
                    lab_Filtro_Fluxo_Caixa_Previsto.Enabled = False

                ' Both report names share one branch and get identical settings.
                Case "Contas a Pagar", "Contas a Pagar - Moeda"
                    cmb_Layout.SelectedIndex = 0

                    cmb_Data_Filtrar.Enabled = True
                    lab_Data_Filtrar.Enabled = True

                    lab_Pr_Juros.Enabled = False
                    txt_Pr_Juros.Enabled = False

                    cmb_Pedidos_Previsao_Fluxo.Enabled = False
                    cmb_Filtro_Fluxo_Caixa_Previsto.Enabled = False
                    lab_Filtro_Fluxo_Caixa_Previsto.Enabled = False

                Case "Contas a Pagar - Juros"
                    cmb_Layout.SelectedIndex = 0

                    cmb_Data_Filtrar.Enabled = True
                    lab_Data_Filtrar.Enabled = True

                    lab_Pr_Juros.Enabled = True
                    txt_Pr_Juros.Enabled = True

                    cmb_Pedidos_Previsao_Fluxo.Enabled = False
                    cmb_Filtro_Fluxo_Caixa_Previsto.Enabled = False
                    lab_Filtro_Fluxo_Caixa_Previsto.Enabled = False

                    ' Unlike the receivables interest report, this one also enables the position
                    ' date.
                    txtDataPosicao.Enabled = True

                Case "Contas a Pagar - Posição"
                    cmb_Layout.SelectedIndex = 0

                    cmb_Data_Filtrar.Enabled = True
                    lab_Data_Filtrar.Enabled = True

                    lab_Pr_Juros.Enabled = False
                    txt_Pr_Juros.Enabled = False

                    cmb_Pedidos_Previsao_Fluxo.Enabled = False
                    cmb_Filtro_Fluxo_Caixa_Previsto.Enabled = False
                    lab_Filtro_Fluxo_Caixa_Previsto.Enabled = False

                    txtDataPosicao.Enabled = True

                ' The forecast combos are enabled only for this report and "Fluxo de Caixa
                ' Posições".
                Case "Fluxo de Caixa Previsto"
                    cmb_Layout.SelectedIndex = 0

                    cmb_Data_Filtrar.Enabled = True
                    lab_Data_Filtrar.Enabled = True

                    lab_Pr_Juros.Enabled = False
                    txt_Pr_Juros.Enabled = False

                    cmb_Pedidos_Previsao_Fluxo.Enabled = True
                    cmb_Filtro_Fluxo_Caixa_Previsto.Enabled = True
                    lab_Filtro_Fluxo_Caixa_Previsto.Enabled = True

                Case "Fluxo de Caixa Posições"
                    cmb_Layout.SelectedIndex = 0

                    cmb_Data_Filtrar.Enabled = True
                    lab_Data_Filtrar.Enabled = True

                    lab_Pr_Juros.Enabled = False
                    txt_Pr_Juros.Enabled = False

                    cmb_Pedidos_Previsao_Fluxo.Enabled = True
                    cmb_Filtro_Fluxo_Caixa_Previsto.Enabled = True
                    lab_Filtro_Fluxo_Caixa_Previsto.Enabled = True

                ' No layout reset happens here, and the date-filter combo is disabled because this
                ' report does not use it.
                Case "Fluxo de Caixa Realizado"
                    cmb_Data_Filtrar.Enabled = False
                    lab_Data_Filtrar.Enabled = False

                    lab_Pr_Juros.Enabled = False
                    txt_Pr_Juros.Enabled = False

                    cmb_Pedidos_Previsao_Fluxo.Enabled = False
                    cmb_Filtro_Fluxo_Caixa_Previsto.Enabled = False
                    lab_Filtro_Fluxo_Caixa_Previsto.Enabled = False

                Case "Extrato Conta Corrente"
                    cmb_Layout.SelectedIndex = 0

                    cmb_Data_Filtrar.Enabled = True
                    lab_Data_Filtrar.Enabled = True

                    lab_Pr_Juros.Enabled = False
                    txt_Pr_Juros.Enabled = False

                    cmb_Pedidos_Previsao_Fluxo.Enabled = False
                    cmb_Filtro_Fluxo_Caixa_Previsto.Enabled = False
                    lab_Filtro_Fluxo_Caixa_Previsto.Enabled = False

                Case "Pagamentos"
                    cmb_Layout.SelectedIndex = 0

                    cmb_Data_Filtrar.Enabled = True
                    lab_Data_Filtrar.Enabled = True

                    lab_Pr_Juros.Enabled = False
                    txt_Pr_Juros.Enabled = False

                    cmb_Pedidos_Previsao_Fluxo.Enabled = False
                    cmb_Filtro_Fluxo_Caixa_Previsto.Enabled = False
                    lab_Filtro_Fluxo_Caixa_Previsto.Enabled = False

                    ' The panel is only shown and enabled here. It is hidden before the match, so
                    ' other reports do not show it.
                    pnlCME.Visible = True
                    pnlCME.Enabled = True

                Case "Recebimentos"
                    cmb_Layout.SelectedIndex = 0

                    cmb_Data_Filtrar.Enabled = True
                    lab_Data_Filtrar.Enabled = True

                    lab_Pr_Juros.Enabled = False
                    txt_Pr_Juros.Enabled = False

                    cmb_Pedidos_Previsao_Fluxo.Enabled = False
                    cmb_Filtro_Fluxo_Caixa_Previsto.Enabled = False
                    lab_Filtro_Fluxo_Caixa_Previsto.Enabled = False

                ' Disables the date filter just as "Fluxo de Caixa Realizado" does, but this
                ' branch also resets the layout.
                Case "Projeções"
                    cmb_Layout.SelectedIndex = 0

                    cmb_Data_Filtrar.Enabled = False
                    lab_Data_Filtrar.Enabled = False

                    lab_Pr_Juros.Enabled = False
                    txt_Pr_Juros.Enabled = False

                    cmb_Pedidos_Previsao_Fluxo.Enabled = False
                    cmb_Filtro_Fluxo_Caixa_Previsto.Enabled = False
                    lab_Filtro_Fluxo_Caixa_Previsto.Enabled = False

                Case "Cheques Emitidos"
                    cmb_Layout.SelectedIndex = 0

                    cmb_Data_Filtrar.Enabled = True
                    lab_Data_Filtrar.Enabled = True

                    lab_Pr_Juros.Enabled = False
                    txt_Pr_Juros.Enabled = False

                    cmb_Pedidos_Previsao_Fluxo.Enabled = False
                    cmb_Filtro_Fluxo_Caixa_Previsto.Enabled = False
                    lab_Filtro_Fluxo_Caixa_Previsto.Enabled = False

                Case "Cheques Recebidos"
                    cmb_Layout.SelectedIndex = 0

                    cmb_Data_Filtrar.Enabled = True
                    lab_Data_Filtrar.Enabled = True

                    lab_Pr_Juros.Enabled = False
                    txt_Pr_Juros.Enabled = False

                    cmb_Pedidos_Previsao_Fluxo.Enabled = False
                    cmb_Filtro_Fluxo_Caixa_Previsto.Enabled = False
                    lab_Filtro_Fluxo_Caixa_Previsto.Enabled = False

                ' Only the layout and the forecast controls are set. The date filter and interest
                ' fields keep their previous state, so coming from "Contas a Pagar - Juros" leaves
                ' the interest box enabled.
                Case "Balancete Gerencial"
                    cmb_Layout.SelectedIndex = 0

                    cmb_Pedidos_Previsao_Fluxo.Enabled = False
                    cmb_Filtro_Fluxo_Caixa_Previsto.Enabled = False
                    lab_Filtro_Fluxo_Caixa_Previsto.Enabled = False

            End Select

        Catch ex As Exception
            ' Same handling as the routine above: the error is reported with the method name and
            ' does not reach the caller.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
