' Runs the client form's report, edit, cancel and delete actions, and all of them key off lbl_Cod.
' A numeric value there marks a record already stored; anything else marks one not yet saved. The
' two report routines save first when needed, then set the shared Ds_Formula_Relatorio filter
' before Centra_Relatorio runs, so that assignment must come first. Cancelar and Excluir put the
' screen back through Localizar, Controla_Botoes or Novo, and each routine passes exceptions to
' Trata_Erros with its own method name.
Imports ADODB
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Clientes_Simplificado
    Inherits System.Windows.Forms.Form

#Region "Declarações de Variáveis"
#End Region

#Region "Declaração das Rotinas"

#Region "Rotinas de Relatórios"

    Private Sub Relatorio_PF()
        Try
            ' With no numeric code the record was never saved, so Gravar(0) runs first. If lbl_Cod
            ' is still not numeric afterwards, no code was produced and the report stops, since
            ' the filter below needs one.
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            ' Lets the status text repaint before the print configuration form opens.
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Limits the report to this one entity; for code 15 the filter becomes
            ' "{SEL_ENTIDADES.CD_ENTIDADE} = 15".
            Ds_Formula_Relatorio = "{SEL_ENTIDADES.CD_ENTIDADE} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Ficha_Cadastral_PF.lay", "FICHA CADASTRAL.", "Ficha Cadastral", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as Relatorio_PF and differs only in the layout file passed to
    ''' Centra_Relatorio.
    ''' </summary>
    Private Sub Relatorio_PJ()
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = "{SEL_ENTIDADES.CD_ENTIDADE} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Ficha_Cadastral_PJ.lay", "FICHA CADASTRAL.", "Ficha Cadastral", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotinas de Cadastro"


    Private Sub Alterar()
        Try
            ' btn_Editar doubles as the guard, so a call while it is disabled does nothing.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A stored record is reloaded through Localizar via Codigo_Pesquisado, which discards
            ' unsaved edits. An unsaved record instead goes through Type_Cast and button state 1.
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' A stored record needs confirmation, with No as the default button. Its
            ' document-library rows for this form and code are deleted before the entity row
            ' itself. An unsaved record is only abandoned after its own confirmation.
            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão do Cliente : " & txt_Entidade.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                                  My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Loading_Inicia(False)

                Call Deleta_Dados("TBL_BIBLIOTECA_DOCUMENTOS", "(DS_FORM = '" & Me.Name & "' AND CD_REFERENCIA = " & lbl_Cod.Text & ")")
                Call Deleta_Dados("TBL_ENTIDADES", "(CD_ENTIDADE = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                                  My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' Both branches end here, resetting the form through Novo(2).
            Call Novo(2)

            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
            frm_Principal.ErrorProvider.Clear()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#End Region
End Class
