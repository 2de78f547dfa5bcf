' Manages the toolbar and the edit state of the CME accounting form. Button icons come from the
' main form's shared image list. Each action is gated by the permission recordset TbPermissoes,
' whose X_INCLUIR, X_EXCLUIR and X_ALTERAR flags decide which buttons and fields are enabled.
' Controla_Botoes switches modes by command number: 1 prepares a new record, 3 allows editing, and
' 4 returns to view mode and logs changes by comparing field snapshots. Cancelar and Excluir route
' back into these modes, so TbPermissoes must already be open, as Get_Permissao_User_OLD leaves
' it, before any of them run.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Mivorio.Empresarial
Imports SummaryDataGrid
Partial Public Class frm_CME_Contabilizacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Undoes pending edits. A numeric lbl_Cod means the record exists, so it is reloaded by
    ''' setting Codigo_Pesquisado and calling Localizar. Otherwise the unsaved record is cleared
    ''' with Type_Cast and the form goes back to new-record mode (command 1).
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) = True Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            ' Each handler here passes the failing method's name, taken by reflection, to
            ' Trata_Erros and then swallows the exception, so callers continue as if the call had
            ' returned.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Indexes 0 to 9 of img_Menus map to the standard buttons in order, and index 96 to the
    ''' change-history button. If the list is shorter, the buttons set before the failing index keep
    ''' their icons and the Catch reports the error.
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
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando selects the mode: 1 for a new record, 3 for edit, 4 for view after a load or save.
    ''' Any other value changes no buttons, but the status bar is still reset to "Pronto.".
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' Lets the status text repaint before the permission checks run.
            Application.DoEvents()

            ' With none of the three rights the form is read-only whatever Comando is. Fields are
            ' locked with Habilita_Campo(2) and the editing buttons are disabled; btn_Cancelar is
            ' left as it was.
            If (((TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False))) Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Enabling Excluir on a new record lets the user abandon it through
                            ' Excluir's "Cancelar Cadastro?" branch.
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both snapshots to one element makes the Length > 1 test in
                        ' command 4 skip history logging for the record being created.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        Dim eventarg As New CancelEventArgs
                        ' Defaults the branch to the user's Codigo_Filial and calls its Validating
                        ' handler directly, so the same validation runs as if the user had left
                        ' the field.
                        txt_Filial.Text = CStr(Codigo_Filial)
                        txt_Filial_Validating(Me, eventarg)

                        ' Copies the parent CME code and description from frm_CME, which must be
                        ' open when this runs.
                        ed_Cme.Text = frm_CME.txt_Codigo.Text
                        lbl_CME.Text = frm_CME.txt_Natureza.Text

                        ' When Verifica_Duplicidade reports the combination already exists, both
                        ' fields and their labels are cleared so the user must choose again.
                        If Verifica_Duplicidade() Then
                            txt_Filial.Text = ""
                            lbl_Filial.Text = ""
                            ed_Cme.Text = ""
                            lbl_CME.Text = ""
                        End If
                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        ' Without X_ALTERAR nothing changes, and the buttons keep the state of the
                        ' previous mode.
                        If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If (TbPermissoes.Fields("X_EXCLUIR").Value = True) Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        Habilita_Campo(2, Me)
                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Takes a fresh snapshot of the field values. Only when the previous
                        ' snapshot has more than one element, meaning a loaded record, are the old
                        ' and new arrays passed to Grava_Vetor_Dados_Tela, keyed by lbl_Cod. The
                        ' current snapshot then becomes the baseline for the next save.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_CME_CONTABILIZACAO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the saved record, or for an unsaved one (non-numeric lbl_Cod) only confirms
    ''' abandoning it. Both paths end with Novo(2) to reset the form. The first check applies the
    ''' button's permission state to every caller.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                ' No is the default button. Answering No restores the status text before leaving,
                ' so nothing is deleted.
                If MsgBox("Confirma Exclusão da Filial : " & txt_Filial.Text & "?" & "", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub

                Loading_Inicia(False)
                ' The delete filter uses lbl_Cod, which was checked as numeric just above.
                Deleta_Dados("TBL_CME_CONTABILIZACAO", "(CD_CONTABILIZACAO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub
            End If

            Novo(2)

            If txt_Filial.Enabled Then txt_Filial.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens TbPermissoes as a client-side recordset on CnBanco, filled from the permissions view
    ''' for this form's name and the current Codigo_Usuario. The other methods read the X_ flags
    ''' from this recordset. When the user has none of the rights, the caption is marked read-only.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim strSql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, strSql)
            strSql = vbNullString

            If (((TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False))) Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
End Class
