' Part of the classification form that reads the current user's rights for this form from a
' permissions view into TbPermissoes, puts the main form's menu icons on the toolbar buttons, and
' switches the form between new, edit and browse states. Controla_Botoes reads the X_INCLUIR,
' X_EXCLUIR and X_ALTERAR flags from TbPermissoes on every call, so that recordset must already be
' open on a row. Alterar is the way into editing: it hands off to Controla_Botoes with command 3.
' Command 4 snapshots the screen values and compares them with the previous snapshot to record a
' change history.
Partial Public Class frm_ClassificacaoTributaria_IBS_CBS
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                ' 3 is the ADO client-side cursor (adUseClient), so the rows are held locally
                ' after the query runs.
                .CursorLocation = 3

                Dim Sql As String
                ' The form name has single quotes doubled so it cannot break the SQL literal; the
                ' user code is concatenated as a bare number.
                Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Replace(Name, "'", "''") & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name,
                                Me.Name, 0, TbPermissoes, Sql)
                Sql = String.Empty

                ' Only the current (first) row is read; the form counts as read-only only when all
                ' three rights are False.
                If TbPermissoes.Fields!X_INCLUIR.Value = False And
                    TbPermissoes.Fields!X_EXCLUIR.Value = False And
                    TbPermissoes.Fields!X_ALTERAR.Value = False Then
                    ' The suffix is appended on every call, so calling this twice shows it twice.
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Function

    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            ' Icons are taken by fixed position in frm_Principal.img_Menus. An index past the end
            ' throws, and the buttons after that line keep no image because the handler takes
            ' over.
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
            btnDetalhamento.Image = frm_Principal.img_Menus.Images.Item(10)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new record, 3 edit mode and 4 browse after save or cancel; any other
    ''' value only updates the status bar.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            ' Evento para configurar o Menu:

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With no include, delete or alter right, the command is ignored and the fields are
            ' locked whatever was asked.
            If (TbPermissoes.Fields!X_INCLUIR.Value = False _
                And TbPermissoes.Fields!X_EXCLUIR.Value = False _
                And TbPermissoes.Fields!X_ALTERAR.Value = False) Then

                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1  'Novo

                        If TbPermissoes.Fields!X_INCLUIR.Value = True Then

                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = False
                            txt_DescCampo = ""

                        Else

                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' Both snapshots shrink to length 1, so the Length > 1 test in case 4
                        ' skips the history write for a record that was just created.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        Configura_Campos(Me)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        txtCST.Text = ""
                        txtDescricao.Text = ""
                        txtCodigoCST.Text = ""
                        txtLeiComplementarRedacao.Text = ""
                        txtDescricaoClassTrib.Text = ""
                        txtLeiComplementar.Text = ""

                        txtCSTRegular.Text = ""
                        txtClassificacaoTributariaRegular.Text = ""

                        ' Percentages use a comma decimal separator, matching the rest of the
                        ' screen's numeric text.
                        txtPercentualReducaoCBS.Text = "0,00"
                        txtPercentualReducaoIBSEstadual.Text = "0,00"
                        txtPercentualReducaoIBSMunicipal.Text = "0,00"

                        Me.txtPercentualDiferimentoIBS.Text = "0,00"
                        Me.txtPercentualDiferimentoCBS.Text = "0,00"


                        ' Index 0 needs each combo to hold at least one item; an empty combo
                        ' throws here and sends control to the error handler.
                        Me.cmbRedutorBaseDeCalculo.SelectedIndex = 0
                        Me.cmbTributoRegular.SelectedIndex = 0
                        Me.cmbCreditoPresumido.SelectedIndex = 0
                        Me.cmbMonofasico.SelectedIndex = 0
                        Me.cmbMonofasicoRetencao.SelectedIndex = 0
                        Me.cmbMonofasicoRetido.SelectedIndex = 0
                        Me.cmbBioDiferenca.SelectedIndex = 0

                        Me.cmbDiferimento.SelectedIndex = 0
                        ' Both deferral panels are hidden while cmbDiferimento is reset to its
                        ' first entry.
                        Me.pnlDiferimentoCbs.Visible = False
                        Me.pnlDiferimentoIbs.Visible = False

                        Formata_Campos()

                        LimparErrosValidacaoProvider()

                    Case 3  'Editar

                        ' Without the alter right no button changes, yet Configura_Campos still
                        ' runs below.
                        If TbPermissoes.Fields!X_ALTERAR.Value = True Then

                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            ' Delete is offered only during editing and only with its own right.
                            If TbPermissoes.Fields!X_EXCLUIR.Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                        End If

                        Configura_Campos(Me)

                    Case 4

                        Habilita_Campo(2, Me)

                        If TbPermissoes.Fields!X_INCLUIR.Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields!X_ALTERAR.Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        Formata_Campos()

                        LimparErrosValidacaoProvider()

                        ' Example: after an edit, Anterior holds the values loaded when browsing
                        ' began and Atual the saved ones, so both are passed for the history of
                        ' the row keyed by txtCodigo.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me,
                                                   "TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS",
                                                   txtCodigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' Arrays are reference types, so both names now point to the same array
                        ' until the next snapshot replaces Atual.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            ' Only reached when no exception occurred; on an error the status text stays at
            ' "Configurando Menu."
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    Private Sub Alterar()

        Try

            ' A disabled Edit button means there is no alter right or editing is already in
            ' progress, so the call does nothing.
            If Not btn_Editar.Enabled Then Exit Sub

            Controla_Botoes(3)

            ' Focus is only attempted when Habilita_Campo left the field enabled.
            If txtCST.Enabled Then
                txtCST.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

            '' Garante que o painel fique certo quando clicar no editar
            AjustarCorFundoLayoutPanel()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub


End Class
