' Part of a billing-note entry form: it looks up and validates the salesperson for the current
' branch, checks item discounts against the total, promotion permission and the payment method's
' configured maximum, and drives keyboard entry so that Enter moves through fields and, on the
' fields ValidarUltimoCampoCabecalho or ValidarUltimoCampoDetalhamentoItem accept, saves the
' header or the item. Discount checks share the form flags X_Verifica_Configuracao and
' X_Autorizou_Credito with the authorization dialog, and item saving is guarded by
' _processandoGravacaoItem so that one keystroke cannot start a second save while the first is
' still running. Errors in most handlers are routed to Procedures.Trata_Erros with the method
' name.
Imports System.ComponentModel
Imports ADODB
Imports dalroLor.BibliotecaEstoque
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Dominio.Enums
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

#Region "Variaveis Formulário"

    ''' <summary>
    ''' Fills the salesperson label, the commission and the warehouse fields from the code typed in
    ''' the header. It starts by clearing any previous error icon, so a stale message does not
    ''' survive a successful lookup.
    ''' </summary>
    Private Sub ValidarVendedor(ByVal codigoVendedor As Integer)

        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
        If codigoVendedor > 0 Then
            ' DoEvents lets the status bar repaint before the blocking database query runs.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
            Application.DoEvents()

            Dim rs As New ADODB.Recordset
            Dim xSql As String
            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is needed for RecordCount to return the real row count; a
                ' server-side forward-only cursor reports -1, and the zero test below would then
                ' never fire.
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The salesperson is accepted when DS_FILIAIS_ACESSO is null, equals the branch,
                ' or holds the branch code as a whole entry of its ';' list. For example, "1;3" matches
                ' branch 3, "1;13" does not.
                xSql = "SELECT DS_ENTIDADE, PR_COMISSAO, CD_ALMOXARIFADO, DS_ALMOXARIFADO " & _
                        "FROM DBO.SEL_VENDEDORES_PESQUISA_SIMPLIFICADA " & _
                        "WHERE CD_ENTIDADE = " & codigoVendedor & " AND X_VENDEDOR = 1" & _
                        " AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')" & Get_Filtro_Entidade_Filial(Me)

                ' The current method and form names are passed along with the recordset and SQL.
                ' The string is then cleared because it is not used again.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, xSql)
                xSql = ""

                If rs.RecordCount() = 0 Then
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                Else

                    lbl_Vendedor.Text = rs.Fields("DS_ENTIDADE").Value
                    txt_Vendedor.Text = codigoVendedor

                    ' Commission is only overwritten when the salesperson has a positive rate; a
                    ' zero or negative rate leaves the form's previous comissao value as it was.
                    If CDbl(rs.Fields("PR_COMISSAO").Value) > 0 Then comissao = rs.Fields("PR_COMISSAO").Value

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

                    ' The warehouse comes from the salesperson when one is set; otherwise the
                    ' branch default is used, but only if its code is numeric. If neither applies,
                    ' the warehouse fields keep their current contents.
                    If Not IsDBNull(rs.Fields("CD_ALMOXARIFADO").Value) Then
                        txt_Almoxarifado.Text = rs.Fields("CD_ALMOXARIFADO").Value
                        lblAlmoxarifado.Text = rs.Fields("DS_ALMOXARIFADO").Value
                    ElseIf IsNumeric(Cod_Almoxarifado_Padrao) Then
                        txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                        lblAlmoxarifado.Text = Ds_Almoxarifado_Padrao
                    End If
                End If
                ' The recordset is closed inside the With block before the reference is released.
                .Close()
                rs = Nothing
            End With
        Else
            If txt_Codigo.Text <> "" AndAlso codigoVendedor > 0 Then
                lbl_Vendedor.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reformats the freight field when focus leaves it, unless its text still equals the shared
    ''' txt_DescCampo value.
    ''' </summary>
    Private Sub txt_VlFrete_NF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlFrete_NF.Validating
        Try
            If txt_VlFrete_NF.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the item-discount checks in order: empty header, discount above the item total,
    ''' promotion permission, payment-method maximum, then percentage rules. Each failing check
    ''' clears both discount fields, refocuses the value field and stops.
    ''' </summary>
    Private Sub ValidarDescontoItem()
        Try
            ' With no header code there is nothing to validate, so the item discount is blanked
            ' and formatted.
            If txt_Codigo.Text = "" Then
                txt_VlDesconto_Item.Text = ""
                Call Formata_Campos()
                Exit Sub
            End If

            If txt_VlDesconto.Text = txt_DescCampo Or txt_Produto.Text = "" Then Exit Sub
            Call Formata_Campos()

            ' Example: an item total of 100.00 with a discount of 120.00 fails here and both
            ' discount fields are reset to 0.
            If CDbl(Me.txt_VlDesconto.Text) > CDbl(Me.ed_VlTotal_Item.Text) Then
                Call MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Me.txt_VlDesconto.Text = 0
                Me.txt_PrDesconto.Text = 0
                Me.txt_VlDesconto.Focus()
                Call Formata_Campos()
                Exit Sub
            End If

            ' Reset so that Valida_VlDesconto_Forma_Pagamento can set it to True when it has
            ' already shown the authorization dialog; in that case the percentage check on the
            ' next lines is skipped.
            Me.X_Verifica_Configuracao = False

            ' Blocks any positive discount on a promotional product unless the user holds the
            ' promotion-discount permission.
            If Not Me.X_Permite_Desconto_Item_Promocao AndAlso Me.X_Produto_Promocao AndAlso CDbl(Me.txt_VlDesconto.Text) > 0 Then
                Call MsgBox("Usuário sem permissão para aplicar desconto em produto de promoção!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Me.txt_VlDesconto.Text = 0
                Me.txt_PrDesconto.Text = 0
                Me.txt_VlDesconto.Focus()
                Call Formata_Campos()
                Exit Sub
            End If

            Call Valida_VlDesconto_Forma_Pagamento()
            Call Formata_Campos()

            X_Autorizou_Credito = False
            ' The percentage check runs only when the payment-method check did not already ask for
            ' authorization.
            If Not Me.X_Verifica_Configuracao Then Call Get_Verifica_Percentual_Desconto_FrPagto(CalcularPercentualDesconto(), True)

            ' Both error icons are cleared because the discount passed every check above.
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)

            Call Formata_Campos()

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Compares the typed discount with VL_MAXIMO_DESCONTO of the selected payment method. Above
    ''' the limit it asks for authorization and clears the discount if none is given. The payment
    ''' code goes through Val, so a blank or non-numeric field queries code 0.
    ''' </summary>
    Public Sub Valida_VlDesconto_Forma_Pagamento()
        frm_Principal.st_Status.Text = "Aguarde... Verificando Valor Máximo Desconto Forma de Pagamento."
        Application.DoEvents()

        Dim xValor_Maximo_Desconto As String = ""
        xValor_Maximo_Desconto = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Val(Me.txt_FrPagto.Text), "", "")

        ' A non-numeric result, such as no matching row, becomes 0, and a maximum of 0 means no
        ' limit is enforced.
        If Not IsNumeric(xValor_Maximo_Desconto) Then xValor_Maximo_Desconto = 0

        ' Example: a maximum of 50 and a discount of 60 trigger the message and the authorization
        ' dialog; a discount of 50 passes unchanged.
        If CDbl(xValor_Maximo_Desconto) > 0 AndAlso CDbl(Me.txt_VlDesconto.Text) > CDbl(xValor_Maximo_Desconto) Then
            Call MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf &
                        "Valor Máximo de Desconto Configurado: " & xValor_Maximo_Desconto, vbExclamation + vbOKOnly, My.Application.Info.Title)
            ' Marks that the configured limit was already handled, so ValidarDescontoItem skips
            ' its percentage check afterwards.
            X_Verifica_Configuracao = True
            ' frm_Chamou is set to the form name plus a suffix before the authorization form is
            ' shown, so that form opens with a record of who called it and why.
            frm_Chamou = Me.Name & "_Desconto_FrPagto"
            Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

            ' The flag is read right after the dialog call returns; if it is still False the
            ' discount is cleared and focus returns to the percentage field.
            If Not X_Autorizou_Credito Then
                Me.txt_PrDesconto.Text = 0
                Me.txt_VlDesconto.Text = 0
                Me.txt_PrDesconto.Focus()
                Call Formata_Campos()
            End If
        End If
    End Sub
    ''' <summary>
    ''' With no product entered the key is left unhandled. Otherwise Enter on the last detail field
    ''' saves the item.
    ''' </summary>
    Private Sub txt_PrDesconto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_PrDesconto.KeyDown
        Try
            If Me.txt_Produto.Text = "" Then Exit Sub
            e.Handled = True
            If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then
                Me.SelectNextControl(sender, False, True, True, True)
            End If

            If e.KeyCode = Keys.Enter AndAlso e.Shift = False AndAlso Me.ValidarUltimoCampoDetalhamentoItem Then
                ' A non-numeric lbl_Cod means the item is new: it is saved without a prompt, and
                ' if lbl_Cod is still non-numeric afterward the save did not complete, so the
                ' handler stops.
                If Not IsNumeric(Me.lbl_Cod.Text) Then
                    Call Me.GravarItens()
                    If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub
                Else
                    ' An existing item is only saved again with the edit permission, an enabled
                    ' product field and a Yes to the prompt. AndAlso keeps the prompt from showing
                    ' when either earlier condition fails.
                    If Me.TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso
                        Me.txt_Produto.Enabled AndAlso
                      MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Me.GravarItens()
                    End If
                End If
            End If


        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the stock-lot query for the current product, then validates the lot field right away
    ''' so a chosen lot is checked without waiting for focus to leave it.
    ''' </summary>
    Private Sub btn_Lote_Click(sender As Object, e As EventArgs) Handles btn_Lote.Click
        Try
            If Me.txt_Codigo.Text = "" OrElse Not IsNumeric(Me.txt_Produto.Text) Then Exit Sub

            ' Both shared caller names are set before the lot form opens, so that form knows which
            ' form opened it.
            frm_Chamou = Me.Name
            dalroLor.frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
            ' A fresh CancelEventArgs is passed, and its Cancel value is not read afterward.
            Call txt_Lote_Validating(sender, New System.ComponentModel.CancelEventArgs)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Funções Textbox"

    ''' <summary>
    ''' Header and display fields below mark the key as handled and use Enter to move to the next
    ''' tab stop, wrapping at the end. Shift+Enter moves backward from the sender.
    ''' </summary>
    Private Sub txt_Codigo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Codigo.KeyDown
        e.Handled = True
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
    End Sub
    Private Sub ed_Status_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Status.KeyDown
        e.Handled = True
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)
    End Sub
    Private Sub ed_Documento_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Documento.KeyDown
        e.Handled = True
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)
    End Sub
    Private Sub ed_NFE_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_NFE.KeyDown
        e.Handled = True
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)
    End Sub
    Private Sub ed_Status_NFE_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Status_NFE.KeyDown
        e.Handled = True
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)
    End Sub

    Private Sub ed_NrProtocoloNFE_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_NrProtocoloNFE.KeyDown
        e.Handled = True
        ' Unlike the other fields, this call passes False for the nested argument, so controls
        ' inside child containers are skipped when choosing the next control.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(Me.ActiveControl, True, True, False, True)
        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)
    End Sub

    ''' <summary>
    ''' Enter saves the header only when ValidarUltimoCampoCabecalho accepts this field. The form's
    ''' search key (Cd_Campo_Pesq) opens the wallet lookup.
    ''' </summary>
    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        e.Handled = True

        If e.KeyCode = Keys.Enter AndAlso Me.ValidarUltimoCampoCabecalho(sender) Then
            Call Me.GravarCabecalhoEnter(e)
        End If

        If e.KeyCode = Cd_Campo_Pesq Then Call Me.btn_Carteira_Click(sender, e)
        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)
    End Sub

    Private Sub txt_DtEmissao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_DtEmissao.KeyDown
        e.Handled = True

        ' The issue date is validated before the header is saved, so the save sees the checked
        ' value.
        If e.KeyCode = Keys.Enter AndAlso Me.ValidarUltimoCampoCabecalho(sender) Then
            Call Me.ValidarDataEmissao()
            Call Me.GravarCabecalhoEnter(e)
        End If

        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)
    End Sub

    Private Sub txt_VlFrete_NF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_VlFrete_NF.KeyDown
        e.Handled = True

        If e.KeyCode = Keys.Enter AndAlso Me.ValidarUltimoCampoCabecalho(sender) Then
            Call Me.GravarCabecalhoEnter(e)
        End If

        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)
    End Sub
    ''' <summary>
    ''' Numeric header fields are reformatted before saving so the stored text matches the display
    ''' format.
    ''' </summary>
    Private Sub txt_VlCotacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_VlCotacao.KeyDown
        e.Handled = True
        If e.KeyCode = Keys.Enter AndAlso Me.ValidarUltimoCampoCabecalho(sender) Then
            Call Formata_Campos()
            Call Me.GravarCabecalhoEnter(e)
        End If

        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)

    End Sub
    ''' <summary>
    ''' Enter goes straight to the product field, leaving the tab order aside, so item entry starts
    ''' right after the salesperson.
    ''' </summary>
    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown
        e.Handled = True
        If e.KeyCode = Keys.Enter Then Me.txt_Produto.Focus()
        If e.KeyCode = Cd_Campo_Pesq Then Call Me.btn_Vendedor_Click(sender, e)
    End Sub
    Private Sub txt_VlDesconto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_VlDesconto.KeyDown
        e.Handled = True

        ' The header discount is validated before the save so that a rejected value is reset
        ' before it is written.
        If e.KeyCode = Keys.Enter AndAlso Me.ValidarUltimoCampoCabecalho(sender) Then
            Call Me.ValidarDesconto()
            Call Me.GravarCabecalhoEnter(e)
        End If

        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)
    End Sub
    Private Sub txt_VlOutras_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_VlOutras.KeyDown
        e.Handled = True
        If e.KeyCode = Keys.Enter AndAlso Me.ValidarUltimoCampoCabecalho(sender) Then
            Call Formata_Campos()
            Call Me.GravarCabecalhoEnter(e)
        End If

        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)
    End Sub
    ''' <summary>
    ''' Enter moves from product to quantity; the search key opens the product lookup.
    ''' </summary>
    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        e.Handled = True
        If e.KeyCode = Cd_Campo_Pesq Then Call Me.btn_Produto_Click(sender, e)
        If e.KeyCode = Keys.Enter AndAlso e.Shift = False Then Me.txt_NrQuantidade.Focus()
        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)
    End Sub

    ''' <summary>
    ''' When either discount field is disabled, the unit price is the last usable item field, so
    ''' Enter here validates and saves the item directly. Otherwise it behaves like the other
    ''' last-field handlers and may ask before saving an existing item.
    ''' </summary>
    Private Sub txt_VlUnitario_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_VlUnitario.KeyDown
        Try
            If Not Me.txt_PrDesconto.Enabled OrElse Not Me.txt_VlDesconto_Item.Enabled Then
                ' Reentry guard: a second KeyDown while a save is still running, such as a
                ' repeated Enter while a message box is open, returns at once. The flag is cleared
                ' on every path that leaves after setting it, including the catch.
                If _processandoGravacaoItem Then Exit Sub
                _processandoGravacaoItem = True
                e.Handled = True
                If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)

                ' Any Ctrl combination leaves without saving.
                If e.Modifiers = Keys.Control Then
                    _processandoGravacaoItem = False
                    Exit Sub
                End If
                If e.KeyCode = Keys.Enter AndAlso e.Shift = False Then

                    ' Discount and quantity are checked first, since either can reset fields
                    ' before the save.
                    Call Me.ValidarDescontoItem()
                    Call Me.ValidandoQuantidade()

                    ' Suppressing the key press stops the Enter character from reaching the text
                    ' box after it was handled here.
                    e.SuppressKeyPress = True

                    ' The save needs the edit permission, an enabled product field and a numeric
                    ' header code, which is the saved header's key.
                    If Me.TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso
                            Me.txt_Produto.Enabled AndAlso IsNumeric(Me.txt_Codigo.Text) Then
                        Call Me.GravarItens()
                    End If

                End If
                _processandoGravacaoItem = False

                If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)
            Else
                e.Handled = True

                If e.KeyCode = Keys.Enter AndAlso e.Shift = False AndAlso Me.ValidarUltimoCampoDetalhamentoItem Then

                    If Not IsNumeric(Me.lbl_Cod.Text) Then

                        Call Me.GravarItens()
                        If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub
                    Else
                        If Me.TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso
                            Me.txt_Produto.Enabled AndAlso
                          MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Me.GravarItens()
                        End If
                    End If

                End If

                If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)
            End If

        Catch ex As Exception
            _processandoGravacaoItem = False
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' The price table is applied before the header is saved so the save uses the selected table.
    ''' </summary>
    Private Sub txt_Tabela_Preco_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tabela_Preco.KeyDown
        e.Handled = True
        If e.KeyCode = Keys.Enter AndAlso Me.ValidarUltimoCampoCabecalho(sender) Then
            Call Me.TabelaPreco()
            Call Me.GravarCabecalhoEnter(e)
        End If

        If e.KeyCode = Cd_Campo_Pesq Then Call Me.btn_Tabela_Preco_Click(sender, e)
        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)
    End Sub

    ''' <summary>
    ''' Same new-versus-existing save rule as the other item fields. The search key also opens the
    ''' lot lookup through btn_Lote_Click.
    ''' </summary>
    Private Sub txt_Lote_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Lote.KeyDown
        e.Handled = True
        If e.KeyCode = Keys.Enter AndAlso Me.ValidarUltimoCampoDetalhamentoItem Then

            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Call Me.GravarItens()
                If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub
            Else
                If Me.TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso
                    Me.txt_Produto.Enabled AndAlso
                      MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    Call Me.GravarItens()
                End If
            End If

        End If
        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)
        If e.KeyCode = Cd_Campo_Pesq Then Call Me.btn_Lote_Click(sender, e)

    End Sub
    ''' <summary>
    ''' Enter validates the item discount and saves without a prompt. The same reentry flag as the
    ''' unit-price handler stops overlapping saves.
    ''' </summary>
    Private Sub txt_VlDesconto_Item_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_VlDesconto_Item.KeyDown
        Try
            ' With no product the handler returns before marking the key as handled.
            If Me.txt_Produto.Text = "" Then Exit Sub
            If _processandoGravacaoItem Then Exit Sub
            _processandoGravacaoItem = True

            e.Handled = True
            If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)

            If e.Modifiers = Keys.Control Then
                _processandoGravacaoItem = False
                Exit Sub
            End If

            If e.KeyCode = Keys.Enter AndAlso e.Shift = False Then
                Call Me.ValidarDescontoItem()
                e.SuppressKeyPress = True

                If Me.TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso
                         Me.txt_Produto.Enabled AndAlso IsNumeric(Me.txt_Codigo.Text) Then
                    Call Me.GravarItens()
                End If

            End If
            _processandoGravacaoItem = False

        Catch ex As Exception
            _processandoGravacaoItem = False
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)
    End Sub

    ''' <summary>
    ''' The warehouse lookup opens only when the company uses warehouse control. Saving here always
    ''' asks for confirmation, even for a new item, and AndAlso keeps that prompt from appearing
    ''' unless every earlier condition holds.
    ''' </summary>
    Private Sub txt_Almoxarifado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Almoxarifado.KeyDown
        Try
            e.Handled = True

            If e.KeyCode = Cd_Campo_Pesq AndAlso _configuracaoEmpresa.xUsaControleAlmoxarifado Then Call Me.btn_Almoxarifado_Click(sender, e)

            If e.KeyCode = Keys.Enter AndAlso Me.ValidarUltimoCampoDetalhamentoItem AndAlso
                    Me.TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso
                    Me.txt_Produto.Enabled AndAlso IsNumeric(Me.txt_Codigo.Text) AndAlso
                                MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Me.GravarItens()
            End If
            If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, False, True, True, True)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region


End Class
