' Runs the lifecycle and keyboard handling of an items screen that belongs to a third-party stock
' assessment opened from frm_Apuracao_Estoque_Terceiros. Load copies the parent's assessment
' value, fills TbPermissoes, prepares menus, images and settings, binds TbApuracaoEstoqueItens to
' the shared connection, loads header and totals, then starts a new record. Key presses with
' configured codes drive the same new, save, edit, delete and cancel routines as the menu.
' FormClosing reads TbPermissoes, so Load must have filled it, and FormClosed closes both
' recordsets and releases them.
Imports ADODB

Partial Public Class frm_Apuracao_Estoque_Terceiros_Itens
    Inherits System.Windows.Forms.Form

#Region " DECLARAÇÃO DE VARIÁVEIS "

#End Region

    Private Sub frm_Apuracao_Estoque_Terceiros_Itens_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' A State of 1 is ADO's open state; closing only open recordsets avoids an error when
            ' Load failed before opening them.
            If TbApuracaoEstoqueItens.State = 1 Then TbApuracaoEstoqueItens.Close()
            TbApuracaoEstoqueItens = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch EX As Exception

            Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

    Private Sub frm_Apuracao_Estoque_Terceiros_Itens_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            ' Every shortcut needs Shift released, and Exit Sub stops at the first matching code;
            ' e.Handled stays False so the key still reaches the focused control.
            If e.KeyCode = Cd_Novo And e.Shift = False Then

                e.Handled = False
                ' Novo(0) resets the fields first, so focus moves to the product field only if
                ' that reset left it enabled.
                Novo(0)
                If txt_Produto.Enabled Then txt_Produto.Focus()
                Exit Sub

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
                Exit Sub

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
                Exit Sub

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()
                Exit Sub

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves before Cancelar runs, so it lands on the product field as the form
                ' was before cancelling.
                If txt_Produto.Enabled Then txt_Produto.Focus()
                Cancelar()
                Exit Sub

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes the items table and its selection view so the information screen
                ' describes both.
                Informacao_Tabelas(Me, "TBL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS_ITENS", "SEL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS_ITENS")
                Exit Sub
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()

            End If

        Catch EX As Exception

            Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

    Private Sub frm_Apuracao_Estoque_Terceiros_Itens_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            Enter_Tab(Me, e)

        Catch EX As Exception

            Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

    Private Sub frm_Apuracao_Estoque_Terceiros_Itens_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            ' When the registry screen opened this form with a searched code above zero, Localizar
            ' loads that record and the form is not maximized. A code of 0 maximizes it as in the
            ' other cases.
            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    Else
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    End If

                Case Else
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

            End Select

        Catch EX As Exception

            Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

    Private Sub frm_Apuracao_Estoque_Terceiros_Itens_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Built outside the Try, so a failure creating the tab manager is not sent to Trata_Erros.
        Dim TabOrder As New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            TabOrder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            ApuracaoEstoque = frm_Apuracao_Estoque_Terceiros.EstoqueTercerios

            ' Fills TbPermissoes, which FormClosing later reads for X_Alterar.
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Carrega_Configuracoes_Filial()

            Cria_TxtFoco(Me)

            TbApuracaoEstoqueItens.ActiveConnection = CnBanco
            ' A client-side cursor loads the rows locally.
            TbApuracaoEstoqueItens.CursorLocation = CursorLocationEnum.adUseClient

            Alinha_Header()

            Carrega_Dados_Cabecalho()

            Carrega_Totais_Itens()

            ' Runs last, so the form opens in new-record mode after header and totals are shown.
            Novo(0)

        Catch EX As Exception

            Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

    Private Sub frm_Apuracao_Estoque_Terceiros_Itens_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' Only users allowed to alter records are asked to save; a disabled edit button is
            ' taken to mean an edit is still pending.
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then

                    Dim Msg As MsgBoxResult = MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                    Select Case Msg

                        ' Cancel keeps the form open. Yes saves through Gravar. No clears the main
                        ' error provider and disposes the form only when the MDI parent is
                        ' closing. Other results fall through with no action.
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            Gravar(0)

                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Dispose()
                            End If

                    End Select

                End If

                ' Runs on every path reaching here, including when no prompt appeared, so any
                ' error still flagged on this form blocks closing.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch EX As Exception

            Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Reads permissions for this form and user through Abrir_RecordSet into TbPermissoes, showing
    ''' a status message and yielding with DoEvents so it paints first.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Single quotes in the form name are doubled so the name stays inside the SQL
                ' literal, e.g. a'b becomes a''b.
                Dim Acesso As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" + Replace(Me.Name, "'", "''") + "') AND (CD_CODUSUARIO = " + CStr(Codigo_Usuario) + ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Acesso)
                Acesso = String.Empty

                'SE SOMENTE LEITURA PARA O USUÁRIO
                If ((TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False)) Then

                    Me.Text = Me.Text + " - SOMENTE LEITURA"

                End If

            End With

        Catch EX As Exception

            Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try

            'BAR MENU
            bar_Menu.ImageList = frm_Principal.img_Menus
            ' Icons are picked by fixed position in the main form's image list, so reordering that
            ' list changes these buttons.
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8) 'Vai pra Barra de Menus
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch EX As Exception

            Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

End Class
