' Handles input on an order-item form for its discount, salesperson, delivery date, packaging
' type, tax-rate and note fields. The discount-value and discount-percentage Validating handlers
' mirror each other: each one derives the other field from ed_VlTotal. When X_Usa_Restricao is
' False, they also route through the payment-method validation and a discount-range check, sharing
' flags with the percentage KeyPress handler. Salesperson and packaging codes are looked up
' through client-side ADODB recordsets on ConexaoBd.CnBanco, which fill the description labels
' and, for the salesperson, the commission and warehouse. The ICMS, reduction and IPI fields
' reformat the form and then recompute through AtualizarValorUnitarioSt.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Derives the discount percentage from the typed discount value. If the field holds
    ''' Variaveis.txt_DescCampo, nothing runs. Promotional items and values above the total zero
    ''' both fields. Otherwise the restriction flag decides whether the payment-method validation
    ''' and range check run; the percentage is recomputed at the end either way.
    ''' </summary>
    Private Sub txt_VlDesconto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto.Validating

        Try

            ' Leaves the credit flag, percentage and error markers untouched while the field still
            ' holds Variaveis.txt_DescCampo.
            If txt_VlDesconto.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Formatting runs before the CDbl conversions, so the comparisons below read the texts
            ' as Formata_Campos leaves them.
            Formata_Campos()

            ' Any new discount value clears the form's X_Autorizou_Credito. The shared
            ' Variaveis.X_Autorizou_Credito is cleared later, and only on the unrestricted path.
            X_Autorizou_Credito = False

            ' Promotional products cannot carry a discount. Both fields are forced to 0 and
            ' reformatted, and the handler returns without setting e.Cancel.
            If X_Produto_Promocao = True Then
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                Formata_Campos()
                Exit Sub
            End If

            ' Example: with a total of 200, a value of 250 shows the message, zeroes both fields
            ' and refocuses this box. e.Cancel is not set here.
            If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal.Text) Then
                MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Focus()
                Formata_Campos()
                Exit Sub
            End If

            ' Reset before the payment-method validation. The range check at the end of the
            ' unrestricted branch runs only if the flag is still False after that validation.
            X_Verifica_Configuracao = False

            ' With X_Usa_Restricao True, the payment-method validation, cascade reset and range
            ' check are all skipped, and only the percentage is recomputed below.
            If X_Usa_Restricao = False Then

                ' X_Editou is set by a key press in the percentage box. Once it is set, the
                ' special-condition exemption is never considered and the payment-method
                ' validation always runs.
                If X_Editou = False Then

                    ' The exemption applies only when
                    ' X_Permitir_Desconto_Condicao_Especial_Superior_Usuario is True. An empty
                    ' special-discount label also falls through to the normal validation.
                    If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario = True Then
                        If Trim(lbl_Desconto_especial.Text) <> "" Then
                            ' The payment-method validation is skipped only when the special
                            ' discount is above zero and the percentage of the new amount does not
                            ' exceed it.
                            If lbl_Desconto_especial.Text > 0 And If(CDbl(ed_VlTotal.Text) = 0, 0.0, CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotal.Text) * 100) <= CDbl(lbl_Desconto_especial.Text) Then
                                'Nao faz nada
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

                ' Example: a value of 15 on a total of 300 gives 15 / 300 * 100 = 5. A zero total
                ' yields 0 instead of dividing by zero.
                txt_PrDesconto.Text = If(CDbl(ed_VlTotal.Text) = 0, 0.0, CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotal.Text) * 100)

                ' An empty cascade label tells the percentage handler to recompute the value from
                ' the percentage. Clearing it marks this discount as a single direct value.
                lbl_PrDesconto_Cascata.Text = ""

                Formata_Campos()

                Variaveis.X_Autorizou_Credito = False

                'Atualizado 09/08/2011 Controle de desconto por faixa de valor
                If X_Verifica_Configuracao = False Then
                    ' The percentage handler calls the same range check with the two Boolean
                    ' arguments swapped: (True, False) there, (False, True) here.
                    Get_Verifica_Percentual_Desconto_FrPagto(False, True)
                End If

            End If

            ' Recomputed outside the restriction branch so restricted users also get a matching
            ' percentage, even if the range check changed txt_VlDesconto.
            txt_PrDesconto.Text = If(CDbl(ed_VlTotal.Text) = 0, 0.0, CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotal.Text) * 100)

            Formata_Campos()
            ' Called without a message for both discount fields, the same form used after
            ' successful lookups elsewhere in this class.
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto)
            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto)

            Formata_Campos()

        Catch ex As Exception
            ' Exceptions are not rethrown. Trata_Erros receives the message plus the handler name
            ' taken from reflection, together with the form name.
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' ComFocus gets the hint text for the focused box; the matching LostFocus handler calls
    ''' SemFocus.
    ''' </summary>
    Private Sub txt_PrDesconto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto.GotFocus
        Call ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.")
    End Sub

    Private Sub txt_PrDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto.KeyPress

        ' Any key typed here clears the cascade marker, so the Validating handler recomputes the
        ' value from the typed percentage.
        lbl_PrDesconto_Cascata.Text = ""

        'Se o teclar foi + abre o form de Desconto por + F
        If e.KeyChar = "+" Then
            ' frm_Chamou records this form as the caller before the cascade-discount form opens.
            frm_Chamou = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Pedidos_Desconto_Cascata)
        End If

        ' When automatic discount calculation is on and the automatic percentage label is above
        ' zero, the key is marked handled and does not reach the box.
        If X_Calcula_Desconto = True Then
            If lbl_PrDesconto_Automatico.Text > 0 Then e.Handled = True
        End If

        ' Funcoes.NumerosD receives both the key code and the active control's current text. The
        ' returned code replaces the typed character.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

        ' Set even when the key was suppressed above. Both discount Validating handlers then skip
        ' the special-condition exemption.
        X_Editou = True

    End Sub

    Private Sub txt_PrDesconto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto.LostFocus
        Call SemFocus(Me, txt_PrDesconto)
    End Sub

    ''' <summary>
    ''' Mirror of the value handler. Percentages above 100 are rejected, and the discount value is
    ''' derived from the percentage unless a cascade discount is recorded in lbl_PrDesconto_Cascata.
    ''' </summary>
    Private Sub txt_PrDesconto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating

        Try

            If txt_PrDesconto.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Clears the error marker before any checks, so an early exit for a promotional item
            ' leaves no stale error on the box.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto)

            Formata_Campos()

            If X_Produto_Promocao = True Then
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                Formata_Campos()
                Exit Sub
            End If

            ' The bound is 100 percent. Example: 120 shows the message and zeroes both fields;
            ' exactly 100 is accepted.
            If CDbl(txt_PrDesconto.Text) > 100 Then
                MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Focus()
                Formata_Campos()
                Exit Sub
            End If

            ' Reset so the range check below runs unless the payment-method validation sets it to
            ' True.
            X_Verifica_Configuracao = False

            If X_Usa_Restricao = False Then

                If X_Editou = False Then

                    If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario = True Then
                        If Trim(lbl_Desconto_especial.Text) <> "" Then
                            ' The exemption holds when the special discount is above zero and the
                            ' typed percentage does not exceed it. Example: a special label of 10
                            ' exempts 8, but 12 goes through validation.
                            If lbl_Desconto_especial.Text > 0 And CDbl(txt_PrDesconto.Text) <= CDbl(lbl_Desconto_especial.Text) Then
                                'Nao faz nada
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

                'Este trecho nao pode estar no Global pois o sistema nao ira Calcular o percentual informado pelo Usuario
                If Trim(lbl_PrDesconto_Cascata.Text) = "" Then
                    ' Example: a total of 400 at 12.5 percent gives 400 * 0.125 = 50. With a
                    ' cascade label present, the value is left as the cascade form set it.
                    txt_VlDesconto.Text = CDbl(ed_VlTotal.Text) * (CDbl(txt_PrDesconto.Text) / 100)
                End If

                Formata_Campos()

                'Atualizado 09/08/2011 Controle de desconto por faixa de valor
                If X_Verifica_Configuracao = False Then
                    ' Same range check as in the value handler, but with the argument pair
                    ' reversed.
                    Get_Verifica_Percentual_Desconto_FrPagto(True, False)
                End If

            End If

            If Trim(lbl_PrDesconto_Cascata.Text) = "" Then
                ' Repeated outside the restriction branch so restricted users also get the derived
                ' value.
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

    Private Sub txt_Vendedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.")
    End Sub

    Private Sub txt_Vendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor)
    End Sub

    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' Numeros filters the key code and returns the character to keep; the date and packaging
        ' boxes use the same filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown

        Try

            ' The search key held in Cd_Campo_Pesq opens the same salesperson search as the
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendedor_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the salesperson code. If found, it fills the name, may fill the commission, and
    ''' picks a warehouse; an unknown code cancels validation so focus stays. Empty or non-numeric
    ''' codes only show an error and do not cancel.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Vendedor.Validating
        ' Runs before the Try block and before the empty check, so the balance label and tooltip
        ' are configured for any text, including an empty one.
        ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)
        Try

            If txt_Vendedor.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.")
                Exit Sub
            End If

            If IsNumeric(txt_Vendedor.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                ' DoEvents lets the status-bar text paint before the blocking query runs.
                System.Windows.Forms.Application.DoEvents()

                Dim RS As New ADODB.Recordset
                Dim sSQL As String
                With RS
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side ADO cursor gives an accurate RecordCount, which the not-found
                    ' check below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' A null DS_FILIAIS_ACESSO admits the salesperson in every branch. Otherwise the
                ' branch code must equal the list or be a whole entry of it. For
                ' example, "1;3;5" matches branch 3 through "%;3;%".
                sSQL = "SELECT DS_ENTIDADE, PR_COMISSAO, CD_ALMOXARIFADO, DS_ALMOXARIFADO FROM DBO.SEL_VENDEDORES_PESQUISA_SIMPLIFICADA " & _
                            "WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1 AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & _
                            Codigo_Filial & "' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & _
                            ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')" & Funcoes.Get_Filtro_Entidade_Filial(Me)

                ' Abrir_RecordSet receives the handler and form names along with the recordset and
                ' SQL, and opens the query.
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RS, sSQL)

                sSQL = String.Empty

                If RS.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Registro com este Código.")
                    ' Cancelling keeps focus in the box until a valid code is entered.
                    e.Cancel = True
                Else

                    lbl_Vendedor.Text = RS.Fields("DS_ENTIDADE").Value

                    ' The client's commission is loaded first. The salesperson's own rate then
                    ' fills the field only if it is numeric and not positive. Example: 0 with a
                    ' salesperson rate of 3 becomes 3, while 2 stays 2.
                    Get_Comissao_Cliente()

                    If IsNumeric(txt_PrComissao.Text) Then
                        If txt_PrComissao.Text <= 0 Then
                            If CDbl(RS.Fields("PR_COMISSAO").Value) > 0 Then
                                txt_PrComissao.Text = RS.Fields("PR_COMISSAO").Value
                            End If
                        End If
                    End If

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor)

                    ' The material code is the first eight characters of txt_Produto when it is
                    ' numeric, otherwise 0. Example: "1234567890" gives 12345678.
                    Dim almoxarifado As Integer = _almoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(Codigo_Material:=If(IsNumeric(txt_Produto.Text), CInt(txt_Produto.Text.Substring(0, Math.Min(8, txt_Produto.Text.Length))), 0),
                    Codigo_Vendedor:=CInt(txt_Vendedor.Text),
                    Codigo_Empresa:=Codigo_Empresa,
                    Codigo_Filial:=Codigo_Filial)

                    ' A positive warehouse from the repository wins, and its description is read
                    ' from TBL_MATERIAIS_ALMOXARIFADO. Otherwise the default warehouse is used,
                    ' but only when its code is numeric.
                    If (almoxarifado > 0) Then
                        txt_Almoxarifado.Text = almoxarifado
                        lbl_Almoxarifado.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = {almoxarifado}")
                    Else

                        If IsNumeric(Cod_Almoxarifado_Padrao) Then
                            txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                            lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                        End If

                    End If
                End If

                RS.Close()
                RS = Nothing

            Else

                ' A non-numeric code clears the name label and shows the required-field error.
                ' Validation is not cancelled.
                lbl_Vendedor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.")

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Vendedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Vendedor.Click

        Try

            ' frm_Nome records this form before the shared entity search opens with the
            ' salesperson title and the "frm_Vendedor" key.
            frm_Nome = Me.Name

            frm_PesqEntidades.Text = "Pesquisa Vendedores"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_DtEntrega_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEntrega.GotFocus
        Call ComFocus(Me, txt_DtEntrega, "Data de Entrega.")
    End Sub

    Private Sub txt_DtEntrega_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEntrega.LostFocus
        Call SemFocus(Me, txt_DtEntrega)
    End Sub

    Private Sub txt_DtEntrega_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEntrega_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEntrega.Validating

        Try

            ' An empty date is accepted. A non-empty one that Format_Data rejects cancels
            ' validation, so focus stays in the box.
            If Trim(txt_DtEntrega.Text) <> "" Then
                If Format_Data(txt_DtEntrega, txt_DtEntrega.Text) = False Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Detalhamento_Comissoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Comissoes.Click
        ' The commission detail opens only when lbl_ID holds a number, with frm_Chamou naming this
        ' form as the caller.
        If IsNumeric(lbl_ID.Text) Then

            frm_Chamou = Me.Name
            Centra_Detalhamento(frm_Pedidos_Itens_Comissao)

        End If
    End Sub

    Private Sub txt_Tipo_Embalagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Embalagem.GotFocus

        Call ComFocus(Me, txt_Tipo_Embalagem, "Código do Tipo de Embalagem.")

    End Sub

    Private Sub txt_Tipo_Embalagem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Embalagem.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tipo_Embalagem_Click(sender, e)
            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Tipo_Embalagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Embalagem.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Embalagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Embalagem.LostFocus
        Call SemFocus(Me, txt_Tipo_Embalagem)
    End Sub

    ''' <summary>
    ''' The packaging code is required. An empty code shows an error and clears the label; a numeric
    ''' code is looked up and cancels on no match; other text clears the label and the error marker.
    ''' </summary>
    Private Sub txt_Tipo_Embalagem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Embalagem.Validating

        Try

            If txt_Tipo_Embalagem.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, "Código do Tipo de Embalagem é Obrigatório.")
                lbl_Tipo_Embalagem.Text = ""
                Exit Sub
            End If

            ' Checked after the empty test, so an empty field is still flagged before the
            ' Variaveis.txt_DescCampo comparison.
            If txt_Tipo_Embalagem.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Tipo_Embalagem.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Embalagem."
                System.Windows.Forms.Application.DoEvents()

                Dim RS1 As New ADODB.Recordset
                Dim sSQL As String

                With RS1
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    sSQL = "SELECT DS_TIPO_EMBALAGEM FROM DBO.SEL_TIPO_EMBALAGEM WHERE CD_TIPO_EMBALAGEM = " & txt_Tipo_Embalagem.Text

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RS1, sSQL)
                    sSQL = String.Empty

                    ' RecordCount is reliable here because of the client-side cursor set above.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, "Nenhum Registro Encontrado com este Código.")
                        e.Cancel = True
                    Else
                        lbl_Tipo_Embalagem.Text = .Fields("DS_TIPO_EMBALAGEM").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem)
                    End If

                    .Close()
                    RS1 = Nothing
                End With

            Else

                lbl_Tipo_Embalagem.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Tipo_Embalagem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tipo_Embalagem.Click

        Try

            ' The "_Tipo_Embalagem" suffix on frm_Nome marks this lookup as the packaging search
            ' started from this form.
            frm_Nome = Me.Name & "_Tipo_Embalagem"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Embalagem")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Aliquota_ICMS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Aliquota_ICMS.GotFocus
        Call ComFocus(Me, txt_Aliquota_ICMS, "Aliquota de ICMS.")
    End Sub

    Private Sub txt_Aliquota_ICMS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Aliquota_ICMS.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Aliquota_ICMS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Aliquota_ICMS.LostFocus
        Call SemFocus(Me, txt_Aliquota_ICMS)
    End Sub

    ''' <summary>
    ''' The ICMS, reduction and IPI handlers share this pattern: skip on Variaveis.txt_DescCampo,
    ''' reformat, then recompute through AtualizarValorUnitarioSt.
    ''' </summary>
    Private Sub txt_Aliquota_ICMS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Aliquota_ICMS.Validating

        Try

            If txt_Aliquota_ICMS.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()

            AtualizarValorUnitarioSt()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_PrReducao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrReducao.GotFocus
        Call ComFocus(Me, txt_PrReducao, "Percentual de Redução da Base de Calculo do ICMS.")
    End Sub

    Private Sub txt_PrReducao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrReducao.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrReducao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrReducao.LostFocus
        Call SemFocus(Me, txt_PrReducao)
    End Sub

    Private Sub txt_PrReducao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrReducao.Validating

        Try

            If txt_PrReducao.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()

            AtualizarValorUnitarioSt()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_AliquotaIPI_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AliquotaIPI.GotFocus
        Call ComFocus(Me, txt_AliquotaIPI, "Aliquota de IPI.")
    End Sub

    Private Sub txt_AliquotaIPI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AliquotaIPI.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AliquotaIPI_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AliquotaIPI.LostFocus
        Call SemFocus(Me, txt_AliquotaIPI)
    End Sub

    Private Sub txt_AliquotaIPI_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaIPI.Validating

        Try

            If txt_AliquotaIPI.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()

            AtualizarValorUnitarioSt()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        ' The hint marks this note as additional product information for the NF-e.
        Call ComFocus(Me, txt_OBS, "Informações Adicionais do Produto. [NF-e]")
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS)
    End Sub
End Class
