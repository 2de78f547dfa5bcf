' Holds the printer register form's working routines: loading the user's permission row, assigning
' toolbar icons, switching fields and buttons between new, edit and cancel states, printing a
' record sheet, and deleting or discarding a record. TbPermissoes is the shared state here. It is
' opened on CnBanco by the permission routine and later read by Controla_Botoes and Relatorio, so
' it must hold a row before either runs. Vetor_Dados_Anterior and Vetor_Dados_Atual carry screen
' snapshots between Controla_Botoes calls so that changes can be written to TBL_PDV_IMPRESSORAS
' history. Every routine sends exceptions to Trata_Erros with its own method name.
Imports ADODB
Partial Public Class frm_PDV_Impressoras
    Inherits System.Windows.Forms.Form

#Region "Variaveis"
    ' Variaveis de Trabalho


#End Region
#Region "Funcoes"
    ''' <summary>
    ''' Loads the permission row for this form and user into TbPermissoes, then only marks the
    ''' caption. Nothing is assigned to the Byte result.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            ' Montando o Objeto Permissões
            With TbPermissoes
                .ActiveConnection = CnBanco                   ' Define Conexao Utilizada
                ' Value 3 is ADO's client-side cursor location.
                .CursorLocation = 3
            End With

            Dim Sql As String
            ' The filter matches DS_NOMEFORM against Me.Name, so the permission row is keyed by
            ' the form's design name, not its caption.
            Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" + Me.Name + "') AND " +
                                                          "(CD_CODUSUARIO = " + CStr(Codigo_Usuario) + ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)

            Sql = String.Empty

            ' VB's And does not short-circuit, so all three fields are read. The suffix is added
            ' only when every flag is False; a single True flag leaves the title as it is.
            If TbPermissoes!X_INCLUIR = False And
               TbPermissoes!X_EXCLUIR = False And
               TbPermissoes!X_ALTERAR = False Then
                'Coloca Texto Acesso Restrito
                Me.Text = Me.Text + " - SOMENTE LEITURA"
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " +
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Function
    Private Sub Carrega_Imagens()
        Try
            ' Carrega Icons Livraria
            bar_Menu.ImageList = frm_Principal.img_Menus
            ' Icons are picked by position in frm_Principal.img_Menus, so reordering that list
            ' changes every button here.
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
            ' This assignment comes last, so if index 96 is out of range, only this button stays
            ' without an image before Trata_Erros reports it.
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " +
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 prepares a new record, 3 enters editing and 4 returns to viewing. Any other value
    ''' only reformats fields. The read-only test runs first and overrides Comando entirely.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Verifica se Permissao para tela e Apenas Leitura
            If TbPermissoes!X_INCLUIR = False And
               TbPermissoes!X_EXCLUIR = False And
               TbPermissoes!X_ALTERAR = False Then
                ' Mode 2 of Habilita_Campo is used wherever saving is disabled, and mode 1
                ' wherever it is enabled.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1      ' Inicial
                        If TbPermissoes!X_INCLUIR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both arrays to one element makes the Length > 1 test in case 4
                        ' fail, so no history is written for a record that was just started.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        Me.txt_Tipo.Text = "ECF-IF"

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The code is proposed in txt_Codigo, while lbl_Cod stays non-numeric.
                        ' Relatorio, Cancelar and Excluir test lbl_Cod to tell whether the record
                        ' is saved.
                        Me.txt_Codigo.Text = Busca_MaxItem("CD_IMPRESSORA", "TBL_PDV_IMPRESSORAS", "")
                        ' Index 1 selects the second entry of each combo as the default for a new
                        ' printer.
                        Me.cmbCasasDecimaisQuantidade.SelectedIndex = 1
                        Me.cmbIndicadorArredondamentoTruncamento.SelectedIndex = 1

                        frm_Principal.ErrorProvider.Clear()
                    Case 3      ' Alterar
                        ' Without X_ALTERAR, case 3 changes nothing and the buttons keep their
                        ' previous state.
                        If TbPermissoes!X_ALTERAR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes!X_EXCLUIR = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If
                    Case 4      ' Cancelar
                        Call Habilita_Campo(2, Me)

                        If TbPermissoes!X_INCLUIR = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes!X_ALTERAR = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Inicializando Controle de Alterações
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' For example, after case 1 Anterior has Length 1, so the first cancel
                        ' only stores a baseline. A later cancel finds Length > 1 and writes the
                        ' differences keyed by lbl_Cod.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_PDV_IMPRESSORAS", Me.lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline compared on the next case 4.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            ' This also runs on the read-only path and for unknown Comando values.
            Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " +
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure a saved code exists before printing. An unsaved record is saved first, and the
    ''' routine exits if lbl_Cod is still non-numeric afterwards.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(Me.lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes!X_ALTERAR = True Then
                ' A disabled Editar button means editing is in progress, so the user is asked to
                ' save before the sheet is built.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' For example, lbl_Cod "7" gives the filter {SEL_PDV_IMPRESSORAS.CD_IMPRESSORA} = 7.
            ' The numeric checks above keep this expression well formed.
            Ds_Formula_Relatorio = "{SEL_PDV_IMPRESSORAS.CD_IMPRESSORA} = " + Me.lbl_Cod.Text

            Call Centra_Relatorio("rel_PDV_Impressora.lay",
                                  "FICHA DA IMPRESSORA.",
                                  "Relatório de Ficha da Impressora",
                                  Nothing, "", 0)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " +
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Alterar()
        Try
            ' The routine respects the state Controla_Botoes left, so it does nothing while Editar
            ' is disabled.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If Me.txt_Impressora.Enabled = True Then Me.txt_Impressora.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " +
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Cancelar()
        Try
            ' A saved record is reloaded from the database through Codigo_Pesquisado and
            ' Localizar. An unsaved one is reset to the new-record state.
            If IsNumeric(Me.lbl_Cod.Text) Then
                Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " +
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            ' The Excluir button's state decides the action, so read-only users never reach the
            ' delete.
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(Me.lbl_Cod.Text) Then
                ' vbDefaultButton2 makes No the default answer, so pressing Enter keeps the
                ' record.
                If MsgBox("Confirma Exclusão do Status : " + Me.txt_Impressora.Text + "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Call Loading_Inicia(False)

                ' Deleta a Impressora
                Call Deleta_Dados("TBL_PDV_IMPRESSORAS",
                                "(CD_IMPRESSORA = " + Me.lbl_Cod.Text + ")")
            Else
                ' With no saved code there is nothing to delete, so the question only asks whether
                ' to discard the form contents.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Both branches end here, resetting the form after a delete or a discard.
            Call Novo(2)

            If Me.txt_Impressora.Enabled = True Then Me.txt_Impressora.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " +
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
