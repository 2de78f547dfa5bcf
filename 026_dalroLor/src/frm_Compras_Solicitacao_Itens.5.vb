' Handles the input events of an item entry form: quantity fields, a date, a notes box that can
' trigger a save, management-account and cost-center code lookups, a service-order field, the item
' grid and the delete buttons. Each text box has a GotFocus/LostFocus pair that passes a hint text
' to ComFocus and then calls SemFocus, and KeyPress handlers swap each keystroke for the code
' returned by Numeros or NumerosD. The Validating handlers query CnBanco through ADODB, fill the
' description labels and set or clear the message on frm_Principal.ErrorProvider. The link and
' search handlers write shared values (frm_Nome, frm_Chamou, Codigo_Pesquisado, txt_Provider)
' before they open another form, and read the field again after that call returns.
Partial Public Class frm_Compras_Solicitacao_Itens
    Inherits System.Windows.Forms.Form

#Region "Campos"

    ''' <summary>
    ''' Suppresses every keystroke while txt_Produto does not hold a numeric code, so no quantity
    ''' can be typed until a product is filled in. The Enviada and Vendida handlers below use the
    ''' same logic.
    ''' </summary>
    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        If Not IsNumeric(txt_Produto.Text) Then
            e.Handled = True
        End If

        ' X_Unidade_Inteira decides which filter builds the replacement character. NumerosD also
        ' receives the focused control's current text, so it can take into account what is already
        ' typed. Numeros gets only the key code. Setting Handled above still blocks the key even
        ' after KeyChar is replaced here.
        If X_Unidade_Inteira = False Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

#End Region

#Region "Variáveis Estoque"
    ''' <summary>
    ''' Shows the hint through ComFocus on entry, and SemFocus undoes it when the box loses focus.
    ''' Every GotFocus/LostFocus pair in this class follows this pattern.
    ''' </summary>
    Private Sub txt_NrQuantidade_Enviada_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Enviada.GotFocus
        ComFocus(Me, txt_NrQuantidade_Enviada, "Informa a Quantidade Enviada.", 0)
    End Sub

    Private Sub txt_NrQuantidade_Enviada_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Enviada.LostFocus
        SemFocus(Me, txt_NrQuantidade_Enviada, 1)
    End Sub

    ''' <summary>
    ''' Mirrors txt_NrQuantidade_KeyPress. Input is blocked while txt_Produto is not numeric, and
    ''' the same unit flag picks NumerosD or Numeros.
    ''' </summary>
    Private Sub txt_NrQuantidade_Enviada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade_Enviada.KeyPress
        If Not IsNumeric(txt_Produto.Text) Then
            e.Handled = True
        End If

        If X_Unidade_Inteira = False Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_NrQuantidade_Vendida_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Vendida.GotFocus
        ComFocus(Me, txt_NrQuantidade_Vendida, "Informa a Quantidade Vendida.", 0)
    End Sub

    Private Sub txt_NrQuantidade_Vendida_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Vendida.LostFocus
        SemFocus(Me, txt_NrQuantidade_Vendida, 1)
    End Sub

    ''' <summary>
    ''' Mirrors txt_NrQuantidade_KeyPress, with the same product check and the same choice between
    ''' the two filters.
    ''' </summary>
    Private Sub txt_NrQuantidade_Vendida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade_Vendida.KeyPress
        If Not IsNumeric(txt_Produto.Text) Then
            e.Handled = True
        End If

        If X_Unidade_Inteira = False Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub
#End Region

    Private Sub txt_DtEnvio_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEnvio.GotFocus
        ComFocus(Me, txt_DtEnvio, "Data de Garantia.", 0)
    End Sub

    Private Sub txt_DtEnvio_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEnvio.LostFocus
        SemFocus(Me, txt_DtEnvio, 1)
    End Sub

    ''' <summary>
    ''' Every keystroke in the date box goes through Numeros, whatever the unit flag says.
    ''' </summary>
    Private Sub txt_DtEnvio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEnvio.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A blank date passes without any check. A non-blank date that Format_Data rejects sets
    ''' Cancel, which keeps focus in the box until the date is corrected or cleared.
    ''' </summary>
    Private Sub txt_DtEnvio_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEnvio.Validating
        Try
            If Trim(txt_DtEnvio.Text) <> "" Then
                If Not Format_Data(txt_DtEnvio, txt_DtEnvio.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            ' Runs only when the text differs from txt_DescCampo. If the text cannot be converted
            ' for the comparison with 0, an exception is raised and handled by the Catch, so
            ' Formata_Campos is skipped. A value of 0 or below leaves any existing error icon in
            ' place but still reaches Formata_Campos.
            If txt_NrQuantidade.Text <> txt_DescCampo Then
                If txt_NrQuantidade.Text > 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                Formata_Campos()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' Reads the scroll position before Localizar runs. The last two lines of the Try then
            ' put the same cell selected and the same first visible row back on screen.
            iTopRow = dgv_Detalhamento.FirstDisplayedScrollingRowIndex 'First row before scrolled
            ' An empty grid leaves without reading CurrentRow, which would have no row to point
            ' to.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' Codigo_Pesquisado and Linha_Atual are shared fields. Localizar runs right after they
            ' are set, and the saved row index is used afterwards to reselect the row.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
            dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
            dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub lkb_Produto_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked
        ' The frm_Nome and frm_Chamou values are written before frm_Materiais opens, so that form
        ' can read them. The current error text is kept in txt_Provider so it can be restored if
        ' the field comes back unchanged.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Produto.Text) = True Then Codigo_Pesquisado = txt_Produto.Text
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Produto))
        Call CentraMDIFilho_Modal(frm_Materiais)
        ' If the field still equals txt_DescCampo after the form closes, the saved error message
        ' is put back and validation is skipped.
        If txt_Produto.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        ' Runs the Validating handler directly with a new CancelEventArgs whose Cancel result is
        ' ignored. This fills in the product's data when the called form left a numeric code in
        ' the box.
        If IsNumeric(txt_Produto.Text) = True Then
            Dim e_Produto As New System.ComponentModel.CancelEventArgs
            txt_Produto_Validating(Me, e_Produto)
            txt_Produto.Focus()
        End If
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Opens the change-history search only when lbl_ID holds a numeric value.
        If Not IsNumeric(lbl_ID.Text) Then Exit Sub
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes)
    End Sub

#Region "Informações Adicionais"
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Informações Adicionais do Produto. [NF-e]", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' A plain Enter asks for confirmation and calls Gravar(0) on Yes (6). DefaultButton2 makes
        ' No the default, so pressing Enter a second time does not save. Ctrl+Enter skips the
        ' prompt. Shift+Enter and Ctrl+Shift+Enter still show it, because only an exact Control
        ' modifier is excluded.
        If e.Modifiers <> Keys.Control Then
            If e.KeyCode = Keys.Return Then
                If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = 6 Then
                    Call Gravar(0)
                End If
            End If
        End If
    End Sub
#End Region

#Region "Conta Gerencial"
    Private Sub txt_Conta_Gerencial_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial.GotFocus
        ComFocus(Me, txt_Conta_Gerencial, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Conta_Gerencial_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial.LostFocus
        SemFocus(Me, txt_Conta_Gerencial, 1)
    End Sub

    Private Sub txt_Conta_Gerencial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown
        Try
            ' Pressing the key stored in Cd_Campo_Pesq opens the same search as clicking the
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Gerencial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Although the name refers to another field, the Handles clause attaches it to
    ''' txt_Conta_Gerencial's KeyPress.
    ''' </summary>
    Private Sub txt_Conta_Credito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_Gerencial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial.Validating
        Try
            If txt_Conta_Gerencial.Text <> txt_DescCampo Then
                If IsNumeric(txt_Conta_Gerencial.Text) Then
                    ' The status text is set and DoEvents runs so the message is painted before
                    ' the query blocks the UI thread.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                    System.Windows.Forms.Application.DoEvents()
                    Dim Rst_Pesquisa As New ADODB.Recordset
                    With Rst_Pesquisa
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes RecordCount reliable, which the empty-result
                        ' check below depends on.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                        'CRIA O RESTANTE DA STRING SQL
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, "SELECT DS_CONTA_GERENCIAL, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, X_TIPO_CONTA FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1")

                        ' An unknown, inactive or other-company code shows the error icon and
                        ' cancels, so focus stays in the box.
                        If .RecordCount = 0 Then
                            'SE VIER VAZIO, APRESENTA MESAGEM AO USUÁRIO.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' A synthetic ("S") account is rejected. A message is shown, both the
                            ' code and the label are cleared, and the handler exits without
                            ' cancelling, so focus can leave the now-empty box.
                            If .Fields("X_TIPO_CONTA").Value = "S" Then
                                MsgBox("Não é Possível Selecionar Conta do Tipo Sintética!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                lbl_Conta_Gerencial.Text = ""
                                txt_Conta_Gerencial.Text = ""
                                .Close()
                                Exit Sub
                            End If

                            lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value

                            ' The account's default cost center is copied only when
                            ' txt_Centro_Custo is not already numeric, so a cost center entered
                            ' earlier is never overwritten. A NULL description leaves the label as
                            ' it was.
                            If Not IsNumeric(txt_Centro_Custo.Text) Then
                                If IsNumeric(.Fields("CD_CENTRO_CUSTO").Value) Then
                                    txt_Centro_Custo.Text = .Fields("CD_CENTRO_CUSTO").Value
                                End If

                                If Not IsDBNull(.Fields("DS_CENTRO_CUSTO").Value) Then
                                    lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                                End If
                            End If

                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    Rst_Pesquisa = Nothing
                Else
                    lbl_Conta_Gerencial.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub lkb_Conta_Gerencial_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Conta_Gerencial.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Conta_Gerencial.Text) = True Then Codigo_Pesquisado = txt_Conta_Gerencial.Text
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Conta_Gerencial))
        Call CentraMDIFilho_Modal(frm_Plano_Contas_Gerencial)
        ' Same round trip as the product link: the saved error comes back if the field is
        ' unchanged after the form closes, and a numeric code is validated and refocused.
        If txt_Conta_Gerencial.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        If IsNumeric(txt_Conta_Gerencial.Text) = True Then
            Dim e_Produto As New System.ComponentModel.CancelEventArgs
            txt_Conta_Gerencial_Validating(Me, e_Produto)
            txt_Conta_Gerencial.Focus()
        End If
    End Sub

    Private Sub btn_Conta_Gerencial_Click(sender As Object, e As EventArgs) Handles btn_Conta_Gerencial.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "CENTRO CUSTO"
    Private Sub txt_Centro_Custo_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.GotFocus
        ComFocus(Me, txt_Centro_Custo, "Código do Centro de Custo.", 0)
    End Sub

    Private Sub txt_Centro_Custo_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.LostFocus
        SemFocus(Me, txt_Centro_Custo, 1)
    End Sub

    Private Sub txt_Centro_Custo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Centro_Custo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Centro_Custo_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            ' Unlike the account lookup, the query does not filter on X_ATIVO, so inactive centers
            ' are returned and rejected by the check below instead of being reported as not found.
            If txt_Centro_Custo.Text <> txt_DescCampo Then
                If IsNumeric(txt_Centro_Custo.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro Custo."
                    System.Windows.Forms.Application.DoEvents()
                    Dim Rst_Pesquisa As New ADODB.Recordset
                    With Rst_Pesquisa
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                        'CRIA O RESTANTE DA STRING SQL
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, "SELECT X_ATIVO, DS_CENTRO_CUSTO, X_TIPO_CONTA FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo.Text & " AND CD_EMPRESA = " & Codigo_Empresa)

                        If .RecordCount = 0 Then
                            'SE VIER VAZIO, APRESENTA MESAGEM AO USUÁRIO.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' The rejections run in order: no row, then synthetic type, then
                            ' inactive. For example, an inactive synthetic center gets only the
                            ' synthetic message. Both rejections clear the code and label and exit
                            ' without cancelling.
                            If .Fields("X_TIPO_CONTA").Value = "S" Then
                                MsgBox("Não é Possível Selecionar Centro do Tipo Sintético!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                lbl_Centro_Custo.Text = ""
                                txt_Centro_Custo.Text = ""
                                .Close()
                                Exit Sub
                            End If

                            If Not .Fields("X_ATIVO").Value Then
                                MsgBox("Centro de Custo se encontra desabilitado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                lbl_Centro_Custo.Text = ""
                                txt_Centro_Custo.Text = ""
                                .Close()
                                Exit Sub
                            End If

                            lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value

                            Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    Rst_Pesquisa = Nothing
                Else
                    lbl_Centro_Custo.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Centro_Custo_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo.Click
        Try
            frm_Nome = Me.Name
            ' Unlike the other search buttons, this call also passes a form name as a second
            ' argument to Centra_Pesquisa.
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub lkb_Centro_Custo_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Centro_Custo.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Centro_Custo.Text) = True Then Codigo_Pesquisado = txt_Centro_Custo.Text
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Centro_Custo))
        Call CentraMDIFilho_Modal(frm_Centro_Custos)
        ' Repeats the lookup-link pattern for the cost center: the error is restored if the field
        ' is unchanged, otherwise the code is validated and focused.
        If txt_Centro_Custo.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        If IsNumeric(txt_Centro_Custo.Text) = True Then
            Dim e_Produto As New System.ComponentModel.CancelEventArgs
            txt_Centro_Custo_Validating(Me, e_Produto)
            txt_Centro_Custo.Focus()
        End If
    End Sub
#End Region

    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click
        Try
            ' Sends the key that Busca_Descricao_Tecla reports for Cd_Excluir, wrapped in braces
            ' as SendKeys expects. The button therefore goes through the same handling as pressing
            ' that key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click
        Try
            frm_Nome = Me.Name
            ' After the multiple-deletion form returns, the grid is reloaded before the current
            ' item and the totals are refreshed, and Novo(2) then resets the entry fields. This
            ' refresh runs every time, whether or not anything was removed.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)
            Call Carrega_Grid_Itens()
            Call Atualiza_Item()
            Call Carrega_Totais_Itens()
            Call Novo(2)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Ordem_Servico_GotFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Servico.GotFocus
        ComFocus(Me, txt_Ordem_Servico, "Código da Ordem de Serviço.", 1)
    End Sub

    Private Sub txt_Ordem_Servico_LostFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Servico.LostFocus
        SemFocus(Me, txt_Ordem_Servico, 1)
    End Sub

    Private Sub txt_Ordem_Servico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ordem_Servico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key forwards to the service-order button's click handler, the same way the
    ''' account and cost-center fields do.
    ''' </summary>
    Private Sub txt_Ordem_Servico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Ordem_Servico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Ordem_Servico_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
End Class
