' Handles events for a purchase-quotation item form. Picking a product loads its last-purchase
' grid, its ICMS rate, its whole-unit flag and its stock label, and the toolbar buttons turn
' clicks into synthetic keystrokes. Each numeric box follows the same cycle: GotFocus calls
' ComFocus with a hint text, KeyPress replaces the typed character with the code returned by
' NumerosD or Numeros, LostFocus calls SemFocus, and Validating calls Formata_Campos unless the
' text equals txt_DescCampo. X_Unidade_Inteira is written when a product is chosen and read by the
' quantity KeyPress handler, so the product should be set before the quantity is typed for the
' right filter to apply. Grid clicks reload the last-purchase grid, a double-click hands the item
' code to Localizar, and Enter in the observation box offers to save through Gravar.
Imports System.ComponentModel
Partial Public Class frm_Compras_Cotacao_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the materials search, then refreshes everything that depends on the product code.
    ''' Every step after Centra_Pesquisa reads txt_Produto.Text, so each sees whatever code the
    ''' search left in the box. This handler is also reached from txt_Produto_KeyDown, which passes
    ''' its KeyEventArgs through as e.
    ''' </summary>
    Private Sub btn_Produto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Produto.Click
        Try
            ' The shared frm_Nome is set to this form's name before Centra_Pesquisa runs.
            ' lkb_Produto_LinkClicked sets it to a different value before opening frm_Materiais,
            ' so each path must set it itself rather than rely on the last value.
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
            ' Loads the last-purchase grid for the code now in the product box, before the rate,
            ' unit flag and stock are read for the same code.
            Carrega_Grid_Ultima_Compra(txt_Produto.Text)

            ' Carrega a Aliquota de ICMS
            Get_Aliquota_ICMS()

            ' X_Unidade_Inteira is cached here and read by txt_NrQuantidade_KeyPress, so the
            ' quantity filter uses whatever value was stored last.
            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

            'Carrega o Saldo em Estoque do Material
            CarregarLabelEstoqueItem(txt_Produto.Text)

        Catch ex As Exception
            ' The text passed to Trata_Erros is the exception message, a line break, and the
            ' running method's name obtained by reflection, so the report names the handler that
            ' failed. Every Catch in this form builds it the same way.
            Trata_Erros(ex.Message & vbNewLine &
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try
            ' Wraps the key description in braces, which is the SendKeys notation for a named key.
            ' For example, if Busca_Descricao_Tecla returned F2, the string sent would be {F2}.
            ' The click therefore produces the same keystroke as the keyboard shortcut for
            ' Cd_Novo, and whatever key handling receives that keystroke does the work.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try
            ' Same keystroke routing as the new-record button, here using the key stored in
            ' Cd_Editar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try
            ' Printing is also triggered through the keystroke for Cd_Imprimir, not by a direct
            ' call.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try
            ' Saving from the button goes through the Cd_Salvar keystroke, while Enter in txt_OBS
            ' calls Gravar directly.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try
            ' Cancel is routed through the keystroke for Cd_Cancelar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            ' Help is routed through the keystroke for Cd_Ajuda.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try
            ' The information button sends the key for Cd_InfoTab, a constant whose name differs
            ' from the button's name.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try
            ' Exit also goes through a keystroke (Cd_Sair), so closing depends on the key handler
            ' rather than a direct Close call.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlUnitario_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlUnitario.GotFocus

        ' ComFocus receives the form, the box and the hint text shown for it; the same call
        ' pattern is used for every field below.
        Call ComFocus(Me, txt_VlUnitario, "Valor Unitário.", 0)

    End Sub

    Private Sub txt_VlUnitario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnitario.KeyPress

        ' The typed character is replaced with the one whose code NumerosD returns. NumerosD also
        ' receives the current text of Me.ActiveControl, which during KeyPress is the box being
        ' typed in, so its result can depend on what the box already holds.
        e.KeyChar = Convert.ToChar(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlUnitario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlUnitario.LostFocus

        ' SemFocus pairs with the ComFocus call made on GotFocus.
        Call SemFocus(Me, txt_VlUnitario, 1)

    End Sub

    Private Sub txt_VlUnitario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnitario.Validating

        Try
            ' When the text equals txt_DescCampo, Formata_Campos is skipped, so leaving a box that
            ' still holds that text does not run formatting.
            If txt_VlUnitario.Text = txt_DescCampo Then Exit Sub

            ' Every numeric Validating handler calls this same routine, whichever box was left.
            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                 Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus
        Try
            ' Unlike several other GotFocus handlers, this one is wrapped in Try, so a failure in
            ' ComFocus is reported through Trata_Erros.
            Call ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        ' Whole-unit products use Numeros, which receives only the key code. Other products use
        ' NumerosD, which also sees the current text. The flag is set in btn_Produto_Click, so
        ' changing products can change which filter applies.
        If Not X_Unidade_Inteira Then
            e.KeyChar = Convert.ToChar(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Numeros(AscW(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus
        Try
            Call SemFocus(Me, txt_NrQuantidade, 1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            ' Skips all checks while the box still equals txt_DescCampo.
            If txt_NrQuantidade.Text = txt_DescCampo Then Exit Sub

            ' CDbl throws on text that is not a number (for example, empty text), which sends
            ' control to the Catch and skips Formata_Campos for this pass. For 2.5, the value is
            ' above zero, so Provider_Erro is called with an empty message on the quantity box.
            ' For 0 or a negative value, no Provider_Erro call is made and the box keeps any
            ' message it had.
            If CDbl(txt_NrQuantidade.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Formatting runs after the error-provider step, so it sees the quantity as entered.
            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to ed_VlTotal through Handles. The method names use a txt_ prefix that does not match
    ''' the control, so trace this field by its Handles clause.
    ''' </summary>
    Private Sub txt_VlTotal_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ed_VlTotal.GotFocus

        Try
            Call ComFocus(Me, ed_VlTotal, "Valor Total do Produtos.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_VlTotal.KeyPress

        ' Total value accepts the same filtered keys as the other decimal boxes, using NumerosD
        ' with the box's current text.
        e.KeyChar = Convert.ToChar(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlTotal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_VlTotal.LostFocus

        Try
            ' Restores the box through SemFocus; errors go to Trata_Erros.
            Call SemFocus(Me, ed_VlTotal, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlTotal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_VlTotal.Validating

        Try
            ' The total is reformatted only when its text differs from txt_DescCampo.
            If ed_VlTotal.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                 Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown

        Try
            ' When the key pressed in the product box equals Cd_Campo_Pesq, the search runs
            ' exactly as if btn_Produto had been clicked.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Produto_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try

    End Sub

    Private Sub dgv_Detalhamento_Click(sender As Object, e As EventArgs) Handles dgv_Detalhamento.Click
        Try
            ' An empty grid exits before CurrentRow is read.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub


            ' Reloads the last-purchase grid from the clicked row's CD_MATERIAL cell rather than
            ' from txt_Produto, so the grid can show a different product than the one in the box.
            Carrega_Grid_Ultima_Compra(CStr(dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value))


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                         Me.Name, Nothing)
        End Try

    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try
            With Me.dgv_Detalhamento
                ' The first visible row is saved before Localizar runs and is restored afterward.
                ' It is read even on an empty grid, because the check below only returns early.
                iTopRow = .FirstDisplayedScrollingRowIndex

                If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

                ' Codigo_Pesquisado gets the row's CD_ITEM and Linha_Atual its index, both shared
                ' fields set before Localizar is called. A non-numeric CD_ITEM makes CLng throw,
                ' which ends in the Catch.
                Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index

                Call Localizar()

                ' With top row 5 and current row 12 before the call, the grid scrolls back to row
                ' 5 and row 12's first cell is selected. If the grid ends with 12 rows or fewer,
                ' Rows(12) throws and the error goes to Trata_Erros.
                .FirstDisplayedScrollingRowIndex = iTopRow
                dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try

    End Sub

    Private Sub lkb_Produto_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked

        ' CHAMOU_CADASTRO and frm_Chamou are set before frm_Materiais opens, marking this form as
        ' the caller of the registration form.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        ' Codigo_Pesquisado changes only when the box holds a number; otherwise it keeps its last
        ' value from any earlier handler.
        If IsNumeric(txt_Produto.Text) Then Codigo_Pesquisado = CLng(txt_Produto.Text)
        ' Saves the current error text of the product box so it can be put back if the box is left
        ' unchanged.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Produto))
        CentraMDIFilho_Modal(frm_Materiais)

        ' After CentraMDIFilho_Modal returns, a box still equal to txt_DescCampo gets its saved
        ' error back and no validation runs.
        If txt_Produto.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, txt_Provider, Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        If IsNumeric(txt_Produto.Text) Then
            Dim e2 = New CancelEventArgs
            ' With a numeric code, txt_Produto_Validating runs directly with a fresh
            ' CancelEventArgs. Its Cancel value is not read here, and focus returns to the product
            ' box afterward.
            Call txt_Produto_Validating(Me, e2)
            txt_Produto.Focus()
        End If

    End Sub

    Private Sub txt_AliquotaICMS_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_AliquotaICMS.GotFocus

        ' Hint for the ICMS rate box, which btn_Produto_Click also fills through
        ' Get_Aliquota_ICMS.
        Call ComFocus(Me, txt_AliquotaICMS, "Aliquota de ICMS.", 0)

    End Sub

    Private Sub txt_AliquotaICMS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AliquotaICMS.KeyPress

        ' Same decimal filter as the other rate and value boxes.
        e.KeyChar = Convert.ToChar(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_AliquotaICMS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AliquotaICMS.LostFocus

        Call SemFocus(Me, txt_AliquotaICMS, 1)

    End Sub

    Private Sub txt_AliquotaICMS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaICMS.Validating

        Try
            ' Skips Formata_Campos while the rate still equals txt_DescCampo.
            If txt_AliquotaICMS.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                 Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_AliquotaIPI_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_AliquotaIPI.GotFocus

        ' Hint for the IPI rate box.
        Call ComFocus(Me, txt_AliquotaIPI, "Aliquota de IPI.", 0)

    End Sub

    Private Sub txt_AliquotaIPI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AliquotaIPI.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_AliquotaIPI_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AliquotaIPI.LostFocus

        Call SemFocus(Me, txt_AliquotaIPI, 1)

    End Sub

    Private Sub txt_AliquotaIPI_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaIPI.Validating

        Try
            ' The IPI rate follows the same skip-then-format rule.
            If txt_AliquotaIPI.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                 Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_PrReducao_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PrReducao.GotFocus

        ' Hint for the ICMS base-reduction percentage.
        Call ComFocus(Me, txt_PrReducao, "Percentual de Redução da Base de Calculo do ICMS.", 0)

    End Sub

    Private Sub txt_PrReducao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrReducao.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrReducao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrReducao.LostFocus

        Call SemFocus(Me, txt_PrReducao, 1)

    End Sub

    Private Sub txt_PrReducao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrReducao.Validating

        Try
            ' A changed reduction percentage runs Formata_Campos like the other fields.
            If txt_PrReducao.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                 Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlSubstTributaria_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlSubstTributaria.GotFocus

        ' Hint for the tax-substitution value box.
        Call ComFocus(Me, txt_VlSubstTributaria, "Valor do ICMS Subst. Tributária.", 0)

    End Sub

    Private Sub txt_VlSubstTributaria_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlSubstTributaria.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlSubstTributaria_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlSubstTributaria.LostFocus

        Call SemFocus(Me, txt_VlSubstTributaria, 1)

    End Sub

    Private Sub txt_VlSubstTributaria_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlSubstTributaria.Validating

        Try
            ' Unchanged text equal to txt_DescCampo is not reformatted.
            If txt_VlSubstTributaria.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                 Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlPis_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlPis.GotFocus

        ' Hint for the PIS value box.
        Call ComFocus(Me, txt_VlPis, "Valor do Pis.", 0)

    End Sub

    Private Sub txt_VlPis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlPis.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlPis_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlPis.LostFocus

        Call SemFocus(Me, txt_VlPis, 1)

    End Sub

    Private Sub txt_VlPis_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlPis.Validating

        Try
            ' The PIS value follows the same validation path.
            If txt_VlPis.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                 Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlCofins_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlCofins.GotFocus

        ' Hint for the COFINS value box.
        Call ComFocus(Me, txt_VlCofins, "Valor do Cofins.", 0)

    End Sub

    Private Sub txt_VlCofins_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCofins.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlCofins_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCofins.LostFocus

        Call SemFocus(Me, txt_VlCofins, 1)

    End Sub

    Private Sub txt_VlCofins_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCofins.Validating

        Try
            ' The COFINS value follows the same validation path.
            If txt_VlCofins.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                 Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus

        ' The observation box has no KeyPress filter, so any text is accepted.
        Call ComFocus(Me, txt_OBS, "Informações Adicionais do Produto. [NF-e]", 0)

    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus

        Call SemFocus(Me, txt_OBS, 1)

    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown

        ' The prompt is skipped only when Modifiers is exactly Control, so Ctrl+Enter skips it,
        ' while plain Enter, Shift+Enter and Ctrl+Shift+Enter all reach the save prompt.
        If e.Modifiers <> Windows.Forms.Keys.Control Then

            If e.KeyCode = Keys.Enter Then
                ' DefaultButton2 makes No the default answer, so pressing Enter again on the
                ' prompt declines. Gravar(0) runs only on Yes.
                If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Gravar(0)

                End If
            End If

        End If

    End Sub

    Private Sub txt_PrPis_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PrPis.GotFocus

        ' Hint for the PIS rate box.
        Call ComFocus(Me, txt_PrPis, "Alíquota de PIS.", 0)

    End Sub

    Private Sub txt_PrPis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrPis.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrPis_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrPis.LostFocus

        Call SemFocus(Me, txt_PrPis, 1)

    End Sub

    Private Sub txt_PrPis_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrPis.Validating

        Try
            ' The PIS rate is reformatted only when changed from txt_DescCampo.
            If txt_PrPis.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                 Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_PrCofins_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PrCofins.GotFocus

        ' Hint for the COFINS rate box.
        Call ComFocus(Me, txt_PrCofins, "Alíquota de COFINS.", 0)

    End Sub

    Private Sub txt_PrCofins_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrCofins.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrCofins_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrCofins.LostFocus

        Call SemFocus(Me, txt_PrCofins, 1)

    End Sub

    Private Sub txt_PrCofins_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrCofins.Validating

        Try
            ' The COFINS rate is reformatted only when changed from txt_DescCampo.
            If txt_PrCofins.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                 Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_PrMargem_ST_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PrMargem_ST.GotFocus

        ' Hint for the ST margin percentage box.
        Call ComFocus(Me, txt_PrMargem_ST, "Percentual Margem Situação Tributária.", 0)

    End Sub

    Private Sub txt_PrMargem_ST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrMargem_ST.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrMargem_ST_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMargem_ST.LostFocus

        Call SemFocus(Me, txt_PrMargem_ST, 1)

    End Sub

    Private Sub txt_PrMargem_ST_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrMargem_ST.Validating

        Try
            ' The ST margin follows the same skip-then-format rule.
            If txt_PrMargem_ST.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                 Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change-history search opens only when lbl_ID holds a number; otherwise the click
        ' does nothing. frm_Nome is set first, as in btn_Produto_Click.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_VlUnitario_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario_Moeda.GotFocus

        ' Hint for the unit value in foreign currency.
        Call ComFocus(Me, txt_VlUnitario_Moeda, "Valor Unitário em Moeda.", 0)

    End Sub

    Private Sub txt_VlUnitario_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlUnitario_Moeda.KeyPress

        ' The currency unit value uses the decimal filter with the box's current text.
        e.KeyChar = Convert.ToChar(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlUnitario_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario_Moeda.LostFocus
        ' This box has no Validating handler here, so leaving it does not call Formata_Campos.
        Call SemFocus(Me, txt_VlUnitario_Moeda, 1)
    End Sub
End Class
