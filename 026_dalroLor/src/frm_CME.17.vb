' Handles events for the frm_CME form: tax-rule text boxes, the annex and fiscal-operation code
' lookups, and combos that enable or hide related controls. Most text boxes follow one pattern.
' GotFocus passes a hint text to ComFocus, KeyPress swaps each typed character for the one a
' filter helper returns, and LostFocus calls SemFocus. Each rule button writes a caller key into
' the shared Variaveis.frm_Chamou and then opens the common frm_Regra search. The annex and
' operation boxes validate by querying over the shared CnBanco connection and report results
' through frm_Principal.ErrorProvider.
Imports ADODB

Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.View
Imports Mivorio.Empresarial.Entities.Enumerador
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Atributos
Imports Mivorio.Empresarial.Utilitarios.View

Partial Public Class frm_CME
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validating handler for the NF tax-rate box; it only triggers Formata_Campos, so whatever
    ''' reformatting happens there applies to the whole form rather than to this box alone.
    ''' </summary>
    Private Sub txt_NrAliquota_Tributo_NF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrAliquota_Tributo_NF.Validating

        Try

            ' Text equal to Variaveis.txt_DescCampo is left untouched, so Formata_Campos does not
            ' run when the box holds that value.
            If txt_NrAliquota_Tributo_NF.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As Exception
            ' The error text joins the exception message and the handler name taken by reflection,
            ' so the report names the event where the failure happened.
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_NrAliquota_Tributo_NF_Importacao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrAliquota_Tributo_NF_Importacao.GotFocus
        ' The hint text passed here is what ComFocus receives for this box; the trailing 0 and the
        ' 1 in the LostFocus call are the arguments the two helpers take for focus in and focus
        ' out.
        ComFocus(Me, txt_NrAliquota_Tributo_NF_Importacao, "Estoque Máximo.", 0)
    End Sub
    Private Sub txt_NrAliquota_Tributo_NF_Importacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrAliquota_Tributo_NF_Importacao.KeyPress
        ' NumerosD gets the typed character code and the box's current text, which lets its result
        ' depend on what was already typed. Me.ActiveControl is this box while it is receiving
        ' keys. The returned code is turned back into a character and replaces the typed one.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrAliquota_Tributo_NF_Importacao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrAliquota_Tributo_NF_Importacao.LostFocus
        SemFocus(Me, txt_NrAliquota_Tributo_NF_Importacao, 1)
    End Sub
    Private Sub txt_NrAliquota_Tributo_NF_Importacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrAliquota_Tributo_NF_Importacao.Validating

        Try

            ' Same early exit as the other rate box: the placeholder value from
            ' Variaveis.txt_DescCampo skips Formata_Campos.
            If txt_NrAliquota_Tributo_NF_Importacao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Regra_Valor_Pis_Retido_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Regra_Valor_Pis_Retido.GotFocus
        ComFocus(Me, txt_Regra_Valor_Pis_Retido, "Regra para Valor do Pis Retido.", 0)
    End Sub
    Private Sub txt_Regra_Valor_Pis_Retido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_Valor_Pis_Retido.KeyPress
        ' Letras receives the typed character with False as its second argument, and its return
        ' value replaces the keystroke. The same filter is used by every rule text box in this
        ' form.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_Regra_Valor_Pis_Retido_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Regra_Valor_Pis_Retido.LostFocus
        SemFocus(Me, txt_Regra_Valor_Pis_Retido, 1)
    End Sub

    ''' <summary>
    ''' The same frm_Regra search form serves every rule button here; the suffix appended to Me.Name
    ''' is the only difference between these handlers. It is stored as-is, so its exact spelling,
    ''' including the capitalised PIS, is what any code reading frm_Chamou sees.
    ''' </summary>
    Private Sub btn_Regra_Valor_Pis_Retido_Click(sender As System.Object, e As System.EventArgs) Handles btn_Regra_Valor_Pis_Retido.Click
        Variaveis.frm_Chamou = Me.Name & "_Regra_Valor_PIS_Retido"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub txt_Regra_Valor_Cofins_Retido_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Regra_Valor_Cofins_Retido.GotFocus
        ComFocus(Me, txt_Regra_Valor_Cofins_Retido, "Regra para Valor do Cofins Retido.", 0)
    End Sub
    Private Sub txt_Regra_Valor_Cofins_Retido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_Valor_Cofins_Retido.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_Regra_Valor_Cofins_Retido_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Regra_Valor_Cofins_Retido.LostFocus
        SemFocus(Me, txt_Regra_Valor_Cofins_Retido, 1)
    End Sub

    Private Sub btn_Regra_Valor_Cofins_Retido_Click(sender As System.Object, e As System.EventArgs) Handles btn_Regra_Valor_Cofins_Retido.Click
        ' Cofins counterpart of the PIS rule button; only the suffix in frm_Chamou differs.
        Variaveis.frm_Chamou = Me.Name & "_Regra_Valor_Cofins_Retido"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    ''' <summary>
    ''' Enables the main-product observation combo and its label only for items 2 and 3 of the
    ''' technical-sheet combo. Index 0, 1, any later item and -1 (nothing selected) all land in Case
    ''' Else and disable both.
    ''' </summary>
    Private Sub cmb_Gerar_Produto_Ficha_Tecnica_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cmb_Gerar_Produto_Ficha_Tecnica.SelectedValueChanged

        Select Case cmb_Gerar_Produto_Ficha_Tecnica.SelectedIndex

            Case Is = 2, 3
                cmb_Gerar_Obs_Produto_Principal_FT.Enabled = True
                lab_Gerar_Obs_Produto_Principal_FT.Enabled = True

            Case Else
                cmb_Gerar_Obs_Produto_Principal_FT.Enabled = False
                lab_Gerar_Obs_Produto_Principal_FT.Enabled = False

        End Select

    End Sub

    ''' <summary>
    ''' GerarPanelEntradaSaida runs first so the panels match the new operation;
    ''' SetItensMovimentacao then receives the same selected index.
    ''' </summary>
    Private Sub cmb_Operacao_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cmb_Operacao.SelectedValueChanged

        GerarPanelEntradaSaida()
        SetItensMovimentacao(cmb_Operacao.SelectedIndex)

    End Sub
    ''' <summary>
    ''' Index 0 shows the entry-side ST group and panel, enables the retained-taxes button and the
    ''' ICMS ST total combo, and hides the exit-side controls. Any other index, including -1, does
    ''' the reverse. In each branch, Provider_Erro is called with an empty message on the fields of
    ''' the side being hidden, so those fields do not keep an error set by earlier validation.
    ''' </summary>
    Private Sub GerarPanelEntradaSaida()

        If cmb_Operacao.SelectedIndex = 0 Then

            cmb_Somar_ICMS_ST_Total_NF.Enabled = True
            btn_Impostos_Retidos.Enabled = True

            pnl_STSaidas.Visible = False
            gb_STSaidas.Visible = False
            gb_STEntradas.Visible = True
            pnl_STEntradas.Visible = True
            Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Debito_PisCofins, "", ErrorIconAlignment.MiddleLeft)

            Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_PIS_Saida, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_IPI_Saida, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_COFINS_Saida, "", ErrorIconAlignment.MiddleLeft)


            ' Exit Sub stops the entry branch here, so the exit-side setup below runs only when
            ' the index is not 0.
            Exit Sub
        End If

        gb_STEntradas.Visible = False
        pnl_STEntradas.Visible = False
        pnl_STSaidas.Visible = True
        gb_STSaidas.Visible = True
        btn_Impostos_Retidos.Enabled = False
        cmb_Somar_ICMS_ST_Total_NF.Enabled = False
        ' Mirror of the entry branch: the debit-type and exit situation fields stay visible, while
        ' the credit-type and entry situation fields get an empty message.
        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Credito_PisCofins, "", ErrorIconAlignment.MiddleLeft)

        Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_IPI_Entrada, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_PIS_Entrada, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_COFINS_Entrada, "", ErrorIconAlignment.MiddleLeft)


    End Sub

    ''' <summary>
    ''' The retained-taxes detail opens only when lbl_DtCadastro parses as a date and txt_Codigo is
    ''' numeric, so it is unavailable until the record shows both. The IsNumeric test also guards
    ''' the CLng conversion below; for example, code "125" becomes 125 in Codigo_Pesquisado.
    ''' </summary>
    Private Sub btn_Impostos_Retidos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Impostos_Retidos.Click
        If IsDate(lbl_DtCadastro.Text) = True AndAlso IsNumeric(txt_Codigo.Text) = True Then

            ' frm_Nome is set before the detail form opens, so the shared variable already names
            ' this form when Centra_Detalhamento runs.
            frm_Nome = Me.Name
            Centra_Detalhamento(frm_CME_Impostos_Retidos, 6)

            ' Codigo_Pesquisado is assigned only after Centra_Detalhamento returns, and Localizar
            ' runs after that.
            Codigo_Pesquisado = CLng(txt_Codigo.Text)

            Localizar()
        End If
    End Sub

    Private Sub txt_Regra_Base_Credito_ICMSST_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Regra_Base_Credito_ICMSST.GotFocus
        ComFocus(Me, txt_Regra_Base_Credito_ICMSST, "Regra para Base do Crédito ICMS ST.", 0)
    End Sub
    Private Sub txt_Regra_Base_Credito_ICMSST_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_Base_Credito_ICMSST.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_Regra_Base_Credito_ICMSST_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Regra_Base_Credito_ICMSST.LostFocus
        SemFocus(Me, txt_Regra_Base_Credito_ICMSST, 1)
    End Sub
    ''' <summary>
    ''' Opens frm_Regra for the base of the ICMS ST credit, keyed by its own frm_Chamou suffix.
    ''' </summary>
    Private Sub btn_Regra_Base_Credito_ICMSST_Click(sender As System.Object, e As System.EventArgs) Handles btn_Regra_Base_Credito_ICMSST.Click
        Variaveis.frm_Chamou = Me.Name & "_Regra_Base_Credito_ICMSST"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub
    ''' <summary>
    ''' Opens frm_Regra for the value of the ICMS ST credit, keyed by its own frm_Chamou suffix.
    ''' </summary>
    Private Sub btn_Regra_Valor_Credito_ICMSST_Click(sender As System.Object, e As System.EventArgs) Handles btn_Regra_Valor_Credito_ICMSST.Click
        Variaveis.frm_Chamou = Me.Name & "_Regra_Valor_Credito_ICMSST"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)

    End Sub

    ''' <summary>
    ''' Index 0 disables both credit-rule boxes and their buttons and empties the two boxes, so no
    ''' rule stays stored while the controls are unusable. Any other index only re-enables them;
    ''' earlier text is not restored.
    ''' </summary>
    Private Sub cmb_Mensagem_Credito_BaseValorST_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cmb_Mensagem_Credito_BaseValorST.SelectedValueChanged
        If cmb_Mensagem_Credito_BaseValorST.SelectedIndex = 0 Then

            txt_Regra_Valor_Credito_ICMSST.Enabled = False
            btn_Regra_Valor_Credito_ICMSST.Enabled = False
            txt_Regra_Base_Credito_ICMSST.Enabled = False
            btn_Regra_Base_Credito_ICMSST.Enabled = False
            txt_Regra_Valor_Credito_ICMSST.Text = String.Empty
            txt_Regra_Base_Credito_ICMSST.Text = String.Empty
        Else
            txt_Regra_Valor_Credito_ICMSST.Enabled = True
            btn_Regra_Valor_Credito_ICMSST.Enabled = True
            txt_Regra_Base_Credito_ICMSST.Enabled = True
            btn_Regra_Base_Credito_ICMSST.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' Opens the stock and cost history only for a numeric txt_Codigo, with frm_Nome set first as
    ''' in the other detail buttons.
    ''' </summary>
    Private Sub btn_Historico_Estoque_Custo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Estoque_Custo.Click
        If IsNumeric(txt_Codigo.Text) = True Then
            frm_Nome = Me.Name

            Centra_Detalhamento(frm_PesqCME_Historico_Estoque_Custo, 6)

            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Cost-operation rule button; it uses the same frm_Chamou and frm_Regra pairing as the other
    ''' rule buttons.
    ''' </summary>
    Private Sub btn_Regra_Custo_Operacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Regra_Custo_Operacao.Click
        Variaveis.frm_Chamou = Me.Name & "_Regra_Custo_Operacao"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    ''' <summary>
    ''' The three GNRE rule boxes below repeat the focus and Letras pattern; only the hint text and
    ''' the target control change.
    ''' </summary>
    Private Sub txt_Regra_Valor_ICMS_GNRE_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Regra_Valor_ICMS_GNRE.GotFocus
        ComFocus(Me, txt_Regra_Valor_ICMS_GNRE, "Regra para Valor do ICMS - GNRE.", 0)
    End Sub
    Private Sub txt_Regra_Valor_ICMS_GNRE_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_Valor_ICMS_GNRE.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_Regra_Valor_ICMS_GNRE_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Regra_Valor_ICMS_GNRE.LostFocus
        SemFocus(Me, txt_Regra_Valor_ICMS_GNRE, 1)
    End Sub

    Private Sub txt_Regra_Base_ICMS_ST_GNRE_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Regra_Base_ICMS_ST_GNRE.GotFocus
        ComFocus(Me, txt_Regra_Base_ICMS_ST_GNRE, "Regra para Base do ICMS ST -  GNRE.", 0)
    End Sub
    Private Sub txt_Regra_Base_ICMS_ST_GNRE_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_Base_ICMS_ST_GNRE.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_Regra_Base_ICMS_ST_GNRE_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Regra_Base_ICMS_ST_GNRE.LostFocus
        SemFocus(Me, txt_Regra_Base_ICMS_ST_GNRE, 1)
    End Sub

    Private Sub txt_Regra_Valor_ICMS_ST_GNRE_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Regra_Valor_ICMS_ST_GNRE.GotFocus
        ComFocus(Me, txt_Regra_Valor_ICMS_ST_GNRE, "Regra para Valor do ICMS ST - GNRE.", 0)
    End Sub
    Private Sub txt_Regra_Valor_ICMS_ST_GNRE_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_Valor_ICMS_ST_GNRE.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_Regra_Valor_ICMS_ST_GNRE_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Regra_Valor_ICMS_ST_GNRE.LostFocus
        SemFocus(Me, txt_Regra_Valor_ICMS_ST_GNRE, 1)
    End Sub

    ''' <summary>
    ''' The three GNRE rule buttons differ only in the suffix written to frm_Chamou before frm_Regra
    ''' opens.
    ''' </summary>
    Private Sub btn_Regra_Valor_ICMS_GNRE_Click(sender As System.Object, e As System.EventArgs) Handles btn_Regra_Valor_ICMS_GNRE.Click
        Variaveis.frm_Chamou = Me.Name & "_Regra_Valor_ICMS_GNRE"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub btn_Regra_Base_ICMS_ST_GNRE_Click(sender As System.Object, e As System.EventArgs) Handles btn_Regra_Base_ICMS_ST_GNRE.Click
        Variaveis.frm_Chamou = Me.Name & "_Regra_Base_ICMS_ST_GNRE"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub btn_Regra_Valor_ICMS_ST_GNRE_Click(sender As System.Object, e As System.EventArgs) Handles btn_Regra_Valor_ICMS_ST_GNRE.Click
        Variaveis.frm_Chamou = Me.Name & "_Regra_Valor_ICMS_ST_GNRE"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

#Region "DIFAL - ICMS Interestadual"


    ''' <summary>
    ''' Handler names here omit DIFAL, but the Handles clauses bind them to the txt_Regra_DIFAL_
    ''' controls; the Handles clause, not the method name, decides which control fires it.
    ''' </summary>
    Private Sub txt_Regra_Base_ICMS_UF_Destino_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Regra_DIFAL_Base_ICMS_UF_Destino.GotFocus
        ComFocus(Me, txt_Regra_DIFAL_Base_ICMS_UF_Destino, "Regra Base de Cálculo ICMS UF Destino - DIFAL.", 0)
    End Sub
    Private Sub txt_Regra_Base_ICMS_UF_Destino_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_DIFAL_Base_ICMS_UF_Destino.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_Regra_Base_ICMS_UF_Destino_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Regra_DIFAL_Base_ICMS_UF_Destino.LostFocus
        SemFocus(Me, txt_Regra_DIFAL_Base_ICMS_UF_Destino, 1)
    End Sub

    Private Sub txt_Regra_Base_ICMS_Valor_UF_Destino_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.GotFocus
        ComFocus(Me, txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino, "Regra Valor ICMS UF Destino - DIFAL.", 0)
    End Sub
    Private Sub txt_Regra_Base_ICMS_Valor_UF_Destino_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_Regra_Base_ICMS_Valor_UF_Destino_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.LostFocus
        SemFocus(Me, txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino, 1)
    End Sub

    Private Sub txt_Regra_Base_ICMS_Valor_UF_Remetente_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.GotFocus
        ComFocus(Me, txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente, "Regra Valor ICMS UF Rementente - DIFAL.", 0)
    End Sub
    Private Sub txt_Regra_Base_ICMS_Valor_UF_Remetente_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_Regra_Base_ICMS_Valor_UF_Remetente_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.LostFocus
        SemFocus(Me, txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente, 1)
    End Sub

    ''' <summary>
    ''' Each DIFAL button writes a suffix that names the DIFAL field, so the three keys stay
    ''' distinct from the GNRE and ST keys above.
    ''' </summary>
    Private Sub btn_Regra_DIFAL_Base_ICMS_UF_Destino_Click(sender As System.Object, e As System.EventArgs) Handles btn_Regra_DIFAL_Base_ICMS_UF_Destino.Click
        Variaveis.frm_Chamou = Me.Name & "_Regra_DIFAL_Base_ICMS_UF_Destino"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub
    Private Sub btn_Regra_DIFAL_Base_ICMS_Valor_UF_Destino_Click(sender As System.Object, e As System.EventArgs) Handles btn_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.Click
        Variaveis.frm_Chamou = Me.Name & "_Regra_DIFAL_Base_ICMS_Valor_UF_Destino"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub
    Private Sub btn_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente_Click(sender As System.Object, e As System.EventArgs) Handles btn_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.Click
        Variaveis.frm_Chamou = Me.Name & "_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

#End Region

#Region "Anexo"

    Private Sub txt_Anexo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Anexo.GotFocus
        ComFocus(Me, txt_Anexo, "Código do Anexo.", 0)
    End Sub
    Private Sub txt_Anexo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Anexo.LostFocus
        SemFocus(Me, txt_Anexo, 1)
    End Sub
    ''' <summary>
    ''' Pressing the key stored in Variaveis.Cd_Campo_Pesq runs the button handler directly. The
    ''' KeyEventArgs is passed through as its EventArgs, so keyboard and mouse open the same search.
    ''' </summary>
    Private Sub txt_Anexo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Anexo.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Anexo_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Anexo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Anexo.KeyPress
        ' Numeros gets the character code and returns the code that replaces the keystroke; unlike
        ' NumerosD, it gets no current text.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The recordset is created before the Try so the Catch block can pass it to Fechar_Recordset.
    ''' </summary>
    Private Sub txt_Anexo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Anexo.Validating
        Dim Rst As New ADODB.Recordset
        Try
            If txt_Anexo.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Only numeric text reaches the query. Empty or non-numeric text takes the Else
            ' branch, clears the description, and is accepted without cancelling.
            If IsNumeric(txt_Anexo.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Anexo."
                ' DoEvents lets the status text repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Sql As String = ""

                With Rst
                    .ActiveConnection = CnBanco
                    ' With a client-side cursor, ADO fills RecordCount with the real row count,
                    ' which the zero test below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT CD_TIPO_ANEXO, NR_CODIGO_ANEXO, DS_ANEXO FROM DBO.TBL_CME_ANEXO WHERE ID = " & txt_Anexo.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql) : Sql = String.Empty

                    ' No row for the ID sets an error on the box and sets e.Cancel, which keeps
                    ' focus in the field until a valid code or non-numeric text is entered.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Anexo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label joins the annex number and description with a dash. For
                        ' example, NR_CODIGO_ANEXO 12 and DS_ANEXO "Geral" give "Código Anexo:
                        ' 12-Geral".
                        lbl_DescricaoAnexo.Text = "Código Anexo: " & .Fields("NR_CODIGO_ANEXO").Value & "-" & .Fields("DS_ANEXO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Anexo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed and released on the normal path; the Catch block
                    ' covers the error path.
                    .Close()
                End With

                Rst = Nothing
            Else
                lbl_DescricaoAnexo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Anexo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Fechar_Recordset(Rst)
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' frm_Nome gets an "_Anexo" suffix before the three-column search opens on "frm_CME_Anexo", so
    ''' the shared name tells it apart from this form's other searches.
    ''' </summary>
    Private Sub btn_Anexo_Click(sender As Object, e As System.EventArgs) Handles btn_Anexo.Click
        Try

            frm_Nome = Me.Name & "_Anexo"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_CME_Anexo", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    Private Sub txt_Regra_Ressarcimento_ICMS_ST_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Regra_Ressarcimento_ICMS_ST.GotFocus
        ComFocus(Me, txt_Regra_Ressarcimento_ICMS_ST, "Regra para Ressarcimento do ICMS ST.", 0)
    End Sub

    Private Sub txt_Regra_Ressarcimento_ICMS_ST_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_Ressarcimento_ICMS_ST.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Regra_Ressarcimento_ICMS_ST_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Regra_Ressarcimento_ICMS_ST.LostFocus
        SemFocus(Me, txt_Regra_Ressarcimento_ICMS_ST, 1)
    End Sub

    Private Sub btn_Regra_Ressarcimento_ICMS_ST_Click(sender As System.Object, e As System.EventArgs) Handles btn_Regra_Ressarcimento_ICMS_ST.Click
        Variaveis.frm_Chamou = Me.Name & "_Regra_Ressarcimento_ICMS_ST"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    ''' <summary>
    ''' Restricts the operation code box to the characters Numeros returns, as with the annex code.
    ''' </summary>
    Private Sub txt_Operacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Operacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Operacao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Operacao.KeyDown
        Try
            ' The key in Variaveis.Cd_Campo_Pesq opens the operation search through its button
            ' handler.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Operacao_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same lookup shape as the annex validation: a placeholder skip, a numeric check,
    ''' a query, then an error and cancel on zero rows or the label on a match.
    ''' </summary>
    Private Sub txt_Operacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Operacao.Validating
        Dim Rst As New Recordset
        Try
            If txt_Operacao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Operacao.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operação."
                Application.DoEvents()

                Dim Sql As String = ""

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The query also filters by the UF that Busca_UF_Filial returns for
                    ' Variaveis.Codigo_Filial. A code that exists only under another UF finds no
                    ' row here and the field is cancelled.
                    Sql = "SELECT DS_OPERACAO_FISCAL, DS_GRUPO FROM SEL_OPERACAO_FISCAL WHERE CD_OPERACAO_FISCAL = " & txt_Operacao.Text & " AND DS_UF = '" & Busca_UF_Filial(Me, Variaveis.Codigo_Filial) & "'"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql) : Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only DS_OPERACAO_FISCAL is shown; the label takes the first row's value.
                        lbl_Operacao.Text = .Fields("DS_OPERACAO_FISCAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                Rst = Nothing
            Else
                ' A non-numeric or empty operation code clears the label and the error and lets
                ' focus leave.
                lbl_Operacao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Fechar_Recordset(Rst)
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The pesquisa key opens the COFINS entry situation search through its button handler, wrapped
    ''' in the same error reporting.
    ''' </summary>
    Private Sub txt_SitTributaria_COFINS_Entrada_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_SitTributaria_COFINS_Entrada.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_SitTributaria_COFINS_Entrada_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SitTributaria_COFINS_Entrada_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SitTributaria_COFINS_Entrada.KeyPress
        ' The COFINS entry situation code box is numeric-filtered like the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
