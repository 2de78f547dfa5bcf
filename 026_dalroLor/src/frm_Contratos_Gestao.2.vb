' Contract records are managed here. Permissions for this form and user are read into a recordset.
' A numeric command then sets which buttons and fields are enabled: 1 starts a new record, 3
' enters edit mode, and 4 returns to a read-only view. Edit, cancel, delete and report actions
' move through those states and call shared helpers for database access, reports and logging. Two
' string-array snapshots of the screen are compared on each return to the read-only state, so
' changes are written to a log. Most methods catch exceptions and pass the message and method name
' to Trata_Erros.
Imports ADODB
Imports Mivorio.Empresarial.IntegracaoBigData.Servicos
Imports System.Windows.Forms

Partial Public Class frm_Contratos_Gestao
    Inherits System.Windows.Forms.Form

    Private TbContratos_Gestao As New ADODB.Recordset
    ''' <summary>
    ''' Holds the permission row whose X_INCLUIR, X_EXCLUIR and X_ALTERAR flags Controla_Botoes and
    ''' Relatorio read. It must be opened before either of them runs.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    Private valorSalvo As Decimal = 0
    Private validaDigitacao As Boolean = False
    ''' <summary>
    ''' Computed once, when the form instance is constructed.
    ''' </summary>
    Private numeroCasasDecimais As Object = Funcoes.ObterNumeroCasasDecimaisValorUnitario()
    Private estaPesquisando As Boolean = False

    ''' <summary>
    ''' Screen snapshots for the change log. A one-element array means there is no previous
    ''' snapshot, so Controla_Botoes(4) skips logging until a real snapshot has been stored.
    ''' </summary>
    Dim Vetor_Dados_Atual As String() = New String(0) {}
    Dim Vetor_Dados_Anterior As String() = New String(0) {}

    Dim X_Gerar_Equipamentos_OS As Boolean = False
    Dim X_Exportar_OBS_Contrato As Boolean = False

    Dim Cod_Vendedor As String = ""
    Dim Cod_CME_Nota As String = ""
    Dim Ds_CME_Nota As String = ""
    Dim Cod_Serie_NF As String = ""

    Dim Al_INSS As String = "0"
    Dim Al_IRRF As String = "0"
    Dim Al_CSLL As String = "0"
    Dim Al_ISS As String = "0"

    Private validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' Declared WithEvents so uc_PressEnter can be bound to this control's Enter event.
    ''' </summary>
    Public WithEvents ucPesqFuncionarioEvent As ucPesquisaFuncionario

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' When the employee search control raises Enter, a TAB keystroke is sent so focus moves on to
    ''' the next control.
    ''' </summary>
    Public Sub uc_PressEnter() Handles ucPesqFuncionarioEvent.Enter
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Opens this form's permission row for the current user into TbPermissoes. If the user can
    ''' neither insert, delete nor alter, " - SOMENTE LEITURA" is added to the caption. Each call
    ''' adds the suffix again.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()

            Dim QueryExec As String = ""

            With TbPermissoes
                .ActiveConnection = CnBanco     'Define conexão
                .CursorLocation = CursorLocationEnum.adUseClient 'Define localização

                ' The filter joins the form's Name and the current user code directly into the SQL
                ' text.
                QueryExec = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " +
                            "WHERE (DS_NOMEFORM = '" & Name & "') AND " +
                            "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, QueryExec)

                QueryExec = String.Empty
                ' Only the recordset's current row is checked.
                If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
                        (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
                        (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Button icons are taken by index from the main form's shared image list. If an index is out
    ''' of range, the exception stops the remaining assignments, and the buttons after it keep no
    ''' image.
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
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Nota.Image = frm_Principal.img_Menus.Images(21)

            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)

            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Casts the hosted child to the employee search control, sets its enable flag, and then
    ''' assigns the same instance back as the host's Child.
    ''' </summary>
    Private Sub AtivarDesativarCamposFuncionario(estado As Boolean)
        Dim userControl As ucPesquisaFuncionario = DirectCast(ehtFuncionario.Child, ucPesquisaFuncionario)

        userControl.AtivarDesativarCampos = estado

        ehtFuncionario.Child = userControl
    End Sub

    ''' <summary>
    ''' Command 1 prepares a new record, 3 enters edit mode, and 4 sets the read-only view. Any
    ''' other value only runs the common ending. Habilita_Campo mode 1 is used on the editing paths
    ''' and mode 2 on the read-only paths.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' A user with none of the three permissions always gets a locked form, whatever
            ' command is passed.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo
                        DirectCast(ehtFuncionario.Child, ucPesquisaFuncionario).limpar()

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        Call Configura_Campos(Me)

                        ' Resetting both snapshots to one element makes the next case-4 pass store
                        ' a baseline instead of logging a difference against the previous record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False 'Novo
                        btn_Editar.Enabled = False 'Editar
                        btn_Cancelar.Enabled = True 'Cancelar  

                        ' The proposed code comes from Busca_MaxItem over CD_CONTRATO in
                        ' TBL_CONTRATOS_GESTAO.
                        txt_Codigo.Text = Busca_MaxItem("CD_CONTRATO", "TBL_CONTRATOS_GESTAO", "")
                        cmb_Ativo.SelectedIndex = 1

                        Call Formata_Campos()

                        AtivarDesativarCamposFuncionario(True)

                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Editar
                        ' Without X_ALTERAR this case changes nothing, so only the common ending
                        ' runs.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            Call Configura_Campos(Me)

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                            AtivarDesativarCamposFuncionario(True)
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

                        Formata_Campos()

                        ' armazena estado atual dos controles na variável do
                        ' "disquete" para controle após gravacao para gravar em LOG
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            ' grava alteracao em LOG
                            Grava_Vetor_Dados_Tela(Me, "TBL_CONTRATOS_GESTAO", txt_Codigo.Text,
                                               Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' atribui conteúdo atual como anterior (para comparação)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                        txtValorConvertido.Enabled = False

                        AtivarDesativarCamposFuncionario(False)
                End Select
            End If

            ' The quotation field is disabled on every path, including the read-only one.
            txtValorCotacao.Enabled = False

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Ensures the record is saved before printing. An unsaved record (lbl_Cod not numeric) is
    ''' saved first, and printing stops if it still has no code. A record being edited by a user
    ''' with X_ALTERAR prompts for saving. Command values 1 to 4 choose the layout; any other value
    ''' only opens the print settings.
    ''' </summary>
    Private Sub Relatorio(ByVal Comando As Long)
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            frm_Chamou = Me.Name

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' For example, a lbl_Cod of "15" gives the filter "{SEL_CONTRATOS_GESTAO.CD_CONTRATO}
            ' = 15".
            Ds_Formula_Relatorio = "{SEL_CONTRATOS_GESTAO.CD_CONTRATO} = " & lbl_Cod.Text

            Select Case Comando
                Case 1 'Relatório Resumido
                    Call Centra_Relatorio("rel_Contratos_Gestao.lay", "Contrato.", "Relatório de Contrato", Nothing, "", 0)

                Case 2 'Relatório Modelo 2
                    Call Centra_Relatorio("rel_Contratos_Gestao_Mod2.lay", "Contrato.", "Relatório de Contrato - Modelo 2", Nothing, "", 0)

                Case 3 'Relatório Modelo 3
                    Call Centra_Relatorio("rel_Contratos_Gestao_Mod3.lay", "Contrato.", "Relatório de Contrato - Modelo 3", Nothing, "", 0)

                Case 4 'Relatório Modelo 4
                    Call Centra_Relatorio("rel_Contratos_Gestao_Mod4.lay", "Contrato.", "Relatório de Contrato - Modelo 4", Nothing, "", 0)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' The guard ties this action to the button state, so it does nothing while editing is
            ' unavailable.
            If Not btn_Editar.Enabled Then Exit Sub

            Call Controla_Botoes(3) 'Alterar

            If txt_Entidade.Enabled Then txt_Entidade.Focus()

            frm_Principal.st_Status.Text = "Pronto."

            ' Runs after edit mode is set, because the read-only state disabled
            ' txtValorConvertido.
            ControlarUsoCampoValorConvertido()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric lbl_Cod marks a saved record. It is reloaded through Codigo_Pesquisado and
    ''' Localizar, which discards unsaved edits. Otherwise the form is cleared and new-record mode
    ''' starts again.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text

                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1) 'Novo
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved contract is deleted after confirmation. An unsaved one only asks whether to abandon
    ''' the entry. Both paths finish by calling Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes "No" the default, so pressing Enter does not delete the
                ' record.
                If MsgBox("Confirma Exclusão do Contrato : " & txt_OBS.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                System.Windows.Forms.Application.DoEvents()

                ' The dependent tables are cleared before the main contract row. Variable values
                ' are matched on CD_CONTRATO_VINCULADO instead of CD_CONTRATO.
                Call Deleta_RegTabela("TBL_CONTRATOS_GESTAO_EQUIPAMENTOS", "CD_CONTRATO", lbl_Cod.Text)
                Call Deleta_RegTabela("TBL_CONTRATOS_GESTAO_VALORES_FIXOS", "CD_CONTRATO", lbl_Cod.Text)
                Call Deleta_RegTabela("TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS", "CD_CONTRATO_VINCULADO", lbl_Cod.Text)
                Call Deleta_Dados("TBL_CONTRATOS_GESTAO", "(CD_CONTRATO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            Call Novo(2)

            If txt_Entidade.Enabled Then txt_Entidade.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
