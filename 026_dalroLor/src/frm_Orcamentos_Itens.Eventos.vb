' Event handlers for the quote item screen's store, lot, work, discount, currency value, notes and
' item grid. The three code fields share one pattern: GotFocus and LostFocus call ComFocus and
' SemFocus, KeyPress passes each character through Numeros, the Cd_Campo_Pesq key runs the
' matching button's search, and Validating looks the code up with a parameterised query, then
' fills the description label or sets an error and cancels. Before a search or register form
' opens, frm_Nome (and for some frm_Chamou) is set on shared variables, and after it returns the
' field is validated again. The discount percentage and value are kept in step: typing in either
' sets X_Editou, which decides whether the discount checks run, and a non-empty
' lbl_PrDesconto_Cascata stops the value being recomputed from the percentage.
Imports System.ComponentModel
Imports ADODB

''' <summary>
''' Handlers of the quote item's store, lot, work, discount, currency value, notes and grid that had
''' none, as the order item screen (frm_Pedidos_Itens) handles the same controls.
''' </summary>
Partial Public Class frm_Orcamentos_Itens

    ''' <summary>
    ''' frm_Nome gets the "_Almoxarifado" suffix before the three-column search opens, so the shared
    ''' search is told which field asked. txt_Almoxarifado_KeyDown also calls this handler. Errors
    ''' go to Trata_Erros with the method name, as in every Try block here.
    ''' </summary>
    Private Sub btn_Almoxarifado_Click(sender As Object, e As EventArgs) Handles btn_Almoxarifado.Click
        Try
            frm_Nome = Me.Name & "_Almoxarifado"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Both update buttons only delegate; how the unit value is recalculated lives in the two
    ''' Atualizar_Valor_Unitario methods.
    ''' </summary>
    Private Sub btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio.Click

        Call Atualizar_Valor_Unitario_Com_Base_Custo_Medio()

    End Sub

    Private Sub btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto.Click

        Call Atualizar_Valor_Unitario_Com_Base_Valor_Unitario_Venda_Cad_Produto()

    End Sub

    ''' <summary>
    ''' The change log opens only when lbl_ID holds a number; an empty or non-numeric label makes
    ''' the click do nothing. There is no Try here, so errors from the search are not passed to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) _
        Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Reached by the button and by the search key in txt_Lote. Both frm_Chamou and frm_Nome are
    ''' set to this form before the lot query opens.
    ''' </summary>
    Private Sub btn_Lote_Click(sender As Object, e As EventArgs) Handles btn_Lote.Click
        Try
            ' Lots are searched only for a product under lot control.
            If Not IsNumeric(txt_Produto.Text) OrElse Not ValidaBuscaLotes(txt_Produto.Text) Then Exit Sub

            frm_Chamou = Me.Name
            frm_Nome = Me.Name

            Call Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
            ' Validating is run by hand with a fresh CancelEventArgs so the label and error icon
            ' match the lot chosen; the Cancel flag it may set is discarded, so focus is not held.
            txt_Lote_Validating(sender, New System.ComponentModel.CancelEventArgs)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_TabelaPreco_Click(sender As Object, e As EventArgs) Handles btn_TabelaPreco.Click
        Try
            ' The price chosen in the item's price tables fills the unit value.
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub
            ' The unit value is kept as text before the price table search, and Formata_Campos
            ' runs only if the text differs afterwards; if "12,50" is still "12,50", nothing is
            ' reformatted.
            Dim Vl_Unitario As String = txt_VlUnitario.Text

            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTabela_Precos_Itens, "frm_Tabela_Precos_Itens", False, False)

            If Vl_Unitario <> txt_VlUnitario.Text Then Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.Click
        Try
            ' An empty grid has no CurrentRow, so the guard avoids reading a cell from nothing.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' The last-sale grid is loaded for the material in the clicked row, not for the
            ' product typed in txt_Produto.
            Carrega_Grid_Ultima_Venda(dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' The scroll position and row index are captured before Localizar and
            ' Carrega_Valores_Item run, and set back after them, so the user sees the same rows
            ' and selection.
            iTopRow = dgv_Detalhamento.FirstDisplayedScrollingRowIndex

            ' The item of the row is loaded for editing, with its values.
            Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)
            ' Both codes get the same CD_ITEM; a DBNull cell makes CLng throw, and the error goes
            ' to Trata_Erros.
            Codigo_Item_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar()
            Carrega_Valores_Item(Codigo_Item_Pesquisado)

            dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
            dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Lote_LinkClicked(ByVal sender As System.Object, _
                                    ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
                    Handles lkb_Lote.LinkClicked

        ' "CHAMOU_CADASTRO" in frm_Nome and this form in frm_Chamou are set before the lot
        ' register opens, as in lkb_Produto_LinkClicked.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Lote.Text) Then
            ' Only a numeric lot code is passed on; otherwise Codigo_Pesquisado keeps its last
            ' value, for example the CD_ITEM set by a grid double-click.
            Codigo_Pesquisado = txt_Lote.Text
        End If
        ' The field's current error text is saved before the modal form opens, so it can be put
        ' back if the field is still at txt_DescCampo afterwards.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Lote))

        CentraMDIFilho_Modal(frm_Lotes)

        If txt_Lote.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        Else

            If IsNumeric(txt_Lote.Text) Then
                ' The lot is validated again with a throwaway CancelEventArgs so the label shows
                ' the code now in the field; its Cancel result is ignored.
                Dim ee As New System.ComponentModel.CancelEventArgs
                txt_Lote_Validating(Me, ee)
                txt_Lote.Focus()
            End If

        End If

    End Sub

    Private Sub lkb_Produto_LinkClicked(ByVal sender As System.Object, _
                                    ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
                    Handles lkb_Produto.LinkClicked

        ' Same flow as the lot link, but with the product register and txt_Produto_Validating.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Produto.Text) Then
            ' As with the lot, a non-numeric product leaves Codigo_Pesquisado unchanged.
            Codigo_Pesquisado = txt_Produto.Text
        End If
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Produto))

        CentraMDIFilho_Modal(frm_Materiais)

        If txt_Produto.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        Else

            If IsNumeric(txt_Produto.Text) Then
                Dim ee As New System.ComponentModel.CancelEventArgs
                txt_Produto_Validating(Me, ee)
                txt_Produto.Focus()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Each click on the tab control reloads the grid of the tab now selected: the last invoices
    ''' and purchase orders by the product in txt_Produto, the last quotes by the client in
    ''' ed_Cliente. Any other tab loads nothing.
    ''' </summary>
    Private Sub tab_Principal_Click(sender As Object, e As EventArgs) Handles tab_Principal.Click
        Try
            ' The tab opened is reloaded for the product and client on screen.
            If tab_Principal.SelectedTab Is tab_Ultimas_NF Then
                Carrega_Grid_Ultima_Venda(txt_Produto.Text)
            ElseIf tab_Principal.SelectedTab Is tab_UltimosPedidos Then
                Carrega_Grid_Ultimos_Orcamentos(ed_Cliente.Text)
            ElseIf tab_Principal.SelectedTab Is tab_Ordens_Compra Then
                Carrega_Grid_Ordem_Compra(txt_Produto.Text)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_GotFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.GotFocus
        ' The text given to ComFocus is the hint for the field; the code fields here pass 0 as the
        ' last argument and call SemFocus with 1.
        Call ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 0)
    End Sub

    Private Sub txt_Almoxarifado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Almoxarifado.KeyDown
        Try
            ' The key code is compared as an integer with Cd_Campo_Pesq; that key opens the same
            ' search as btn_Almoxarifado.
            If CInt(e.KeyCode) = Cd_Campo_Pesq Then
                Call btn_Almoxarifado_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        ' Each typed character is replaced by the code Numeros returns for it, the same filter as
        ' on txt_Lote and txt_obra; the decimal fields use NumerosD, which also gets the current
        ' text.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Almoxarifado_LostFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.LostFocus
        Call SemFocus(Me, txt_Almoxarifado, 1)
    End Sub

    Private Sub txt_Almoxarifado_Validating(sender As Object, e As CancelEventArgs) Handles txt_Almoxarifado.Validating
        Try
            ' An empty store sets the required error and clears the label but does not set
            ' e.Cancel, so focus can still leave the field.
            If txt_Almoxarifado.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Almoxarifado.Text = ""
                Exit Sub
            End If
            If txt_Almoxarifado.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Almoxarifado.Text) Then
                ' The status text is set and DoEvents run before the query so the message is
                ' painted while it waits; the text is not reset afterwards.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                Application.DoEvents()
                ' Only the branch's stores that may sell, as on the order items.
                Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = ? AND CD_EMPRESA = ? AND CD_FILIAL = ? AND X_PERMITE_VENDER = 1",
                                                                 CLng(txt_Almoxarifado.Text), CLng(Codigo_Empresa), CLng(Codigo_Filial))
                If Descricao Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the field until a valid store is typed.
                    e.Cancel = True
                Else
                    lbl_Almoxarifado.Text = CStr(Descricao)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Text that is not numeric clears the label and the error without a query and
                ' without cancelling.
                lbl_Almoxarifado.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lote.GotFocus
        ComFocus(Me, txt_Lote, "Código do Lote.", 0)
    End Sub

    Private Sub txt_Lote_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Lote.KeyDown
        Try
            ' Unlike the store and work fields, the key code is compared without CInt.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Lote_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lote.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Lote_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lote.LostFocus
        SemFocus(Me, txt_Lote, 1)
    End Sub

    Private Sub txt_Lote_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Lote.Validating
        Try
            ' Unlike the store, an empty lot is not an error: empty text is not numeric, so the
            ' label and error are cleared.
            If txt_Lote.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Lote.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                Application.DoEvents()
                ' The lot is looked up in SEL_LOTES by its code alone, with no product, company or
                ' branch filter.
                Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_LOTE FROM DBO.SEL_LOTES WHERE CD_LOTE = ?", CLng(txt_Lote.Text))
                If Descricao Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Lote.Text = CStr(Descricao)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Lote.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Motivo_VlUnitario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Motivo_VlUnitario.GotFocus
        ComFocus(Me, txt_Motivo_VlUnitario, "Motivo Valor Unitário Abaixo Valor Mínimo Permitido", 0)
    End Sub

    Private Sub txt_Motivo_VlUnitario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Motivo_VlUnitario.LostFocus
        SemFocus(Me, txt_Motivo_VlUnitario, 1)
    End Sub

    Private Sub txt_Motivo_VlUnitario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Motivo_VlUnitario.Validating
        ' A blank or spaces-only reason shows the required error but does not cancel, so focus can
        ' leave; any other text clears the error.
        If txt_Motivo_VlUnitario.Text <> txt_DescCampo Then
            If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo Valor Unitário é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If

    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        ' ComFocus and SemFocus get no numeric argument for the notes, the same as for
        ' txt_PrDesconto.
        Call ComFocus(Me, txt_OBS, "Informações Adicionais do Produto. [NF-e]")
    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown

        ' Only a modifier state of exactly Control returns early, so Ctrl+Enter does not save;
        ' Ctrl+Shift+Enter has other modifiers and passes on.
        If e.Modifiers = Keys.Control Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            ' Enter asks for confirmation with No as the default button, and Gravar(0) runs only
            ' on Yes.
            If MsgBox("Confirma Gravar o Item?", vbDefaultButton2 + vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then

                Gravar(0)

            End If
        Else
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key opens the product's identification codes, and only when
                ' txt_Produto holds a number.
                If IsNumeric(txt_Produto.Text) Then

                    frm_Nome = Me.Name
                    Centra_Pesquisa(frm_PesqMateriais_Codigos_Identificacao, "frm_Materiais_Codigos_Identificacao", False, False)
                End If
            End If
        End If

    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS)
    End Sub

    Private Sub txt_PrDesconto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto.GotFocus
        Call ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.")
    End Sub

    Private Sub txt_PrDesconto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_PrDesconto.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Formata_Campos runs first, and the field is read as a number only after that.
                Call Formata_Campos()

                ' Over 100 percent, both discount fields go back to 0, focus returns and the
                ' fields are formatted again.
                If CDbl(txt_PrDesconto.Text) > 100 Then
                    MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", vbExclamation, My.Application.Info.Title)
                    txt_PrDesconto.Text = 0
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Focus()
                    Call Formata_Campos()
                    Exit Sub
                End If

                ' With a cascade discount on screen, the total percentage is checked against the
                ' payment form's maximum; the payment form comes from frm_Orcamentos.txt_FrPagto,
                ' where Val turns non-numeric text into 0.
                If lbl_PrDesconto_Cascata.Text <> "" Then
                    X_Autorizou_Credito = False
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Valor Máximo Desconto Forma de Pagamento."
                    Application.DoEvents()

                    Dim strVlMaximoDesconto As String = ""
                    strVlMaximoDesconto = Convert.ToString(Busca_Valor_Parametros("SELECT PR_MAXIMO_DESCONTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = ?", CLng(Val(frm_Orcamentos.txt_FrPagto.Text))))
                    ' A missing or non-numeric maximum becomes 0, and 0 skips the check; with a
                    ' maximum of "15", 20 percent asks for authorisation and 10 passes.
                    If Not IsNumeric(strVlMaximoDesconto) Then
                        strVlMaximoDesconto = 0
                    End If

                    If strVlMaximoDesconto > 0 Then
                        If CDbl(txt_PrDesconto.Text) > CDbl(strVlMaximoDesconto) Then
                            MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & strVlMaximoDesconto, vbExclamation, My.Application.Info.Title)
                            frm_Chamou = Me.Name
                            ' X_Autorizou_Credito was set to False above and is read right after
                            ' the authorisation form returns; still False means the discount is
                            ' reset to 0.
                            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                            If Not X_Autorizou_Credito Then
                                txt_PrDesconto.Text = 0
                                txt_VlDesconto.Text = 0
                                txt_PrDesconto.Focus()
                                Call Formata_Campos()
                                Exit Sub
                            End If
                        End If
                    End If

                End If

                ' The value is recomputed from the percentage here only with no cascade and the
                ' field equal to txt_DescCampo; a total of 200 at 10 percent gives 20.
                If Trim(lbl_PrDesconto_Cascata.Text) = "" AndAlso txt_PrDesconto.Text = txt_DescCampo Then
                    txt_VlDesconto.Text = (CDbl(ed_VlTotal.Text) * (CDbl(txt_PrDesconto.Text) / 100))

                End If
                Call Formata_Campos()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto.KeyPress

        ' Any key clears the cascade label, so typing a percentage drops a cascade result; this
        ' happens before "+" opens the cascade form from the order item screen.
        lbl_PrDesconto_Cascata.Text = ""

        If e.KeyChar = "+" Then
            frm_Chamou = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Pedidos_Desconto_Cascata)
        End If


        ' NumerosD gets the character code and the text of the active control, and its result
        ' replaces the typed character.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

        ' X_Editou marks a discount typed by hand; both Validating handlers read it to decide
        ' whether the special condition may skip the payment form check.
        X_Editou = True

    End Sub

    Private Sub txt_PrDesconto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto.LostFocus
        Call SemFocus(Me, txt_PrDesconto)
    End Sub

    Private Sub txt_PrDesconto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating

        Try

            If txt_PrDesconto.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto)

            Formata_Campos()

            ' A product on promotion always ends with both discount fields at 0.
            If X_Produto_Promocao = True Then
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                Formata_Campos()
                Exit Sub
            End If

            If CDbl(txt_PrDesconto.Text) > 100 Then
                MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Focus()
                Formata_Campos()
                Exit Sub
            End If

            ' The flag is cleared before the checks below, which may set it; if it is still False
            ' afterwards, Get_Verifica_Percentual_Desconto_FrPagto runs.
            X_Verifica_Configuracao = False


            ' The check is skipped only when the discount was not typed, the special-condition
            ' permission is on, the special label is positive and the percentage is at most that
            ' label. With a special of 12, 10 skips the check and 15 runs it; all other cases run
            ' Valida_PrDesconto_Forma_Pagamento.
            If X_Editou = False Then

                If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario = True Then
                    If Trim(lbl_Desconto_especial.Text) <> "" Then
                        ' And, not AndAlso, so both sides are evaluated; the blank-label case was
                        ' already handled by the Trim test.
                        If lbl_Desconto_especial.Text > 0 And CDbl(txt_PrDesconto.Text) <= CDbl(lbl_Desconto_especial.Text) Then
                        Else
                            Valida_PrDesconto_Forma_Pagamento()
                        End If
                    Else
                        Valida_PrDesconto_Forma_Pagamento()
                    End If
                Else
                    Valida_PrDesconto_Forma_Pagamento()
                End If

            Else
                Valida_PrDesconto_Forma_Pagamento()
            End If

            If Trim(lbl_PrDesconto_Cascata.Text) = "" Then
                ' Without a cascade, the value follows the percentage: a total of 250 at 8 percent
                ' gives 20.
                txt_VlDesconto.Text = CDbl(ed_VlTotal.Text) * (CDbl(txt_PrDesconto.Text) / 100)
            End If

            Formata_Campos()

            If X_Verifica_Configuracao = False Then
                ' Called with (True, False), while the value handler passes (False, True).
                Get_Verifica_Percentual_Desconto_FrPagto(True, False)
            End If


            If Trim(lbl_PrDesconto_Cascata.Text) = "" Then
                ' The value is recomputed again after that check, so it matches whatever
                ' percentage is now in the field.
                txt_VlDesconto.Text = CDbl(ed_VlTotal.Text) * (CDbl(txt_PrDesconto.Text) / 100)
            End If

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto)

            Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_VlDesconto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDesconto.GotFocus
        ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub

    Private Sub txt_VlDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDesconto.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

        X_Editou = True
    End Sub

    Private Sub txt_VlDesconto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDesconto.LostFocus
        SemFocus(Me, txt_VlDesconto, 1)
    End Sub

    Private Sub txt_VlDesconto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto.Validating

        Try

            ' This mirrors txt_PrDesconto_Validating, but the value is the input and the
            ' percentage is derived from it.
            If txt_VlDesconto.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()

            X_Autorizou_Credito = False

            If X_Produto_Promocao = True Then
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                Formata_Campos()
                Exit Sub
            End If

            ' A value above the item total puts both fields back to 0 and returns focus to the
            ' value.
            If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal.Text) Then
                MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Focus()
                Formata_Campos()
                Exit Sub
            End If

            X_Verifica_Configuracao = False


            If X_Editou = False Then

                If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario = True Then
                    If Trim(lbl_Desconto_especial.Text) <> "" Then
                        ' The percentage compared with the special discount is derived from the
                        ' value, and a zero total gives 0 instead of dividing by zero.
                        If lbl_Desconto_especial.Text > 0 And If(CDbl(ed_VlTotal.Text) = 0, 0.0, CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotal.Text) * 100) <= CDbl(lbl_Desconto_especial.Text) Then
                        Else
                            Valida_VlDesconto_Forma_Pagamento()
                        End If
                    Else
                        Valida_VlDesconto_Forma_Pagamento()
                    End If
                Else
                    Valida_VlDesconto_Forma_Pagamento()
                End If

            Else
                Valida_VlDesconto_Forma_Pagamento()
            End If

            ' Percentage from value: a total of 400 with a discount of 30 gives 7.5; a total of 0
            ' gives 0.
            txt_PrDesconto.Text = If(CDbl(ed_VlTotal.Text) = 0, 0.0, CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotal.Text) * 100)

            ' A value typed by hand replaces any cascade discount, so the label is cleared.
            lbl_PrDesconto_Cascata.Text = ""

            Formata_Campos()

            ' X_Autorizou_Credito is cleared again here, after it was first set to False at the
            ' start of the handler, before the payment form check runs.
            Variaveis.X_Autorizou_Credito = False

            If X_Verifica_Configuracao = False Then
                Get_Verifica_Percentual_Desconto_FrPagto(False, True)
            End If


            ' The percentage is recomputed after the check, so it stays in step with the value in
            ' the field.
            txt_PrDesconto.Text = If(CDbl(ed_VlTotal.Text) = 0, 0.0, CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotal.Text) * 100)

            Formata_Campos()
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto)
            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto)

            Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_VlUnitario_Moeda_GotFocus(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) _
                                              Handles txt_VlUnitario_Moeda.GotFocus

        ComFocus(Me, txt_VlUnitario_Moeda, "Valor Unitário em Moeda.", 0)

    End Sub

    Private Sub txt_VlUnitario_Moeda_KeyPress(ByVal sender As Object, _
                                              ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                              Handles txt_VlUnitario_Moeda.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlUnitario_Moeda_LostFocus(ByVal sender As System.Object, _
                                               ByVal e As System.EventArgs) _
                                               Handles txt_VlUnitario_Moeda.LostFocus

        SemFocus(Me, txt_VlUnitario_Moeda, 1)

    End Sub

    Private Sub txt_VlUnitario_Moeda_Validating(ByVal sender As Object, _
                                                ByVal e As System.ComponentModel.CancelEventArgs) _
                                                Handles txt_VlUnitario_Moeda.Validating

        Try

            ' Text equal to txt_DescCampo is left alone, without conversion or formatting.
            If txt_VlUnitario_Moeda.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_VlUnitario_Moeda.Text) Then

                ' The currency value times Vl_Ultima_Cotacao becomes the unit value, through
                ' implicit conversion of the text: 10 at a rate of 5.20 gives 52. Non-numeric text
                ' leaves the unit value and the error as they were.
                txt_VlUnitario.Text = txt_VlUnitario_Moeda.Text * Vl_Ultima_Cotacao
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Formata_Campos runs whether or not the currency text was numeric.
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_obra_GotFocus(sender As Object, e As EventArgs) Handles txt_obra.GotFocus
        Call ComFocus(Me, txt_obra, "Código da Obra.", 0)
    End Sub

    Private Sub txt_obra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_obra.KeyDown
        Try
            ' The search key runs btn_obra_Click, as the button would.
            If CInt(e.KeyCode) = Cd_Campo_Pesq Then
                Call btn_obra_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_obra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_obra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_obra_LostFocus(sender As Object, e As EventArgs) Handles txt_obra.LostFocus
        Call SemFocus(Me, txt_obra, 1)
    End Sub

    Private Sub txt_obra_Validating(sender As Object, e As CancelEventArgs) Handles txt_obra.Validating
        Try
            ' As with the lot, an empty work code is not an error, and the lookup uses the code
            ' alone, with no company or branch filter.
            If txt_obra.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_obra.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                Application.DoEvents()
                Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = ?", CLng(txt_obra.Text))
                If Descricao Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_obra, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' A work code not found keeps focus in the field; its message text differs
                    ' from the store and lot messages.
                    e.Cancel = True
                Else
                    lbl_obra.Text = CStr(Descricao)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_obra, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_obra.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_obra, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
