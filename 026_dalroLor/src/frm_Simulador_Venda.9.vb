' Event handlers of the sales simulator form that keep the price simulation in step with what the
' user edits. Changing the suggested-price combo zeroes the ICMS and credit fields, reloads taxes
' for the product in txt_Produto, switches the credit controls on or off by the selected index,
' and then recomputes cost and refreshes the fields. Each percentage box follows the same cycle:
' ComFocus on entry, a keystroke filter through Funcoes.NumerosD, SemFocus on exit, and on
' Validating a call to Formata_Campos(True) unless the box holds the txt_DescCampo value. The
' price-table box looks up the typed code through _tabelaPrecoServico and keeps focus on an
' unknown code. The current-sale-value box drives a reverse margin calculation.
Imports nMivorio.Rotinas.Global

Imports Mivorio.Empresarial.Negocios.Cadastro.Produto
Imports Mivorio.Empresarial.Negocios.Estoque.TabelaPreco
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities.Estoque.TabelaPreco
Imports TabelaPreco = Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPreco

Partial Public Class frm_Simulador_Venda
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every change of the combo's selected value. The steps run in a fixed order: zero the
    ''' fields, reload taxes, set Enabled states, then recompute. This order lets
    ''' Get_Valor_Custo_Calculo see the freshly loaded taxes, not the previous product's. An
    ''' exception at any step skips the remaining steps and goes to Trata_Erros.
    ''' </summary>
    Private Sub cmb_Preco_Sguerido_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Preco_Sugerido.SelectedValueChanged
        Try

            ' These are zeroed before Get_Impostos, so a field the reload does not set drops back
            ' to zero instead of keeping the previous value. The ICMS credit box and its value
            ' label are in this list too, so they drop back to zero unless Get_Impostos sets
            ' them.
            txt_PrIcms.Text = 0
            txt_PrIcmsST.Text = 0
            txt_PrIcms_Credito.Text = 0
            lbl_VlIcms_Credito.Text = 0
            txt_PrPis_Credito.Text = 0
            lbl_VlPis_Credito.Text = 0
            txt_PrCofins_Credito.Text = 0
            lbl_VlCofins_Credito.Text = 0

            ' Get_Impostos gets the raw text of txt_Produto and runs for every selection,
            ' including an index that matches no Case below.
            Get_Impostos(txt_Produto.Text)

            ' Every case enables the same eleven labels, so the branches differ only in the nine
            ' ICMS, PIS and COFINS credit controls. These are disabled for indexes 0, 2 and 3 and
            ' enabled for 1 and 4. An index outside 0 to 4, such as -1 with nothing selected,
            ' matches no case and leaves every Enabled state as it was.
            Select Case (cmb_Preco_Sugerido.SelectedIndex)
                ' Index 0 leaves the credit boxes read-only, so they keep whatever Get_Impostos
                ' left in them after the zeroing above.
                Case 0
                    lab_VlCusto_Financeiro.Enabled = True
                    lab_VlCusto_Financeiro.Enabled = True
                    lab_VlCusto_Financeiro.Enabled = True

                    lab_PrIcms.Enabled = True
                    lab_PrIcms.Enabled = True
                    lab_PrIcms.Enabled = True

                    lab_PrIcmsST.Enabled = True
                    lab_PrIcmsST.Enabled = True
                    lab_PrIcmsST.Enabled = True

                    lab_PrIPI.Enabled = True
                    lab_PrIPI.Enabled = True
                    lab_PrIPI.Enabled = True

                    lab_PrPis.Enabled = True
                    lab_PrPis.Enabled = True
                    lab_PrPis.Enabled = True

                    lab_PrCofins.Enabled = True
                    lab_PrCofins.Enabled = True
                    lab_PrCofins.Enabled = True

                    lab_PrFrete.Enabled = True
                    lab_PrFrete.Enabled = True
                    lab_PrFrete.Enabled = True

                    lab_PrOutros.Enabled = True
                    lab_PrOutros.Enabled = True
                    lab_PrOutros.Enabled = True

                    lab_PrComissao.Enabled = True
                    lab_PrComissao.Enabled = True
                    lab_PrComissao.Enabled = True

                    lab_PrMargem_Lucro.Enabled = True
                    lab_PrMargem_Lucro.Enabled = True
                    lab_PrMargem_Lucro.Enabled = True

                    lab_PrMargem_Lucro_Minimo.Enabled = True
                    lab_PrMargem_Lucro_Minimo.Enabled = True
                    lab_PrMargem_Lucro_Minimo.Enabled = True

                    'Lucro Presumido
                    lab_PrIcms_Credito.Enabled = False
                    txt_PrIcms_Credito.Enabled = False
                    lbl_VlIcms_Credito.Enabled = False

                    lab_PrPis_Credito.Enabled = False
                    txt_PrPis_Credito.Enabled = False
                    lbl_VlPis_Credito.Enabled = False

                    lab_PrCofins_Credito.Enabled = False
                    txt_PrCofins_Credito.Enabled = False
                    lbl_VlCofins_Credito.Enabled = False

                ' Index 1 opens the credit boxes for editing. A rate typed there reaches the
                ' simulation through that box's Validating handler below.
                Case 1
                    lab_VlCusto_Financeiro.Enabled = True
                    lab_VlCusto_Financeiro.Enabled = True
                    lab_VlCusto_Financeiro.Enabled = True

                    lab_PrIcms.Enabled = True
                    lab_PrIcms.Enabled = True
                    lab_PrIcms.Enabled = True

                    lab_PrIcmsST.Enabled = True
                    lab_PrIcmsST.Enabled = True
                    lab_PrIcmsST.Enabled = True

                    lab_PrIPI.Enabled = True
                    lab_PrIPI.Enabled = True
                    lab_PrIPI.Enabled = True

                    lab_PrPis.Enabled = True
                    lab_PrPis.Enabled = True
                    lab_PrPis.Enabled = True

                    lab_PrCofins.Enabled = True
                    lab_PrCofins.Enabled = True
                    lab_PrCofins.Enabled = True

                    lab_PrFrete.Enabled = True
                    lab_PrFrete.Enabled = True
                    lab_PrFrete.Enabled = True

                    lab_PrOutros.Enabled = True
                    lab_PrOutros.Enabled = True
                    lab_PrOutros.Enabled = True

                    lab_PrComissao.Enabled = True
                    lab_PrComissao.Enabled = True
                    lab_PrComissao.Enabled = True

                    lab_PrMargem_Lucro.Enabled = True
                    lab_PrMargem_Lucro.Enabled = True
                    lab_PrMargem_Lucro.Enabled = True

                    lab_PrMargem_Lucro_Minimo.Enabled = True
                    lab_PrMargem_Lucro_Minimo.Enabled = True
                    lab_PrMargem_Lucro_Minimo.Enabled = True

                    'Lucro Real
                    lab_PrIcms_Credito.Enabled = True
                    txt_PrIcms_Credito.Enabled = True
                    lbl_VlIcms_Credito.Enabled = True

                    lab_PrPis_Credito.Enabled = True
                    txt_PrPis_Credito.Enabled = True
                    lbl_VlPis_Credito.Enabled = True

                    lab_PrCofins_Credito.Enabled = True
                    txt_PrCofins_Credito.Enabled = True
                    lbl_VlCofins_Credito.Enabled = True

                ' Index 2 sets every control exactly as index 0 does.
                Case 2
                    lab_VlCusto_Financeiro.Enabled = True
                    lab_VlCusto_Financeiro.Enabled = True
                    lab_VlCusto_Financeiro.Enabled = True

                    lab_PrIcms.Enabled = True
                    lab_PrIcms.Enabled = True
                    lab_PrIcms.Enabled = True

                    lab_PrIcmsST.Enabled = True
                    lab_PrIcmsST.Enabled = True
                    lab_PrIcmsST.Enabled = True

                    lab_PrIPI.Enabled = True
                    lab_PrIPI.Enabled = True
                    lab_PrIPI.Enabled = True

                    lab_PrPis.Enabled = True
                    lab_PrPis.Enabled = True
                    lab_PrPis.Enabled = True

                    lab_PrCofins.Enabled = True
                    lab_PrCofins.Enabled = True
                    lab_PrCofins.Enabled = True

                    lab_PrFrete.Enabled = True
                    lab_PrFrete.Enabled = True
                    lab_PrFrete.Enabled = True

                    lab_PrOutros.Enabled = True
                    lab_PrOutros.Enabled = True
                    lab_PrOutros.Enabled = True

                    lab_PrComissao.Enabled = True
                    lab_PrComissao.Enabled = True
                    lab_PrComissao.Enabled = True

                    lab_PrMargem_Lucro.Enabled = True
                    lab_PrMargem_Lucro.Enabled = True
                    lab_PrMargem_Lucro.Enabled = True

                    lab_PrMargem_Lucro_Minimo.Enabled = True
                    lab_PrMargem_Lucro_Minimo.Enabled = True
                    lab_PrMargem_Lucro_Minimo.Enabled = True

                    'Lucro Reprte
                    lab_PrIcms_Credito.Enabled = False
                    txt_PrIcms_Credito.Enabled = False
                    lbl_VlIcms_Credito.Enabled = False

                    lab_PrPis_Credito.Enabled = False
                    txt_PrPis_Credito.Enabled = False
                    lbl_VlPis_Credito.Enabled = False

                    lab_PrCofins_Credito.Enabled = False
                    txt_PrCofins_Credito.Enabled = False
                    lbl_VlCofins_Credito.Enabled = False

                ' Index 3 also matches index 0. The same comment heads cases 3 and 4, but only
                ' case 4 enables the credits.
                Case 3
                    lab_VlCusto_Financeiro.Enabled = True
                    lab_VlCusto_Financeiro.Enabled = True
                    lab_VlCusto_Financeiro.Enabled = True

                    lab_PrIcms.Enabled = True
                    lab_PrIcms.Enabled = True
                    lab_PrIcms.Enabled = True

                    lab_PrIcmsST.Enabled = True
                    lab_PrIcmsST.Enabled = True
                    lab_PrIcmsST.Enabled = True

                    lab_PrIPI.Enabled = True
                    lab_PrIPI.Enabled = True
                    lab_PrIPI.Enabled = True

                    lab_PrPis.Enabled = True
                    lab_PrPis.Enabled = True
                    lab_PrPis.Enabled = True

                    lab_PrCofins.Enabled = True
                    lab_PrCofins.Enabled = True
                    lab_PrCofins.Enabled = True

                    lab_PrFrete.Enabled = True
                    lab_PrFrete.Enabled = True
                    lab_PrFrete.Enabled = True

                    lab_PrOutros.Enabled = True
                    lab_PrOutros.Enabled = True
                    lab_PrOutros.Enabled = True

                    lab_PrComissao.Enabled = True
                    lab_PrComissao.Enabled = True
                    lab_PrComissao.Enabled = True

                    lab_PrMargem_Lucro.Enabled = True
                    lab_PrMargem_Lucro.Enabled = True
                    lab_PrMargem_Lucro.Enabled = True

                    lab_PrMargem_Lucro_Minimo.Enabled = True
                    lab_PrMargem_Lucro_Minimo.Enabled = True
                    lab_PrMargem_Lucro_Minimo.Enabled = True

                    'Reforma Tributária 
                    lab_PrIcms_Credito.Enabled = False
                    txt_PrIcms_Credito.Enabled = False
                    lbl_VlIcms_Credito.Enabled = False

                    lab_PrPis_Credito.Enabled = False
                    txt_PrPis_Credito.Enabled = False
                    lbl_VlPis_Credito.Enabled = False

                    lab_PrCofins_Credito.Enabled = False
                    txt_PrCofins_Credito.Enabled = False
                    lbl_VlCofins_Credito.Enabled = False

                ' Index 4 sets every control exactly as index 1 does.
                Case 4

                    lab_VlCusto_Financeiro.Enabled = True
                    lab_VlCusto_Financeiro.Enabled = True
                    lab_VlCusto_Financeiro.Enabled = True

                    lab_PrIcms.Enabled = True
                    lab_PrIcms.Enabled = True
                    lab_PrIcms.Enabled = True

                    lab_PrIcmsST.Enabled = True
                    lab_PrIcmsST.Enabled = True
                    lab_PrIcmsST.Enabled = True

                    lab_PrIPI.Enabled = True
                    lab_PrIPI.Enabled = True
                    lab_PrIPI.Enabled = True

                    lab_PrPis.Enabled = True
                    lab_PrPis.Enabled = True
                    lab_PrPis.Enabled = True

                    lab_PrCofins.Enabled = True
                    lab_PrCofins.Enabled = True
                    lab_PrCofins.Enabled = True

                    lab_PrFrete.Enabled = True
                    lab_PrFrete.Enabled = True
                    lab_PrFrete.Enabled = True

                    lab_PrOutros.Enabled = True
                    lab_PrOutros.Enabled = True
                    lab_PrOutros.Enabled = True

                    lab_PrComissao.Enabled = True
                    lab_PrComissao.Enabled = True
                    lab_PrComissao.Enabled = True

                    lab_PrMargem_Lucro.Enabled = True
                    lab_PrMargem_Lucro.Enabled = True
                    lab_PrMargem_Lucro.Enabled = True

                    lab_PrMargem_Lucro_Minimo.Enabled = True
                    lab_PrMargem_Lucro_Minimo.Enabled = True
                    lab_PrMargem_Lucro_Minimo.Enabled = True

                    'Reforma Tributária 
                    lab_PrIcms_Credito.Enabled = True
                    txt_PrIcms_Credito.Enabled = True
                    lbl_VlIcms_Credito.Enabled = True

                    lab_PrPis_Credito.Enabled = True
                    txt_PrPis_Credito.Enabled = True
                    lbl_VlPis_Credito.Enabled = True

                    lab_PrCofins_Credito.Enabled = True
                    txt_PrCofins_Credito.Enabled = True
                    lbl_VlCofins_Credito.Enabled = True

            End Select

            ' The recalculation and refresh run for every index, including one that matched no
            ' case, so the display always reflects the reloaded taxes.
            Call Get_Valor_Custo_Calculo()
            Call Formata_Campos(True)

        Catch ex As Exception
            ' The report joins the exception text with the current method name obtained by
            ' reflection, and passes the form name and Nothing as the other arguments.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Icms Cédito"

    ''' <summary>
    ''' On entry, ComFocus shows the hint text for this box. Every percentage box below uses this
    ''' call with 0 as the last argument.
    ''' </summary>
    Private Sub txt_PrIcms_Credito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrIcms_Credito.GotFocus
        Call Procedures.ComFocus(Me, txt_PrIcms_Credito, "Percentual de Icms Crédito.", 0)
    End Sub

    Private Sub txt_PrIcms_Credito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrIcms_Credito.KeyPress
        ' Funcoes.NumerosD gets the typed key code and the text already in the box, and the code
        ' it returns replaces the typed character. Me.ActiveControl stands in for the sender here
        ' because the box receiving keystrokes is the focused one.
        e.KeyChar = Chr(Funcoes.NumerosD(Asc(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrIcms_Credito_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrIcms_Credito.LostFocus
        ' SemFocus with 1 is the exit counterpart of the ComFocus call on entry.
        Call Procedures.SemFocus(Me, txt_PrIcms_Credito, 1)
    End Sub

    ''' <summary>
    ''' Recomputes the simulation after the ICMS credit rate is edited. Nothing in this handler sets
    ''' e.Cancel, so focus always moves on.
    ''' </summary>
    Private Sub txt_PrIcms_Credito_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrIcms_Credito.Validating
        Try

            ' A box still holding the txt_DescCampo value skips the refresh, so leaving the box
            ' untouched costs no recalculation.
            If txt_PrIcms_Credito.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' This is the same refresh the combo handler ends with, so a typed credit rate flows
            ' into the simulated values just as a reloaded one does.
            Call Formata_Campos(True)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Cofins Credito"

    ''' <summary>
    ''' Same focus, keystroke and validation cycle as the ICMS credit box, applied to the COFINS
    ''' credit rate.
    ''' </summary>
    Private Sub txt_PrCofins_Credito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrCofins_Credito.GotFocus
        Call Procedures.ComFocus(Me, txt_PrCofins_Credito, "Percentual do Cofins Crédito.", 0)
    End Sub

    Private Sub txt_PrCofins_Credito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrCofins_Credito.KeyPress
        ' Uses the same filter as every other rate box, which keeps the input acceptable to
        ' Formata_Campos.
        e.KeyChar = Chr(Funcoes.NumerosD(Asc(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrCofins_Credito_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrCofins_Credito.LostFocus
        Call Procedures.SemFocus(Me, txt_PrCofins_Credito, 1)
    End Sub

    Private Sub txt_PrCofins_Credito_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrCofins_Credito.Validating
        Try
            ' The txt_DescCampo value short-circuits the refresh, as in every Validating handler
            ' of this form.
            If txt_PrCofins_Credito.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos(True)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Pis Credito"

    ''' <summary>
    ''' Same cycle for the PIS credit rate, completing the three credit boxes that the combo enables
    ''' only for indexes 1 and 4.
    ''' </summary>
    Private Sub txt_PrPis_Credito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrPis_Credito.GotFocus
        Call Procedures.ComFocus(Me, txt_PrPis_Credito, "Percentual de Pis Crédito.", 0)
    End Sub

    Private Sub txt_PrPis_Credito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrPis_Credito.KeyPress
        ' The key code is replaced by whatever Funcoes.NumerosD returns for it given the current
        ' text.
        e.KeyChar = Chr(Funcoes.NumerosD(Asc(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrPis_Credito_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrPis_Credito.LostFocus
        Call Procedures.SemFocus(Me, txt_PrPis_Credito, 1)
    End Sub

    Private Sub txt_PrPis_Credito_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrPis_Credito.Validating
        Try
            ' Unchanged placeholder text exits before the refresh.
            If txt_PrPis_Credito.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos(True)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region


#Region "PrMargem_ST"
    ''' <summary>
    ''' These handlers are named ed_, but their Handles clauses bind them to txt_PrMargem_ST; the
    ''' binding, not the name, decides which box fires them.
    ''' </summary>
    Private Sub ed_PrMargem_ST_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMargem_ST.GotFocus
        Call Procedures.ComFocus(Me, txt_PrMargem_ST, "Percentual Margem Situação Tributária.", 0)
    End Sub

    Private Sub ed_PrMargem_ST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrMargem_ST.KeyPress
        ' Same NumerosD filter as the other percentage boxes.
        e.KeyChar = Chr(Funcoes.NumerosD(Asc(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub ed_PrMargem_ST_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMargem_ST.LostFocus
        Call Procedures.SemFocus(Me, txt_PrMargem_ST, 1)
    End Sub

    ''' <summary>
    ''' A margin edit is followed by the shared refresh, unless the box holds txt_DescCampo.
    ''' </summary>
    Private Sub ed_PrMargem_ST_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrMargem_ST.Validating
        Try

            If txt_PrMargem_ST.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos(True)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Box for the ICMS base-reduction rate, following the same entry, keystroke, exit and
    ''' validation cycle.
    ''' </summary>
    Private Sub txt_PrReducao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrReducao.GotFocus
        Call Procedures.ComFocus(Me, txt_PrReducao, "Percentual de Redução da Base de Calculo do ICMS.", 0)
    End Sub

    Private Sub txt_PrReducao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrReducao.KeyPress
        e.KeyChar = Chr(Funcoes.NumerosD(Asc(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' This is the only LostFocus handler here that wraps SemFocus in Try. An exception from it is
    ''' reported through Trata_Erros instead of leaving the handler.
    ''' </summary>
    Private Sub txt_PrReducao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrReducao.LostFocus
        Try
            Call Procedures.SemFocus(Me, txt_PrReducao, 1)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A reduction edit triggers the shared refresh unless the text equals txt_DescCampo.
    ''' </summary>
    Private Sub txt_PrReducao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrReducao.Validating
        Try
            If txt_PrReducao.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos(True)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Box for the ICMS ST base-reduction rate, handled like the ICMS reduction box above.
    ''' </summary>
    Private Sub txt_PrReducaoST_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrReducaoST.GotFocus
        Call Procedures.ComFocus(Me, txt_PrReducaoST, "Percentual de Redução da Base de Calculo do ICMS ST.", 0)
    End Sub

    Private Sub txt_PrReducaoST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrReducaoST.KeyPress
        e.KeyChar = Chr(Funcoes.NumerosD(Asc(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrReducaoST_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrReducaoST.LostFocus
        Call Procedures.SemFocus(Me, txt_PrReducaoST, 1)
    End Sub

    ''' <summary>
    ''' Same Validating rule: skip on txt_DescCampo, otherwise refresh.
    ''' </summary>
    Private Sub txt_PrReducaoST_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrReducaoST.Validating
        Try
            If txt_PrReducaoST.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos(True)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Box for the other-credits rate, with the same four-handler cycle.
    ''' </summary>
    Private Sub txt_PrOutrosCreditos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrOutrosCreditos.GotFocus
        Call Procedures.ComFocus(Me, txt_PrOutrosCreditos, "Percentual de Outros Créditos.", 0)
    End Sub

    Private Sub txt_PrOutrosCreditos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrOutrosCreditos.KeyPress
        e.KeyChar = Chr(Funcoes.NumerosD(Asc(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrOutrosCreditos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrOutrosCreditos.LostFocus
        Call Procedures.SemFocus(Me, txt_PrOutrosCreditos, 1)
    End Sub

    ''' <summary>
    ''' A typed rate reaches the simulation only through this Formata_Campos call.
    ''' </summary>
    Private Sub txt_PrOutrosCreditos_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrOutrosCreditos.Validating
        Try
            If txt_PrOutrosCreditos.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos(True)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the rule form through Centra_Detalhamento with argument 3, then clears _regraCarregada
    ''' and refreshes. The flag is reset before Formata_Campos runs, so the refresh happens with it
    ''' already False.
    ''' </summary>
    Private Sub btn_Regra_Simulador_Venda_Click(sender As Object, e As EventArgs) Handles btn_Regra_Simulador_Venda.Click

        Call Procedures.Centra_Detalhamento(frm_Simulador_Venda_Regra, 3)
        _regraCarregada = False
        Call Formata_Campos(True)

    End Sub

    Private Sub txtTabelaPreco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTabelaPreco.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same search as the button, reusing
            ' its handler with this event's sender and arguments.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btnTabelaPreco_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtTabelaPreco_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTabelaPreco.KeyPress
        ' Unlike the rate boxes, this filter is Funcoes.Numeros, which receives only the key code
        ' and not the text already typed.
        e.KeyChar = Chr(Funcoes.Numeros(Asc(e.KeyChar)))
    End Sub

    Private Sub btnTabelaPreco_Click(sender As Object, e As EventArgs) Handles btnTabelaPreco.Click

        Try

            ' frm_Nome is set to this form's name before the search form is shown, so the shared
            ' value matches the caller when frm_PesqTabela_Preco opens.
            frm_Nome = Me.Name

            Call Procedures.Centra_Pesquisa(frm_PesqTabela_Preco, "frm_PesqTabela_Preco", False, False)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Resolves a typed price-table code into its description and blocks leaving the box when the
    ''' code is unknown. Example: "12" looks up table 12. If it exists, its DescricaoTabelaPreco
    ''' fills lblTabelaPreco and the error icon clears. If not, the error shows and focus stays in
    ''' the box.
    ''' </summary>
    Private Sub txtTabelaPreco_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTabelaPreco.Validating

        Try

            ' The placeholder value leaves the label and error icon untouched.
            If txtTabelaPreco.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Text that is not numeric is not looked up. It clears the label and the error without
            ' cancelling, so focus can leave an unresolved box.
            If IsNumeric(txtTabelaPreco.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grade Tributária."
                ' DoEvents lets the status bar repaint with the wait message before the lookup
                ' blocks the UI thread.
                Application.DoEvents()

                ' CInt converts the text. A numeric value beyond the Integer range makes it throw,
                ' and that case lands in the Catch below and is reported instead of flagged on the
                ' box.
                Dim tpob As TabelaPreco = _tabelaPrecoServico.ObterTabelaPreco(CInt(txtTabelaPreco.Text))
                If tpob Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtTabelaPreco, _
                    "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling Validating keeps focus in txtTabelaPreco until a valid code, a
                    ' non-numeric text or the placeholder is entered.
                    e.Cancel = True
                Else
                    lblTabelaPreco.Text = tpob.DescricaoTabelaPreco
                    ' An empty message clears any error icon left by an earlier unknown code.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtTabelaPreco, "", ErrorIconAlignment.MiddleLeft)
                End If

            Else
                ' The description is cleared here, so a stale description never sits beside text
                ' that is not a code.
                lblTabelaPreco.Text = String.Empty
                Call Provider_Erro(frm_Principal.ErrorProvider, txtTabelaPreco, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Allocated-expense rate. Only Validating is bound here, and it triggers the shared refresh
    ''' unless the text equals txt_DescCampo.
    ''' </summary>
    Private Sub txt_PrDespesaAlocada_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrDespesaAlocada.Validating
        Try
            If txt_PrDespesaAlocada.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos(True)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Markup-expense rate, validated the same way as the allocated-expense box.
    ''' </summary>
    Private Sub txt_PrDespesaMarkup_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrDespesaMarkup.Validating
        Try
            If txt_PrDespesaMarkup.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos(True)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The hint tells the user that a sale value entered here is used to derive the profit margin.
    ''' </summary>
    Private Sub txt_VlVenda_Atual_GotFocus(sender As Object, e As EventArgs) Handles txt_VlVenda_Atual.GotFocus
        Call Procedures.ComFocus(Me, txt_VlVenda_Atual, "Valor de Venda Atual - Informe para Calcular a Margem de Lucro.", 0)
    End Sub

    Private Sub txt_VlVenda_Atual_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlVenda_Atual.KeyPress
        ' Same NumerosD filter as the rate boxes, since the value is read back as a Double.
        e.KeyChar = Chr(Funcoes.NumerosD(Asc(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlVenda_Atual_LostFocus(sender As Object, e As EventArgs) Handles txt_VlVenda_Atual.LostFocus
        Call Procedures.SemFocus(Me, txt_VlVenda_Atual, 1)
    End Sub

    ''' <summary>
    ''' Works backwards from a typed sale value to a profit margin. The order of the guards below
    ''' decides which message, if any, the user sees. Every early exit puts txt_DescCampo back into
    ''' the box, except the placeholder exit and the one leaving through the Catch.
    ''' </summary>
    Private Sub txt_VlVenda_Atual_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlVenda_Atual.Validating

        Try

            If txt_VlVenda_Atual.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Without a numeric product code the value is discarded silently, because there is no
            ' product to base the margin on.
            If Not IsNumeric(txt_Produto.Text) Then
                txt_VlVenda_Atual.Text = txt_DescCampo
                Exit Sub
            End If

            ' Manual entry of suggested values and the reverse calculation exclude each other. The
            ' user is told to uncheck the box, and the typed value is dropped.
            If cbInsercaoManualValorSugerido.Checked Then
                MsgBox("Desmarque 'Inserção manual para valores sugeridos' para Calcular a Margem de Lucro pelo Valor de Venda.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_VlVenda_Atual.Text = txt_DescCampo
                Exit Sub
            End If

            Dim Valor As Double
            ' Only positive numbers are used. For example, "0" or a negative amount resets the box
            ' to txt_DescCampo with no message, while "150" gives Valor = 150.
            If IsNumeric(txt_VlVenda_Atual.Text) AndAlso CType(txt_VlVenda_Atual.Text, Double) > 0 Then
                Valor = CType(txt_VlVenda_Atual.Text, Double)
            Else
                txt_VlVenda_Atual.Text = txt_DescCampo
                Exit Sub
            End If

            ' Calcular_Margem_Lucro_Reversa reports success as a Boolean. On failure the box is
            ' reset and the fields are refreshed anyway, so the display does not keep a partial
            ' result.
            If Not Calcular_Margem_Lucro_Reversa(Valor) Then
                MsgBox("Não foi Possível Calcular a Margem de Lucro para este Valor de Venda!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_VlVenda_Atual.Text = txt_DescCampo
                Call Formata_Campos(True)
                Exit Sub
            End If

            ' The parsed value is written back through CType, which formats with the current
            ' culture. For example, "150,00" parsed as 150 under a culture with comma decimals is
            ' shown as "150" before the refresh.
            txt_VlVenda_Atual.Text = CType(Valor, String)
            Call Formata_Campos(True)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
