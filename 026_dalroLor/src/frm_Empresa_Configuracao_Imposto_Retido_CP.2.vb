' This partial form handles the item records of a company's retained-tax CP configuration, keyed
' by company code and item number, covering permissions, toolbar images, button state, printing,
' editing, cancelling and deleting. Controla_Botoes and Relatorio read the TbPermissoes recordset,
' so it must already be open on the current user's rights for this form. Controla_Botoes is the
' central state switch: command 1 starts a new record, 3 starts an edit, and 4 returns to
' read-only and records changes by comparing two snapshot arrays. Alterar, Cancelar and Excluir
' route through it, or through Novo and Localizar, to bring the screen back to a consistent state.
Imports ADODB

Partial Public Class frm_Empresa_Configuracao_Imposto_Retido_CP
    Inherits System.Windows.Forms.Form

#Region "Permissões"
    ''' <summary>
    ''' Opens TbPermissoes on the shared connection with a client-side cursor, filtered to this
    ''' form's name and the logged-in user's code, and marks the title read-only when no write right
    ''' is granted.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Only the current row is read afterwards, so the query is expected to match one
            ' permission row per form and user.
            Dim SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)
            SQL = vbNullString

            ' Read-only applies only when include, delete and alter are all False; any single
            ' granted right keeps the normal title.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
#End Region

#Region "Carrega Imagens"
    Private Sub Carrega_Imagens()
        Try

            ' Every image comes from the main form's shared image list by position, so these
            ' indexes must follow that list's order.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Controla Botões"

    ''' <summary>
    ''' Comando 1 sets up a new record, 3 an edit and 4 a cancel or return to viewing; any other
    ''' value changes only the status text.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with no include, delete or alter right gets locked fields and disabled write
            ' buttons whatever Comando asks for.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo Registro
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both snapshots to one element makes the Length > 1 test in
                        ' case 4 skip the history write for a record that was never loaded.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Cliente.Enabled = True Then txt_Cliente.Focus()
                        ' The next item number is computed for the company shown on frm_Empresa,
                        ' so that form must be open with a company loaded.
                        ed_Item.Text = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP", "CD_EMPRESA = " & frm_Empresa.lbl_Cod.Text)
                        Verifica_Tipo_Imposto()
                        frm_Principal.ErrorProvider.Clear()
                    Case 3 'Alterar registro
                        ' Without the alter right, case 3 leaves the buttons and fields exactly as
                        ' they were.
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
                            Verifica_Tipo_Imposto()
                        End If
                    Case 4 'cancela
                        Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()
                        ' The current screen values are compared with the previous snapshot.
                        ' History is written only when that snapshot is a real one with more than
                        ' one element, and then the current values become the new baseline. After
                        ' case 1 the baseline has length 1, so the first cancel writes nothing.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Imprimir"
    Private Sub Relatorio()
        Try
            ' An unsaved record is saved before printing. If it still has no numeric ID
            ' afterwards, for example because the save did not complete, the report is not opened.
            If Not IsNumeric(lbl_ID.Text) Then
                Gravar(0)

                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                ' A disabled Edit button means an edit is in progress, so the user is offered a
                ' save before the report reads the data.
                If Not btn_Editar.Enabled Then 'Alterando... Salva alterações?
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report formula filters on the company code alone, so it lists all items of that
            ' company, not just the one on screen.
            Ds_Formula_Relatorio = "{SEL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP.CD_EMPRESA} = " & ed_Empresa.Text

            Call Centra_Relatorio("rel_Empresas_Configuracao_Impostos_Retidos_CP.lay", "DADOS DA CONFIGURAÇÃO IMPOSTO RETIDO.", "Relatório de Configuração Imposto Retido", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Alterar"
    Private Sub Alterar()
        Try
            ' The Edit button's state acts as the guard, so read-only users and edits already in
            ' progress are ignored.
            If btn_Editar.Enabled Then
                Controla_Botoes(3)
                If txt_Cliente.Enabled Then txt_Cliente.Focus()

                st_Status.Text = "Pronto."
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Cancelar"
    Private Sub Cancelar()
        Try
            ' A saved record is reloaded through Localizar by its ID. An unsaved one is
            ' reset and started again as a new record, which also fetches a fresh item number.
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Excluir"
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled Then
                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                If IsNumeric(lbl_ID.Text) Then
                    ' DefaultButton2 makes No the default answer, so pressing Enter does not
                    ' delete.
                    If MsgBox("Confirma Exclusão do Item : " & lbl_Cliente.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                    Loading_Inicia(False)

                    ' The row is deleted by company code and item number, not by the ID label.
                    Deleta_Dados("TBL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP", "(CD_EMPRESA = " & ed_Empresa.Text & ") AND (CD_ITEM = " & ed_Item.Text & ")")
                    ' The current row index is moved back by one before Atualiza_Item runs,
                    ' because the deleted item no longer occupies its position.
                    Linha_Atual -= 1
                    Atualiza_Item()
                Else
                    'Novo registro que não foi salvo.
                    If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                End If
                ' The item grid is reloaded in both branches, after a real delete and after
                ' abandoning an unsaved record, and the form then restarts through Novo(2).
                Carrega_Grid_Itens()

                Novo(2)
                If txt_Cliente.Enabled Then txt_Cliente.Focus()

                st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region



End Class
