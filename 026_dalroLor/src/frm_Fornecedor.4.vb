' Handles the edit-permission, edit, cancel and delete actions of a supplier form. A numeric code
' in lbl_Cod marks a record loaded from the database, and a non-numeric one marks an unsaved
' entry. Cancel reloads the stored record or clears the form. Delete removes the supplier's
' documents, material links and entity row inside one transaction, then either rolls back or
' commits and resets the form for a new entry.
Imports Mivorio.Empresarial

Partial Public Class frm_Fornecedor
    Inherits System.Windows.Forms.Form

    ' *******************************************************************************
    ' * PROCEDIMENTO : BuscarPermissaoEditarCliente
    ' *******************************************************************************
    Private Sub BuscarPermissaoEditarCliente()

        Try

            ' The user service is built on the application's connection string, so each call opens
            ' its own access to the database.
            Dim _Usuario As Servico.Usuario = New Servico.Usuario(Procedures.GetConnectionString())

            ' The permission is asked for with the fixed first argument 10 and the logged-in
            ' user's code.
            Dim _podeAlterar = _Usuario.BuscarPermissaoAlterarCliente(10, Variaveis.Codigo_Usuario)

            ' Only an allowed user gets the comments box enabled and writable; otherwise it is
            ' made read-only and its Enabled state is left as it was.
            If (_podeAlterar) Then
                txt_Comentarios.Enabled = True
                txt_Comentarios.ReadOnly = False
            Else
                txt_Comentarios.ReadOnly = True
            End If

        Catch ex As Exception
            ' Errors are passed to Trata_Erros with the method name appended, so the report shows
            ' which action failed.
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ' *******************************************************************************
    ' * PROCEDIMENTO : Alterar
    ' * DESCRIÇÃO    : Procedimento para Alterar o cadastro.
    ' *******************************************************************************
    Private Sub Alterar()

        Try
            ' The call follows the edit button's state, so it does nothing while that button is
            ' disabled.
            If Not btn_Editar.Enabled Then exit sub

            Controla_Botoes(3) ' Controla os Botoes

            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ' *******************************************************************************
    ' * PROCEDIMENTO : Botao Cancelar
    ' * DESCRIÇÃO    : Procedimento para o Cancelamento de Ediçao do Cadastro.
    ' *******************************************************************************
    Private Sub Cancelar()

        Try

            ' A numeric code means a stored record, so Localizar reloads it and drops unsaved
            ' edits; otherwise the form is cleared and the buttons return to mode 1.
            If IsNumeric(lbl_Cod.Text) Then
                Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Localizar()
            Else
                Procedures.Type_Cast(Me)
                Controla_Botoes(1) ' Controla os Botoes
            End If

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ' *******************************************************************************
    ' * PROCEDIMENTO : Excluir
    ' * DESCRIÇÃO    : Procedimento para Excluir o cadastro.
    ' *******************************************************************************
    Private Sub Excluir()

        Try
            If Not btn_Excluir.Enabled Then exit sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            ' DoEvents lets the status text paint before the confirmation and the database work
            ' block the form.
            Application.DoEvents()

            ' With no stored code there is nothing to delete, so the user is only asked to discard
            ' the entry.
            If IsNumeric(lbl_Cod.Text) Then

                If MsgBox("Confirma Exclusão do Fornecedor : " & txt_Entidade.Text & "?",
                          MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo,
                          My.Application.Info.Title) = vbNo Then
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                ' The transaction is opened before the first delete so that all three deletes can
                ' be rolled back together.
                Call Loading_Inicia(False)
                Transacao_Iniciar(Me)

                'excluir arquivos relacionados
                Deleta_Dados("TBL_BIBLIOTECA_DOCUMENTOS", "(DS_FORM = '" + Name + "' AND CD_REFERENCIA = " & CLng(lbl_Cod.Text) & ")")
                'excluir dados da tabela Fornecedor
                Deleta_Dados("TBL_MATERIAIS_FORNECEDOR", "(CD_FORNECEDOR = " & CLng(lbl_Cod.Text) & ")")
                'excluir dados da tabela entidade
                Deleta_Dados("TBL_ENTIDADES", "(CD_ENTIDADE = " & CLng(lbl_Cod.Text) & ")")
                ' Deleta_Dados reports its own errors: a supplier still stored was not deleted, so its
                ' documents and materials are put back and the entry stays on screen.
                If Verifica_Localizar(lbl_Cod.Text, "TBL_ENTIDADES", "CD_ENTIDADE") Then
                    Transacao_Cancelar(Me)
                    Exit Sub
                End If
                ' The transaction is committed only after the check shows the entity row is gone.
                Transacao_Finalizar(Me)

            Else
                If MsgBox("Cancelar Cadastro?",
                          MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo,
                          My.Application.Info.Title) = vbNo Then
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If
            End If

            ' Mode 2 clears the form for a new entry, both after a delete and after an unsaved
            ' entry is discarded.
            Novo(2) ' Nova Entrada de Dados

            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
            ' Error markers left over from the removed record are cleared.
            frm_Principal.ErrorProvider.Clear()

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
