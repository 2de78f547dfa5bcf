' Drives an editing form for the items of a tax grid. The user's permission row is loaded into the
' shared TbPermissoes recordset, and Controla_Botoes reads it to enable or lock fields and toolbar
' buttons for each mode: 1 starts a new entry, 3 edits the current record and 4 returns to
' browsing while logging changed fields. Alterar, Cancelar, Excluir and Relatorio all pass through
' these modes, so TbPermissoes must already hold a row before any of them runs. A numeric lbl_ID
' is how these methods tell a saved record from an unsaved one.
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD
Imports ADODB
Imports System.Data.SqlClient
Partial Public Class frm_Grade_Tributaria_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the permission row for this form's name and the current user code. When that row
    ''' denies insert, delete and alter, the caption gets a read-only suffix.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text paint before the query blocks the UI thread.
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor keeps the fetched row locally, so later methods can keep
                ' reading TbPermissoes fields.
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Sql)
                Sql = String.Empty
                If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    Text = Text + " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            ' Every method here reports failures through Trata_Erros with its own name appended
            ' and does not rethrow, so a failure leaves the form in whatever partial state it had
            ' reached.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Images are taken by fixed position from the main form's list. The history button
            ' uses index 96, so the list needs at least 97 images, or that last assignment throws
            ' into the handler.
            Nav_Bar.ImageList = frm_Principal.img_Menus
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
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new entry, 3 opens editing and 4 returns to browsing; any other value
    ''' only updates the status text. When the user has none of the three permissions, Comando is
    ''' ignored and the form is locked.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Both snapshots shrink to one element, so the Length > 1 check in mode 4
                        ' skips the change log for a record that has no earlier state.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_UF.Enabled Then
                            txt_UF.Focus()
                        End If
                        ' The validating handler is called directly with a fresh CancelEventArgs,
                        ' so the default branch code is processed as if the user had typed it. Any
                        ' Cancel the handler sets is not checked.
                        Dim e As New CancelEventArgs
                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Application.DoEvents()
                        ed_Filial.Text = Codigo_Filial
                        ed_Filial_Validating(Me, e)
                        txt_DescCampo = ""
                        Call Formata_Campos()
                        Call Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without alter permission, mode 3 changes nothing, and the buttons keep
                        ' their previous state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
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
                        Call Habilita_Campo(2, Me)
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
                        ' Takes a snapshot of the screen values and writes the differences against
                        ' the previous snapshot to the history table under lbl_ID. For example,
                        ' right after a new entry the previous snapshot has one element, so
                        ' nothing is logged, and this snapshot becomes the baseline for the next
                        ' save.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_GRADE_TRIBUTARIA_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' Arrays are reference types, so both variables now point to the same
                        ' array until one of them is reassigned.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An unsaved record is saved first, and the report is dropped if saving produced no numeric
    ''' ID. A saved record that is in edit mode (Editar disabled) offers a save, but only to users
    ''' with alter permission.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                If (TbPermissoes.Fields("X_ALTERAR").Value = True) AndAlso (btn_Editar.Enabled = False) Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The filter limits the report to the grid code in ed_Grade, so a code of 5 gives
            ' "{SEL_GRADE_TRIBUTARIA_ITENS.CD_GRADE} = 5".
            Ds_Formula_Relatorio = "{SEL_GRADE_TRIBUTARIA_ITENS.CD_GRADE} = " & ed_Grade.Text
            Call Centra_Relatorio("rel_Grade_Tributaria.lay", "GRADE TRIBUTÁRIA.", "Relatório de Grade Tributária", _
                                  New Opcoes_Relatorio(True, True), "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' Checking the button state keeps keyboard shortcuts or other callers from entering
            ' edit mode when browsing does not allow it.
            If Not btn_Editar.Enabled Then Exit Sub
            Call Controla_Botoes(3)
            If txt_UF.Enabled Then
                txt_UF.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record is reloaded through Localizar using its ID, which discards edits. An unsaved
    ''' one is reset with Type_Cast and restarted as a new entry.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = CLng(Me.lbl_ID.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_ID.Text) Then
                ' vbDefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Valor de Pauta : " & lbl_UF.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, _
                   My.Application.Info.Title) = vbNo Then Exit Sub
                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_GRADE_TRIBUTARIA_ITENS", "(CD_ID = " & lbl_ID.Text & ")")
                ' Linha_Atual drops by one to match the removed row before the grid is reloaded.
                Linha_Atual = Linha_Atual - 1
            Else
                ' With no saved ID there is nothing to delete, so this path only confirms
                ' discarding the entry in progress.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            ' Both paths reload the item grid and reset the form through Novo(2), so after a
            ' delete or a discard the form is left ready for another entry.
            Carrega_Grid_Itens()
            Call Novo(2)
            If txt_UF.Enabled Then
                txt_UF.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
