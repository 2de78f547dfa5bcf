' Handles the events of a group of controls that update the status of titles: a required date
' field, a status code field with a description lookup, and an update button. Entering the group
' sets the shared flag ValidarCamposGrupoAtualizarSituacaoTitulo, and leaving it clears the flag
' and removes the group's errors. The Validating handlers check fields only while the flag is set,
' so controls outside the group can take focus without triggering these checks. The status code
' can be searched from a button or by a key, and its Validating handler fills the description
' label.
Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

#Region "Grupo2.3.8: Atualizar o Número de Controle - End do Cob "

    ''' <summary>
    ''' Runs the status search from the button.
    ''' </summary>
    Private Sub btnSituacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSituacao.Click
        PesquisarSituacaoTitulo()
        ' After the search, a Tab keystroke moves focus on from whichever control holds it.
        SendKeys.Send("{TAB}")
    End Sub

#End Region


#Region "BotãoAtualizar"
    Private Sub cmdAtualizarSituacaoTitulos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAtualizarSituacaoTitulos.Click

        AtualizarSituacaoTitulos()

    End Sub
#End Region

#Region "Eventos do Grupo "

    Private Sub grbAtualizarSituacaoTitulos_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grbAtualizarSituacaoTitulos.Enter
        ' Turns on validation for the group's fields while focus is inside it.
        ValidarCamposGrupoAtualizarSituacaoTitulo = True
    End Sub

    Private Sub grbAtualizarSituacaoTitulos_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grbAtualizarSituacaoTitulos.Leave
        ValidarCamposGrupoAtualizarSituacaoTitulo = False
        ' Clears the flag before removing the errors, so no Validating handler re-adds an error as
        ' focus leaves.
        RemoverErrosGrupoAtualizarSituacaoTitulos()
    End Sub

#End Region

#Region "GotFocus, KeyPress, LostFocus, MouseDoubleClick"


    'Data de Atualização da Situação -txtDataAtualizacaoSituacao-
    '---------------------------------------------------------------------------------------------------
    Private Sub txtDataAtualizacaoSituacao_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDataAtualizacaoSituacao.GotFocus
        ComFocus(Me, txtDataAtualizacaoSituacao, "Data de Atualização da Situação.", TituloAjuda)
    End Sub

    Private Sub txtDataAtualizacaoSituacao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataAtualizacaoSituacao.KeyPress
        ' The typed character's code goes through Numeros, and the returned code replaces the key
        ' the control receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDataAtualizacaoSituacao_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDataAtualizacaoSituacao.LostFocus
        SemFocus(Me, txtDataAtualizacaoSituacao, NaoPesquisa)
    End Sub

    Private Sub txtDataAtualizacaoSituacao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDataAtualizacaoSituacao.Validating
        ' Does nothing unless focus entered through the group.
        If ValidarCamposGrupoAtualizarSituacaoTitulo Then

            'Data de Atualização da Situação -txtDataAtualizacaoSituacao-
            '---------------------------------------------------------------------------------------------------
            If Not String.IsNullOrEmpty(txtDataAtualizacaoSituacao.Text.Trim()) Then

                If Not Format_Data(Me.txtDataAtualizacaoSituacao, txtDataAtualizacaoSituacao.Text) Then
                    ' When Format_Data reports failure, cancelling keeps focus in the date field
                    ' until it is corrected.
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                ' An empty date shows an error but does not cancel, so focus may still leave the
                ' field.
                Provider_Erro(frm_Principal.ErrorProvider, txtDataAtualizacaoSituacao, "Data de Atualização da Situação é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    'Situação-txtSituação
    '---------------------------------------------------------------------------------------------------


    Private Sub txtSituacao_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSituacao.GotFocus
        ComFocus(Me, txtSituacao, "Situação do Título.", TituloPesquisa)
    End Sub

    Private Sub txtSituacao_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSituacao.KeyDown
        ' Only the key whose code equals Cd_Campo_Pesq opens the status search. Other keys pass
        ' through unchanged.
        If e.KeyCode = Cd_Campo_Pesq Then
            PesquisarSituacaoTitulo()
        End If
    End Sub

    Private Sub txtSituacao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSituacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtSituacao_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSituacao.LostFocus
        SemFocus(Me, txtSituacao, Pesquisa)
    End Sub

    Private Sub txtSituacao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSituacao.Validating
        If ValidarCamposGrupoAtualizarSituacaoTitulo Then

            'Situação-txtSituação
            '---------------------------------------------------------------------------------------------------

            If IsNumeric(txtSituacao.Text) Then


                ' An empty description from the lookup means no status has this code.
                lblSituacao.Text = ObterDescricaoSituacaoTitulo()

                If String.IsNullOrEmpty(lblSituacao.Text) Then

                    Provider_Erro(frm_Principal.ErrorProvider, txtSituacao, "Nenhuma Situação Encontrada com este Código.", ErrorIconAlignment.MiddleLeft)

                    txtSituacao.SelectAll()

                    ' Cancelling keeps focus on the unknown code, and its text is already selected
                    ' so it can be retyped.
                    e.Cancel = True
                    Exit Sub
                Else
                    ' An empty message clears any error left by an earlier failed lookup.
                    Provider_Erro(frm_Principal.ErrorProvider, txtSituacao, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Non-numeric or empty text clears the description and flags the field, but does
                ' not cancel, so focus can still move away.
                lblSituacao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtSituacao, "Código da Situação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

#End Region


End Class
