' Drives the permission checks, toolbar icons, button states and report printing of a
' purchase-request item form. The user's rights for this form are loaded into the TbPermissoes
' recordset, and Controla_Botoes reads its X_INCLUIR, X_EXCLUIR and X_ALTERAR fields directly, so
' that recordset must be open before any button state is set. On save, the screen values are
' captured in Vetor_Dados_Atual and compared with Vetor_Dados_Anterior to record a change history.
' Relatorio saves the record first when needed, then opens a report filtered by the request
' number. Each method sends its exceptions to Trata_Erros along with its own name.
Imports System.Reflection
Imports ADODB

Partial Public Class frm_Compras_Solicitacao_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the permission row for this form name and the current user into TbPermissoes and
    ''' leaves the recordset open for Controla_Botoes. The title gets a read-only suffix when
    ''' inserting, deleting and altering are all denied.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            ' DoEvents lets the status text repaint before the query occupies the UI thread.
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                                "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)

            Sql = String.Empty
            ' The fields are read from the current row, so a query that returns no row fails here
            ' and falls through to the Catch block.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Text = Text & " - SOMENTE LEITURA"
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    Private Sub Carrega_Imagens()
        Try

            ' The numbers are positions in frm_Principal.img_Menus, so reordering that list
            ' changes these icons.
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando picks the mode: 1 for a new record, 3 for edit and 4 after a save. Any other value
    ''' only refreshes the status text. A user with no insert, delete or alter right gets every
    ''' field locked, whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' Across this method, Habilita_Campo(2, Me) goes with disabled edit buttons and
                ' Habilita_Campo(1, Me) with enabled ones.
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

                        ' Shrinking both snapshots to a single element makes the Length > 1 check
                        ' in case 4 skip the history write for a record that had no earlier state.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The check avoids moving focus to a field that the permission branch
                        ' above left disabled.
                        If txt_Produto.Enabled = True Then
                            txt_Produto.Focus()
                        End If

                        ' Formatting runs before the header data is loaded, so the loaded values
                        ' appear in the formatted fields.
                        Formata_Campos()
                        Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()

                    ' Without alter permission, this case changes nothing and the buttons keep
                    ' their previous state.
                    Case 3 ' Editar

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

                    Case 4 ' Salvar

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

                        ' For example, on the first save after case 1, Vetor_Dados_Anterior still
                        ' has length 1, so no history is written. On a later save, the previous
                        ' snapshot is compared with the new one under the lbl_ID key.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me,
                                                   "TBL_COMPRAS_SOLICITACAO_ITENS",
                                                   CType(lbl_ID.Text, String),
                                                   Vetor_Dados_Atual,
                                                   Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next save.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Relatorio()
        Try
            ' A non-numeric lbl_ID means the record has no ID yet, so a save is attempted first.
            ' If there is still no ID afterwards, the report is abandoned.
            If Not IsNumeric(lbl_ID.Text) Then

                Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If

            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then

                ' Editando 
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The filter is stored before Centra_Relatorio is called. For example, a request
            ' number of 125 gives {SEL_COMPRAS_SOLICITACAO.CD_SOLICITACAO} = 125.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_SOLICITACAO} = " & ed_Solicitacao.Text
            Centra_Relatorio("rel_Compras_Socilitacao.lay",
                             "DADOS DA SOLICITAÇÃO DE COMPRA.",
                             "Relatório de Solicitação de Compra",
                             Nothing,
                             String.Empty,
                             0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
