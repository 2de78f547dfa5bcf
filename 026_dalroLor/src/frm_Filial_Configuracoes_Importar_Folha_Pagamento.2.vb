' Runs the record screen for payroll-import configurations. It reads the user's permission row for
' this form, sets the toolbar icons, switches buttons and field editing by mode, and handles
' printing, editing, cancelling and deleting. TbPermissoes is shared state: it is filled from
' SEL_PESQUISA_PERMISSOES_USUARIOS by form name and user code, and Controla_Botoes and Relatorio
' read its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags, so it must be opened before them. lbl_Cod
' holds the current configuration code, and a numeric value there marks a saved record for
' Relatorio, Cancelar and Excluir.
Imports ADODB
Partial Public Class frm_Filial_Configuracoes_Importar_Folha_Pagamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the permission row for this form and the current user, and appends a read-only marker
    ''' to the window title when include, delete and alter are all denied; any error goes to
    ''' Trata_Erros instead of propagating.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim tComando As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, TbPermissoes, tComando)

            tComando = String.Empty

            ' Only the current row is checked; if no row matches, reading the field raises an
            ' error and control passes to the Catch.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Icons are taken by fixed position from the main form's shared image list: indices 0 to 9
    ''' follow the buttons from Novo to Sair, and the history button uses 96, so reordering that
    ''' list changes these icons.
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

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando picks the mode: 1 for a new record, 3 for editing, 4 for viewing after a load or
    ''' save. A user with no include, delete or alter permission gets fields locked and Novo,
    ''' Salvar, Editar and Excluir disabled, whatever the mode.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Both snapshots are reset to one slot, so the next call with mode 4 fails
                        ' the Length > 1 test, skips Grava_Vetor_Dados_Tela and only stores the
                        ' screen as the new baseline.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The company and branch default to the session's Codigo_Empresa and
                        ' Codigo_Filial, and their descriptions are looked up only when the codes
                        ' are numeric; otherwise the labels keep their old text.
                        ed_Empresa.Text = Codigo_Empresa
                        ed_Filial.Text = Codigo_Filial

                        If IsNumeric(ed_Empresa.Text) Then
                            lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & ed_Empresa.Text, "", "")
                        End If

                        If IsNumeric(ed_Filial.Text) Then
                            ' The branch lookup filters by Codigo_Empresa, not by whatever is
                            ' typed in ed_Empresa.
                            lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                        End If

                        frm_Principal.ErrorProvider.Clear()
                    ' Without alter permission, mode 3 changes nothing; Alterar already returns
                    ' unless Editar is enabled.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If
                    ' View mode locks the fields and enables Novo and Editar only where include
                    ' and alter are granted.
                    Case 4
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

                        ' The current screen is captured and, when a previous snapshot with more
                        ' than one element exists, both are handed to Grava_Vetor_Dados_Tela for
                        ' the configuration table under lbl_Cod. Example: a record loaded after a
                        ' reset becomes the baseline; editing and saving it then reaches this line
                        ' with a full previous snapshot, so the pair is written.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_CONFIGURACOES_IMPORTAR_FOLHA_PAGAMENTO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints only a saved record. When lbl_Cod is not numeric, Gravar(0) runs, and the method
    ''' stops if there is still no code. When a code exists, the user is offered a save only if they
    ''' may alter and Editar is disabled, which happens while the form is in edit mode.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The selection formula limits the report to the configuration whose code is in
            ' lbl_Cod.
            Ds_Formula_Relatorio = "{SEL_CONFIGURACOES_IMPORTAR_FOLHA_PAGAMENTO.CD_CONFIGURACAO} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Configuracoes_Compra.lay", "RELAÇÃO DA CONFIGURAÇÃO DE COMPRA.", "Relatório de Configurações de Compra", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Editing is gated by the Editar button's state, which Controla_Botoes sets from the alter
    ''' permission.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Controla_Botoes(3)

            ' Focus is moved only when the field is enabled, since a disabled control cannot take
            ' it.
            If ed_Empresa.Enabled = True Then
                ed_Empresa.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record, the record is reloaded through Localizar with Codigo_Pesquisado set to
    ''' its code. Otherwise the form goes through Type_Cast and returns to new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) = True Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record is deleted after a confirmation whose default button is No. An unsaved one is
    ''' only abandoned after a similar prompt. Answering No in either prompt returns before the form
    ''' is reset.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) = True Then
                If MsgBox("Confirma Exclusão da Configuração : " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Loading_Inicia(False)
                ' The delete is filtered by CD_CONFIGURACAO only, so exactly the row shown in
                ' lbl_Cod is targeted.
                Deleta_Dados("TBL_CONFIGURACOES_IMPORTAR_FOLHA_PAGAMENTO", "(CD_CONFIGURACAO = " & lbl_Cod.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' After a delete, or after an unsaved record is abandoned, the form is reset through
            ' Novo(2).
            Novo(2)

            If ed_Empresa.Enabled = True Then
                ed_Empresa.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
