' Drives the toolbar and edit modes of a form that keeps one row of TBL_CONFIGURACOES_ORCAMENTOS,
' gated by the current user's rights for this form. The recordset TbPermissoes holds those rights
' in its X_INCLUIR, X_EXCLUIR and X_ALTERAR columns, and it must already hold a row before
' Controla_Botoes, Relatorio or the actions read it. Alterar, Cancelar and Excluir change state
' through Controla_Botoes, Localizar or Novo, and lbl_Cod holding a number is how each of them
' tells a stored record from an unsaved one. Each method catches its own exceptions and passes
' them to Trata_Erros with its method name.
Partial Public Class frm_Orcamentos_Configuracoes
    Inherits System.Windows.Forms.Form

#Region "Variaveis"
#End Region
    ''' <summary>
    ''' Points TbPermissoes at CnBanco with a client-side cursor, loads the rights row for this form
    ''' and user, and marks the caption as read-only when the user has none of the three rights.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco

                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The row is matched on this form's Name and on Codigo_Usuario, both joined into the
            ' query text.
            Dim Mensagem As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Mensagem)

            Mensagem = String.Empty

            ' The caption changes only when inclusion, deletion and alteration are all False. Any
            ' one True right leaves it as it is.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    Private Sub Carrega_Imagens()
        Try
            ' Images 0 to 9 go to the ten standard buttons in toolbar order. The history button
            ' uses index 96, so img_Menus needs at least 97 images or that last assignment throws.
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 enters new-record mode, 3 enters edit mode, and 4 returns to browse mode after a
    ''' save or lookup. Users with no rights at all always take the locked branch, whatever Comando
    ''' is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' Without inclusion rights the fields stay locked, but the snapshot reset
                        ' and button changes below still run.
                        If TbPermissoes!X_INCLUIR = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' ReDim to index 0 leaves arrays of length 1. Case 4 then skips the
                        ' history write on the first save of a new record, because
                        ' Vetor_Dados_Anterior.Length is 1, and it only stores the loaded values
                        ' as the baseline.
                        ReDim Vetor_Dados_Atual(0)

                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        Formata_Campos()

                        Call frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without alteration rights, case 3 changes nothing and every button keeps
                        ' its previous state.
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

                            ' Index 0 keeps the days field and its label disabled. Any other
                            ' index, including -1 when nothing is selected, enables them.
                            If cmb_Validar_Vencimento.SelectedIndex = 0 Then

                                txt_NrDias_Validar_Vencimento.Enabled = False
                                lab_NrDias_Validar_Vencimento.Enabled = False
                            Else

                                txt_NrDias_Validar_Vencimento.Enabled = True
                                lab_NrDias_Validar_Vencimento.Enabled = True
                            End If
                        End If
                    Case 4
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
                        Call frm_Principal.ErrorProvider.Clear()

                        ' The screen values are compared with the previous snapshot. For example,
                        ' a baseline of length 5 from an earlier load passes the Length > 1 test,
                        ' so the differences are written as history against the code in lbl_Cod.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_CONFIGURACOES_ORCAMENTOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        ' The values just loaded become the baseline for the next case 4
                        ' comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Relatorio()
        Try
            ' An unsaved record is saved first, because the report filter needs its numeric code.
            ' If lbl_Cod is still not numeric after Gravar, the report is dropped.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                ' A stored record that is open for editing (Editar disabled) may hold unsaved
                ' changes. Answering No prints the values already stored.
                If TbPermissoes!X_ALTERAR = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report filter picks the single configuration by code. For example, lbl_Cod "12"
            ' gives "{SEL_CONFIGURACOES_ORCAMENTOS.CD_CONFIGURACAO} = 12".
            Ds_Formula_Relatorio = "{SEL_CONFIGURACOES_ORCAMENTOS.CD_CONFIGURACAO} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Configuracoes_Compra.lay", "RELAÇÃO DA CONFIGURAÇÃO DE COMPRA.", "Relatório de Configurações de Compra", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Alterar()
        Try
            ' Editar's Enabled state serves as both the permission check and the mode check, so a
            ' call made while it is disabled does nothing.
            If Not btn_Editar.Enabled Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Empresa.Enabled Then txt_Empresa.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Cancelar()
        Try
            ' A stored record is reloaded through Localizar using Codigo_Pesquisado. An unsaved
            ' one is reset by Type_Cast and goes back to new-record mode.
            If IsNumeric(Me.lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text

                Call Localizar()
            Else
                Call Type_Cast(Me)

                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            ' The button's state gates the action, so users without deletion rights, or forms in
            ' browse mode, return here.
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                ' The default button is No, so pressing Enter does not delete the record.
                If MsgBox("Confirma Exclusão da Configuração : " & lbl_Cod.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Call Loading_Inicia(False)

                Call Deleta_Dados("TBL_CONFIGURACOES_ORCAMENTOS", "(CD_CONFIGURACAO = " & lbl_Cod.Text & ")")
            Else
                ' An unsaved record has no row to delete, so this only asks whether to discard the
                ' entry.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Both paths end in Novo(2), which resets the form whether the row was deleted or the
            ' entry was discarded.
            Call Novo(2)

            If txt_Empresa.Enabled Then txt_Empresa.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
