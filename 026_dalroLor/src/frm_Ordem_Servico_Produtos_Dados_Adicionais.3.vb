' Backs a Windows Forms screen for the additional data of a service order item, stored in
' TBL_ORDEM_SERVICO_ITENS, and drives its toolbar through new, edit, cancel, save and delete
' actions. Permission flags read into the shared TbPermissoes recordset decide which buttons and
' fields stay usable, and Controla_Botoes is the single place that applies them. Novo, Alterar,
' Cancelar and Excluir each check a button's Enabled state first, then end by calling
' Controla_Botoes or Localizar. On save, a snapshot of the screen values is kept in
' Vetor_Dados_Anterior so the next save can be compared against it. Formata_Campos normalises the
' numeric text boxes before they are used.
Imports ADODB

Partial Public Class frm_Ordem_Servico_Produtos_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the permission row for this form and the current user, and marks the window title as
    ''' read-only when the user may not include, delete or alter. Controla_Botoes reads the same
    ''' recordset, so it must already be open with a row.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        'parâmetros
        'Verifica permissões do usuário na Tela
        Try
            'mensagem status
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status bar repaint before the query runs.
            Application.DoEvents()

            'sql
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor loads the whole result set, so its fields can be read after
                ' the open call returns.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' The filter uses the form's Name, so renaming the form changes which permission row
            ' is found.
            Dim sSql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            'sql
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, sSql)

            'limpar
            sSql = String.Empty

            'verifica permissões da view
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Only the title changes here; the buttons themselves are locked later in
                ' Controla_Botoes.
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            ' Any failure, including an empty result when fields are read, is handed to
            ' Trata_Erros with the method name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Images are taken by position from the main form's shared list, so reordering that list
    ''' changes every icon here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        'parâmetros
        'carrega imagens e desenhos do explorar
        Try
            'atrelando imagens
            bar_Menu.ImageList = frm_Principal.img_Menus

            'menu principal
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            ' An index beyond the list's size raises an error, which is caught below.
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Only commands 1, 3 and 4 have a case, so any other value just resets the status text when
    ''' the user has some permission.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As System.Byte)
        '0 Padrão, 1 Novo, 2 Cancela, 3 Editar, 4 Salvar, 5 Editar 
        'Novo
        'controle dos botões de controle
        Try
            'mensagem status
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'verifica permissões da view
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' With no permission at all, every editing button is disabled, whatever command
                ' was passed.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando

                    Case 1 'caso 1 tudo disponível menos o salvar

                        ' A new record is editable only with the include flag; without it the
                        ' screen opens locked, but Cancelar stays available.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both snapshots to one element marks the record as new, so the
                        ' first save after this skips history recording.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' With a zero or negative entity code, the labels keep whatever Type_Cast
                        ' left in them.
                        If Cod_Entidade > 0 Then
                            lbl_Cod.Text = Cod_Entidade
                            lbl_Produto.Text = Desc_Entidade
                        End If

                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'editar

                        ' Without the alter flag, nothing changes and the buttons keep their
                        ' previous state.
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

                    Case 4 'salvar

                        ' Habilita_Campo is called with 2 on every path that also disables Salvar,
                        ' and with 1 on those that enable it.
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

                        ' The current screen values are captured only after the buttons are
                        ' locked, so they reflect the saved state.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' For example, right after Novo the previous snapshot has length 1 and no
                        ' history is written; after a reload or an earlier save it normally holds
                        ' more, and the two arrays are passed for comparison.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_ORDEM_SERVICO_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' Array assignment shares the reference, so both names point to the same
                        ' array until the next save assigns a new one to Vetor_Dados_Atual.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            'mensagem status
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Comando 0 is the user-triggered path, and 2 is the reset used after delete; both end in
    ''' Type_Cast and Controla_Botoes(1).
    ''' </summary>
    Private Sub Novo(ByVal Comando As System.Byte)
        'rotinas novo
        Try

            'mensagem status
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            'verifica se botão novo está enabled;
            If Comando = 0 Then
                ' Reuses the button state as a guard, so keyboard shortcuts cannot bypass
                ' permissions.
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                'caso esteja salvando o anterior;
                If btn_Editar.Enabled = False Then
                    ' Editar disabled means a record is being entered or edited, so the user is
                    ' offered a save first.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                        ' Salvar still enabled means Gravar did not complete, so the screen is not
                        ' cleared.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            'cancela alterações (comando 2)
            If Comando = 2 Then
                ' A State value of 1 is the ADO open state; closing avoids reopening an already
                ' open recordset later.
                If Tb_DadosAdicionais.State = 1 Then
                    Tb_DadosAdicionais.Close()
                End If
            End If

            'type_cast
            Type_Cast(Me)

            'controla botões
            Controla_Botoes(1)

            'mensagem status
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Switches the screen into edit mode only when Editar is enabled, then moves the focus to the
    ''' first field.
    ''' </summary>
    Private Sub Alterar()


        Try
            'verifica se campos estão enabled
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            'controla botões
            Controla_Botoes(3)

            ' Focus is set only when the field is enabled, since Focus has no effect on a disabled
            ' control.
            If txt_Identificacao_DOT.Enabled Then
                txt_Identificacao_DOT.Focus()
            End If

            'mensagem status
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A numeric lbl_ID means the record already exists in the database, so it is reloaded rather
    ''' than blanked.
    ''' </summary>
    Private Sub Cancelar()


        'rotinas cancelar alteração
        Try

            'verifica se o cliente já está salvo no bd ou não, bem como se está em edição ou novo caso em edição retorna a pesquisa
            If IsNumeric(lbl_ID.Text) Then
                ' Localizar reads Codigo_Pesquisado to find the record to show again.
                Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            Else
                ' An unsaved record is cleared and the screen is put back into new-record mode.
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Deletes by entity code when one is shown; otherwise it only asks whether to abandon the
    ''' entry, and both paths reset the screen.
    ''' </summary>
    Private Sub Excluir()

        'rotinas excluir
        Try

            'verifica se botão salvar está enabled;
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            'mensagem status
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            'verifica se o cliente já está salvo no bd ou não,
            If IsNumeric(lbl_Cod.Text) Then

                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão dos Dados Adicionais da Entidade : " & lbl_Produto.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                'inicia
                Loading_Inicia(False)

                ' Removes every item row whose CD_ENTIDADE matches the label, not only the row
                ' identified by lbl_ID.
                Deleta_Dados("TBL_ORDEM_SERVICO_ITENS", "(CD_ENTIDADE = " & lbl_Cod.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

            End If

            'novo
            Novo(2)

            ' Novo(2) has already closed Tb_DadosAdicionais and reset the buttons, so the field
            ' may now be enabled for a new entry.
            If txt_Identificacao_DOT.Enabled Then
                txt_Identificacao_DOT.Focus()
            End If

            'mensagem status
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Replaces any non-numeric text with 0 first, so the CDbl conversions below cannot fail on
    ''' user input.
    ''' </summary>
    Private Sub Formata_Campos()


        'parametros
        'formata numeric e corrige campos da tabela
        Try
            'mensagem status
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' An empty or alphabetic entry becomes 0, which is then formatted like any other
            ' value.
            If Not IsNumeric(txt_Tempo_Vulcanizacao_Inspecao_Final.Text) Then txt_Tempo_Vulcanizacao_Inspecao_Final.Text = 0
            If Not IsNumeric(txt_NrBico_Vulcanizacao.Text) Then txt_NrBico_Vulcanizacao.Text = 0
            If Not IsNumeric(txt_NrCiclo_Vulcanizacao.Text) Then txt_NrCiclo_Vulcanizacao.Text = 0
            If Not IsNumeric(txt_NrAltura.Text) Then txt_NrAltura.Text = 0
            If Not IsNumeric(txt_NrLargura.Text) Then txt_NrLargura.Text = 0
            If Not IsNumeric(txt_NrRaio_Raspagem.Text) Then txt_NrRaio_Raspagem.Text = 0
            If Not IsNumeric(txt_NrLargura_Raspagem.Text) Then txt_NrLargura_Raspagem.Text = 0
            If Not IsNumeric(txt_NrComprimento_Raspagem.Text) Then txt_NrComprimento_Raspagem.Text = 0
            If Not IsNumeric(txt_NrComprimento_Preparacao_Banda.Text) Then txt_NrComprimento_Preparacao_Banda.Text = 0
            If Not IsNumeric(txt_NrLargura_Coxim_Preparacao_Banda.Text) Then txt_NrLargura_Coxim_Preparacao_Banda.Text = 0
            If Not IsNumeric(txt_NrCircunferencia_Preparacao_Banda.Text) Then txt_NrCircunferencia_Preparacao_Banda.Text = 0
            If Not IsNumeric(txt_NrComprimento_Desenho_Preparacao_Banda.Text) Then txt_NrComprimento_Desenho_Preparacao_Banda.Text = 0

            txt_Tempo_Vulcanizacao_Inspecao_Final.Text = Format(txt_Tempo_Vulcanizacao_Inspecao_Final.Text, "Standard")
            ' A pattern of "#0" rounds to a whole number, so 12.6 is shown as 13.
            txt_NrBico_Vulcanizacao.Text = Format(CDbl(txt_NrBico_Vulcanizacao.Text), "#0")
            txt_NrCiclo_Vulcanizacao.Text = Format(CDbl(txt_NrCiclo_Vulcanizacao.Text), "#0")
            txt_NrRaio_Raspagem.Text = Format(txt_NrRaio_Raspagem.Text, "Standard")
            txt_NrLargura_Raspagem.Text = Format(txt_NrLargura_Raspagem.Text, "Standard")
            txt_NrLargura.Text = Format(txt_NrLargura.Text, "Standard")
            txt_NrAltura.Text = Format(txt_NrAltura.Text, "Standard")
            ' Three decimals with a thousands separator, so 1234.5 becomes 1,234.500, using the
            ' current culture's separators.
            txt_NrComprimento_Raspagem.Text = Format(CDbl(txt_NrComprimento_Raspagem.Text), "#,###0.000")
            ' One decimal place, so 1234.56 is shown as 1,234.6.
            txt_NrComprimento_Preparacao_Banda.Text = Format(CDbl(txt_NrComprimento_Preparacao_Banda.Text), "#,#0.0")
            txt_NrLargura_Coxim_Preparacao_Banda.Text = Format(CDbl(txt_NrLargura_Coxim_Preparacao_Banda.Text), "#,#0.0")
            txt_NrCircunferencia_Preparacao_Banda.Text = Format(CDbl(txt_NrCircunferencia_Preparacao_Banda.Text), "#,#0.0")
            ' Two decimals, so 7 is shown as 7.00.
            txt_NrComprimento_Desenho_Preparacao_Banda.Text = Format(CDbl(txt_NrComprimento_Desenho_Preparacao_Banda.Text), "#,##0.00")

            'mensagem status
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Because the conversions come after the zero substitution, an error here leaves some
            ' fields formatted and others not.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub
End Class
