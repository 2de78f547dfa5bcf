' Windows form for editing the system's default settings, with Controla_Botoes switching its state
' by a command code. Command 1 resets both change snapshots, sets five combo boxes to their second
' entry and enables saving. Command 3 enables editing. Command 4 returns to view mode, captures
' the screen values and, when the previous snapshot has more than one element, records the changes
' under TBL_CONFIGURACOES_PADRAO_SISTEMA keyed by lbl_Cod. Alterar and Cancelar lead into these
' states, and each routine sends exceptions to Procedures.Trata_Erros with its method name.
Partial Public Class frm_Configuracao_Padrao_Sistema
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes toolbar icons from fixed positions in the main form's image list. An index out of
    ''' range raises an error that goes to Trata_Erros, and the buttons after it keep no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status text repaint before the slower field work below.
            Application.DoEvents()

            Select Case Comando
                Case 1
                    Call Procedures.Habilita_Campo(1, Me)
                    btn_Salvar.Enabled = True
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                    ' Resetting both snapshots to one element makes the length check in command 4
                    ' skip logging on the next save.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    cmb_Visualizar_Pedidos_Outros_Vendedores.SelectedIndex = 1
                    cmb_Visualizar_Orcamentos_Outros_Vendedores.SelectedIndex = 1
                    cmb_Visualizar_NF_Outros_Vendedores.SelectedIndex = 1
                    cmb_Exibir_Produto_Inativo_Consulta_Estoque.SelectedIndex = 1
                    cmb_Validar_Entidades_Especificas_Material.SelectedIndex = 1

                    frm_Principal.ErrorProvider.Clear()

                    Formata_Campos()

                Case 3
                    Call Procedures.Habilita_Campo(1, Me)
                    btn_Salvar.Enabled = True
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                Case 4
                    Call Procedures.Habilita_Campo(2, Me)
                    btn_Editar.Enabled = True
                    btn_Salvar.Enabled = False
                    btn_Cancelar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()

                    Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)
                    ' Only a snapshot longer than one element counts as an earlier state. After
                    ' command 1, Anterior has length 1, so the first save writes no change
                    ' history.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_CONFIGURACOES_PADRAO_SISTEMA", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    ' The values just saved become the baseline for the next comparison.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Alterar()
        Try
            ' Ignores the request when the Editar button is disabled, so editing starts only from
            ' view mode.
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Call Controla_Botoes(3)
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Cancelar()
        Try
            ' A numeric code means a stored record is shown, so cancelling reloads it. Otherwise
            ' the form goes back to its blank default state.
            If IsNumeric(lbl_Cod.Text) = True Then
                Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Call Localizar()
            Else
                Call Procedures.Type_Cast(Me)
                Call Controla_Botoes(1)
            End If


        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
