' Sets up a service-requisition form: it checks the user's permissions, assigns toolbar images,
' switches the buttons and fields between new, edit and browse modes, and launches the requisition
' report. The permission recordset TbPermissoes is shared state. The permission lookup opens it,
' and Controla_Botoes and Relatorio read its flags, so the lookup has to run before either of
' them. In browse mode, Controla_Botoes compares snapshots of the screen so that edits are logged.
Imports ADODB

Partial Public Class frm_Requisicao_Servicos
    Inherits System.Windows.Forms.Form

#Region "============================DECLARAÇÕES=========================="
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            '=========================Obter Permissões do Usuário======================
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' Value 3 is ADO's client-side cursor location.
                .CursorLocation = 3
            End With
            Dim ComandoSql As String
            ' The query filters on this form's Name and the logged-in user's code, so it expects
            ' one permission row per form and user.
            ComandoSql = "SELECT * " & _
                "FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                "WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, ComandoSql)
            ComandoSql = ""
            ' Only the current row's three flags are checked. The title is marked read-only only
            ' when including, deleting and altering are all denied.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Image indexes must match the order of frm_Principal's shared list: entries 0 to 9 go
            ' to the standard buttons in sequence, and entry 96 goes to the history button.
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
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 starts a new record, 3 edits and 4 browses. Any other value changes only the
    ''' status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' A user with no include, delete or alter permission gets locked fields and buttons
            ' whatever Comando is passed.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        X_Calculou_Horas = False
                        ' Without include permission, the new-record mode still runs but keeps the
                        ' fields locked and Salvar disabled.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If
                        Call Configura_Campos(Me)
                        ' Shrinking both snapshots to one element makes the next browse call skip
                        ' the history write. After a new record, Vetor_Dados_Anterior has length
                        ' 1, so the check below fails once, and then the fresh snapshot becomes
                        ' the baseline.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_Servico.Enabled Then txt_Servico.Focus()
                        Formata_Campos()
                        Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()
                    Case 3        '==================Alterar
                        X_Calculou_Horas = True
                        ' Without alter permission, edit mode leaves every control as it was.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False
                            Call Configura_Campos(Me)
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If
                            Me.btn_Cancelar.Enabled = True
                        End If
                    Case 4        '===================Pesquisar
                        X_Calculou_Horas = True
                        Call Habilita_Campo(2, Me)
                        ' The lookup buttons for service and technician stay enabled in browse
                        ' mode even though the other fields are locked.
                        Me.lkb_Servico.Enabled = True
                        lkb_Tecnico.Enabled = True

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
                        ' The current screen values are captured. When a real earlier snapshot
                        ' exists, the differences are written for TBL_REQUISICAO_SERVICOS under
                        ' the ID in lbl_ID. Then the current snapshot becomes the baseline for the
                        ' next browse.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_REQUISICAO_SERVICOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
            ' A non-numeric ID means the record was never saved, so it is saved first. If it still
            ' has no ID, the report is abandoned.
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter takes the requisition number from ed_Requisicao, not from the ID
            ' label checked above. For example, a value of 15 gives the filter
            ' {SEL_REQUISICAO.CD_REQUISICAO} = 15.
            Ds_Formula_Relatorio = "{SEL_REQUISICAO.CD_REQUISICAO} = " & ed_Requisicao.Text
            Call Centra_Relatorio("rel_Requisicao.lay", "DADOS DA REQUISIÇÃO.", "Relatório de Requisição de Saída", Nothing, "", 0)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
