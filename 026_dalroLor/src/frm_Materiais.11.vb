' Code for the materials (product) registration form, covering NCM lookup, keyboard shortcuts,
' field validation and the form's lifecycle events. Each toolbar button sends its shortcut key
' with SendKeys, so clicks and key presses both end up in frm_Materiais_KeyDown, which calls Novo,
' Gravar, Localizar, Alterar, Excluir or Cancelar. Load resolves the services, reads the user
' permissions into TbPermissoes and opens TbMateriais on CnBanco, and FormClosed closes both
' recordsets. Shared globals such as frm_Nome, frm_Chamou and Codigo_Pesquisado pass context
' between this form and the search form. FormClosing and the search shortcut both treat a disabled
' btn_Editar as an unsaved edit.
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Interfaces
Imports nMivorio.TabOrder

Partial Public Class frm_Materiais
    Inherits Form


#Region " Pesquisa o NCM Informado "

    ''' <summary>
    ''' Looks up the typed NCM in TBL_MATERIAIS_NCM, shows its description and transparency-law tax
    ''' rate in lbl_NCM, and sets X_Selos_IPI, which also decides whether txt_Quantidade_Selos can
    ''' be edited.
    ''' </summary>
    Private Sub Get_NCM()
        Try
            ' The label and the flag are reset first, so a blank or unknown NCM never keeps the
            ' result of an earlier lookup.
            lbl_NCM.Text = ""
            X_Selos_IPI = False
            ' A blank NCM returns here with the label empty and X_Selos_IPI False, but
            ' txt_Quantidade_Selos keeps whatever enabled state it already had.
            If Trim(txt_NCM.Text) = "" Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando NCM."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()
            Dim Rst_Pesquisa As New ADODB.Recordset
            With Rst_Pesquisa
                Dim Sql As String = ""
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseServer
                ' Single quotes are doubled so the typed text stays inside the SQL string literal;
                ' for example, 12'34 is sent as '12''34'.
                Sql = "SELECT DS_NCM, NR_ALIQUOTA_TRIBUTOS_NF, NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO, X_SELO_IPI FROM DBO.TBL_MATERIAIS_NCM WHERE NR_NCM = '" & Replace(txt_NCM.Text, "'", "''") & "'"
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    ' Mid keeps at most the first 100 characters of the description. A
                    ' 130-character description shows its first 100 characters, followed by " [ %
                    ' TRIB. LEI TRANSPARÊNCIA: " plus the rate and " ]".
                    If Not IsDBNull(.Fields("DS_NCM").Value) Then
                        ' --> Imprime a 'DS_NCM' + a Alíquota de Tributos Nacionais (FLEX)
                        lbl_NCM.Text = Mid(.Fields("DS_NCM").Value, 1, 100) & " [ % TRIB. LEI TRANSPARÊNCIA: " & .Fields("NR_ALIQUOTA_TRIBUTOS_NF").Value & " ]"
                    Else
                        lbl_NCM.Text = ""
                    End If
                    ' A null X_SELO_IPI disables the stamp quantity field and leaves X_Selos_IPI
                    ' at the False set at the start.
                    If Not IsDBNull(.Fields("X_SELO_IPI").Value) Then
                        X_Selos_IPI = CBool(.Fields("X_SELO_IPI").Value)
                        If X_Selos_IPI = True Then
                            txt_Quantidade_Selos.Enabled = True
                        Else
                            txt_Quantidade_Selos.Enabled = False
                        End If
                    Else
                        txt_Quantidade_Selos.Enabled = False
                    End If
                Else
                    ' With no matching row only the label is cleared; the stamp quantity field
                    ' keeps its previous enabled state.
                    lbl_NCM.Text = ""
                End If
                ' The recordset is closed before the reference is dropped, so the server-side
                ' cursor is not left open.
                .Close()
            End With
            Rst_Pesquisa = Nothing
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Fechamento do FormulÃ¡rio (Aqui sÃ£o fechados os objetos estÃ¢nciados no Load do FormulÃ¡rio) "

    ''' <summary>
    ''' Releases the two recordsets this form opens in Load, then hands the form to
    ''' Procedures.Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' State 1 is ADODB's open state; Close is called only on an open recordset because
            ' closing one that is already closed raises an error.
            If TbMateriais.State = 1 Then
                TbMateriais.Close()
            End If
            TbMateriais = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Call Procedures.Libera_Form(Me)

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " KeyDown do Formulário "

    ''' <summary>
    ''' Central dispatcher for every form action. The toolbar buttons reach it through SendKeys.
    ''' Each branch requires Shift to be up and exits after handling, so at most one action runs per
    ''' key press.
    ''' </summary>
    Private Sub frm_Materiais_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' New record, then focus goes to the code field when it is enabled.
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If
                Exit Sub
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Before a search, a user allowed to alter records who has an unsaved edit
                ' (btn_Editar disabled) is offered a save when Verifica_Localizar returns True for
                ' the current code. Answering No clears the pending validation errors instead.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(txt_Codigo.Text, "TBL_MATERIAIS", "CD_MATERIAL", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Any message left in the ErrorProvider stops the search, so the form is not
                ' reloaded over a record that failed validation.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If
                ' frm_Nome records this form as the caller before the search form is centred.
                ' Localizar then loads whatever the search selected.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
                Call Localizar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If
            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus returns to the code field before Cancelar resets the record.
                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If
                Call Cancelar()
                Exit Sub
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Shows table information for TBL_MATERIAIS using the SEL_MATERIAIS object.
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS", "SEL_MATERIAIS")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close() ' --> Fecha Formulário
                Exit Sub
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " KeyPress do FormulÃ¡rio "

    Private Sub frm_Materiais_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key typed anywhere on the form goes through Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " KeyPress do txt_Material "

    Private Sub txt_Material_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Material.GotFocus
        Call ComFocus(Me, txt_Material, "Nome do Material.", 0)
    End Sub
    Private Sub txt_Material_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Material.KeyPress
        ' The character returned by Letras replaces the typed one.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Material_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Material.LostFocus
        Call SemFocus(Me, txt_Material, 1)
    End Sub
    Private Sub txt_Material_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Material.Validating
        Try
            ' When the text equals txt_DescCampo, validation is skipped entirely.
            If txt_Material.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' An empty name sets the required-field error; a filled one clears it. In neither case
            ' is e.Cancel set, so focus may still leave the field.
            If Trim(txt_Material.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Material, "Nome do Material é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Material, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            ' The duplicate-name check counts rows in TBL_MATERIAIS with the same trimmed name and
            ' only shows a message. It neither cancels validation nor sets the ErrorProvider.
            If Busca_Count("TBL_MATERIAIS", "DS_MATERIAL = '" & Replace(Trim(txt_Material.Text), "'", "''") & "'") > 0 Then
                MsgBox("Já Existe um Produto com o Nome Informado! Impossível Salvar o Registro Atual.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Enviar KeyDown "

    ''' <summary>
    ''' Each button sends the braced key name of its shortcut (for example {F2} when that is the
    ''' configured key), so the click goes through frm_Materiais_KeyDown like a key press.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set to this form before the search key is sent, so the search knows
            ' which form asked for it.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " ComBotao "

    ''' <summary>
    ''' Runs once the form is visible. Only when frm_Nome is "CHAMOU_CADASTRO" does it copy
    ''' frm_Chamou into frm_Detalhamento and, for a positive Codigo_Pesquisado, load that record.
    ''' Any other frm_Nome value does nothing.
    ''' </summary>
    Private Sub frm_Materiais_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    frm_Detalhamento = frm_Chamou
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Load do Formulário "

    Private Sub frm_Materiais_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'TabOrder do Formulário
        Dim tabOrderManager As TabOrderManager = New TabOrderManager(Me)
        Try
            ' The context and services are created before anything else in Load, because later
            ' calls such as Novo may rely on them.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _pedidoServico = New PedidoServico(RepositorioBaseEmpresarial.ObterInstancia, _contexto)
            _empresaRepositorio = New BuscaFilialServico(_contexto)
            _materialClassificacaoTributariaIbsCbsRepositorio = IoC.Kernel.Get(Of IMaterialClassificacaoTributariaIbsCbsRepositorio)()

            ' AcrossFirst orders tab stops row by row across the form before moving down.
            tabOrderManager.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            ' TbPermissoes must be filled here because frm_Materiais_KeyDown and FormClosing read
            ' its X_ALTERAR field.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            'Desconto por Quantidade Somente usados no Módulo Plus
            If X_Utiliza_Desconto_Quantidade = True Then
                ' The quantity-discount button is enabled only when the global flag is set.
                ' Otherwise it keeps its designer state.
                btn_Descontos_Quantidade.Enabled = True
            End If

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Procedures.Cria_TxtFoco(Me) 'Validando com Focus

            ' TbMateriais gets its connection and server-side cursor here, and it is closed in
            ' FormClosed.
            With TbMateriais
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseServer
            End With

            Call Carrega_Configuracoes_Filial()
            Call Carrega_Configuracoes_Empresa()

            '*********************************************************************************************************
            'VerificaÃ§Ã£o de Usar CÃ³digo de Barras automaticamente
            '*********************************************************************************************************

            Dim ds As New DataSet
            ' The system-wide flags come from the first row of the first table. If the DataSet has
            ' no table or no rows, the X_ flags keep their previous values.
            ds = Get_Configuracoes_Padrao_Sistema()

            If ds.Tables.Count > 0 Then

                If ds.Tables(0).Rows.Count > 0 Then
                    'Não Permite Cadastrar Produto com Código de Barra Igual
                    X_Permitir_Codigo_Barra_Igual = ds.Tables(0).Rows(0)("X_PERMITIR_PRODUTO_MESMO_CODIGO_BARRA").ToString
                    'Não Permite Cadastrar Produto com Código de Idenetificação Igual
                    X_Permitir_Codigo_Identificacao_Igual = ds.Tables(0).Rows(0)("X_PERMITIR_PRODUTO_MESMO_CODIGO_IDENTIFICACAO").ToString
                    'Não Permite Cadastrar Produto com Código de Idenetificação igual ao Código de Barra Informado no Detalhamento
                    X_Permitir_Codigo_Identificacao_Igual_Detalhamento = ds.Tables(0).Rows(0)("X_PERMITIR_COD_IDENTIFICACAO_IGUAL_DETALHAMENTO").ToString
                    'Não Permite Cadastrar Produto com Código de Barra Igual ao Código de Identificacao Informado no Detalhamento
                    X_Permitir_Codigo_Barra_Igual_Detalhamento = ds.Tables(0).Rows(0)("X_PERMITIR_COD_IDENTIFICACAO_IGUAL_CODBARRA_DETALHAMENTO").ToString
                    'Quando o usuario alterar o preço de venda, sistema atualiza o valor na tabela de preço 
                    X_Atualizar_Valor_Tabela_Preco = ds.Tables(0).Rows(0)("X_ATUALIZAR_TABELA_PRECO_ALTERAR_VL_VENDA_PRODUTO").ToString
                    'Permite Gerar o Código de Barras no Detalhamento de Produto Novo quando não é informado 
                    X_Gera_Codigo_Barras_Produtos_Novos = ds.Tables(0).Rows(0)("X_GERA_CODIGO_BARRAS_PRODUTOS_NOVOS").ToString
                    'Permite informar motivo de alteração do Preço de Venda 
                    X_Informar_Motivo_Alteracao_Preco_Venda = ds.Tables(0).Rows(0)("X_INFORMAR_MOTIVO_ALTERACAO_PRECO_VENDA").ToString

                End If

            End If

            '*********************************************************************************************************

            Call Novo(0)

            ' These fields are disabled after Novo has set up the empty record, so they start
            ' locked.
            txtCodigoTPN.Enabled = False
            btnCd_ProdutoTPN.Enabled = False

            txt_Entidade_Indicador_Propriedade.Enabled = False
            btn_Entidade_Indicador_Propriedade.Enabled = False

            ' The classification combo is disabled when cmb_Controlado is at index 0. Then a blank
            ' item is inserted at index 0 and selected, so the combo starts with an empty choice.
            If cmb_Controlado.SelectedIndex = 0 Then
                cmb_Selecao_Classificacao.Enabled = False
            End If

            cmb_Selecao_Classificacao.Items.Insert(0, "")
            cmb_Selecao_Classificacao.SelectedIndex = 0

            Call VisibilidadeGeraReceituarioAgrotoxico()

            Dim tips As ToolTip = New ToolTip
            ' Delays are in milliseconds: a tip stays up 5 seconds, appears after 1 second and
            ' takes half a second to switch between controls.
            tips.AutoPopDelay = 5000
            tips.InitialDelay = 1000
            tips.ReshowDelay = 500

            tips.SetToolTip(btnBuscarDetalhesByDescricao, "Pesquisar por Descrição")
            tips.SetToolTip(btnBuscarDetalhesByCodigoBarra, "Pesquisa por Código de Barra")

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Close do Formulário "

    ''' <summary>
    ''' Only users allowed to alter records are asked about unsaved work (btn_Editar disabled).
    ''' Cancel keeps the form open, Yes saves, and No clears the errors and disposes the form when
    ''' the MDI parent is closing.
    ''' </summary>
    Private Sub frm_Materiais_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.OkCancel, My.Application.Info.Title)
                        Case 2 ' --> Cancel
                            e.Cancel = True
                            Exit Sub
                        Case 6 ' --> Yes
                            Call Gravar(0)
                        Case 7 ' --> No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                ' After the answer, any message still in the ErrorProvider, such as one left by a
                ' failed save, cancels the close.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " KeyPress e KeyDown do txt_SubGrupo "

    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.GotFocus
        Call ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub
    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.LostFocus
        Call SemFocus(Me, txt_SubGrupo, 1)
    End Sub
    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        ' The typed character goes to Numeros as its integer code, and the returned code becomes
        ' the new character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            ' The field's search key opens the same sub-group lookup as the button beside it.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_SubGrupo_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_SubGrupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        Try
            If txt_SubGrupo.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Only numeric text reaches the query, which matches active sub-groups (X_ATIVO = 1)
            ' only. Empty or non-numeric text clears the label and sets the required error without
            ' cancelling validation.
            If IsNumeric(txt_SubGrupo.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Sub-Grupo."
                Application.DoEvents()
                Dim Rst_SubGrupo As New ADODB.Recordset
                With Rst_SubGrupo
                    Dim Sql As String
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseServer
                    Sql = "SELECT CD_SUBGRUPO, DS_SUBGRUPO, X_VALIDA_FLEX FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text & " AND (X_ATIVO = 1)"
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_SubGrupo, Sql)
                    Sql = String.Empty
                    ' An unknown or inactive code sets the error and cancels validation, so focus
                    ' stays in the field. lbl_SubGrupo keeps its previous text in this case.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Sub-Grupo com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst_SubGrupo = Nothing
            Else
                lbl_SubGrupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Código do Sub-Grupo é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
