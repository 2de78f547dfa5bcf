' Runs the toolbar and record lifecycle of the purchase quotation form. It reads the current
' user's permission row, assigns the menu icons, switches the form between new, edit and view
' modes, and starts the report, edit, cancel and delete actions. The permission flags in
' TbPermissoes are filled by the permission query here and read later by Controla_Botoes and
' Relatorio, so that recordset must sit on a row before either runs. Alterar, Cancelar and Excluir
' all end by going back through Controla_Botoes, Localizar or Novo to reset the buttons, and each
' routine sends exceptions to Trata_Erros with its own method name instead of letting them escape.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB

Partial Public Class frm_Compras_Cotacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens TbPermissoes on the shared connection, filtered by this form's name and the current
    ''' user code, and marks the caption read-only when the user has no insert, delete or change
    ''' right.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        '--------------------------------------------------------------------------------------------------------------
        'Verifica Permissões de Acesso Para o Usuário Atual
        '--------------------------------------------------------------------------------------------------------------
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the blocking database query starts.
            Application.DoEvents()

            '--------------------------------------------------------------------------------------------------
            'Carrega_Permissoes: Verifica Tabela e Carrega Dados de Permissões de Acesso
            '--------------------------------------------------------------------------------------------------
            With TbPermissoes
                .ActiveConnection = CnBanco
                ' ADO only accepts a cursor location while the recordset is closed, so it has to
                ' be set before Abrir_RecordSet opens it.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Cmd_Pesquisa_Banco As String
            ' The query matches on Me.Name, so renaming the form changes which permission row is
            ' found.
            Cmd_Pesquisa_Banco = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') " & _
                                                                           "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Cmd_Pesquisa_Banco)
            Cmd_Pesquisa_Banco = String.Empty
            '--------------------------------------------------------------------------------------------------------------
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                ' Only when all three flags are False; for example insert False, delete False and
                ' change True leaves the caption unchanged.
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                       Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Icons are taken by fixed index from the main form's shared image list, and the indices are
    ''' not contiguous (31, 96, 79 and so on), so reordering that list changes which icon each
    ''' button shows.
    ''' </summary>
    Private Sub Carrega_Imagens()
        '------------------------------------------------------------------------------------------------------------
        'Rotina Destinada à Montagem do Menu Principal
        '------------------------------------------------------------------------------------------------------------
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            Me.btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)
            Me.btn_Copiar.Image = frm_Principal.img_Menus.Images.Item(31)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96) 'Histórico de Alterações
            Me.btn_Finalizar.Image = frm_Principal.img_Menus.Images.Item(11)
            Me.btn_CancelaOP.Image = frm_Principal.img_Menus.Images.Item(22)
            Me.btn_Gerar_Ordem_Compra.Image = frm_Principal.img_Menus.Images.Item(21)
            Me.btn_Autorizar.Image = frm_Principal.img_Menus.Images.Item(79)
            Me.btn_Reprovar.Image = frm_Principal.img_Menus.Images.Item(81)
            Me.btn_Importar_Doc.Image = frm_Principal.img_Menus.Images.Item(60)
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                       Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Besides the documented modes 1 and 3, mode 4 locks the fields, restores the view buttons and
    ''' logs screen changes; any other value, for a user with rights, only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        '------------------------------------------------------------------------------------------------------------
        'Controla a Visibilidade dos Botões do Menu e os Campos de Texto.
        '    onde: Comando - Indica a Ação que determinará a ser desenvolvida. Pode Ser:
        '                    1. Novo
        '                    3. Editar
        '------------------------------------------------------------------------------------------------------------
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with no insert, delete or change right gets locked fields and all four
            ' editing buttons disabled, whatever Comando is.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    'Incluir
                    Case 1
                        If TbPermissoes!X_INCLUIR = True Then
                            ' In new mode Excluir is enabled too, so the user can drop the unsaved
                            ' record, since Excluir asks "Cancelar Cadastro?" when there is no
                            ' numeric code.
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If

                        Call Configura_Campos(Me)
                        Call Set_Registro_Bloqueado(True, 0, TbCotacao, Me)

                        'Limpa Vetor de Manutenção de Dados
                        ReDim Vetor_Dados_Atual(0)
                        ' Both snapshots shrink to one element, so on the first mode 4 after a new
                        ' record the Length > 1 test fails and no change log is written; the
                        ' snapshot taken then becomes the baseline.
                        ReDim Vetor_Dados_Anterior(0)
                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True

                        ' Totals start at zero; the Integer 0 is converted to the text "0".
                        ed_VlBase_ICMS.Text = 0
                        ed_VlICMS.Text = 0
                        ed_VlBase_ICMS_Subst.Text = 0
                        ed_VlICMS_Subst.Text = 0
                        ed_VlIPI.Text = 0
                        ed_VlProdutos.Text = 0
                        ed_VlTotalNF.Text = 0
                        ed_NrItens.Text = 0

                        ' Buyer and requester default to the logged-in user name shown on the main
                        ' form's status bar.
                        txt_Comprador.Text = frm_Principal.st_Usuario.Text
                        txtRequisitante.Text = frm_Principal.st_Usuario.Text

                        Call Get_Cotacao_Moeda()

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Me.txt_Filial.Text = Codigo_Filial

                        ' The Validating handlers are called directly with a fresh
                        ' CancelEventArgs, so the filial and status lookups run as if the user had
                        ' left those fields; the same instance is reused for both, so a Cancel set
                        ' by the first is still set when the second runs.
                        Dim e As New CancelEventArgs
                        Call txt_Filial_Validating(Me, e)

                        'Status
                        frm_Principal.st_Status.Text = "Validando Status."
                        ' New quotations start at status 1; Alterar refuses to edit when the
                        ' status is 2.
                        ed_Status.Text = "1"
                        Call ed_Status_Validating(Me, e)

                        ' The emission date comes from the server rather than the local clock.
                        txt_DtEmissao.Text = Busca_DataHora_Servidor(1)

                        Call Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        If TbPermissoes!X_ALTERAR = True Then

                            ' When the lock call returns True the method leaves at once, so the
                            ' buttons and fields stay in view mode.
                            If Set_Registro_Bloqueado(True, 1, TbCotacao, Me) = True Then
                                Exit Sub
                            End If

                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False
                            Call Configura_Campos(Me)

                            ' In edit mode the delete button follows the separate delete flag, not
                            ' the change flag.
                            If TbPermissoes!X_EXCLUIR = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If
                            Me.btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        Call Habilita_Campo(2, Me)
                        ' Leaving edit or new mode calls the lock routine with mode 2, against
                        ' mode 0 for new and 1 for edit.
                        Call Set_Registro_Bloqueado(True, 2, TbCotacao, Me)
                        If TbPermissoes!X_INCLUIR = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If
                        Me.btn_Salvar.Enabled = False
                        If TbPermissoes!X_ALTERAR = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If
                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        Call Formata_Campos()
                        ' Takes a snapshot of the screen values and logs them against
                        ' TBL_COMPRAS_COTACAO and the current code only when the previous snapshot
                        ' has more than one element, that is, when it came from an earlier mode 4
                        ' rather than the reset done in mode 1.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_COTACAO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next save; array
                        ' assignment makes both names refer to the same array.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
            frm_Principal.st_Status.Text = "Pronto."
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                       Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Nr_Modelo 0, 1 or 2 chooses the report layout; any other value still sets the filter and
    ''' caller but opens no report.
    ''' </summary>
    Private Sub Relatorio(ByVal Nr_Modelo As Integer)
        '------------------------------------------------------------------------------------------------------------------
        'Consiste Antes de Abrir a Tela de Relatório
        '------------------------------------------------------------------------------------------------------------------
        Try
            'Se o Registro for Novo, grava antes de chamar a tela de relatorio
            If Not IsNumeric(lbl_Cod.Text) Then
                ' A new record is saved first so the report has a code to filter on; if the code
                ' is still not numeric after Gravar, the report is abandoned.
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes!X_ALTERAR = True Then
                ' For a saved record a disabled Editar button means edit mode, because mode 3
                ' disables it, so the user is offered to save pending changes before printing.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            '----------------------------------------------------------------------------------------------------------
            'Carrega Variáveis de Ambiente para Procedure de Impressão.
            '----------------------------------------------------------------------------------------------------------
            Ds_Formula_Relatorio = "{SEL_COMPRAS_COTACAO.CD_COTACAO} = " & lbl_Cod.Text
            ' The report filter selects the quotation by the code in lbl_Cod, so code 57 gives
            ' {SEL_COMPRAS_COTACAO.CD_COTACAO} = 57; frm_Chamou records this form as the caller.
            frm_Chamou = Me.Name

            '--------------------------------------------------------
            'Chama Centro de Impressões
            '--------------------------------------------------------
            Select Case Nr_Modelo
                Case 0
                    Call Centra_Relatorio("rel_Cotacao.lay",
                                          "DADOS DA COTAÇÃO DE COMPRA.",
                                          "Relatório da Cotação de Compra", Nothing, "", 0)
                Case 1
                    Call Centra_Relatorio("rel_Cotacao_Layout2.lay",
                                          "DADOS DA COTAÇÃO DE COMPRA - Leiaute 2.",
                                          "Relatório da Cotação de Compra", Nothing, "", 0)
                Case 2
                    Call Centra_Relatorio("rel_Cotacao_Layout3.lay",
                                          "DADOS DA COTAÇÃO DE COMPRA - Leiaute 3.",
                                          "Relatório da Cotação de Compra", Nothing, "", 0)
            End Select
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                       Me.Name, Nothing)
        End Try
    End Sub

    '--------------------------------------------------------------------------------------------------------------
    'Menus
    '--------------------------------------------------------------------------------------------------------------
    'Alterar
    Private Sub Alterar()
        '------------------------------------------------------------------------------------------------------------
        'Editar / Alterar Dados Existentes
        '------------------------------------------------------------------------------------------------------------
        Try
            'Verifica Status do Lote, se Fechado, não Edita mais
            If CDbl(ed_Status.Text) = 2 Then
                ' Status 2 blocks all edits; an empty or non-numeric status makes CDbl throw, and
                ' the Catch reports it through Trata_Erros.
                MsgBox("Atenção... Lançamento Nr. " & lbl_Cod.Text & " FINALIZADA." & Chr(13) &
                       "IMPOSSÍVEL FAZER ALTERAÇÕES.",
                       vbExclamation + vbOKOnly, My.Application.Info.Title)
            Else
                ' Editing starts only from view mode with change rights, the only state in which
                ' Controla_Botoes leaves Editar enabled.
                If btn_Editar.Enabled = True Then
                    ' The day-limit check uses the record's registration date and stops before any
                    ' button change when it fails.
                    If Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) = False Then Exit Sub
                    Call Controla_Botoes(3)
                    ' Focus is set only on an enabled code field, because a disabled control
                    ' cannot take focus.
                    If txt_Codigo.Enabled = True Then
                        txt_Codigo.Focus()
                    End If
                    frm_Principal.st_Status.Text = "Pronto."
                End If
            End If
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                       Me.Name, Nothing)
        End Try
    End Sub

    'Cancelar
    Private Sub Cancelar()
        '------------------------------------------------------------------------------------------------------------------
        'Cancela Operação Atual com Dados Já Gravados
        '------------------------------------------------------------------------------------------------------------------
        Try
            ' A saved record is reloaded through Localizar using Codigo_Pesquisado, which drops
            ' the unsaved edits; an unsaved one is cleared and put back into new mode instead.
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                       Me.Name, Nothing)
        End Try
    End Sub

    'Excluir
    Private Sub Excluir()
        '------------------------------------------------------------------------------------------------------------------
        'Exclusão de Dados Existentes
        '------------------------------------------------------------------------------------------------------------------
        Try
            ' The enabled check keeps delete from running in states where Controla_Botoes has
            ' turned it off, such as read-only or view mode.
            If btn_Excluir.Enabled = True Then
                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                If IsNumeric(lbl_Cod.Text) Then
                    ' vbDefaultButton2 makes No the default answer, so pressing Enter does not
                    ' delete.
                    If MsgBox("Confirma Exclusão da Cotação : " & lbl_Cod.Text & "?",
                              vbQuestion + vbYesNo + vbDefaultButton2,
                              My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    End If

                    Dim Cod_Ordem_Compra As String

                    ' Looks for a purchase order that points to this quotation; a numeric result
                    ' means one exists and the delete is refused.
                    Cod_Ordem_Compra = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ORDEM_COMPRA", "TBL_COMPRAS_ORDEM_COMPRA", "CD_COTACAO = " & lbl_Cod.Text, "", "")
                    If IsNumeric(Cod_Ordem_Compra) Then
                        MsgBox("Existe Ordem de Compra Vinculada à Solicitação Atual!" & vbCrLf &
                                       "Impossível Excluir." & vbCrLf &
                                       "Ordem de Compra Vinculada: " & Cod_Ordem_Compra,
                                       MsgBoxStyle.Exclamation,
                                       My.Application.Info.Title)
                        Exit Sub
                    End If

                    Loading_Inicia(False)

                    ' Item rows are deleted before the quotation header they belong to.
                    Deleta_RegTabela("TBL_COMPRAS_COTACAO_ITENS", "CD_COTACAO", lbl_Cod.Text)
                    Deleta_Dados("TBL_COMPRAS_COTACAO", ("(CD_COTACAO = " & lbl_Cod.Text & ")"))
                Else
                    If MsgBox("Cancelar Cadastro?",
                              vbQuestion + vbYesNo + vbDefaultButton2,
                              My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    End If
                End If
                ' Both the delete and the cancel-new paths end by resetting the form through
                ' Novo(2).
                Novo(2)

                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                       Me.Name, Nothing)
        End Try
    End Sub
End Class
