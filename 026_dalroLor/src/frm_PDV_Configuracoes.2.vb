' Runs the PDV configuration form's permission check, toolbar icons, button states and report,
' edit, cancel and delete actions. Get_Permissao_User_OLD opens TbPermissoes, and Controla_Botoes
' and Relatorio then read its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags, so that recordset must be
' open first. Alterar, Cancelar and Excluir change state by calling Controla_Botoes, Localizar or
' Novo. Controla_Botoes also keeps two screen snapshots, Vetor_Dados_Anterior and
' Vetor_Dados_Atual, and passes both to Grava_Vetor_Dados_Tela. Every method sends its exceptions
' to Trata_Erros with the method name and the form name.
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_PDV_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selects the permission row for this form's Name and the current user code into TbPermissoes,
    ''' where the other methods read it.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Dim vSql As String
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                vSql = "SELECT * " & _
                       "FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                       "WHERE (DS_NOMEFORM = '" & Me.Name & "') " & _
                       "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                ' Abrir_RecordSet is given the current method name and the form name along with
                ' the recordset and query text.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name _
                                     , Me.Name _
                                     , 0 _
                                     , TbPermissoes, vSql)
            End With
            vSql = String.Empty

            ' The form is marked read-only only when all three flags are False; for example,
            ' X_ALTERAR True with the other two False leaves the title unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch Exc As System.Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name _
                                    , Me.Name _
                                    , Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            ' Icons are taken by position from the shared ImageList on frm_Principal: 0 to 9 in
            ' toolbar order and 96 for the history button, so reordering that list changes these
            ' icons.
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

        Catch Exc As System.Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name _
                                    , Me.Name _
                                    , Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new record, 2 changes nothing, 3 enters editing and 4 returns to
    ''' viewing after a load or save. The read-only check runs first, so a user with no flags gets
    ''' locked fields and disabled buttons whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
               TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' Habilita_Campo is called with 2 wherever Save is disabled and with 1 wherever it
                ' is enabled.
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

                            ' A new record starts with index 1 selected in the pending-finance
                            ' validation combo.
                            cmb_Validar_Pendencias_Financeiras_Orcamento.SelectedIndex = 1
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False

                            btn_Excluir.Enabled = False
                        End If

                        ' Both snapshots are reset to a single element, so the Length > 1 test in
                        ' case 4 fails on the first save of a new record and no change history is
                        ' written. History is written only from the next case 4 onward.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        frm_Principal.st_Status.Text = "Buscando dados da Empresa."
                        Application.DoEvents()
                        ed_Empresa.Text = Codigo_Empresa
                        ' One CancelEventArgs is shared by both validation calls, and its Cancel
                        ' result is not read.
                        Dim eCancelar As New CancelEventArgs()
                        ' The Validating handlers are called directly so the current company and
                        ' branch codes get looked up as if typed. txt_DescCampo is cleared after
                        ' each lookup.
                        Call ed_Empresa_Validating(Me, eCancelar)
                        txt_DescCampo = ""

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Application.DoEvents()
                        ed_Filial.Text = Codigo_Filial
                        Call ed_Filial_Validating(Me, eCancelar)
                        txt_DescCampo = ""

                        cmb_Atualizar_Situacao_Orcamento.SelectedIndex = 1

                        ControlarVisibilidadeCampoModoContingencia()

                        frm_Principal.ErrorProvider.Clear()
                    Case 2

                    Case 3
                        ' Without X_ALTERAR, case 3 changes nothing, so fields and buttons keep
                        ' their case 4 state.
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

                        ControlarVisibilidadeCampoModoContingencia()

                        frm_Principal.ErrorProvider.Clear()

                        ' Takes a snapshot of the screen values to compare with the one from the
                        ' previous case 4.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_PDV_CONFIGURACOES" _
                                                      , lbl_Cod.Text _
                                                      , Vetor_Dados_Atual _
                                                      , Vetor_Dados_Anterior)
                        End If

                        ' Stores the snapshot just taken, so the next case 4 compares against this
                        ' state.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As System.Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name _
                                    , Me.Name _
                                    , Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the record is saved before printing and then opens the report filtered to this
    ''' configuration.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                ' A non-numeric lbl_Cod means the record was never saved. If Gravar still leaves
                ' it non-numeric, the save did not produce a code and printing stops.
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso _
                   btn_Editar.Enabled = False Then
                ' X_ALTERAR True with Edit disabled is the state case 3 sets while editing, so the
                ' user is offered a save before printing.
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' With lbl_Cod showing 7 the formula becomes "{SEL_PDV_CONFIGURACOES.CD_CONFIGURACAO}
            ' = 7".
            Ds_Formula_Relatorio = "{SEL_PDV_CONFIGURACOES.CD_CONFIGURACAO} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Configuracoes_Compra.lay" _
                           , "RELAÇÃO DA CONFIGURAÇÃO DE COMPRA." _
                           , "Relatório de Configurações de Compra" _
                           , Nothing _
                           , "" _
                           , 0)

        Catch Exc As System.Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name _
                                    , Me.Name _
                                    , Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when Edit is enabled, so the permission rules in Controla_Botoes also gate this
    ''' path.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Call Controla_Botoes(3)

            ' The focus call is guarded because case 3 leaves fields unchanged when X_ALTERAR is
            ' False.
            If txt_Impressora.Enabled = True Then
                txt_Impressora.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As System.Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name _
                                    , Me.Name _
                                    , Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes pending edits. A saved record is reloaded through Localizar using Codigo_Pesquisado;
    ''' an unsaved one is reset by Type_Cast and prepared again as a new record.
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

        Catch Exc As System.Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name _
                                    , Me.Name _
                                    , Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a saved configuration, or discards an unsaved one, after confirmation.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Configuração : " & lbl_Cod.Text & "?" _
                        , MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 _
                        , My.Application.Info.Title) = MsgBoxResult.No Then

                    Exit Sub
                Else
                    ' The row is deleted by the numeric code shown in lbl_Cod.
                    Call Loading_Inicia(False)
                    Call Deleta_Dados("TBL_PDV_CONFIGURACOES" _
                                    , "(CD_CONFIGURACAO = " & lbl_Cod.Text & ")")
                End If
            ElseIf MsgBox("Cancelar Cadastro?" _
                        , MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 _
                        , My.Application.Info.Title) = MsgBoxResult.No Then

                Exit Sub
            End If

            ' Both the delete path and the cancel path reach Novo(2); answering No on either
            ' prompt exits before this point.
            Call Novo(2)

            If txt_Impressora.Enabled = True Then
                txt_Impressora.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As System.Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name _
                                    , Me.Name _
                                    , Nothing)
        End Try
    End Sub

End Class
