' Code for a vehicle detail form: permission lookup, toolbar images, button and field state, and
' printing of the current record. The permission row is loaded into the shared TbPermissoes
' recordset, and Controla_Botoes and Relatorio read its X_INCLUIR, X_EXCLUIR and X_ALTERAR flags,
' so that recordset must be open before either runs. Controla_Botoes also keeps two shared
' snapshot arrays of screen data, and compares them to log changes to TBL_ENTIDADES_VEICULOS.
' Relatorio saves first when needed, then opens a report filtered by the code shown in lbl_Cod.
Imports ADODB
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Geral
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Transportador_Veiculos_Detalhamento
    Inherits System.Windows.Forms.Form

#Region " Controle de Permissao do Usuario "

    ''' <summary>
    ''' Opens TbPermissoes client-side on ConexaoBd.CnBanco with the permissions row for this form
    ''' name and the current user code. Any exception is passed to Trata_Erros instead of being
    ''' raised to the caller.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status bar repaint its message before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim SqlAux As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                                   "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " &
                                   "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SqlAux)
            SqlAux = String.Empty

            ' The form is read-only only when all three flags are False. For example, X_INCLUIR
            ' False, X_EXCLUIR False and X_ALTERAR True leaves the title unchanged.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Me.Text = Me.Text + " - SOMENTE LEITURA"
            End If

        Catch Erro As Exception
            Trata_Erros(Erro.Message & vbCrLf &
                        "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Toolbar images come from the main form's shared image list by fixed index. Indices 0 to 9
    ''' follow the button order shown, and the history button uses index 96, so the list must hold
    ''' at least 97 images.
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

            '------------------------------------------------------------------------------
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            '------------------------------------------------------------------------------

        Catch Erro As Exception
            Trata_Erros(Erro.Message & vbCrLf &
                        "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando picks the screen state. 1 enables input when inclusion is allowed and resets the
    ''' snapshots. 3 enables editing when alteration is allowed. 4 locks fields and takes a
    ''' snapshot. Any other value changes only the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With all three flags False, this branch overrides Comando, so no value of it can
            ' unlock fields or the Novo, Salvar, Editar and Excluir buttons.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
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

                        Configura_Campos(Me)

                        ' Shrinking both arrays to one element makes the next Comando 4 pass skip
                        ' logging and take fresh screen data as its baseline.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        frm_Principal.ErrorProvider.Clear()
                        Formata_Campos()
                    Case 2
                    Case 3
                        ' Without alteration permission, Comando 3 leaves every control as it was.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Configura_Campos(Me)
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

                        frm_Principal.ErrorProvider.Clear()
                        Formata_Campos()

                        '==============================================================================================================================================================
                        'PARA MANTER RASTREABILIDADE DAS MUDANÇAS TEREMOS QUE ARMAZENAR OS DADOS EM UM VETOR E GRAVAR NO LOG MASTER APÓS O SALVAMENTO DO REGISTRO
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' A length above 1 means an earlier pass stored a real snapshot. The
                        ' one-element array left by ReDim fails this test, so the first view after
                        ' a new record writes no log.
                        If (Vetor_Dados_Anterior.Length > 1) Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_VEICULOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current data becomes the baseline that the next Comando 4 pass
                        ' compares against.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                        '==============================================================================================================================================================

                End Select
            End If

            ' Also reached on the read-only path, but skipped if an exception is thrown above.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Erro As Exception
            Trata_Erros(Erro.Message & vbCrLf &
                        "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Prints only a saved record. An unsaved record is saved first. A saved one that is being
    ''' edited can be saved after the user confirms, and then the report opens filtered by its code.
    ''' </summary>
    Private Sub Relatorio()

        Try
            If Not IsNumeric(lbl_Cod.Text) Then

                Gravar(0)

                ' A code that is still not numeric after Gravar means there is no stored record to
                ' filter on, so the report is not opened.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If

            ElseIf (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                ' Controla_Botoes disables Editar in Comando 1 and 3, so a disabled button here
                ' means edits may be pending. Read-only users never reach this branch, because
                ' X_ALTERAR is False for them.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' For example, lbl_Cod "42" gives the formula "{SEL_ENTIDADES_VEICULOS.CD_VEICULO} =
            ' 42", which limits the report to that record.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_VEICULOS.CD_VEICULO} = " & lbl_Cod.Text
            Centra_Relatorio("rel_Veiculos.lay", "RELAÇÃO DE VEÍCULOS CADASTRADOS.", "Relatório de Veículos Cadastrados", Nothing, "", 0)

        Catch Erro As Exception
            Trata_Erros(Erro.Message & vbCrLf &
                        "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
