' Event handlers for the freight, carrier, other-value, unit-price and quantity fields of this
' quote form. The freight and carrier Validating handlers look the typed code up through a
' parameterised ADODB command. They retry the open for as long as Get_DeadLock returns True, then
' show the description or flag the field through frm_Principal.ErrorProvider. Pressing Enter in
' the unit price or quantity field runs Formata_Campos and checks whether the saved quote already
' has a fiscal coupon or a printed document, and only then calls Gravar_Itens.
' Get_Valor_Minimo_Venda checks the net unit price against the allowed minimum and, when it is
' below, opens an authorisation form whose answer comes back through
' Variaveis.X_Autorizou_Credito.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lets the user open the freight lookup from the keyboard. The KeyEventArgs is passed on as
    ''' the click's EventArgs.
    ''' </summary>
    Private Sub txt_Frete_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Frete.KeyDown
        Try
            ' Only the key code held in Variaveis.Cd_Campo_Pesq opens the lookup; every other key
            ' is left to the text box.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Frete_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the typed freight code into its description in lbl_Frete. Cancelling validation
    ''' keeps focus in the field only when a numeric code has no matching row.
    ''' </summary>
    Private Sub txt_Frete_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Frete.Validating
        Try
            ' An empty code shows the required-field error but does not set e.Cancel, so the user
            ' can still leave the field.
            If txt_Frete.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Frete.Text = ""
            ElseIf txt_Frete.Text = Variaveis.txt_DescCampo Then

            ElseIf IsNumeric(txt_Frete.Text) = True Then
                ' The status text is set and DoEvents is called so the message paints before the
                ' query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                Application.DoEvents()
                Dim Sql As String
                Dim rsDados As New ADODB.Recordset
                Dim cmdDados As New ADODB.Command
                cmdDados.ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' zero-row test below relies on.
                rsDados.CursorLocation = CursorLocationEnum.adUseClient
                Sql = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = ?"
                cmdDados.CommandText = Sql
                cmdDados.CommandType = CommandTypeEnum.adCmdText
                ' The code is bound as a Unicode string parameter sized to the typed length rather
                ' than concatenated into the SQL, so the text cannot alter the statement.
                cmdDados.Parameters.Append(cmdDados.CreateParameter("CD_FRETE", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Len(txt_Frete.Text), txt_Frete.Text))
TENTAR_NOVAMENTE_01:
                Try
                    rsDados.Open(cmdDados, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly, -1)
                Catch ex As Exception
                    ' When Get_DeadLock returns True, execution jumps back to the label and the
                    ' same command is opened again, which can repeat any number of times.
                    If Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex.Message & vbNewLine & "Comando: " & Sql) Then
                        GoTo TENTAR_NOVAMENTE_01
                    End If
                End Try
                Sql = ""
                ' Zero rows means the code does not exist. The field is flagged and e.Cancel keeps
                ' focus in it.
                If rsDados.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Frete.Text = rsDados.Fields("DS_FRETE").Value
                    ' Passing an empty message clears any earlier error icon on the field.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                End If
                rsDados.Close()
                rsDados = Nothing
            Else
                ' Non-numeric text, such as letters, clears the description and shows the required
                ' error, without cancelling validation.
                lbl_Frete.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Frete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Frete.Click
        Try
            ' Tags the lookup request with the form name plus "_Frete" before frm_PesqPadrao is
            ' shown through Centra_Pesquisa.
            Variaveis.frm_Nome = Me.Name & "_Frete"
            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Transportador_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Transportador.GotFocus
        Call ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)
    End Sub

    Private Sub txt_Transportador_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Transportador.LostFocus
        Call SemFocus(Me, txt_Transportador, 1)
    End Sub

    Private Sub txt_Transportador_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador.KeyPress
        ' Each typed character is replaced by what Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Transportador_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Transportador_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the carrier code against TBL_ENTIDADES. Unlike freight, the field may be left
    ''' empty: IsNumeric("") is False, so empty text falls into the final Else and only clears the
    ''' label and error.
    ''' </summary>
    Private Sub txt_Transportador_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador.Validating
        Try
            If txt_Transportador.Text = Variaveis.txt_DescCampo Then

            ElseIf IsNumeric(txt_Transportador.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()
                Dim Sql As String
                Dim rsDados As New ADODB.Recordset
                Dim cmdDados As New ADODB.Command
                cmdDados.ActiveConnection = CnBanco
                rsDados.CursorLocation = CursorLocationEnum.adUseClient
                ' Only entities marked as carriers match. Whatever Get_Filtro_Entidade_Filial
                ' returns is appended directly after "= 1", so that text must carry its own
                ' leading space and conjunction or be empty.
                Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, X_ATIVO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ? AND X_Transportador = 1" & Get_Filtro_Entidade_Filial(Me)
                cmdDados.CommandText = Sql
                cmdDados.CommandType = CommandTypeEnum.adCmdText
                cmdDados.Parameters.Append(cmdDados.CreateParameter("CD_ENTIDADE", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Len(txt_Transportador.Text), txt_Transportador.Text))
TENTAR_NOVAMENTE_01:
                Try
                    rsDados.Open(cmdDados, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly, -1)
                Catch ex As Exception
                    If Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex.Message & vbNewLine & "Comando: " & Sql) Then
                        GoTo TENTAR_NOVAMENTE_01
                    End If
                End Try
                Sql = ""
                ' With no matching carrier, the handler cancels, refocuses and closes the
                ' recordset before exiting, so the later Close is not reached twice.
                If rsDados.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Transportador com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                    txt_Transportador.Focus()
                    rsDados.Close()
                    Exit Sub
                Else
                    ' A carrier that exists but has X_ATIVO false is rejected the same way as a
                    ' missing one.
                    If rsDados.Fields("X_ATIVO").Value = False Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Transportador não está ativo", ErrorIconAlignment.MiddleLeft)
                        txt_Transportador.Focus()
                        e.Cancel = True
                        rsDados.Close()
                        Exit Sub
                    Else
                        lbl_Transportador.Text = rsDados.Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
                rsDados.Close()
                rsDados = Nothing
            Else
                lbl_Transportador.Text = ""
                ' Non-numeric or empty text clears both the description and any error, so no
                ' carrier is selected.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frm_PesqEntidades with "frm_Transportador" as its argument, tagging the request with
    ''' the form name plus "_Transportador".
    ''' </summary>
    Private Sub btn_Transportador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Transportador.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Transportador"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Tratamento dos Digitos"

    ''' <summary>
    ''' Whether the key is swallowed depends on Verifica_Itens. The character is still mapped
    ''' through NumerosD, which also receives the active control's current text.
    ''' </summary>
    Private Sub txt_VlOutras_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlOutras.KeyPress
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlOutras_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlOutras.LostFocus
        Call SemFocus(Me, txt_VlOutras, 1)
    End Sub

    ''' <summary>
    ''' Formata_Campos runs only when the text differs from Variaveis.txt_DescCampo.
    ''' </summary>
    Private Sub txt_VlOutras_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlOutras.Validating
        Try
            If txt_VlOutras.Text = Variaveis.txt_DescCampo Then

            Else
                Call Formata_Campos()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlUnitario_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlUnitario.GotFocus
        Call ComFocus(Me, txt_VlUnitario, "Valor Unitário.", 0)
    End Sub

    ''' <summary>
    ''' Enter here saves the current item. Each guard below returns without doing anything, for any
    ''' key, while X_Permitir_Desconto_Item is on and one of the extra item fields is visible or
    ''' enabled.
    ''' </summary>
    Private Sub txt_VlUnitario_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_VlUnitario.KeyDown
        ' When both custom-cost entry and item discount are enabled, this handler never acts.
        If X_Utiliza_Custo_Digitado AndAlso X_Permitir_Desconto_Item Then Exit Sub
        If txt_Motivo_VlUnitario.Visible = True AndAlso X_Permitir_Desconto_Item = True Then Exit Sub
        If txt_VlDesconto_Item.Visible = True AndAlso X_Permitir_Desconto_Item = True Then Exit Sub
        If txt_PrDesconto_Item.Visible = True AndAlso X_Permitir_Desconto_Item = True Then Exit Sub
        If txt_Tipo_Embalagem.Enabled = True AndAlso X_Permitir_Desconto_Item = True Then Exit Sub
        If txt_VlCusto.Visible = True AndAlso X_Permitir_Desconto_Item = True Then Exit Sub
        If txt_PrComissao.Visible = True AndAlso txt_PrComissao.Enabled = True AndAlso X_Permitir_Desconto_Item = True Then Exit Sub
        ' Only Enter continues. The loading indicator started below is ended on every exit path,
        ' including the error handler.
        If e.KeyCode = Keys.Enter Then
            Try
                Call Formata_Campos()
                Call Loading_Inicia(False)
                ' A numeric lbl_Cod means the quote is already saved. TBL_PDV is then searched for
                ' a coupon number tied to that code through CD_DAV.
                If IsNumeric(lbl_Cod.Text) Then
                    Dim Db As String = ""
                    Db = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")
                    ' A numeric coupon number blocks editing. The quote is reloaded through
                    ' Localizar from Variaveis.Codigo_Pesquisado, discarding the typed change, and
                    ' the save is skipped.
                    If IsNumeric(Db) Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbCrLf & "Cupom Fiscal Nr.: " & Db, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If IsNumeric(lbl_Cod.Text) Then
                            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                            Call Localizar()
                        End If
                        Call Loading_Fim(False)
                        Exit Sub
                    ElseIf X_PDV And Variaveis.X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then
                        frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."
                        Application.DoEvents()
                        ' If either check returns True for this quote code, the loading indicator
                        ' is ended and the item is not saved.
                        If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) Then Call Loading_Fim(False) : Exit Sub
                        If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) Then Call Loading_Fim(False) : Exit Sub
                    End If
                End If
                ' Reached when the quote has no code yet, or has passed every coupon and print
                ' check.
                Gravar_Itens(0, False)
                Call Loading_Fim(False)
            Catch ex As Exception
                Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
                Call Loading_Fim(False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Keystrokes are suppressed until a numeric product code exists. The character is still mapped
    ''' through NumerosD.
    ''' </summary>
    Private Sub txt_VlUnitario_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnitario.KeyPress
        If IsNumeric(txt_Produto.Text) = False Then
            e.Handled = True
        End If
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlUnitario.LostFocus
        Call SemFocus(Me, txt_VlUnitario, 1)
    End Sub

    ''' <summary>
    ''' Called for its effect of writing ed_VlTotal. An empty product code is passed as 0, together
    ''' with MetroQuadradoCalculado, the quantity and the unit price.
    ''' </summary>
    Private Function ValidaCalcularValorTotalMetragem()
        ed_VlTotal.Text = CalcularValorTotalMetragem(If(txt_Produto.Text = "", 0, txt_Produto.Text), MetroQuadradoCalculado, txt_NrQuantidade.Text, txt_VlUnitario.Text)
    End Function

    Private Sub txt_VlUnitario_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnitario.Validating
        Try
            ' Nothing is recalculated when the stored text is non-numeric or when the price is
            ' numerically unchanged, for example "10" and "10,00".
            If IsNumeric(Variaveis.txt_DescCampo) = False Then

            ElseIf CDbl(txt_VlUnitario.Text) = CDbl(Variaveis.txt_DescCampo) Then

            Else
                Call Formata_Campos()
                ValidaCalcularValorTotalMetragem()
                ' The authorisation flag is reset before Get_Valor_Minimo_Venda, so an earlier
                ' approval cannot carry over to the new price.
                Variaveis.X_Autorizou_Credito = False
                If txt_VlUnitario.Text > 0 Then
                    ' The item discount is recomputed from the percentage: unit 10.00, quantity 3
                    ' and 5% give 10 × 3 × (5 / 100) = 1.50.
                    txt_VlDesconto_Item.Text = txt_VlUnitario.Text * txt_NrQuantidade.Text * (txt_PrDesconto_Item.Text / 100)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                End If
                If IsNumeric(txt_Tabela_Preco.Text) = True Then
                    lbl_Tabela_Preco.Text = txt_Tabela_Preco.Text
                End If
                ' The minimum-price check runs after the discount is updated, because it may
                ' subtract that discount from the unit price.
                Call Get_Valor_Minimo_Venda()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when there is no numeric product or the price passes the minimum check. It also
    ''' returns True when a below-minimum price has both an authorisation and a non-empty reason;
    ''' otherwise it returns False. An exception leaves the default False.
    ''' </summary>
    Private Function Get_Valor_Minimo_Venda() As Boolean
        Try
            Call Formata_Campos()
            If IsNumeric(txt_Produto.Text) = False Then
                Get_Valor_Minimo_Venda = True
                Exit Function
            End If
            ' The price is kept in a String variable. When discount validation is on, the per-unit
            ' discount is subtracted: unit 10, discount 1.50 over quantity 3 gives 10 − 0.5 = 9.5
            ' for the check.
            Dim strValor As String = CDbl(txt_VlUnitario.Text)
            If X_Validar_Desconto_Vl_Minimo_Venda Then strValor -= (txt_VlDesconto_Item.Text / txt_NrQuantidade.Text)
            If Verifica_Valor_Minimo(txt_Produto.Text, CDbl(strValor),
                                     lbl_Tabela_Preco.Text, txt_Carteira.Text, txt_FrPagto.Text,
                                     X_Produto_Condicao_Especial, Vl_Unitario_Condicao_Especial, True) = False Then
                ' The caller tag lets frm_Autoriza_Credito be opened for this purpose. Its answer
                ' is read back from Variaveis.X_Autorizou_Credito once
                ' Centra_Pesquisa_Sem_Maximizar returns.
                Variaveis.frm_Chamou = Me.Name & "_Valor_Minimo_Venda"
                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                If Variaveis.X_Autorizou_Credito = False Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "Valor de Venda Informado Menor que o Minimo Permitido.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The reason field is shown even when authorisation was granted, because a reason
                ' is always required for a below-minimum price.
                txt_Motivo_VlUnitario.Visible = True
                lab_Motivo_VlUnitario.Visible = True
                If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Informe o Motivo do Valor ser Abaixo do Mínimo Permitido.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                End If
                If txt_Motivo_VlUnitario.Visible = True Then
                    txt_Motivo_VlUnitario.Focus()
                End If
                ' Either a refused authorisation or a blank reason returns False and leaves the
                ' authorisation flag untouched.
                If Variaveis.X_Autorizou_Credito = False Or Trim(txt_Motivo_VlUnitario.Text) = "" Then
                    Get_Valor_Minimo_Venda = False
                    Exit Function
                End If
            Else
                ' For a price at or above the minimum, the reason is cleared and hidden so it is
                ' not kept with the item, and both error icons are cleared.
                txt_Motivo_VlUnitario.Text = ""
                txt_Motivo_VlUnitario.Visible = False
                lab_Motivo_VlUnitario.Visible = False
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If
            ' The flag is cleared after a passing check so the next price starts unauthorised.
            Variaveis.X_Autorizou_Credito = False
            Get_Valor_Minimo_Venda = True
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    Private Sub txt_NrQuantidade_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.GotFocus
        Call ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_NrQuantidade.KeyDown
        Try
            ' A product field that still shows an error with its text unchanged sends focus back
            ' to the product before anything else happens.
            If frm_Principal.ErrorProvider.GetError(txt_Produto) <> "" Then
                If txt_Produto.Text = Variaveis.txt_DescCampo Then
                    txt_Produto.Focus()
                    Exit Sub
                End If
            End If
            ' Enter saves the item only when none of the price, discount, packaging, reason, cost
            ' or commission fields is waiting for input. Each of those conditions returns without
            ' saving.
            If e.KeyCode = Keys.Return Then
                Call Formata_Campos()
                If txt_VlUnitario.Enabled = True Then Exit Sub
                If txt_VlDesconto_Item.Enabled = True Then Exit Sub
                If txt_Tipo_Embalagem.Enabled = True Then Exit Sub
                If txt_Motivo_VlUnitario.Visible = True Then Exit Sub
                If txt_VlCusto.Visible = True Then Exit Sub
                If txt_PrComissao.Visible = True And txt_PrComissao.Enabled = True Then Exit Sub
                Call Loading_Inicia(False)
                ' The fiscal-coupon and printed-document checks are the same ones the unit-price
                ' Enter path runs before saving.
                If IsNumeric(lbl_Cod.Text) Then
                    Dim Db As String = ""
                    Db = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")
                    If IsNumeric(Db) Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbCrLf & "Cupom Fiscal Nr.: " & Db, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If IsNumeric(lbl_Cod.Text) Then
                            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                            Call Localizar()
                        End If
                        Call Loading_Fim(False)
                        Exit Sub
                    ElseIf X_PDV And Variaveis.X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then
                        frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."
                        Application.DoEvents()
                        If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) Then Call Loading_Fim(False) : Exit Sub
                        If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) Then Call Loading_Fim(False) : Exit Sub
                    End If
                End If
                Gravar_Itens(0, False)
                Call Loading_Fim(False)
            End If
        Catch ex As Exception
            ' The loading indicator is ended before the error is reported, so the form does not
            ' stay in the loading state.
            Call Loading_Fim(False)
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Keystrokes are suppressed while the product code is not numeric.
    ''' </summary>
    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        If IsNumeric(txt_Produto.Text) = False Then
            e.Handled = True
        End If
        ' Products flagged with X_Unidade_Inteira use Numeros with the character code alone.
        ' Others use NumerosD, which also receives the current text.
        If X_Unidade_Inteira = False Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.LostFocus
        Call SemFocus(Me, txt_NrQuantidade, 1)
    End Sub

#End Region

End Class
