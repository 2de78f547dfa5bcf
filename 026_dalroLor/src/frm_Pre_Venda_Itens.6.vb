' Handles the item grid, the user and branch settings, and discount entry on a pre-sale items
' form. A discount can be typed as a value or as a percentage. Each Validating handler derives the
' other field from ed_VlTotal and checks the typed figure against the cap for the payment method
' entered on frm_Pre_Venda. It then calls Get_Verifica_Percentual_Desconto_FrPagto to check the
' derived figure against that method's other cap. When a cap is exceeded, frm_Autoriza_Credito is
' opened, and the shared X_Autorizou_Credito flag decides whether the discount stays or both
' fields are reset to zero. Shared variables such as txt_DescCampo, frm_Chamou, frm_Nome and
' Codigo_Pesquisado carry state, so they are set before the forms or handlers that read them are
' called.
Partial Public Class frm_Pre_Venda_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid row index and first visible row saved by the double-click handler, so the grid's view
    ''' can be restored after Localizar runs.
    ''' </summary>
    Private Linha_Atual As Integer
    Private iTopRow As Integer
    ''' <summary>
    ''' Decimal places read from the branch settings; zero or a non-numeric database value leaves
    ''' the grid's default column formats in place.
    ''' </summary>
    Private Numero_Casas_Decimais_Quantidade As Integer
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    ''' <summary>
    ''' Read from the user's record in TBL_USUARIOS by Carrega_Configuracoes_Usuario.
    ''' </summary>
    Private X_Altera_Valor_Pre_Venda As Boolean

    ''' <summary>
    ''' Loads the double-clicked item through Localizar, then puts the grid back where the user left
    ''' it.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            With Me.dgv_Detalhamento
                ' The scroll position is captured before Localizar runs, so the same rows stay in
                ' view afterwards.
                Me.iTopRow = .FirstDisplayedScrollingRowIndex
                ' Guards CurrentRow, which has no row to read when the grid is empty.
                If Me.dgv_Detalhamento.RowCount > 0 Then
                    Codigo_Pesquisado = Me.dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
                    Linha_Atual = Me.dgv_Detalhamento.CurrentRow.Index
                    Call Localizar()
                    ' Restores the saved first visible row, then selects the first cell of the row
                    ' that was clicked, located by its saved index.
                    .FirstDisplayedScrollingRowIndex = Me.iTopRow
                    Me.dgv_Detalhamento.Rows(Me.Linha_Atual).Cells(0).Selected = True
                End If
            End With
        Catch ex As Exception
            ' Errors are passed to Trata_Erros together with the handler's name, taken by
            ' reflection; the same pattern is used in every handler in this class.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the current user's permission to change the pre-sale value and the user's maximum
    ''' discount on outgoing sales, filtered by Codigo_Usuario.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()
        Dim Conf_Usuario As New ADODB.Recordset
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            System.Windows.Forms.Application.DoEvents()
            Dim sSql As String
            With Conf_Usuario
                .ActiveConnection = CnBanco
                ' 3 is the client-side cursor location, so the whole result is fetched to the
                ' client.
                .CursorLocation = 3 'ADODB.CursorLocationEnum.adUseClientBatch

                sSql = "SELECT X_ALTERA_VALOR_PRE_VENDA, PR_MAXIMO_DESCONTO_SAIDAS FROM DBO.TBL_USUARIOS " & _
                       "WHERE CD_CODUSUARIO = " & Codigo_Usuario
                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Conf_Usuario, sSql)
                sSql = String.Empty

                ' Reads the first returned row; if Codigo_Usuario matches no user, reading the
                ' fields raises an error, which is caught below and reported.
                Me.X_Altera_Valor_Pre_Venda = .Fields("X_ALTERA_VALOR_PRE_VENDA").Value
                Me.Pr_Maximo_Desconto_Usuario = .Fields("PR_MAXIMO_DESCONTO_SAIDAS").Value
                .Close()
            End With
        Catch ex As Exception
            ' Closes the recordset on failure, because the Close inside the With block is skipped
            ' when an exception occurs.
            Fechar_Recordset(Conf_Usuario)
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the branch's decimal places for quantities and unit prices, for the current
    ''' Codigo_Filial and Codigo_Empresa, and applies them to the grid's display format.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações da Filial."
            System.Windows.Forms.Application.DoEvents()
            Dim Conf_Filial As New ADODB.Recordset
            Dim sSql As String
            With Conf_Filial
                .ActiveConnection = CnBanco
                .CursorLocation = 3 'ADODB.CursorLocationEnum.adUseClientBatch

                sSql = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                       "WHERE CD_FILIAL = " & Codigo_Filial & " AND " & _
                       "CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Conf_Filial, sSql)
                sSql = String.Empty

                ' IsNumeric guards against a null column, which would otherwise fail the
                ' conversion to Integer.
                If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                    Me.Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                End If
                If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                    Me.Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                End If

                If Me.Numero_Casas_Decimais_Quantidade > 0 Then
                    With Me.dgv_Detalhamento
                        ' Builds a .NET numeric format string; for example, 3 decimals gives "n3",
                        ' so 1234.5 shows as 1,234.500 with group separators.
                        .Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & CStr(Me.Numero_Casas_Decimais_Quantidade)
                    End With
                End If
                If Me.Numero_Casas_Decimais_Vl_Unitario > 0 Then
                    With Me.dgv_Detalhamento
                        .Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & CStr(Me.Numero_Casas_Decimais_Vl_Unitario)
                    End With
                End If
                .Close()
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the selected payment method's value and percentage caps. With no flags set, it
    ''' fills the percentage from the method's cap and derives the value. X_Verifica_Valor checks
    ''' the value field against the value cap. X_Verifica_Percentual checks the percentage field
    ''' against the percentage cap.
    ''' </summary>
    Private Sub Get_Verifica_Percentual_Desconto_FrPagto(Optional ByVal X_Verifica_Valor As Boolean = False, Optional ByVal X_Verifica_Percentual As Boolean = False)
        Dim Desconto_FrPagto As New ADODB.Recordset
        Try
            ' When the payment code on frm_Pre_Venda is not numeric, nothing is queried and the
            ' status text is left unchanged.
            If IsNumeric(frm_Pre_Venda.txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Desconto Forma de Pagamento."
                System.Windows.Forms.Application.DoEvents()
                Dim sSql As String = ""
                With Desconto_FrPagto
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3 'ADODB.CursorLocationEnum.adUseClientBatch
                    If .State = 1 Then .Close()

                    sSql = "SELECT VL_MAXIMO_DESCONTO, PR_MAXIMO_DESCONTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " & _
                           "WHERE CD_FORMA_PAGAMENTO = " & frm_Pre_Venda.txt_FrPagto.Text & " AND " & _
                           "(X_SOMENTE_VENDA = 1)"
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Desconto_FrPagto, sSql)
                    sSql = String.Empty

                    ' With a client-side cursor, RecordCount reflects the real row count. When
                    ' there is no row, the fields stay as they are and Formata_Campos is not
                    ' called.
                    If .RecordCount > 0 Then
                        If X_Verifica_Valor = False And X_Verifica_Percentual = False Then
                            Me.txt_PrDesconto.Text = .Fields("PR_MAXIMO_DESCONTO").Value
                            If CDbl(Me.txt_PrDesconto.Text) > 0 Then
                                ' Derives the value from the percentage; for example, a total of
                                ' 200 with a 5% cap gives 200 * (5 / 100) = 10.
                                Me.txt_VlDesconto.Text = CDbl(Me.ed_VlTotal.Text) * (CDbl(Me.txt_PrDesconto.Text) / 100)
                            Else
                                Me.txt_VlDesconto.Text = 0
                            End If
                        End If

                        ' Once credit has been authorized, both cap checks are skipped.
                        If X_Autorizou_Credito = False Then
                            If X_Verifica_Valor = True Then
                                ' A cap of zero means no limit, and the check is skipped.
                                If CDbl(.Fields("VL_MAXIMO_DESCONTO").Value) > 0 Then
                                    If CDbl(Me.txt_VlDesconto.Text) > CDbl(.Fields("VL_MAXIMO_DESCONTO").Value) Then
                                        MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf & _
                                               "Valor Máximo de Desconto Configurado: " & .Fields("VL_MAXIMO_DESCONTO").Value, _
                                               MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                        ' The caller tag carries the "_Desconto" suffix, which
                                        ' sets it apart from the plain form name used by the
                                        ' Validating handlers.
                                        frm_Chamou = Me.Name & "_Desconto"
                                        Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                        ' The flag is read again right after the authorization
                                        ' form is shown, so that form's outcome decides whether
                                        ' the discount is cleared or the error icon is removed.
                                        If X_Autorizou_Credito = False Then
                                            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlDesconto, _
                                                               "O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                            Me.txt_PrDesconto.Text = 0
                                            Me.txt_VlDesconto.Text = 0
                                            Me.txt_VlDesconto.Focus()
                                        Else
                                            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlDesconto, _
                                                               "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                        End If
                                    End If
                                End If
                            End If

                            ' Same flow as the value check, applied to the percentage field and
                            ' the PR_MAXIMO_DESCONTO cap.
                            If X_Verifica_Percentual = True Then
                                If CDbl(.Fields("PR_MAXIMO_DESCONTO").Value) > 0 Then
                                    If CDbl(Me.txt_PrDesconto.Text) > CDbl(.Fields("PR_MAXIMO_DESCONTO").Value) Then
                                        MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf & _
                                               "Percentual Máximo de Desconto Configurado: " & .Fields("PR_MAXIMO_DESCONTO").Value, _
                                               MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                        frm_Chamou = Me.Name & "_Desconto"
                                        Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                        If X_Autorizou_Credito = False Then
                                            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_PrDesconto, _
                                                               "O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                            Me.txt_PrDesconto.Text = 0
                                            Me.txt_VlDesconto.Text = 0
                                            Me.txt_PrDesconto.Focus()
                                        Else
                                            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_PrDesconto, _
                                                               "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        Call Formata_Campos()
                    End If
                    .Close()
                End With
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Fechar_Recordset(Desconto_FrPagto)
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The focus handlers pass the field's label text to ComFocus and the form to SemFocus on
    ''' leaving.
    ''' </summary>
    Private Sub txt_Motivo_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_Motivo_VlUnitario.GotFocus
        Call ComFocus(Me, Me.txt_Motivo_VlUnitario, "Motivo Valor Unitário Abaixo Valor Mínimo Permitido", 0)
    End Sub

    Private Sub txt_Motivo_VlUnitario_LostFocus(sender As Object, e As EventArgs) Handles txt_Motivo_VlUnitario.LostFocus
        Call SemFocus(Me, Me.txt_Motivo_VlUnitario, 1)
    End Sub

    ''' <summary>
    ''' Shows an error icon when the reason is blank but does not cancel validation, so focus can
    ''' still leave the field.
    ''' </summary>
    Private Sub txt_Motivo_VlUnitario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Motivo_VlUnitario.Validating
        ' Unchanged text (equal to txt_DescCampo) skips the check.
        If Me.txt_Motivo_VlUnitario.Text <> txt_DescCampo Then
            If Trim(Me.txt_Motivo_VlUnitario.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Motivo_VlUnitario, "Motivo Valor Unitário é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Motivo_VlUnitario, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.GotFocus
        Call ComFocus(Me, Me.txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub

    ''' <summary>
    ''' NumerosD receives the key code and the focused control's current text; the character it
    ''' returns replaces the one typed.
    ''' </summary>
    Private Sub txt_VlDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.LostFocus
        Call SemFocus(Me, Me.txt_VlDesconto, 1)
    End Sub

    ''' <summary>
    ''' Validates a discount typed as a value: rejects a value above the total, checks the payment
    ''' method's value cap, derives the percentage, then has the percentage checked against its own
    ''' cap.
    ''' </summary>
    Private Sub txt_VlDesconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto.Validating
        Try
            ' Unchanged text skips all recalculation and database lookups.
            If Me.txt_VlDesconto.Text = txt_DescCampo Then Exit Sub
            ' Formata_Campos runs before the comparisons, so the numeric conversions below read
            ' the formatted text.
            Call Formata_Campos()
            If Me.txt_VlDesconto.Text > 0 Then
                If CDbl(Me.txt_VlDesconto.Text) > CDbl(Me.ed_VlTotal.Text) Then
                    MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    ' Both fields are reset together, which keeps value and percentage consistent.
                    Me.txt_VlDesconto.Text = 0
                    Me.txt_PrDesconto.Text = 0
                    Me.txt_VlDesconto.Focus()
                    Call Formata_Campos()
                    Exit Sub
                Else
                    Dim X_Verifica_Percentual_Maximo_Valor As Boolean = False
                    Dim Percentual_Maximo_Desconto As String = ""
                    ' The variable holds VL_MAXIMO_DESCONTO, the value cap. Unlike the query in
                    ' Get_Verifica_Percentual_Desconto_FrPagto, this lookup has no X_SOMENTE_VENDA
                    ' filter.
                    Percentual_Maximo_Desconto = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "VL_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", _
                                                                    "CD_FORMA_PAGAMENTO = " & If(IsNumeric(frm_Pre_Venda.txt_FrPagto.Text), frm_Pre_Venda.txt_FrPagto.Text, "0"), "", "")
                    ' A missing or null result becomes 0, which turns the cap check off.
                    If Not IsNumeric(Percentual_Maximo_Desconto) Then Percentual_Maximo_Desconto = 0

                    If CDbl(Percentual_Maximo_Desconto) > 0 Then
                        If CDbl(Me.txt_VlDesconto.Text) > CDbl(Percentual_Maximo_Desconto) Then
                            MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf & _
                                   "Valor Máximo de Desconto Configurado: " & Percentual_Maximo_Desconto, _
                                   MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            ' Marks that the value cap was already enforced, so the follow-up
                            ' percentage check at the end is skipped and the user is not asked a
                            ' second time.
                            X_Verifica_Percentual_Maximo_Valor = True
                            frm_Chamou = Me.Name
                            Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                            If X_Autorizou_Credito = False Then
                                Me.txt_PrDesconto.Text = 0
                                Me.txt_VlDesconto.Text = 0
                                Me.txt_VlDesconto.Focus()
                                Call Formata_Campos()
                                Exit Sub
                            End If
                        End If
                    End If
                    ' Derives the percentage; for example, a value of 15 on a total of 300 gives
                    ' 15 / 300 * 100 = 5.
                    Me.txt_PrDesconto.Text = CDbl(Me.txt_VlDesconto.Text) / CDbl(Me.ed_VlTotal.Text) * 100
                    ' A manually entered value replaces any cascade discount, so its label is
                    ' cleared.
                    Me.lbl_PrDesconto_Cascata.Text = ""
                    ' Setting txt_DescCampo to the derived percentage makes
                    ' txt_PrDesconto_Validating treat that text as unchanged and exit early, so
                    ' the value is not recomputed from a rounded percentage.
                    txt_DescCampo = Me.txt_PrDesconto.Text
                    Call Formata_Campos()
                    If X_Verifica_Percentual_Maximo_Valor = False Then
                        ' Checks the derived percentage against the payment method's percentage
                        ' cap.
                        Call Get_Verifica_Percentual_Desconto_FrPagto(False, True)
                    End If
                End If
            Else
                ' A value of zero or less resets the percentage to zero.
                Me.txt_PrDesconto.Text = 0
                Call Formata_Campos()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.GotFocus
        Call ComFocus(Me, Me.txt_PrDesconto, "Percentual de Desconto.", 0)
    End Sub

    Private Sub txt_PrDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.LostFocus
        Call SemFocus(Me, Me.txt_PrDesconto, 1)
    End Sub

    ''' <summary>
    ''' Any key press clears the cascade label. "+" opens the cascade discount form and is then
    ''' passed through NumerosD like any other key.
    ''' </summary>
    Private Sub txt_PrDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrDesconto.KeyPress
        Me.lbl_PrDesconto_Cascata.Text = ""
        If e.KeyChar = "+" Then
            frm_Chamou = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Pedidos_Desconto_Cascata)
        End If
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Validates a discount typed as a percentage, the mirror of txt_VlDesconto_Validating: rejects
    ''' values above 100, checks the percentage cap, derives the value, and then checks the value
    ''' cap.
    ''' </summary>
    Private Sub txt_PrDesconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating
        Try
            If Me.txt_PrDesconto.Text = txt_DescCampo Then Exit Sub
            ' Clears any error icon left by an earlier failed check before the new entry is
            ' validated.
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_PrDesconto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Call Formata_Campos()

            Dim X_Verifica_Maximo_Desconto_Percentual As Boolean = False
            If Me.txt_PrDesconto.Text <> txt_DescCampo Then
                ' Above 100% the discount would exceed the total, so both fields are reset and
                ' focus returns to the percentage.
                If Me.txt_PrDesconto.Text > 100 Then
                    MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Me.txt_PrDesconto.Text = 0
                    Me.txt_VlDesconto.Text = 0
                    Me.txt_PrDesconto.Focus()
                    Call Formata_Campos()
                    Exit Sub
                Else
                    Dim Percentual_Maximo_Desconto As String = ""
                    Percentual_Maximo_Desconto = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "PR_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", _
                                                                    "CD_FORMA_PAGAMENTO = " & If(IsNumeric(frm_Pre_Venda.txt_FrPagto.Text), frm_Pre_Venda.txt_FrPagto.Text, "0"), "", "")
                    ' A missing or non-numeric cap becomes 0, which means no limit.
                    If Not IsNumeric(Percentual_Maximo_Desconto) Then Percentual_Maximo_Desconto = 0

                    If CDbl(Percentual_Maximo_Desconto) > 0 Then
                        If CDbl(Me.txt_PrDesconto.Text) > CDbl(Percentual_Maximo_Desconto) Then
                            MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf & _
                                   "Percentual Máximo de Desconto Configurado: " & Percentual_Maximo_Desconto, _
                                   MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            X_Verifica_Maximo_Desconto_Percentual = True
                            frm_Chamou = Me.Name
                            Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                            If X_Autorizou_Credito = False Then
                                Me.txt_PrDesconto.Text = 0
                                Me.txt_VlDesconto.Text = 0
                                Me.txt_PrDesconto.Focus()
                                Call Formata_Campos()
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If

            ' For example, a total of 250 at 8% gives a value of 250 * (8 / 100) = 20. Authorized
            ' or under-cap entries fall through to here.
            Me.txt_VlDesconto.Text = CDbl(Me.ed_VlTotal.Text) * (CDbl(Me.txt_PrDesconto.Text) / 100)
            Call Formata_Campos()
            If X_Verifica_Maximo_Desconto_Percentual = False Then
                ' Passes only X_Verifica_Valor, so the derived value is checked against the value
                ' cap.
                Call Get_Verifica_Percentual_Desconto_FrPagto(True)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only when lbl_ID holds a numeric id.
        If IsNumeric(Me.lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a unit price from a price table. If the price changed, the unit price
    ''' validation is run and the chosen table code is kept.
    ''' </summary>
    Private Sub btn_TabelaPreco_Click(sender As Object, e As EventArgs) Handles btn_TabelaPreco.Click
        Try
            ' The price is saved before the search form opens, so a change can be detected
            ' afterwards.
            Dim Valor_Antes_Alterar As String = Me.txt_VlUnitario.Text
            If Not IsNumeric(Me.txt_Produto.Text) Then Exit Sub
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqTabela_Precos_Itens, "frm_Tabela_Precos_Itens", False, False)

            If Valor_Antes_Alterar <> Me.txt_VlUnitario.Text Then
                Dim Cod_Tabela_Preco As String = ""
                If IsNumeric(Me.lbl_Tabela_Preco.Text) Then
                    Cod_Tabela_Preco = Me.lbl_Tabela_Preco.Text
                End If
                ' txt_DescCampo is set to the old price before the Validating handler is called
                ' directly, since the handlers in this class compare the field with txt_DescCampo
                ' to detect an edit.
                txt_DescCampo = Valor_Antes_Alterar
                Call Me.txt_VlUnitario_Validating(Me, New System.ComponentModel.CancelEventArgs)
                ' The table code is captured before validation and written back afterwards, along
                ' with Cod_Tabela_Preco_Validar, so validation cannot leave a different table code
                ' in the label.
                If IsNumeric(Cod_Tabela_Preco) Then
                    Me.lbl_Tabela_Preco.Text = Cod_Tabela_Preco
                    Me.Cod_Tabela_Preco_Validar = Cod_Tabela_Preco
                End If
            End If

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the materials form modally for the typed product. Afterwards it either restores the
    ''' product field's previous error text or revalidates the product that was chosen.
    ''' </summary>
    Private Sub lkb_Produto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(Me.txt_Produto.Text) Then
            Codigo_Pesquisado = Me.txt_Produto.Text
        End If
        ' The current error text is saved before the modal form opens, so it can be put back if
        ' the product is left unchanged.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(Me.txt_Produto))
        Call CentraMDIFilho_Modal(frm_Materiais)
        ' Text equal to txt_DescCampo counts as unchanged; otherwise a numeric product code is
        ' revalidated and the field gets focus back.
        If Me.txt_Produto.Text = txt_DescCampo Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, txt_Provider, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Else
            If IsNumeric(Me.txt_Produto.Text) Then
                Call Me.txt_Produto_Validating(Me, New System.ComponentModel.CancelEventArgs)
                Me.txt_Produto.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' When X_Usa_Desconto_Valor is set, both discount fields are locked against manual entry;
    ''' otherwise both are editable.
    ''' </summary>
    Private Sub Usar_Desconto_Vinculado_Forma_Pagamento()
        Try
            If Me.X_Usa_Desconto_Valor Then
                Me.txt_PrDesconto.Enabled = False
                Me.txt_VlDesconto.Enabled = False
            Else
                Me.txt_PrDesconto.Enabled = True
                Me.txt_VlDesconto.Enabled = True
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
