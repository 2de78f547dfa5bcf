' Handles permissions, toolbar icons, button and field states, and report printing for a
' simplified requisition screen. The user's permission row for this form is read into the shared
' recordset TbPermissoes. Its X_INCLUIR, X_EXCLUIR and X_ALTERAR fields then drive
' Controla_Botoes, which switches the screen between new-record (1), edit (3) and browse (4)
' states and applies the wallet and payment-method flags last. In browse state the screen values
' are captured into Vetor_Dados_Atual and compared with the earlier snapshot in
' Vetor_Dados_Anterior. Relatorio saves the record when needed, then filters the requisition
' report by the code in lbl_Cod.
Imports System.Data.SqlClient
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios.Constantes
Imports Mivorio.Empresarial.Utilitarios.Enumeradores
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Configuration.ConfigurationManager
Partial Public Class frm_Requisicao_Simplificada
    Inherits System.Windows.Forms.Form

    ' Habilita_Campo modes: 1 edit, 2 read-only.
    Private Enum TIPO_DADO As Byte
        HABILITADO = 1
        SOMENTE_LEITURA = 2
    End Enum

#Region "Métodos Privados e Funções"

    ''' <summary>
    ''' Loads the current user's permission row into TbPermissoes, filtered by this form's Name and
    ''' Variaveis.Codigo_Usuario. Controla_Botoes and Relatorio read that row, so it needs to be
    ''' loaded before they run. Any error is passed to Trata_Erros together with this method's name.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                ' The connection and cursor location are set before Abrir_RecordSet opens the
                ' recordset with the SQL, the current method name and the form name.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim _SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, _SQL)

            _SQL = String.Empty

            ' The three conditions are joined with And, so only a row with all three flags false
            ' adds " - SOMENTE LEITURA" to the title. If any single flag is true, the title stays
            ' unchanged.
            If _
                TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text += " - SOMENTE LEITURA"
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Icons are taken from the main form's shared image list by fixed, non-consecutive indexes
    ''' (96, 22, 69, 114). An out-of-range index raises an exception that Trata_Erros reports, and
    ''' the buttons after it keep no image.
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
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Finalizar.Image = frm_Principal.img_Menus.Images(11)
            btn_Cancela_Requisicao.Image = frm_Principal.img_Menus.Images(22)
            btn_Custos.Image = frm_Principal.img_Menus.Images(69)
            btn_Orcamento.Image = frm_Principal.img_Menus.Images(114)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new record, 3 opens the current one for editing and 4 returns to
    ''' browsing. Any other value skips the Select but still runs the wallet and payment-method
    ''' block at the end.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' When all three permission flags are false, the whole form is made read-only and
            ' Comando is ignored.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
               (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
               (TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                Habilita_Campo(TIPO_DADO.SOMENTE_LEITURA, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case Is = 1
                        ' Without X_INCLUIR, the defaults below are still loaded, but into
                        ' read-only fields.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(TIPO_DADO.HABILITADO, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(TIPO_DADO.SOMENTE_LEITURA, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        Configura_Campos(Me)

                        'Zera os vetores de dados da tela
                        ReDim Vetor_Dados_Atual(0)
                        ' Resetting both vectors to a single element stops a later Case 4 from
                        ' logging changes. That comparison only runs when Vetor_Dados_Anterior has
                        ' more than one element.
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Totals start at zero because no items exist yet.
                        ed_VlDesconto_Itens.Text = 0
                        ed_VlProdutos.Text = 0
                        ed_VlTotal.Text = 0
                        ed_NrItens.Text = 0

                        'Carrega filial padrão da conexao
                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        txt_Filial.Text = CStr(Codigo_Filial)
                        ' The same args object is passed to each Validating handler so their
                        ' lookup logic can be reused. Its Cancel value is not checked here.
                        Dim _Cancel As New System.ComponentModel.CancelEventArgs
                        txt_Filial_Validating(Me, _Cancel)

                        frm_Principal.st_Status.Text = "Validando Status."
                        Application.DoEvents()

                        ' The status starts as code 1 and goes through the same validator that a
                        ' user edit would trigger.
                        ed_Status.Text = "1"
                        ed_Status_Validating(Me, _Cancel)

                        'Carregar data/hora
                        txt_DtEmissao.Text = Busca_DataHora_Servidor(1)
                        txt_DtEntrega.Text = Busca_DataHora_Servidor(1)

                        ' Defaults apply only when numeric. Client and seller labels are filled
                        ' directly, while wallet and payment method run their validators to fill
                        ' their descriptions.
                        If IsNumeric(Cod_Cliente_Padrao) Then
                            txt_Cliente.Text = Cod_Cliente_Padrao
                            lbl_Cliente.Text = Ds_Cliente_Padrao
                        End If

                        If IsNumeric(Cod_Vendedor_Padrao) Then
                            txt_Vendedor.Text = Cod_Vendedor_Padrao
                            lbl_Vendedor.Text = Ds_Vendedor_Padrao
                        End If

                        If IsNumeric(Cod_Carteira_Padrao) Then
                            txt_Carteira.Text = Cod_Carteira_Padrao
                            txt_Carteira_Validating(Me, _Cancel)
                        End If

                        If IsNumeric(Cod_FrPagto_Padrao) Then
                            txt_FrPagto.Text = Cod_FrPagto_Padrao
                            txt_FrPagto_Validating(Me, _Cancel)
                        End If

                        Formata_Campos()

                        txt_DescCampo = ""

                        ' X_Altera_Valor_Requisicao decides whether the unit price is editable.
                        ' ButtonFace greys the box when it is locked.
                        If X_Altera_Valor_Requisicao = False Then
                            txt_VlUnitario.Enabled = False
                            txt_VlUnitario.BackColor = SystemColors.ButtonFace
                        Else
                            txt_VlUnitario.Enabled = True
                            txt_VlUnitario.BackColor = SystemColors.Window
                        End If

                        frm_Principal.ErrorProvider.Clear()

                        ' Focus is set only if Habilita_Campo left the client field enabled.
                        If txt_Cliente.Enabled = True Then txt_Cliente.Focus()

                    Case Is = 3
                        ' Without X_ALTERAR, this case changes nothing and the previous button
                        ' states remain.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(TIPO_DADO.HABILITADO, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            Configura_Campos(Me)

                            If X_Altera_Valor_Requisicao = False Then
                                txt_VlUnitario.Enabled = False
                                txt_VlUnitario.BackColor = SystemColors.ButtonFace
                            Else
                                txt_VlUnitario.Enabled = True
                                txt_VlUnitario.BackColor = SystemColors.Window
                            End If

                            ' Delete is offered in edit state only to users holding X_EXCLUIR.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If

                    Case Is = 4
                        Habilita_Campo(TIPO_DADO.SOMENTE_LEITURA, Me)

                        ' In browse state the New and Edit buttons reflect include and alter
                        ' rights, and the fields stay read-only.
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

                        'Atualiza as casas decimais
                        Formata_Campos()

                        'Grava os dados dos campos no vetor
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        'Verifica se houve alteração nos campos
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_REQUISICAO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        ' The current snapshot becomes the baseline for the next browse. For
                        ' example, right after Case 1 the baseline has one element, so nothing is
                        ' compared. On a later browse it has more than one element, and both
                        ' snapshots go to Grava_Vetor_Dados_Tela with TBL_REQUISICAO and lbl_Cod.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            ' This runs after the Select for every Comando, including the read-only branch. These
            ' two flags, together with the save button state, therefore set the final enabled
            ' state of the wallet and payment-method fields.
            If X_Permitir_Alterar_Carteira_Requisicao = False Then
                txt_Carteira.Enabled = False
                btn_Carteira.Enabled = False
            Else
                ' The controls follow btn_Salvar. In Case 4 btn_Salvar is False, so the wallet
                ' stays disabled even when the flag allows changes.
                txt_Carteira.Enabled = btn_Salvar.Enabled
                btn_Carteira.Enabled = btn_Salvar.Enabled
            End If

            If X_Permitir_Alterar_Forma_Pgto_Requisicao = False Then
                txt_FrPagto.Enabled = False
                btn_FrPagto.Enabled = False
            Else
                txt_FrPagto.Enabled = btn_Salvar.Enabled
                btn_FrPagto.Enabled = btn_Salvar.Enabled
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the current requisition. An unsaved record is saved first. An existing record in an
    ''' editable state can optionally be saved after the user confirms.
    ''' </summary>
    Private Sub Relatorio()
        Try
            'Verifica se o registro já foi gravado
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)

                ' If Gravar did not produce a numeric code, for example because the save failed,
                ' no report is built.
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                    ' btn_Editar is disabled while Cases 1 or 3 are active, so pending edits may
                    ' exist. Browse state re-enables it for users with X_ALTERAR, which skips the
                    ' prompt.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            ' The print configuration dialog is centred first. Then the filter is built, for
            ' example code 57 gives {SEL_REQUISICAO.CD_REQUISICAO} = 57. Finally Centra_Relatorio
            ' loads rel_Requisicao.lay.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'Configura os parametros do relatorio
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            'Passa a formula de filtro
            Ds_Formula_Relatorio = "{SEL_REQUISICAO.CD_REQUISICAO} = " & lbl_Cod.Text

            'Carrega o relatorio a partir do nome dele
            Call Centra_Relatorio("rel_Requisicao.lay", "REQUISIÇÃO", "Relatório das Requisições.", Nothing, "", 0)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
