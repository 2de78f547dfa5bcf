' Handles this settings form's toolbar icons, button states and edit/cancel flow. Controla_Botoes
' is the hub: Alterar and Cancelar both go through it. Two arrays, Vetor_Dados_Atual and
' Vetor_Dados_Anterior, are shared across these methods and hold screen snapshots. On mode 4, the
' current screen is captured and compared against the previous snapshot. Cancelar uses the current
' snapshot's length to decide whether to reload the record or reset the screen.
Partial Public Class frm_Financeiro_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Icons are fetched by fixed position from frm_Principal's shared image list. If any index is
    ''' out of range, the remaining buttons keep no icon and the error goes to Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a blank entry, 3 opens editing, and 4 follows a save. Any other value
    ''' only updates the status text. DoEvents lets the "Aguarde" message paint before the work
    ''' runs.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            Select Case Comando
                Case 1 ' Insercao
                    Call Habilita_Campo(1, Me)
                    Me.btn_Salvar.Enabled = True
                    Me.btn_Editar.Enabled = False
                    Me.btn_Cancelar.Enabled = True
                    ' Resetting both snapshots to one element makes the later Length > 1 checks
                    ' treat the screen as having no stored record.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)
                    Me.cmb_Recalcular_Parcelas.SelectedIndex = 1
                    Me.cmb_Baixar_Titulos_Via_TEF.SelectedIndex = 1
                    Me.cmb_Padrao_Exibir_Cheques.SelectedIndex = 1
                    frm_Principal.ErrorProvider.Clear()
                    Call Formata_Campos()
                Case 3 ' Alteração
                    Call Habilita_Campo(1, Me)
                    Me.btn_Salvar.Enabled = True
                    Me.btn_Editar.Enabled = False
                    Me.btn_Cancelar.Enabled = True
                Case 4 ' Gravar
                    Call Habilita_Campo(2, Me)
                    Me.btn_Editar.Enabled = True
                    Me.btn_Salvar.Enabled = False
                    Me.btn_Cancelar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()
                    ' This panel is shown only when GetRamoAtividadeEmpresa returns 11.
                    pnl_DadosConfiguracaoAcertoCooperados.Visible = GetRamoAtividadeEmpresa() = 11

                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    ' After an insert, the previous snapshot has length 1, so the first save only
                    ' takes a baseline. Later saves pass both old and new snapshots to
                    ' Grava_Vetor_Dados_Tela.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_CONFIGURACOES", Codigo_Filial, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    ' The current snapshot becomes the baseline for the next save.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' Editar is enabled only in view mode, so this stops Alterar from re-entering while
            ' editing is already open.
            If Not btn_Editar.Enabled Then Exit Sub
            VerificarCmbGerarParcelasAutomaticamente()
            Call Controla_Botoes(3)


            If Me.cmb_Exibir_Produtos_Duplicata.Enabled = True Then
                Me.cmb_Exibir_Produtos_Duplicata.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' When this form holds a loaded or saved record, its branch code reloads it; otherwise
            ' the screen is cleared and reset to defaults.
            If Vetor_Dados_Atual IsNot Nothing AndAlso Vetor_Dados_Atual.Length > 1 Then
                Codigo_Pesquisado = Codigo_Filial
                Call Localizar()
            Else
                ' Type_Cast clears the screen before mode 1 applies the default combo selections.
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
