' Manages the form's toolbar images and its state changes between new, edit and cancel, enabling
' fields and buttons from the permission flags in TbPermissoes. Alterar, Cancelar and Excluir
' reach Controla_Botoes either directly or through Localizar and Novo. Relatorio saves the record
' when needed, then opens a report filtered by the code in lbl_Cod. Vetor_Dados_Anterior and
' Vetor_Dados_Atual keep screen snapshots between Controla_Botoes calls, so changes can be
' recorded when an edit ends.
Imports Microsoft.VisualBasic
Imports ADODB
Imports System.Windows.Forms

Partial Public Class frm_Email_Configuracao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uses fixed positions in frm_Principal.img_Menus, so these indexes must match the order of
    ''' that list. If an index is out of range, the exception skips every later assignment and
    ''' Trata_Erros reports it.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Only Comando values 1, 3 and 4 are handled. Any other value changes no buttons but still
    ''' runs ValidarUtilizacaoEmailPadrao.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' A user with none of the include, delete or alter permissions gets read-only fields
            ' and no editing buttons, whatever Comando is.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes!X_INCLUIR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshot arrays to one element makes the Length > 1 test
                        ' in case 4 fail on the next cancel, so no change history is written for a
                        ' fresh record's first load.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        frm_Principal.ErrorProvider.Clear()
                    ' Without alter permission this case changes nothing, and the buttons stay as
                    ' they were.
                    Case 3 'Alterar 
                        If TbPermissoes!X_ALTERAR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes!X_EXCLUIR = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4 'Cancelar Outras Telas
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes!X_INCLUIR = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes!X_ALTERAR = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        ' The current screen values are compared with the previous snapshot.
                        ' Anterior holds more than one element only after an earlier case 4 filled
                        ' it, so history is written only after a real prior snapshot.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_CONFIGURACOES_EMAIL", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select

            End If
            ' Runs on every path, including the no-permission branch.
            ValidarUtilizacaoEmailPadrao()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
            ' A non-numeric code means the record has not been saved yet. Gravar(0) is tried
            ' first, and the report is abandoned if the code is still not numeric afterwards.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes!X_ALTERAR = True AndAlso btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    Call Gravar(0)
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report filter uses the saved code. For example, a code of 5 gives
            ' "{SEL_CONFIGURACOES_EMAIL.CD_CONFIGURACAO} = 5".
            Ds_Formula_Relatorio = "{SEL_CONFIGURACOES_EMAIL.CD_CONFIGURACAO} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Email_Configuracao.lay", "CONFIGURAÇÃO DE EMAIL.", "Relatório de Configuração Email", Nothing, "", 0)
            Exit Sub
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try

            ' Checks the button state so that this entry point cannot bypass what Controla_Botoes
            ' allowed.
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            ' Focus is set only when case 3 actually enabled the fields, which requires alter
            ' permission.
            If txt_SMTP.Enabled = True Then
                txt_SMTP.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A saved record is reloaded from the database by its code, which discards the edits.
            ' An unsaved one is cleared with Type_Cast and returned to the new-record state.
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                ' The confirmation defaults to No through vbDefaultButton2.
                If MsgBox("Confirma Exclusão da Região : " & txt_SMTP.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Call Loading_Inicia(False)
                ' lbl_Cod was checked as numeric above, so only a number goes into the WHERE
                ' clause.
                Call Deleta_Dados("TBL_CONFIGURACOES_EMAIL", "(CD_CONFIGURACAO = " & lbl_Cod.Text & ")")
            Else
                ' An unsaved record has nothing to delete, so the user only confirms abandoning
                ' it.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            ' Both paths end by resetting the form through Novo(2).
            Call Novo(2)
            If txt_SMTP.Enabled = True Then
                txt_SMTP.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


End Class
