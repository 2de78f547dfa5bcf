' Handles input for the simplified order's header fields and opens its detail screens. The date,
' hour, block and work fields pass each key press through Numeros, and the Validating handlers
' format dates and hours and turn third-party and work codes into names, cancelling the focus
' change when a code is unknown or a date or hour does not pass. The manoeuvres and payments
' buttons follow one sequence: stop when Set_Registro_Bloqueado reports the record as blocked,
' save a new order first and stop if it still has no code, offer to save pending edits, open the
' detail screen, then reload the order through Codigo_Pesquisado and Localizar. Search screens
' learn which form called them through the shared frm_Nome.
Imports System.ComponentModel
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Design.IntegracaoWindowsForms
Imports Mivorio.Empresarial.Entities.Faturamento

''' <summary>
''' Handlers of the simplified service order's fields and buttons that had none, as the full
''' service order screen (frm_Ordem_Servico) handles the same controls: launch and arrival dates
''' and hour, block number, third party and work look-ups, manoeuvres and payment details.
''' </summary>
Partial Public Class frm_Ordem_Servico_Simplificado

    ''' <summary>
    ''' Each field pairs a ComFocus call carrying its hint text on GotFocus with a SemFocus call on
    ''' the same control on LostFocus.
    ''' </summary>
    Private Sub txt_DtLancamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.GotFocus
        Call ComFocus(Me, txt_DtLancamento, "Data de Lançamento.", 0)
    End Sub

    Private Sub txt_DtLancamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.LostFocus
        Call SemFocus(Me, txt_DtLancamento, 1)
    End Sub

    Private Sub txt_DtLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        ' The typed character is replaced by the one whose code Numeros returns for it; this is
        ' the key filter shared by every numeric field in this file.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtLancamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtLancamento.Validating
        Try
            ' Gravar requires the launch date, so an empty one only shows the icon.
            If Trim(txt_DtLancamento.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Format_Data receives the control and its text; when it returns False the focus
            ' change is cancelled, so the user must correct the date before leaving the field.
            If Not Format_Data(txt_DtLancamento, txt_DtLancamento.Text) Then
                e.Cancel = True
                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_HrChegada_GotFocus(sender As Object, e As EventArgs) Handles txt_HrChegada.GotFocus
        Call ComFocus(Me, txt_HrChegada, "Hora de Chegada.", 0)
    End Sub

    Private Sub txt_HrChegada_LostFocus(sender As Object, e As EventArgs) Handles txt_HrChegada.LostFocus
        Call SemFocus(Me, txt_HrChegada, 1)
    End Sub

    Private Sub txt_HrChegada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_HrChegada.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_HrChegada_Validating(sender As Object, e As CancelEventArgs) Handles txt_HrChegada.Validating
        Try
            ' Unlike the launch date, the arrival hour is optional: filled text must pass
            ' Format_Hora, and empty text passes an empty message to Provider_Erro for this field.
            If Trim(txt_HrChegada.Text) <> "" Then
                If Format_Hora(txt_HrChegada, txt_HrChegada.Text) = False Then e.Cancel = True
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_HrChegada, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrBloco_GotFocus(sender As Object, e As EventArgs) Handles txt_NrBloco.GotFocus
        Call ComFocus(Me, txt_NrBloco, "Número do Bloco da Ordem de Serviço.", 0)
    End Sub

    Private Sub txt_NrBloco_LostFocus(sender As Object, e As EventArgs) Handles txt_NrBloco.LostFocus
        Call SemFocus(Me, txt_NrBloco, 1)
    End Sub

    Private Sub txt_NrBloco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrBloco.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Terceiro_GotFocus(sender As Object, e As EventArgs) Handles txt_Terceiro.GotFocus
        Call ComFocus(Me, txt_Terceiro, "Código ou Nome do Terceiro.", 1)
    End Sub

    Private Sub txt_Terceiro_LostFocus(sender As Object, e As EventArgs) Handles txt_Terceiro.LostFocus
        Call SemFocus(Me, txt_Terceiro, 1)
    End Sub

    Private Sub txt_Terceiro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Terceiro.KeyPress
        ' A name may be typed: the entity search opens with it (see frm_PesqEntidades).
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Terceiro_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Terceiro.KeyDown
        Try
            ' The key whose code equals Cd_Campo_Pesq opens the same entity search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Terceiro_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Terceiro_Validating(sender As Object, e As CancelEventArgs) Handles txt_Terceiro.Validating
        Try
            ' Text equal to txt_DescCampo is left alone, with no look-up and no change to the
            ' error icon.
            If txt_Terceiro.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Terceiro.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Terceiro."
                ' DoEvents lets the status bar repaint before the query runs on the UI thread.
                System.Windows.Forms.Application.DoEvents()
                ' The code is bound as a parameter, and a Nothing result is treated as "no entity
                ' with this code".
                Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ?", CLng(txt_Terceiro.Text))
                If Descricao Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Terceiro, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' An unknown code keeps focus in the field, and the name already in
                    ' lbl_Terceiro is not cleared on this path.
                    e.Cancel = True
                Else
                    lbl_Terceiro.Text = CStr(Descricao)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Terceiro, "", ErrorIconAlignment.MiddleLeft)
                End If
            ElseIf Trim(txt_Terceiro.Text) <> "" Then
                ' A typed name opens the entity search with it; nothing chosen empties the field.
                Call btn_Terceiro_Click(sender, e)
                If Not IsNumeric(txt_Terceiro.Text) Then
                    txt_Terceiro.Text = ""
                    lbl_Terceiro.Text = ""
                End If
            Else
                ' Empty text clears both the name and the icon, so the third party is optional.
                lbl_Terceiro.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Terceiro, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Obra_GotFocus(sender As Object, e As EventArgs) Handles txt_Obra.GotFocus
        Call ComFocus(Me, txt_Obra, "Código da Obra.", 1)
    End Sub

    Private Sub txt_Obra_LostFocus(sender As Object, e As EventArgs) Handles txt_Obra.LostFocus
        Call SemFocus(Me, txt_Obra, 1)
    End Sub

    Private Sub txt_Obra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Obra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Obra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Obra.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Obra_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same scheme as the third party, except that non-numeric text never opens the search: it only
    ''' blanks lbl_Obra and leaves txt_Obra as it is.
    ''' </summary>
    Private Sub txt_Obra_Validating(sender As Object, e As CancelEventArgs) Handles txt_Obra.Validating
        Try
            If txt_Obra.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Obra.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                System.Windows.Forms.Application.DoEvents()
                Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = ?", CLng(txt_Obra.Text))
                If Descricao Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Obra.Text = CStr(Descricao)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Obra.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Obra_Click(sender As Object, e As EventArgs) Handles btn_Obra.Click
        Try
            ' frm_Nome is shared state read by the search form and is set right before it opens;
            ' the _Obras suffix distinguishes this call from the plain Me.Name used by the linked
            ' entry-items search.
            frm_Nome = Me.Name & "_Obras"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtChegada_GotFocus(sender As Object, e As EventArgs) Handles txt_DtChegada.GotFocus
        Call ComFocus(Me, txt_DtChegada, "Data de Chegada.", 0)
    End Sub

    Private Sub txt_DtChegada_LostFocus(sender As Object, e As EventArgs) Handles txt_DtChegada.LostFocus
        Call SemFocus(Me, txt_DtChegada, 1)
    End Sub

    Private Sub txt_DtChegada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtChegada.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtChegada_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtChegada.Validating
        Try
            ' The arrival date is optional: empty text exits without formatting and without any
            ' Provider_Erro call.
            If Trim(txt_DtChegada.Text) = "" Then Exit Sub
            If Not Format_Data(txt_DtChegada, txt_DtChegada.Text) Then
                e.Cancel = True
                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btnDetalhamentoManobras_Click(sender As Object, e As EventArgs) Handles btnDetalhamentoManobras.Click
        Try
            ' A blocked record stops here before anything is saved or opened.
            If Set_Registro_Bloqueado(True, 1, TbOrdem_Servico, Me) Then Exit Sub

            ' A new order is saved first, because the detail screen and the reload below need a
            ' code; if Gravar still leaves lbl_Cod without a numeric code, nothing opens.
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Gravar(0)

                If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub
            ElseIf Me.ed_Status.Text <> "7" And TbPermissoes.Fields("X_ALTERAR").Value And btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then Gravar(0)
            End If

            ' The manoeuvres screen is a new instance on each click, built from txt_Codigo and the
            ' status text rather than from lbl_Cod.
            Centra_Detalhamento(New frmOrdemServicoPraticagemManobras(Me.txt_Codigo.Text, Me.ed_Status.Text), 0)

            ' The order is reloaded by its code once the detail call returns; lbl_Cod is numeric
            ' by this point because of the checks above.
            Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)
            Localizar()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Serves both the installments button and the multiple-payments button. It has no status
    ''' check, so the save offer appears whenever the user has X_ALTERAR and btn_Editar is disabled.
    ''' </summary>
    Private Sub btnDetalhamentoParcelas_Click(sender As Object, e As EventArgs) Handles btnDetalhamentoParcelas.Click, btnFormasMultiplasPagamento.Click
        Try
            If Set_Registro_Bloqueado(True, 1, Me.TbOrdem_Servico, Me) Then Exit Sub

            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Gravar(0)

                If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True And btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then Gravar(0)
            End If

            ' The view model receives the order origin, company, branch, order code and user; each
            ' CInt throws when a value does not fit an Integer, and the catch below reports it.
            Dim viewModel = New PagamentosViewModel(OrigemPagamento.OrdemServico, CInt(Codigo_Empresa), CInt(Codigo_Filial), CInt(Me.lbl_Cod.Text), CInt(Codigo_Usuario), RepositorioBaseEmpresarial.ObterInstancia, True)

            ChamarTela(frm_Principal.boot, viewModel, "Integração ecommerce")

            ' Reloading after the payments screen returns lets any change made there show on the
            ' order.
            Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)
            Localizar()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Itens_NF_Entrada_Vinculados_Click(sender As Object, e As EventArgs) Handles btn_Itens_NF_Entrada_Vinculados.Click
        Try
            ' The entry-invoice items linked to this order; the search reads the order from frm_Nome.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqOrdem_Servico_NF_Entrada_Item, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
