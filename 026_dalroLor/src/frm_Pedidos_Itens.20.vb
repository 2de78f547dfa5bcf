' Code-behind for an order-item entry form: keyboard, focus, validation, link and button handlers
' for its fields. Code fields are checked against the database in their Validating handlers; those
' handlers are also called by hand after a modal register or search form closes. The shared
' variable txt_DescCampo holds a field's prior text, and a Validating handler exits early when the
' text still matches it. The shared globals frm_Nome, frm_Chamou and Codigo_Pesquisado are set
' before each modal form opens, and the results are read back from this form's controls once that
' form returns. Tab clicks load customer data on demand, keyed on the text of the selected tab.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Produtos

Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter in the observation box asks for confirmation before saving the item, and the
    ''' configured search key opens the identification-code search, but only when a numeric product
    ''' code is present.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown

        ' Any key pressed with Ctrl held is ignored, so Ctrl+Enter neither prompts nor saves.
        If e.Modifiers = Keys.Control Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            ' vbDefaultButton2 makes "No" the default button, so an Enter that repeats on the
            ' prompt does not confirm the save.
            If MsgBox("Confirma Gravar o Item?", vbDefaultButton2 + vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then

                GravarItens()

            End If
        Else
            ' The search key is tested here, in the observation box, but the product code it needs
            ' comes from txt_Produto.
            If e.KeyCode = Cd_Campo_Pesq Then
                If IsNumeric(txt_Produto.Text) Then

                    frm_Nome = Me.Name
                    Centra_Pesquisa(frm_PesqMateriais_Codigos_Identificacao, "frm_Materiais_Codigos_Identificacao", False, False)
                End If
            End If
        End If

    End Sub

#Region " Link - TBL_PRODUTOS "

    ''' <summary>
    ''' Opens the product register as a modal form, then applies whatever code the user left in
    ''' txt_Produto.
    ''' </summary>
    Private Sub lkb_Produto_LinkClicked(ByVal sender As System.Object, _
                                    ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
                    Handles lkb_Produto.LinkClicked

        ' These globals are set before the modal call and read after it returns; the register is
        ' seeded with the current code only when that code is numeric.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Produto.Text) Then
            Codigo_Pesquisado = txt_Produto.Text
        End If
        ' The existing error text is saved so it can be restored if the user comes back without
        ' changing the code.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Produto))

        CentraMDIFilho_Modal(frm_Materiais)

        ' If the text still equals the prior value in txt_DescCampo, the saved error is put back
        ' and no lookup runs.
        If txt_Produto.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        Else

            If IsNumeric(txt_Produto.Text) Then
                ' The Validating handler is run with a fresh CancelEventArgs; any Cancel it sets
                ' is discarded, so focus is moved back by hand instead.
                Dim ee As New System.ComponentModel.CancelEventArgs
                txt_Produto_Validating(Me, ee)
                txt_Produto.Focus()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same flow as the product link, applied to txt_CME and the frm_CME register.
    ''' </summary>
    Private Sub lkb_CME_LinkClicked(ByVal sender As System.Object, _
                                    ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
                    Handles lkb_CME.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_CME.Text) Then
            Codigo_Pesquisado = txt_CME.Text
        End If
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_CME))

        CentraMDIFilho_Modal(frm_CME)

        If txt_CME.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_CME, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        Else

            If IsNumeric(txt_CME.Text) Then
                Dim ee As New System.ComponentModel.CancelEventArgs
                txt_CME_Validating(Me, ee)
                txt_CME.Focus()
            End If

        End If

    End Sub


#End Region
#Region " Link - TBL_VENDEDORES "

    ''' <summary>
    ''' Same flow as the product link, applied to the seller code and the frm_Vendedor register.
    ''' </summary>
    Private Sub lkb_Vendedor_LinkClicked(ByVal sender As System.Object, _
                                    ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
                    Handles lkb_Vendedor.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Vendedor.Text) Then
            Codigo_Pesquisado = txt_Vendedor.Text
        End If
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Vendedor))

        CentraMDIFilho_Modal(frm_Vendedor)

        If txt_Vendedor.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        Else

            If IsNumeric(txt_Vendedor.Text) Then
                Dim ee As New System.ComponentModel.CancelEventArgs
                txt_Vendedor_Validating(Me, ee)
                txt_Vendedor.Focus()
            End If

        End If

    End Sub

#End Region
#Region " Link - TBL_LOTES "

    ''' <summary>
    ''' Same flow as the product link, applied to the lot code and the frm_Lotes register.
    ''' </summary>
    Private Sub lkb_Lote_LinkClicked(ByVal sender As System.Object, _
                                    ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
                    Handles lkb_Lote.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Lote.Text) Then
            Codigo_Pesquisado = txt_Lote.Text
        End If
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Lote))

        CentraMDIFilho_Modal(frm_Lotes)

        If txt_Lote.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        Else

            If IsNumeric(txt_Lote.Text) Then
                Dim ee As New System.ComponentModel.CancelEventArgs
                txt_Lote_Validating(Me, ee)
                txt_Lote.Focus()
            End If

        End If

    End Sub

#End Region
#Region " Link - TBL_TIPOS_EMBALAGENS "

    ''' <summary>
    ''' Same flow as the product link, applied to the packaging-type code and the frm_Tipo_Embalagem
    ''' register.
    ''' </summary>
    Private Sub lkb_Tipo_Embalagem_LinkClicked(ByVal sender As System.Object, _
                                    ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
                    Handles lkb_Tipo_Embalagem.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Tipo_Embalagem.Text) Then
            Codigo_Pesquisado = txt_Tipo_Embalagem.Text
        End If
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Tipo_Embalagem))

        CentraMDIFilho_Modal(frm_Tipo_Embalagem)

        If txt_Tipo_Embalagem.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        Else

            If IsNumeric(txt_Tipo_Embalagem.Text) Then
                Dim ee As New System.ComponentModel.CancelEventArgs
                txt_Tipo_Embalagem_Validating(Me, ee)
                txt_Tipo_Embalagem.Focus()
            End If

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Opens the technical-information detail only for an item already loaded (numeric lbl_ID) that
    ''' has at least one row for this order and item.
    ''' </summary>
    Private Sub btn_Detalhamento_InformacoesTecnicas_Click(sender As Object, e As EventArgs) _
        Handles btn_Detalhamento_InformacoesTecnicas.Click
        Try

            If Not IsNumeric(lbl_ID.Text) Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Verificando Informações Técnicas do Produto."
            ' DoEvents lets the status text paint before the count query blocks the UI thread.
            Application.DoEvents()

            ' CLng throws if ed_Pedido or ed_Item is not numeric; the Catch below then reports it
            ' through Trata_Erros.
            If Busca_Count("TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS",
                             "CD_PEDIDO = " & CLng(ed_Pedido.Text) & " AND " &
                             "CD_ITEM = " & CLng(ed_Item.Text)) <= 0 Then
                MsgBox("Não Existe Nenhuma Informação Técnica para o Produto Atual.",
                       vbOKOnly + vbExclamation,
                       My.Application.Info.Title)
                Exit Sub
            End If

            Centra_Detalhamento(frm_Pedidos_Itens_Informacoes_Tecnicas, 0)


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

#Region " Entidade Venda Ordem "

    ''' <summary>
    ''' Focus handlers for the venda-ordem entity code; ComFocus receives the hint text for the
    ''' field.
    ''' </summary>
    Private Sub txt_Entidade_Venda_Ordem_GotFocus(sender As Object, e As EventArgs) _
    Handles txt_Entidade_Venda_Ordem.GotFocus

        ComFocus(Me, txt_Entidade_Venda_Ordem, "Código da Entidade para Venda Ordem.", 0)

    End Sub

    Private Sub txt_Entidade_Venda_Ordem_LostFocus(sender As Object, e As EventArgs) _
    Handles txt_Entidade_Venda_Ordem.LostFocus
        SemFocus(Me, txt_Entidade_Venda_Ordem, 1)
    End Sub

    Private Sub txt_Entidade_Venda_Ordem_KeyPress(ByVal sender As Object, _
                                                  ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                                  Handles txt_Entidade_Venda_Ordem.KeyPress

        ' Each typed character goes through Numeros and is replaced by the character code it
        ' returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Entidade_Venda_Ordem_KeyDown(ByVal sender As Object, _
                                                 ByVal e As System.Windows.Forms.KeyEventArgs) _
                                                 Handles txt_Entidade_Venda_Ordem.KeyDown
        Try

            ' The search key on this field behaves exactly like clicking the search button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Venda_Ordem_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Checks the venda-ordem entity code against TBL_ENTIDADES and shows the entity name beside
    ''' it.
    ''' </summary>
    Private Sub txt_Entidade_Venda_Ordem_Validating(ByVal sender As Object, _
                                                    ByVal e As System.ComponentModel.CancelEventArgs) _
                                                    Handles txt_Entidade_Venda_Ordem.Validating
        Try

            ' An empty field only shows the error icon and leaves Cancel unset, so the user can
            ' still leave the field.
            If txt_Entidade_Venda_Ordem.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "Código da Entidade Venda Ordem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Entidade_Venda_Ordem.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Entidade_Venda_Ordem.Text) Then

                ' The status line of frm_Principal is updated here, unlike the detail button,
                ' which uses this form's own st_Status.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade Venda Ordem."
                Application.DoEvents()

                Dim Rst_Busca As New ADODB.Recordset
                Dim Qry_Busca As String
                With Rst_Busca
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count rather than
                    ' -1, which the zero-row test below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Qry_Busca = "SELECT DS_ENTIDADE " &
                                "FROM DBO.TBL_ENTIDADES " &
                               "WHERE CD_ENTIDADE = " & CLng(txt_Entidade_Venda_Ordem.Text) & " AND " &
                                     "X_CLIENTE = 1"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Busca, Qry_Busca)
                Qry_Busca = String.Empty

                If Rst_Busca.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancel = True keeps focus on the field until a valid customer code is
                    ' entered.
                    e.Cancel = True
                Else
                    lbl_Entidade_Venda_Ordem.Text = Rst_Busca.Fields("DS_ENTIDADE").Value
                    ' Passing an empty message clears the error icon for this field.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Busca.Close()
                Rst_Busca = Nothing

            Else
                ' Non-numeric text clears the shown name and flags the field, but does not cancel,
                ' so focus can leave.
                lbl_Entidade_Venda_Ordem.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "Código da Entidade Venda Ordem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Entidade_Venda_Ordem_Click(sender As Object, e As EventArgs) _
        Handles btn_Entidade_Venda_Ordem.Click
        Try
            ' The "_Venda_Ordem" suffix makes frm_Nome differ from the plain Me.Name used by the
            ' other searches in this file.
            frm_Nome = Me.Name & "_Venda_Ordem"

            ' The shared entity search form is retitled for customers before it opens.
            frm_PesqEntidades.Text = "Pesquisa Clientes"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

#End Region

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) _
        Handles btn_Historico_Alteracoes.Click
        ' The change-history search opens only when a record ID is loaded.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

#Region " UNITARIO_MOEDA "

    ''' <summary>
    ''' Handlers for the unit price entered in foreign currency; typed keys are filtered by NumerosD
    ''' against the current text.
    ''' </summary>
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

            ' An unchanged value skips both the conversion and the formatting.
            If txt_VlUnitario_Moeda.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_VlUnitario_Moeda.Text) Then

                ' The local unit price is the currency value times the last rate, e.g. 10 × 5.2 =
                ' 52; the string operand is converted implicitly using the current culture.
                txt_VlUnitario.Text = txt_VlUnitario_Moeda.Text * Vl_Ultima_Cotacao
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Formata_Campos runs even when the text is not numeric; in that case the local price
            ' is left unchanged.
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Lets the user pick a price from a price table, then revalidates the unit price only if the
    ''' pick changed it.
    ''' </summary>
    Private Sub btn_TabelaPreco_Click(sender As Object, e As EventArgs) Handles btn_TabelaPreco.Click
        Try

            ' The price is captured before the search so a change can be detected afterwards.
            Dim Vl_Unitario As String = txt_VlUnitario.Text

            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If

            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTabela_Precos_Itens, "frm_Tabela_Precos_Itens", False, False)

            If Vl_Unitario <> txt_VlUnitario.Text Then

                ' The table code is saved before validation runs, so it can be restored after
                ' txt_VlUnitario_Validating returns.
                Dim Cd_Tabela_Preco As String = ""

                If IsNumeric(lbl_Tabela_Preco.Text) Then
                    Cd_Tabela_Preco = lbl_Tabela_Preco.Text
                End If

                ' Setting txt_DescCampo to the old price makes the new text differ from it, e.g.
                ' old 12,50, new 15,00, so the Validating handler does not exit early.
                txt_DescCampo = Vl_Unitario

                ' Vl_Unitario_Anterior receives the new price, not the old one.
                Vl_Unitario_Anterior = txt_VlUnitario.Text

                Dim evt As New System.ComponentModel.CancelEventArgs
                txt_VlUnitario_Validating(Me, evt)

                If IsNumeric(Cd_Tabela_Preco) Then
                    ' The saved code is written back to lbl_Tabela_Preco, overwriting whatever
                    ' validation left there, and is also stored in Cod_Tabela_Preco_Validar.
                    lbl_Tabela_Preco.Text = Cd_Tabela_Preco
                    Cod_Tabela_Preco_Validar = Cd_Tabela_Preco
                End If

                lbl_ValorUnitario.Text = txt_VlUnitario.Text
            End If

            ' A zero displayed unit value is filled from the current price even when the search
            ' changed nothing; the string is compared to 0 by implicit numeric conversion.
            If lbl_ValorUnitario.Text = 0 Then
                lbl_ValorUnitario.Text = txt_VlUnitario.Text
            End If

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Handlers for the ST margin percentage; keys are filtered by NumerosD against the current
    ''' text.
    ''' </summary>
    Private Sub ed_PrMargem_ST_GotFocus(sender As Object, e As EventArgs) Handles ed_PrMargem_ST.GotFocus
        ComFocus(Me, ed_PrMargem_ST, "Percentual Margem Situação Tributária.", 0)

    End Sub

    Private Sub ed_PrMargem_ST_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_PrMargem_ST.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub ed_PrMargem_ST_LostFocus(sender As Object, e As EventArgs) Handles ed_PrMargem_ST.LostFocus
        SemFocus(Me, ed_PrMargem_ST, 1)
    End Sub

    ''' <summary>
    ''' An unchanged value does nothing; otherwise the fields are formatted first and the ST unit
    ''' value is recalculated second, so the recalculation reads formatted text.
    ''' </summary>
    Private Sub ed_PrMargem_ST_Validating(sender As Object, e As CancelEventArgs) Handles ed_PrMargem_ST.Validating
        Try
            If ed_PrMargem_ST.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
            AtualizarValorUnitarioSt()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Handlers for the ST ICMS rate field. They are named txt_AliquotaICMS_ST but are attached to
    ''' ed_AliquotaICMS_ST.
    ''' </summary>
    Private Sub txt_AliquotaICMS_ST_GotFocus(sender As Object, e As EventArgs) Handles ed_AliquotaICMS_ST.GotFocus
        ComFocus(Me, ed_AliquotaICMS_ST, "Aliquota de ICMS ST.", 0)

    End Sub

    Private Sub txt_AliquotaICMS_ST_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_AliquotaICMS_ST.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AliquotaICMS_ST_LostFocus(sender As Object, e As EventArgs) Handles ed_AliquotaICMS_ST.LostFocus
        SemFocus(Me, ed_AliquotaICMS_ST, 1)
    End Sub

    ''' <summary>
    ''' Uses the same skip-then-format-then-recalculate order as the ST margin field.
    ''' </summary>
    Private Sub txt_AliquotaICMS_ST_Validating(sender As Object, e As CancelEventArgs) Handles ed_AliquotaICMS_ST.Validating
        Try
            If ed_AliquotaICMS_ST.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
            AtualizarValorUnitarioSt()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' The serial-number detail opens only for a loaded item; it is called with 1 where the
    ''' technical-information detail uses 0.
    ''' </summary>
    Private Sub btn_Serie_Click(sender As Object, e As EventArgs) Handles btn_Serie.Click

        If IsNumeric(lbl_ID.Text) Then

            Centra_Detalhamento(frm_Pedidos_Itens_Numero_Serie, 1)

        End If

    End Sub

    ''' <summary>
    ''' Loads customer data only when its tab is clicked; dispatch compares the tab caption text, so
    ''' renaming a tab silently disables its loading.
    ''' </summary>
    Private Sub tab_Principal_Click(sender As Object, e As EventArgs) Handles tab_Principal.Click
        Try

            Select Case tab_Principal.SelectedTab.Text
                Case "Últimas NF"
                    Carrega_Grid_Ultima_Venda(ed_Cliente.Text)

                Case "Últimos Pedidos do Cliente"
                    Pesquisar_Pedidos_Clientes()

                Case "Observações"
                    If IsNumeric(ed_Cliente.Text) Then
                        ' Comment and observation are read in two separate lookups on
                        ' TBL_ENTIDADES for the same entity.
                        ed_Comentarios.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, _
                                                                  "DS_COMENTARIO", "TBL_ENTIDADES", _
                                                                  "CD_ENTIDADE = " & CLng(ed_Cliente.Text), "", "")

                        ed_OBSCliente.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, _
                                                                  "DS_OBS", "TBL_ENTIDADES", _
                                                                  "CD_ENTIDADE = " & CLng(ed_Cliente.Text), "", "")
                    Else
                        ' Without a numeric customer code, both boxes are cleared so data from a
                        ' previous customer is not left on screen.
                        ed_Comentarios.Text = ""
                        ed_OBSCliente.Text = ""
                    End If

                Case "Contas Receber"
                    Contas_AReceber(ed_Cliente.Text)

                Case "Limite Crédito"
                    Carrega_Grid_Limite_Credito(ed_Cliente.Text)

                    If IsNumeric(ed_Cliente.Text) Then
                        ' The credit limit is read from SEL_ENTIDADES, while the balance below is
                        ' computed from TBL_ANALISE_CREDITO.
                        ed_VlLimite_Credito.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, _
                                                                      "VL_LIMITE", "SEL_ENTIDADES", _
                                                                      "CD_ENTIDADE = " & CLng(ed_Cliente.Text), "", "")

                        Dim Rst_Busca As New ADODB.Recordset
                        Dim Qry_Busca As String
                        With Rst_Busca
                            .ActiveConnection = CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With

                        ' Balance = sum of credits − sum of debits + limit, e.g. 300 − 500 + 1000
                        ' = 800; the LEFT JOIN and ISNULL still give a row, with sums of 0, for a
                        ' customer with no credit movements.
                        Qry_Busca = "SELECT dbo.TBL_ANALISE_CREDITO.CD_ENTIDADE, " &
                                           "ISNULL(SUM(dbo.TBL_ENTIDADES_LIMITE_CREDITO.VL_CREDITO), 0) AS VL_CREDITO, " &
                                           "ISNULL(SUM(dbo.TBL_ENTIDADES_LIMITE_CREDITO.VL_DEBITO), 0) AS VL_DEBITO, " &
                                           "ISNULL(SUM(dbo.TBL_ENTIDADES_LIMITE_CREDITO.VL_CREDITO), 0) - " &
                                           "ISNULL(SUM(dbo.TBL_ENTIDADES_LIMITE_CREDITO.VL_DEBITO), 0) + " &
                                           "dbo.TBL_ANALISE_CREDITO.VL_LIMITE AS VL_SALDO, " &
                                           "dbo.TBL_ANALISE_CREDITO.VL_LIMITE " &
                                      "FROM dbo.TBL_ANALISE_CREDITO LEFT OUTER JOIN dbo.TBL_ENTIDADES_LIMITE_CREDITO " &
                                        "ON dbo.TBL_ANALISE_CREDITO.CD_ENTIDADE = dbo.TBL_ENTIDADES_LIMITE_CREDITO.CD_ENTIDADE " &
                                           "GROUP BY dbo.TBL_ANALISE_CREDITO.CD_ENTIDADE, " &
                                           "dbo.TBL_ANALISE_CREDITO.VL_LIMITE " &
                                     "HAVING (dbo.TBL_ANALISE_CREDITO.CD_ENTIDADE = " & CLng(ed_Cliente.Text) & ")"

                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Busca, Qry_Busca)
                        Qry_Busca = String.Empty

                        If Rst_Busca.RecordCount > 0 Then
                            ed_VlSaldo_Limite_Credito.Text = Rst_Busca.Fields("VL_SALDO").Value
                        Else
                            ' A customer with no credit-analysis row shows a balance of "0,00",
                            ' written with a comma decimal separator.
                            ed_VlSaldo_Limite_Credito.Text = "0,00"
                        End If

                        Rst_Busca.Close()
                        Rst_Busca = Nothing

                    Else
                        ' Without a numeric customer code, both the limit and the balance are
                        ' reset to "0,00".
                        ed_VlLimite_Credito.Text = "0,00"
                        ed_VlSaldo_Limite_Credito.Text = "0,00"
                    End If

            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Handlers for the ST base-reduction percentage; keys are filtered by NumerosD against the
    ''' current text.
    ''' </summary>
    Private Sub txt_PrReducaoST_GotFocus(sender As Object, e As EventArgs) Handles txt_PrReducaoST.GotFocus
        ComFocus(Me, txt_PrReducaoST, "Percentual de Redução da Base de Calculo do ICMS ST.", 0)

    End Sub

    Private Sub txt_PrReducaoST_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrReducaoST.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrReducaoST_LostFocus(sender As Object, e As EventArgs) Handles txt_PrReducaoST.LostFocus
        SemFocus(Me, txt_PrReducaoST, 1)
    End Sub

    ''' <summary>
    ''' Follows the same rule as the other ST fields: an unchanged text is skipped, otherwise the
    ''' fields are formatted and then the ST unit value is recalculated.
    ''' </summary>
    Private Sub txt_PrReducaoST_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrReducaoST.Validating
        Try
            If txt_PrReducaoST.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

            AtualizarValorUnitarioSt()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
