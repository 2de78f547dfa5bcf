' Handles keyboard and toolbar input for a form that edits production-entry corrections, plus
' focus, keystroke filtering and validation for its date, quantity and product fields. Each
' toolbar button sends its action's shortcut key through SendKeys instead of acting directly, so
' every action passes through the form's KeyDown handler, which dispatches to Novo, Gravar,
' Localizar, Alterar, Excluir, Cancelar or Informacao_Tabelas. Load reads the user's permissions
' into TbPermissoes, binds the TbCorrecao recordset to CnBanco and starts a new record. Shown then
' fills the company and branch fields and may load a record at once. Searching and closing both
' offer to save first when editing is allowed and btn_Editar is disabled, and both stop while the
' shared ErrorProvider still holds errors for this form.
Imports System.Data.SqlClient
Imports ADODB


Partial Public Class frm_Correcao_Apontamentos_Producao
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Central dispatcher for both shortcut keys and toolbar buttons. Every branch requires Shift
    ''' to be up, so Shift plus a shortcut key runs nothing here. e.Handled is left False in each
    ''' branch, so the key is not marked as consumed.
    ''' </summary>
    Private Sub frm_Correcao_Apontamentos_Producao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            ' Novo(0) runs before the focus move, and focus goes to txt_DtInicial only if Novo
            ' left it enabled.
            If e.KeyCode = Cd_Novo And e.Shift = False Then

                e.Handled = False
                Novo(0)

                If txt_DtInicial.Enabled Then
                    txt_DtInicial.Focus()
                End If

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then

                e.Handled = False
                Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False

                ' Before a search, the user may be asked to save. This happens only when the user
                ' has X_ALTERAR, btn_Editar is disabled and Verifica_Localizar accepts the code in
                ' lbl_Cod. Answering No clears the shared ErrorProvider, so errors already flagged
                ' do not block the search below.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Not btn_Editar.Enabled Then
                    If Verifica_Localizar(lbl_Cod.Text, "TBL_CORRECAO_APONTAMENTOS_PRODUCAO", "CD_CORRECAO", 0) Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If

                ' If any control on this form still has an error, the search is abandoned. This
                ' covers the case where Yes was chosen but Gravar left errors behind.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' frm_Nome is shared state and is set to this form's name before the search form
                ' opens. Localizar runs only after Centra_Pesquisa returns.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqCorrecao_Apontamentos_Producao, "frm_PesqCorrecao_Apontamentos_Producao", False, False)
                Localizar()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False

                ' Focus moves to txt_DtInicial before Cancelar runs, and only if that field is
                ' enabled at this point.
                If txt_DtInicial.Enabled Then
                    txt_DtInicial.Focus()
                End If

                Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes the table name together with a second object name, both used for the
                ' table information call.
                Informacao_Tabelas(Me, "TBL_CORRECAO_APONTAMENTOS_PRODUCAO", "SEL_CORRECAO_APONTAMENTOS_PRODUCAO")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento:  " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Every key pressed on the form is passed to Enter_Tab.
    ''' </summary>
    Private Sub frm_Correcao_Apontamentos_Producao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Wraps the key's description in braces to form a SendKeys string. For example, if
    ''' Busca_Descricao_Tecla returned F2, "{F2}" would be sent. The simulated key then reaches the
    ''' KeyDown handler, so buttons and shortcuts share one path.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the other buttons, search first sets the shared frm_Chamou to this form's name, then
    ''' sends the key.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the Cd_Ajuda key in the same way as the other buttons.
    ''' </summary>
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the system default settings and uses only the first row of the first table. If no
    ''' table or no row comes back, X_Pesquisa_Cod_Identificacao_Vinculado keeps its previous value.
    ''' </summary>
    Private Sub frm_Correcao_Apontamentos_Producao_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Dim Ds As New DataSet

            Ds = Get_Configuracoes_Padrao_Sistema()

            If Ds.Tables.Count > 0 Then
                If Ds.Tables(0).Rows.Count > 0 Then
                    X_Pesquisa_Cod_Identificacao_Vinculado = Ds.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                End If
            End If

            ' Company and branch codes and descriptions are copied from the shared values of the
            ' logged-in session.
            txt_Empresa.Text = Codigo_Empresa
            lab_Empresa.Text = Ds_Empresa_Logada

            txt_Filial.Text = Codigo_Filial
            lab_Filial.Text = Ds_Filial_Logada

            ' A record is loaded on opening only when frm_Nome is "CHAMOU_CADASTRO" and
            ' Codigo_Pesquisado is above zero. A value of 0 or less leaves the blank record that
            ' Load prepared.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The TabOrderManager is created before the Try block. An exception from its constructor
    ''' therefore does not reach Trata_Erros.
    ''' </summary>
    Private Sub frm_Correcao_Apontamentos_Producao_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim obj As nMivorio.TabOrder.TabOrderManager
        Dim AutoTabMode As nMivorio.TabOrder.TabOrderManager.TabScheme

        obj = New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            ' AcrossFirst is the scheme passed to SetTabOrder when building the form's tab
            ' sequence.
            AutoTabMode = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst

            obj.SetTabOrder(AutoTabMode)


            ' TbPermissoes is filled here. KeyDown and FormClosing read its X_ALTERAR field later,
            ' so this call must come before either can run.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' The recordset is bound to the shared connection with a client-side cursor before
            ' Novo(0) uses it.
            TbCorrecao.ActiveConnection = CnBanco
            TbCorrecao.CursorLocation = CursorLocationEnum.adUseClient

            Call Carrega_Configuracoes_Filial()

            ' The changed-values flag is reset before the first Novo(0) call.
            X_Alterou_Valores = False

            Call Novo(0)

            ' DoEvents lets the main form repaint, so the status text appears right away.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Regra Markup."
            Application.DoEvents()


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The save prompt and the error check apply only to users with X_Alterar. Everyone else can
    ''' always close the form.
    ''' </summary>
    Private Sub frm_Correcao_Apontamentos_Producao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    ' Yes/No/Cancel prompt whose default is Cancel, so pressing Enter keeps the
                    ' form open. Cancel stops the close. Yes calls Gravar. No clears the error
                    ' icons, and the form is disposed when the MDI parent is the one closing.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then

                                Dispose()
                            End If
                    End Select
                End If

                ' Runs for Yes, for No, and also when btn_Editar is enabled. The close is
                ' cancelled while any error remains on this form. For example, if Yes is chosen
                ' and Gravar flags a field, the form stays open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each input field pairs ComFocus on entry, given a hint text and 0, with SemFocus on exit,
    ''' given 1.
    ''' </summary>
    Private Sub txt_DtLancamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.GotFocus
        Call ComFocus(Me, txt_DtLancamento, "Data Lançamento.", 0)
    End Sub
    Private Sub txt_DtLancamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.LostFocus
        Call SemFocus(Me, txt_DtLancamento, 1)
    End Sub
    Private Sub txt_DtLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        ' Each typed character code is passed through Numeros, and the key is replaced by whatever
        ' character comes back.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' An empty date only sets an error icon and does not cancel, so focus can still leave the
    ''' field. A non-empty date that Format_Data rejects cancels validation, which keeps focus in
    ''' the field. Text made only of spaces passes the first test but fails the Trim test, so it
    ''' gets neither an error nor a format check.
    ''' </summary>
    Private Sub txt_DtLancamento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtLancamento.Validating

        Try

            If txt_DtLancamento.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data Lançamento Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If Trim(txt_DtLancamento.Text) <> "" Then
                    If Not Format_Data(txt_DtLancamento, txt_DtLancamento.Text) Then
                        e.Cancel = True
                    End If
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_DtInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.GotFocus
        Call ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub
    Private Sub txt_DtInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.LostFocus
        Call SemFocus(Me, txt_DtInicial, 1)
    End Sub
    Private Sub txt_DtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Follows the same rules as the release date: an empty value gets an error icon, and a date
    ''' rejected by Format_Data keeps focus in the field.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating

        Try

            If txt_DtInicial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "A Data Inicial Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If Trim(txt_DtInicial.Text) <> "" Then
                    If Not Format_Data(txt_DtInicial, txt_DtInicial.Text) Then
                        e.Cancel = True
                    End If
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_DtFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.GotFocus
        Call ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub
    Private Sub txt_DtFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.LostFocus
        Call SemFocus(Me, txt_DtFinal, 1)
    End Sub
    Private Sub txt_DtFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Follows the same validation rules as the other two date fields.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating

        Try

            If txt_DtFinal.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If Trim(txt_DtFinal.Text) <> "" Then
                    If Not Format_Data(txt_DtFinal, txt_DtFinal.Text) Then
                        e.Cancel = True
                    End If
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Positiva.GotFocus
        Call ComFocus(Me, txt_NrQuantidade_Positiva, "Informe a Quantidade Positiva.", 0)
    End Sub
    Private Sub txt_NrQuantidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrQuantidade_Positiva.KeyDown

        ' F5 in the positive quantity field opens the stock lot lookup, after setting frm_Chamou
        ' to this form's name.
        If e.KeyCode = System.Windows.Forms.Keys.F5 Then
            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        End If
    End Sub
    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Positiva.KeyPress
        ' X_Unidade_Inteira picks the filter. When it is True, Numeros is used. When it is False,
        ' NumerosD is used and also receives the focused control's current text.
        If Not X_Unidade_Inteira Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub
    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Positiva.LostFocus
        Call SemFocus(Me, txt_NrQuantidade_Positiva, 1)

    End Sub
    Private Sub txt_NrQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade_Positiva.Validating

        Try

            ' Validation is skipped when the text equals txt_DescCampo. Otherwise Formata_Campos
            ' runs first, and then a value above zero clears this field's error by setting an
            ' empty message. A value of zero or less leaves any existing error in place. Text that
            ' CDbl cannot convert throws an exception, which goes to Trata_Erros.
            If txt_NrQuantidade_Positiva.Text <> txt_DescCampo Then

                Formata_Campos()

                If CDbl(txt_NrQuantidade_Positiva.Text) > 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Positiva, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_NrQuantidade_Negativa_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Negativa.GotFocus
        Call ComFocus(Me, txt_NrQuantidade_Negativa, "Informe a Quantidade Negativa.", 0)
    End Sub
    Private Sub txt_NrQuantidade_Negativa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Negativa.KeyPress
        If Not X_Unidade_Inteira Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub
    Private Sub txt_NrQuantidade_Negativa_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Negativa.LostFocus
        Call SemFocus(Me, txt_NrQuantidade_Negativa, 1)

    End Sub
    ''' <summary>
    ''' The negative quantity is only formatted. No error is set or cleared for it here.
    ''' </summary>
    Private Sub txt_NrQuantidade_Negativa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade_Negativa.Validating

        Try

            If txt_NrQuantidade_Negativa.Text <> txt_DescCampo Then

                Formata_Campos()

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' After the material search closes, X_Unidade_Inteira is recomputed from the product code now
    ''' in txt_Produto. This changes which keystroke filter both quantity fields use.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click

        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub
    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub
    ''' <summary>
    ''' The product code uses the same Numeros filter as the date fields.
    ''' </summary>
    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
