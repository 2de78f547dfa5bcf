' Handles the input events for part of the material form's fields. Each text box calls ComFocus
' when it gets focus and SemFocus when it loses it, and a KeyPress handler replaces the typed
' character with whatever Numeros, NumerosD or Letras returns; several boxes also check their
' value in Validating. The warranty-type and index-unit code fields look up their description
' through an ADODB recordset on the shared connection CnBanco, fill the label beside them, and
' refuse to let focus leave when no row matches. Detail buttons open child forms only after
' confirming that the code in txt_Codigo exists in TBL_MATERIAIS. Search buttons and link labels
' set shared fields of Variaveis first and only then open the other form, and every Try block
' sends exceptions to Trata_Erros with the message and the running method's name.
Imports ADODB
Partial Public Class frm_Materiais
    Inherits System.Windows.Forms.Form

    Private Sub txt_DtUltima_Compra_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtUltima_Compra.GotFocus
        ' The text passed to ComFocus describes the field being entered; its last argument is 0
        ' here and in most fields below, while the entity field passes 1.
        Call ComFocus(Me, Me.txt_DtUltima_Compra, "Data Última Compra.", 0)

    End Sub

    Private Sub txt_DtUltima_Compra_LostFocus(sender As Object, e As EventArgs) Handles txt_DtUltima_Compra.LostFocus
        Call SemFocus(Me, Me.txt_DtUltima_Compra, 1)

    End Sub

    Private Sub txt_DtUltima_Compra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtUltima_Compra.KeyPress
        ' The key is turned into its character code, Numeros returns a replacement code, and that
        ' code is turned back into the character the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DtUltima_Compra_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtUltima_Compra.Validating
        Try
            ' Trim$ is applied first, so a blank or spaces-only date counts as empty; an empty
            ' message to Provider_Erro clears any earlier error icon, and the field is accepted.
            If Trim$(Me.txt_DtUltima_Compra.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtUltima_Compra, "", ErrorIconAlignment.MiddleLeft)

            Else
                ' Format_Data receives both the control and its text; a False result sets
                ' e.Cancel, which in WinForms keeps focus in the box until a valid date or a blank
                ' is entered.
                If Not Format_Data(Me.txt_DtUltima_Compra, Me.txt_DtUltima_Compra.Text) Then
                    e.Cancel = True
                    Exit Sub

                End If

            End If

        Catch ex As Exception
            ' The exception is reported, not rethrown, so the event finishes with e.Cancel as it
            ' stood when the error occurred.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Dacon_AlPISEntrada_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Dacon_AlPISEntrada.GotFocus
        Call ComFocus(Me, Me.txt_Dacon_AlPISEntrada, "Alíquota PIS ENTRADA DACON.", 0)

    End Sub

    Private Sub txt_Dacon_AlPISEntrada_GotFocus_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Dacon_AlPISEntrada.KeyPress
        ' NumerosD also receives the current text of the focused control, which during this box's
        ' own KeyPress is this box, so its result can depend on what has already been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_Dacon_AlPISEntrada_LostFocus(sender As Object, e As EventArgs) Handles txt_Dacon_AlPISEntrada.LostFocus
        Call SemFocus(Me, Me.txt_Dacon_AlPISEntrada, 1)

    End Sub

    Private Sub txt_Dacon_AlPISEntrada_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Dacon_AlPISEntrada.Validating
        Try
            ' When the text equals the shared value Variaveis.txt_DescCampo, the handler returns
            ' without formatting anything; any other text, including empty, goes to
            ' Formata_Campos.
            If Me.txt_Dacon_AlPISEntrada.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Formata_Campos takes no arguments and is not told which box triggered it; each
            ' percentage and rate field below makes this same call from its Validating handler.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Dacon_AlCofinsEntrada_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Dacon_AlCofinsEntrada.GotFocus
        Call ComFocus(Me, Me.txt_Dacon_AlCofinsEntrada, "Alíquota COFINS ENTRADA DACON.", 0)

    End Sub

    Private Sub txt_Dacon_AlCofinsEntrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Dacon_AlCofinsEntrada.KeyPress
        ' Same decimal filter as the PIS field: the typed code and the box's current text go to
        ' NumerosD.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_Dacon_AlCofinsEntrada_LostFocus(sender As Object, e As EventArgs) Handles txt_Dacon_AlCofinsEntrada.LostFocus
        Call SemFocus(Me, Me.txt_Dacon_AlCofinsEntrada, 1)

    End Sub

    Private Sub txt_Dacon_AlCofinsEntrada_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Dacon_AlCofinsEntrada.Validating
        Try
            ' Skips formatting when the text matches Variaveis.txt_DescCampo, the same rule as the
            ' PIS field.
            If Me.txt_Dacon_AlCofinsEntrada.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Descontos_Quantidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Descontos_Quantidade.Click
        ' AndAlso short-circuits, so a blank or non-numeric code never reaches Busca_Count, and
        ' the count condition is built only from numeric text. For example, code 15 opens the form
        ' only if a row with CD_MATERIAL = 15 exists, which means an unsaved material cannot open
        ' it.
        If IsNumeric(Me.txt_Codigo.Text) AndAlso Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & Me.txt_Codigo.Text) > 0 Then
            ' The form's name goes into shared Variaveis.frm_Nome before Centra_Detalhamento runs,
            ' so the value is in place when the discount form opens.
            Variaveis.frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_Materiais_Desconto_Quantidade, 3)

        End If

    End Sub

    Private Sub txt_Tipo_Garantia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Garantia.GotFocus
        Call ComFocus(Me, Me.txt_Tipo_Garantia, "Código do Histórico.", 0)

    End Sub

    Private Sub txt_Tipo_Garantia_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Garantia.LostFocus
        Call SemFocus(Me, Me.txt_Tipo_Garantia, 1)

    End Sub

    Private Sub txt_Tipo_Garantia_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Garantia.KeyDown
        Try
            ' Pressing the key stored in Cd_Campo_Pesq opens the same search as the button.
            ' KeyEventArgs is passed where the click handler expects EventArgs, which compiles
            ' because KeyEventArgs derives from EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Tipo_Garantia_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Tipo_Garantia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Garantia.KeyPress
        ' Same character filter as the date field, using Numeros on the key code alone.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Garantia_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Garantia.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo is left alone: no lookup is made and the label
            ' and error icon are not touched.
            If Me.txt_Tipo_Garantia.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Only numeric text is looked up. Any other text, including empty, goes to the Else
            ' branch, which clears the description label and the error icon, so an empty code is
            ' accepted.
            If IsNumeric(Me.txt_Tipo_Garantia.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Garantia."
                ' DoEvents lets the status bar repaint with the waiting message before the
                ' database query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim RST_Tabela As New Recordset
                Dim STR_SQL As String


                With RST_Tabela
                    .ActiveConnection = CnBanco
                    ' The cursor is set to client-side before the recordset opens, so RecordCount
                    ' gives the real row count. A server-side cursor can report -1, which would
                    ' skip the not-found branch and read a field from an empty recordset.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' For example, text 4 produces a query for DS_TIPO_GARANTIA where
                    ' CD_TIPO_GARANTIA = 4, which returns at most that one column.
                    STR_SQL = "SELECT DS_TIPO_GARANTIA FROM DBO.TBL_MATERIAIS_TIPO_GARANTIA WHERE CD_TIPO_GARANTIA = " & Me.txt_Tipo_Garantia.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RST_Tabela, STR_SQL)
                    STR_SQL = String.Empty

                    ' With no matching row, the error icon shows a message and e.Cancel keeps
                    ' focus in the box. With a match, lbl_Tipo_Garantia shows the description and
                    ' the icon is cleared.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Garantia, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else
                        Me.lbl_Tipo_Garantia.Text = .Fields("DS_TIPO_GARANTIA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Garantia, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    ' The recordset is closed after either branch, and its reference is released
                    ' after the With block.
                    .Close()

                End With

                RST_Tabela = Nothing

            Else
                Me.lbl_Tipo_Garantia.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Garantia, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Tipo_Garantia_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Tipo_Garantia.Click
        Try
            ' frm_Nome becomes the form name plus "_Tipo_Garantia" before the generic search form
            ' is opened, so the value naming this field is already set when Centra_Pesquisa runs.
            ' The name "frm_Materiais_Tipo_Garantia" and two False flags are passed along with it.
            Variaveis.frm_Nome = Me.Name & "_Tipo_Garantia"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Tipo_Garantia", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Itens_Troca_Click(sender As Object, e As EventArgs) Handles btn_Itens_Troca.Click
        ' Same existence check as the discount button; the exchange-items form opens only for a
        ' material already in TBL_MATERIAIS, and no Variaveis field is set first.
        If IsNumeric(Me.txt_Codigo.Text) AndAlso Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & Me.txt_Codigo.Text) > 0 Then
            Call Centra_Detalhamento(frm_Materiais_Item_Troca, 3)

        End If

    End Sub

    Private Sub txt_Regra_Custo_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Custo_Final.GotFocus
        Call ComFocus(Me, Me.txt_Regra_Custo_Final, "Regra para Cálculo do Custo Final.", 0)

    End Sub

    Private Sub txt_Regra_Custo_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Custo_Final.KeyPress
        ' Letras takes the character itself rather than its code. This field passes False, while
        ' the entity field passes True.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Regra_Custo_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Custo_Final.LostFocus
        Call SemFocus(Me, Me.txt_Regra_Custo_Final, 1)

    End Sub

    Private Sub btn_PesqRegra_Custo_Final_Click(sender As Object, e As EventArgs) Handles btn_PesqRegra_Custo_Final.Click
        ' This search records the caller in Variaveis.frm_Chamou rather than frm_Nome, as the form
        ' name plus "_Regra_Custo_Final", and opens frm_Regra through
        ' Centra_Pesquisa_Sem_Maximizar.
        Variaveis.frm_Chamou = Me.Name & "_Regra_Custo_Final"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)

    End Sub

    Private Sub txt_PrCusto_Alocado_Markup_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrCusto_Alocado_Markup.GotFocus
        Call ComFocus(Me, Me.txt_PrCusto_Alocado_Markup, "% Custo Alocado Markup.", 0)

    End Sub

    Private Sub txt_PrCusto_Alocado_Markup_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrCusto_Alocado_Markup.KeyPress
        ' Decimal filter like the tax-rate fields: NumerosD sees both the key code and the text
        ' already in the box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrCusto_Alocado_Markup_LostFocus(sender As Object, e As EventArgs) Handles txt_PrCusto_Alocado_Markup.LostFocus
        Call SemFocus(Me, Me.txt_PrCusto_Alocado_Markup, 1)

    End Sub

    Private Sub txt_PrCusto_Alocado_Markup_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrCusto_Alocado_Markup.Validating
        Try
            ' The same skip rule applies: text equal to Variaveis.txt_DescCampo bypasses
            ' Formata_Campos.
            If Me.txt_PrCusto_Alocado_Markup.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_PrDespesa_Alocada_Markup_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDespesa_Alocada_Markup.GotFocus
        Call ComFocus(Me, Me.txt_PrDespesa_Alocada_Markup, "% Despesa Alocada Markup.", 0)

    End Sub

    Private Sub txt_PrDespesa_Alocada_Markup_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDespesa_Alocada_Markup.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrDespesa_Alocada_Markup_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDespesa_Alocada_Markup.LostFocus
        Call SemFocus(Me, Me.txt_PrDespesa_Alocada_Markup, 1)

    End Sub

    Private Sub txt_PrDespesa_Alocada_Markup_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrDespesa_Alocada_Markup.Validating
        Try
            ' Same skip-then-format sequence as the cost percentage field.
            If Me.txt_PrDespesa_Alocada_Markup.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_NrAliquota_Tributo_NF_GotFocus(sender As Object, e As EventArgs) Handles txt_NrAliquota_Tributo_NF.GotFocus
        Call ComFocus(Me, Me.txt_NrAliquota_Tributo_NF, "Alíquota Tributo NF/Cupom", 0)

    End Sub

    Private Sub txt_NrAliquota_Tributo_NF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrAliquota_Tributo_NF.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrAliquota_Tributo_NF_LostFocus(sender As Object, e As EventArgs) Handles txt_NrAliquota_Tributo_NF.LostFocus
        Call SemFocus(Me, Me.txt_NrAliquota_Tributo_NF, 1)

    End Sub

    Private Sub txt_NrAliquota_Tributo_NF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrAliquota_Tributo_NF.Validating
        Try
            ' The NF tax rate follows the same Validating rule: it skips formatting on the
            ' Variaveis.txt_DescCampo text and otherwise calls Formata_Campos.
            If Me.txt_NrAliquota_Tributo_NF.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_NrAliquota_Tributo_NF_Importacao_GotFocus(sender As Object, e As EventArgs) Handles txt_NrAliquota_Tributo_NF_Importacao.GotFocus
        Call ComFocus(Me, Me.txt_NrAliquota_Tributo_NF_Importacao, "Alíquita Tributo Importação", 0)

    End Sub

    Private Sub txt_NrAliquota_Tributo_NF_Importacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrAliquota_Tributo_NF_Importacao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrAliquota_Tributo_NF_Importacao_LostFocus(sender As Object, e As EventArgs) Handles txt_NrAliquota_Tributo_NF_Importacao.LostFocus
        Call SemFocus(Me, Me.txt_NrAliquota_Tributo_NF_Importacao, 1)

    End Sub

    Private Sub txt_NrAliquota_Tributo_NF_Importacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrAliquota_Tributo_NF_Importacao.Validating
        Try
            ' The import tax rate uses the same rule as the NF rate above.
            If Me.txt_NrAliquota_Tributo_NF_Importacao.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Veiculos_Novos_Click(sender As Object, e As EventArgs) Handles btn_Veiculos_Novos.Click
        ' The new-vehicle data form opens only when txt_Codigo holds a numeric code that exists in
        ' TBL_MATERIAIS.
        If IsNumeric(Me.txt_Codigo.Text) AndAlso Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & Me.txt_Codigo.Text) > 0 Then
            Call Centra_Detalhamento(frm_Materiais_Dados_Veiculos_Novos, 3)

        End If

    End Sub

    Private Sub btn_Historico_Atualizacao_Ficha_Tecnica_Click(sender As Object, e As EventArgs) Handles btn_Historico_Atualizacao_Ficha_Tecnica.Click
        ' After the existence check, frm_Nome is set to the form's name before the technical-sheet
        ' history form opens, as the discount button does.
        If IsNumeric(Me.txt_Codigo.Text) AndAlso Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & Me.txt_Codigo.Text) > 0 Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_PesqMateriais_Historico_Ficha_Tecnica, 3)

        End If

    End Sub

    Private Sub btn_Produtos_Agregados_Click(sender As Object, e As EventArgs) Handles btn_Produtos_Agregados.Click
        ' Existence guard before opening the aggregated-products form.
        If IsNumeric(Me.txt_Codigo.Text) AndAlso Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & Me.txt_Codigo.Text) > 0 Then
            Call Centra_Detalhamento(frm_Materiais_Agregados, 3)

        End If

    End Sub

    Private Sub btn_FichaComplementarImportacao_Click(sender As Object, e As EventArgs) Handles btn_FichaComplementarImportacao.Click
        ' Existence guard before opening the FCI form.
        If IsNumeric(Me.txt_Codigo.Text) AndAlso Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & Me.txt_Codigo.Text) > 0 Then
            Call Centra_Detalhamento(frm_Materiais_FCI, 3)

        End If

    End Sub

    Private Sub lkb_Unidade_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Unidade.LinkClicked
        ' The link opens the full unit registration form as an MDI child of frm_Principal.
        ' frm_Nome gets the fixed marker "CHAMOU_CADASTRO" and frm_Chamou gets this form's name,
        ' and both are set before CentraMDIFilho runs.
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        Variaveis.frm_Chamou = Me.Name

        ' Codigo_Pesquisado is set only when the unit text is numeric. An empty or non-numeric
        ' field leaves it holding whatever value it had before.
        If IsNumeric(Me.txt_Unidade.Text) Then
            Variaveis.Codigo_Pesquisado = Me.txt_Unidade.Text

        End If

        Call CentraMDIFilho(frm_Principal, frm_Materiais_Unidade, 3)

    End Sub

    Private Sub lkb_SubGrupo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_SubGrupo.LinkClicked
        ' Same link pattern as the unit link, opening the subgroup registration form with the
        ' subgroup code.
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        Variaveis.frm_Chamou = Me.Name

        If IsNumeric(Me.txt_SubGrupo.Text) Then
            Variaveis.Codigo_Pesquisado = Me.txt_SubGrupo.Text

        End If

        Call CentraMDIFilho(frm_Principal, frm_Materiais_SubGrupo, 3)

    End Sub

    Private Sub lkb_Marca_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Marca.LinkClicked
        ' Same link pattern, opening the brand registration form with txt_Marca's code when
        ' numeric.
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        Variaveis.frm_Chamou = Me.Name

        If IsNumeric(Me.txt_Marca.Text) Then
            Variaveis.Codigo_Pesquisado = Me.txt_Marca.Text

        End If

        Call CentraMDIFilho(frm_Principal, frm_Materiais_Marca, 3)

    End Sub

    Private Sub lkb_Grade_Tributaria_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Grade_Tributaria.LinkClicked
        ' Same link pattern, opening frm_Grade_Tributaria with the tax-grid code when numeric.
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        Variaveis.frm_Chamou = Me.Name

        If IsNumeric(Me.txt_Grade_Tributaria.Text) Then
            Variaveis.Codigo_Pesquisado = Me.txt_Grade_Tributaria.Text

        End If

        Call CentraMDIFilho(frm_Principal, frm_Grade_Tributaria, 3)

    End Sub

    Private Sub txt_Unidade_Indice_GotFocus(sender As Object, e As EventArgs) Handles txt_Unidade_Indice.GotFocus
        Call ComFocus(Me, Me.txt_Unidade_Indice, "Código da Unidade de Medida de Indíce.", 0)

    End Sub

    Private Sub txt_Unidade_Indice_LostFocus(sender As Object, e As EventArgs) Handles txt_Unidade_Indice.LostFocus
        Call SemFocus(Me, Me.txt_Unidade_Indice, 1)

    End Sub

    Private Sub txt_Unidade_Indice_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Unidade_Indice.KeyDown
        Try
            ' The search key again calls the button handler directly, opening the three-column
            ' unit search.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Unidade_Indice_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Unidade_Indice_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Unidade_Indice.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Unidade_Indice_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Unidade_Indice.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo skips the lookup, and the label and icon keep
            ' their state.
            If Me.txt_Unidade_Indice.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Unidade_Indice.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Unidade."
                ' The status text is repainted before the blocking query, as in the warranty
                ' lookup.
                System.Windows.Forms.Application.DoEvents()

                Dim RST_Tabela As New Recordset
                Dim STR_SQL As String


                With RST_Tabela
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount reliable for the zero-row check
                    ' below.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' For example, text 3 selects DS_UNIDADE from TBL_MATERIAIS_UNIDADE where
                    ' CD_UNIDADE = 3.
                    STR_SQL = "SELECT DS_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE CD_UNIDADE = " & Me.txt_Unidade_Indice.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RST_Tabela, STR_SQL)
                    STR_SQL = String.Empty

                    ' An unknown unit code shows the error message and cancels validation. A found
                    ' code writes DS_UNIDADE into lbl_Unidade_Indice and clears the icon.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Unidade_Indice, "Nenhuma Unidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else
                        Me.lbl_Unidade_Indice.Text = .Fields("DS_UNIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Unidade_Indice, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                RST_Tabela = Nothing

            Else
                ' Non-numeric or empty text clears the description, so the label never keeps a
                ' stale unit name.
                Me.lbl_Unidade_Indice.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Unidade_Indice, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Unidade_Indice_Click(sender As Object, e As EventArgs) Handles btn_Unidade_Indice.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Unidade_Indice"
            ' Unlike the warranty-type search, this opens frm_PesqPadrao_Tres_Colunas with
            ' "frm_Materiais_Unidade" as its source, after frm_Nome is set to the form name plus
            ' "_Unidade_Indice".
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Unidade", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Entidade_Indicador_Propriedade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade_Indicador_Propriedade.GotFocus
        ' This field passes 1 as ComFocus's last argument, where the other fields here pass 0.
        Call ComFocus(Me, Me.txt_Entidade_Indicador_Propriedade, "Código da Entidade de Indicador de Propriedade.", 1)

    End Sub

    Private Sub txt_Entidade_Indicador_Propriedade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade_Indicador_Propriedade.LostFocus
        Call SemFocus(Me, Me.txt_Entidade_Indicador_Propriedade, 1)

    End Sub

    Private Sub txt_Entidade_Indicador_Propriedade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade_Indicador_Propriedade.KeyPress
        ' Letras is called with True here, where the cost-rule field passes False; the returned
        ' character replaces the typed one.
        e.KeyChar = Letras(e.KeyChar, True)

    End Sub

    Private Sub txt_Entidade_Indicador_Propriedade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade_Indicador_Propriedade.KeyDown
        Try
            ' The search key calls btn_Entidade_Indicador_Propriedade_Click directly, passing the
            ' key event's sender and arguments.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Entidade_Indicador_Propriedade_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
