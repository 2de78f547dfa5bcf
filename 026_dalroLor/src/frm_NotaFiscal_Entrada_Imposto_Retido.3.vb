' Runs a Windows Forms screen for the withheld-tax items of an inbound invoice, where fields and
' toolbar buttons follow the user's permission flags. TbPermissoes is shared state: it is opened
' by querying a permissions view for this form's Name and the current user. Its X_INCLUIR,
' X_ALTERAR and X_EXCLUIR flags are then read by the button controller, the report routine and the
' mode branches, so it must be open before any of them run. Controla_Botoes switches the screen
' between modes: 1 prepares a new item, 3 unlocks editing, and 4 locks the screen and logs field
' changes. The edit, cancel, delete and report actions lead back into those modes.
Partial Public Class frm_NotaFiscal_Entrada_Imposto_Retido
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte

        Try

            ' DoEvents lets the status text repaint before the database query blocks the UI
            ' thread.
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                ' A client-side cursor is set on the shared recordset before it is opened.
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Rows are matched on the form's Name and the user code, so renaming the form changes
            ' which permission row is found.
            Dim StrSql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, 0, TbPermissoes, StrSql)
            StrSql = String.Empty

            ' The title gets the read-only suffix only when all three flags are False; any one
            ' True flag leaves it unchanged.
            If (TbPermissoes("X_INCLUIR").Value = False) And (TbPermissoes("X_EXCLUIR").Value = False) And (TbPermissoes("X_ALTERAR").Value = False) Then Me.Text = Me.Text & " - SOMENTE LEITURA"

        Catch ex As Exception
            ' Every handler in this class reports errors the same way, passing the message plus
            ' the current method name to Trata_Erros.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try
            ' The image indices are fixed positions in the main form's shared list; reordering
            ' that list changes these icons.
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
            btn_Gerar_Retencao.Image = frm_Principal.img_Menus.Images(20)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with none of the three rights gets locked fields and disabled actions
            ' whatever Comando is. The Exit Sub skips the Select, so the status stays at
            ' "Configurando Menu".
            If (TbPermissoes("X_INCLUIR").Value = False) And (TbPermissoes("X_EXCLUIR").Value = False) And (TbPermissoes("X_ALTERAR").Value = False) Then

                Call Habilita_Campo(2, Me) 'o numero dois trava todos os campos da tela
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

                Exit Sub

            End If

            ' Only 1, 3 and 4 are handled; any other value, such as 2, changes nothing except
            ' setting the status to "Pronto.".
            Select Case Comando

                Case 1 'Liberação total para o novo chamado
                    ' Without the insert right, new mode still opens but every field stays locked
                    ' and Salvar is off.
                    If (TbPermissoes("X_INCLUIR").Value = True) Then
                        Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True
                    Else
                        Habilita_Campo(2, Me) 'o numero dois trava todos os campos da tela
                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If

                    ' Both snapshot arrays are reset to one element, so the next mode 4 sees
                    ' Length 1 and writes no change history for a brand-new item.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                    If txt_CME.Enabled = True Then txt_CME.Focus()

                    ' The next item number comes from CD_ITEM filtered by the parent entry code
                    ' read from frm_NotaFiscal_Entrada.lbl_Cod, so that form's label must already
                    ' hold the code.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO", "CD_ENTRADA = " & frm_NotaFiscal_Entrada.lbl_Cod.Text)
                    Formata_Campos()
                    Carrega_Dados_Cabecalho()
                    frm_Principal.ErrorProvider.Clear()

                Case 3 'Liberação total para alterações no chamado

                    ' Without the alter right, mode 3 leaves every button and field exactly as it
                    ' was.
                    If (TbPermissoes("X_ALTERAR").Value = True) Then

                        Call Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Editar.Enabled = False

                        If (TbPermissoes("X_EXCLUIR").Value = True) Then
                            btn_Excluir.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                        End If

                        btn_Cancelar.Enabled = True

                    End If

                Case 4

                    Call Habilita_Campo(2, Me) 'o numero dois trava todos os campos da tela

                    If (TbPermissoes("X_INCLUIR").Value = True) Then
                        btn_Novo.Enabled = True
                    Else
                        btn_Novo.Enabled = False
                    End If

                    btn_Salvar.Enabled = False

                    If (TbPermissoes("X_ALTERAR").Value = True) Then
                        btn_Editar.Enabled = True
                    Else
                        btn_Editar.Enabled = False
                    End If

                    btn_Excluir.Enabled = False
                    btn_Cancelar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()

                    ' The current screen values are captured for comparison with the previous
                    ' snapshot.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                    ' History is written only when an earlier snapshot with more than one element
                    ' exists. After mode 1, Length is 1, so the first lock of a new item logs
                    ' nothing.
                    If (Vetor_Dados_Anterior.Length > 1) Then
                        Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    ' The current snapshot becomes the baseline for the next edit's comparison.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Relatorio()

        Try

            ' An unsaved record is saved first. If lbl_ID still isn't numeric afterwards, the save
            ' did not produce a key and the report is abandoned.
            If Not IsNumeric(lbl_ID.Text) Then
                Gravar(False)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else

                If (TbPermissoes("X_ALTERAR").Value = True) Then
                    ' A disabled Editar button means edit mode is active, so pending changes may
                    ' exist and the user is offered a save.
                    If (btn_Editar.Enabled = False) Then
                        If (MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes) Then
                            Gravar(False)
                        End If
                    End If
                End If

            End If

            Dim Cd_Entrada As Long
            ' The report needs ed_Entrada to parse as a Long; otherwise it returns silently.
            If Not Long.TryParse(ed_Entrada.Text, Cd_Entrada) Then Exit Sub

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Invariant formatting keeps the entry code culture-independent inside the report's
            ' selection formula.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA} = " & Cd_Entrada.ToString(System.Globalization.CultureInfo.InvariantCulture)
            Call Centra_Relatorio("rel_NotaFiscal_Entrada.lay", "DADOS DA NOTA FISCAL DE ENTRADA.", "Relatório de Nota Fiscal de Entrada", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Alterar()

        Try

            ' This guard makes the Editar button's state authoritative, even when Alterar is
            ' reached another way.
            If Not (btn_Editar.Enabled = True) Then Exit Sub

            Controla_Botoes(3)

            If txt_CME.Enabled = True Then txt_CME.Focus()

            ' txt_CME's validation handler is called directly with a fresh CancelEventArgs; any
            ' Cancel it sets is not checked here.
            If IsNumeric(txt_CME.Text) Then
                Dim Cancela As New System.ComponentModel.CancelEventArgs
                txt_CME_Validating(Me, Cancela)
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Cancelar()

        Try

            ' An existing record is reloaded through Localizar, keyed by ed_Item. An unsaved one
            ' is passed to Type_Cast and put back into new mode.
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Excluir()

        Try

            If Not btn_Excluir.Enabled = True Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                Dim Cd_Entrada As Long
                Dim Cd_Item As Long
                ' The delete uses the composite key CD_ENTRADA plus CD_ITEM, so both fields must
                ' parse as Long before anything is removed.
                If Not Long.TryParse(ed_Entrada.Text, Cd_Entrada) OrElse Not Long.TryParse(ed_Item.Text, Cd_Item) Then Exit Sub
                ' DefaultButton2 makes No the default, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Imposto : " & ed_Item.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Call Loading_Inicia(False)
                Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO", "(CD_ENTRADA = " & Cd_Entrada.ToString(System.Globalization.CultureInfo.InvariantCulture) & ") AND (CD_ITEM = " & Cd_Item.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")")
                ' Linha_Atual is decremented by one after the row is removed, and then
                ' Atualiza_Item runs.
                Linha_Atual = Linha_Atual - 1
                Atualiza_Item()
            Else
                ' For an unsaved record, "delete" only asks whether to discard the entry in
                ' progress.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' Totals are recomputed on both paths before Novo(2) resets the screen.
            Carrega_Totais_Itens()

            Novo(2)
            If txt_CME.Enabled = True Then txt_CME.Focus()
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try

    End Sub

End Class
