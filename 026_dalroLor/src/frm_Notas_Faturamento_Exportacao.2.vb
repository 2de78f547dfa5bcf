' Handles permission lookup, toolbar images, button state and report launch for the export invoice
' form. Permissions are read into the TbPermissoes recordset, filtered by the form's Name and the
' current user's code. Controla_Botoes and Relatorio then read its X_INCLUIR, X_ALTERAR and
' X_EXCLUIR fields, so that recordset must be loaded before either runs. Controla_Botoes also
' keeps two screen-data snapshots, Vetor_Dados_Anterior and Vetor_Dados_Atual, so it can log
' changes when a save or cancel follows. Every method sends exceptions to Trata_Erros with its own
' name appended.
Imports System
Imports ADODB
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Math
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Notas_Faturamento_Exportacao
    Inherits System.Windows.Forms.Form

#Region "Métodos Particulares"

    ''' <summary>
    ''' Queries the permission view for this form and user into TbPermissoes. When including,
    ''' deleting and altering are all denied, it appends a read-only suffix to the window title.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query runs.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim SQLPermissoes As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                                     "WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, TbPermissoes, SQLPermissoes)

                SQLPermissoes = String.Empty
            End With

            ' The three flags are combined with And, so all three fields are read. Only when every
            ' one is False is the form read-only. For example, include True with the other two
            ' False keeps the normal title.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' PERMISSÃO DE ACESSO SOMENTE LEITURA 

                Text = Text & " - SOMENTE LEITURA"

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Assigns toolbar images by fixed index from the main form's shared image list. Index 3 is
    ''' skipped and the history button takes index 96, so the list needs at least 97 images or the
    ''' exception goes to Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            ' Carrego as imagens da toolbar do formulario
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
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets field and button states for a command: 1 for new, 3 for edit, 4 for save or cancel. Any
    ''' other value changes only the status text. A user with no include, delete or alter right gets
    ''' Habilita_Campo(2, Me) and the edit buttons disabled, whatever the command.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False Then

                'PERMISSÃO DE ACESSO SOMENTE LEITURA 
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                'HABILITACAO COMPLETA 
                Select Case Comando
                    Case 1
                        'NOVO
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both snapshots to a single element marks the record as new, so
                        ' the next command 4 writes no change log.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Focus is only attempted when Habilita_Campo left the date field enabled.
                        If Me.txt_DtDeclaracao.Enabled = True Then
                            Me.txt_DtDeclaracao.Focus()
                        End If

                        Call Formata_Campos()
                        Call Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        'EDITAR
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
                        'SALVAR / CANCELAR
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
                        ' Takes a fresh snapshot of the screen. A change log goes through
                        ' Grava_Vetor_Dados_Tela only when the previous snapshot has more than one
                        ' element. After command 1 its length is 1, so the first save of a new
                        ' record logs nothing and only stores the snapshot.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_FATURAMENTO_EXPORTACAO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        ' The stored snapshot becomes the baseline that the next save or cancel
                        ' compares against.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the current entry. An unsaved record is saved first, and printing stops if it still
    ''' has no numeric ID. For a saved record in edit mode (alter right held and Edit disabled), the
    ''' user is asked whether to save before printing.
    ''' </summary>
    Private Sub Relatorio()

        Try
            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso _
                    btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report filter compares CD_LANCAMENTO with the text of ed_Lancamento, inserted as
            ' is. An empty field therefore leaves the formula with no value after the equals sign.
            Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO_EXPORTACAO.CD_LANCAMENTO} = " & ed_Lancamento.Text

            Call Centra_Relatorio("rel_Faturamento_Exportacao.lay", "DADOS DA EXPORTAÇÃO.", "Relatório de Exportação", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
