' Manages the toolbar and field states of a form for PEFIN occurrences, driven by the current
' user's permission row for this form. Get_Permissao_User_OLD fills TbPermissoes, and
' Controla_Botoes reads its X_INCLUIR, X_EXCLUIR and X_ALTERAR flags on every call, so that
' recordset must hold a row before any state change. Alterar and Cancelar reach Controla_Botoes,
' directly or through Localizar and Type_Cast. Excluir ends by calling Novo(2). Controla_Botoes
' also keeps the Vetor_Dados_Anterior and Vetor_Dados_Atual snapshots that drive change logging,
' and every routine sends exceptions to Trata_Erros with its own method name.
Imports ADODB

Partial Public Class frm_Financeiro_PEFIN_Ocorrencias
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

#Region "Variáveis"
    '
    '
    '
#End Region

#Region "Rotinas Padrões"

    ''' <summary>
    ''' Loads the permission row matching this form's Name and Codigo_Usuario into TbPermissoes
    ''' through Abrir_RecordSet, and adds " - SOMENTE LEITURA" to the caption when the user may
    ''' neither include, delete nor alter.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query holds the UI thread.
            System.Windows.Forms.Application.DoEvents()
            '
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                '
                Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " &
                                    "(DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                '
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)
                ' The SQL text is needed only for the open call, so it is cleared once the
                ' recordset is filled.
                SQL = vbNullString
                '
            End With
            ' Reads the recordset's current row, so it relies on the query having returned a
            ' record for this user and form.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                '
                Me.Text = Me.Text & " - SOMENTE LEITURA"
                '
            End If
        Catch ex As Exception
            ' Passes Nothing as the third argument, as the trailing comment says, so no control is
            ' handed to the error routine.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name,
                        Nothing) '  não quero passar o controle para a rotina de tratamento de erro
        End Try
    End Function

    ''' <summary>
    ''' Icons come by fixed index from the main form's shared image list, for example 31 for Copiar
    ''' and 96 for the change history, so reordering that list changes these buttons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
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
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new record, 3 starts editing and 4 closes an edit after cancel or save.
    ''' Other values run only the read-only check and the closing disables. A user with all three
    ''' flags False gets locked fields whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()
            '
            If (TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1  ' NOVO
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        Configura_Campos(Me)
                        ' Resetting both snapshots to one element makes the Length > 1 test in
                        ' case 4 skip logging on the first save of a new record, and that save's
                        ' snapshot then becomes the baseline.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        '
                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        '
                        txt_Filial.Text = Codigo_Filial
                        ' Calls the Validating handler directly with a fresh CancelEventArgs to
                        ' load the branch data for Codigo_Filial as if it had been typed. The
                        ' Cancel value it may set is not checked.
                        Dim ee As System.ComponentModel.CancelEventArgs = New System.ComponentModel.CancelEventArgs()
                        txt_Filial_Validating(Me, ee)
                        '
                        txt_DtCompromisso.Text = Busca_DataHora_Servidor(1)
                        txt_DtOcorrencia.Text = Busca_DataHora_Servidor(1)
                        '
                        txt_MotivoBaixa.Enabled = False
                        btn_MotivoBaixa.Enabled = False
                        '
                        Formata_Campos()
                        '
                        frm_Principal.ErrorProvider.Clear()
                    Case 3  ' ALTERAR
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Configura_Campos(Me)
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                            ' Clears the change flag so that only edits made after this point
                            ' count.
                            X_Alterou_Valores = False
                            txt_Cliente.Focus()
                            '
                            If cmb_Operacao.SelectedIndex = 2 Then
                                txt_MotivoBaixa.Enabled = True
                                btn_MotivoBaixa.Enabled = True
                            Else
                                txt_MotivoBaixa.Enabled = False
                                btn_MotivoBaixa.Enabled = False
                            End If
                        End If
                    ' Shared by cancel and save, so fields are locked again and the buttons follow
                    ' the permissions.
                    Case 4  ' CANCELAR ou SALVAR
                        Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        Formata_Campos()
                        ' The screen is captured after Formata_Campos so that the snapshot holds
                        ' formatted values.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        '
                        If Vetor_Dados_Anterior.Length > 1 Then
                            ' Compares the new snapshot with the previous one and records the
                            ' differences under lbl_Cod.Text. For example, an edit opened after a
                            ' load with a 10-element snapshot is logged, while a save that comes
                            ' straight after case 1 left a 1-element array is not.
                            Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_PEFIN_OCORRENCIAS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        '
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            '
            txt_ocorrencias.Enabled = False
            txt_RemessaPEFIN.Enabled = False
            cmb_TipoComunicado.Enabled = False
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()
    End Sub

    ''' <summary>
    ''' Runs three checks in order (button enabled, Verificar_Alterar on the registration date, then
    ''' the allowed-days rule), and any failure quietly leaves the form unchanged.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Return
            If Verificar_Alterar(lbl_DtCadastro.Text) = False Then Return
            If Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) = False Then Return
            Call Controla_Botoes(3)
            If txt_Cliente.Enabled = True Then txt_Cliente.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric code means the record exists, so it is reloaded through Localizar with
    ''' Codigo_Pesquisado. Otherwise the form is reset by Type_Cast and returned to the new-record
    ''' state.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With a numeric lbl_Cod the record is deleted from TBL_FINANCEIRO_PEFIN_OCORRENCIAS by
    ''' CD_PEFIN. Without one, the user only confirms discarding the unsaved entry. Both paths end
    ''' in Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Return
            '
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) = True Then
                ' vbDefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Ocorrência do PEFIN Código : " & txt_Codigo.Text & "?",
                          vbQuestion + vbYesNo + vbDefaultButton2,
                          My.Application.Info.Title) = vbNo Then
                    Return
                End If
                Call Loading_Inicia(False)
                ' Val turns the code text into a number before it is put in the filter. Text with
                ' no leading digits gives 0.
                Call Deleta_Dados("TBL_FINANCEIRO_PEFIN_OCORRENCIAS",
                                            "(CD_PEFIN = " & Val(txt_Codigo.Text) & ")")
                '                
                Call Loading_Fim(False)
                '
            Else
                If MsgBox("Cancelar Cadastro?",
                          vbQuestion + vbYesNo + vbDefaultButton2,
                          My.Application.Info.Title) = vbNo Then
                    Return
                End If
            End If
            Call Novo(2)
            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
