' Edits one requisition configuration record. Localizar reads a row from the
' SEL_CONFIGURACOES_REQUISICAO view into text boxes, combo boxes and labels. Every toolbar button
' sends its shortcut key through SendKeys, so clicks and keystrokes both pass through the KeyDown
' dispatcher, which calls Novo, Gravar, Localizar and the other actions. The
' TbConfiguracao_Pedidos recordset is shared: Load binds it to CnBanco with a client cursor,
' Localizar reopens it, and Novo(2) and FormClosed close it. A disabled btn_Editar marks a record
' under edit, and TbPermissoes' X_ALTERAR decides whether the close and search prompts appear.
Imports ADODB

Partial Public Class frm_Requisicao_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the record whose code a search left in Codigo_Pesquisado. It fills the controls only
    ''' when a row is found; any exception stops filling at that field and goes to Trata_Erros.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = Nothing Then Exit Sub

            ' This runs before the fields are filled, so a control skipped below (value not
            ' numeric, not a date, or null) keeps whatever state this call leaves.
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' Lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()
            Loading_Inicia(False)

            Dim tmpSql As String = ""

            With TbConfiguracao_Pedidos

                ' State 1 is adStateOpen; ADO raises an error when Open is called on a recordset
                ' that is already open.
                If .State = 1 Then
                    .Close()
                End If

                ' Converting to Int64 with the invariant culture means only a signed integer
                ' reaches the SQL text, e.g. "42" gives "WHERE (CD_CONFIGURACAO = 42)". A
                ' non-numeric code throws here and is caught below.
                tmpSql = "SELECT * FROM DBO.SEL_CONFIGURACOES_REQUISICAO WHERE (CD_CONFIGURACAO = " & Convert.ToInt64(Codigo_Pesquisado).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                ' Load set a client-side cursor location, and with it ADO returns a static cursor
                ' whatever type is requested. RecordCount below is therefore a real count, not -1.
                .Open(tmpSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)

                ' Cleared right after the query so that a later call without a new search exits at
                ' the first check.
                Codigo_Pesquisado = Nothing
                tmpSql = String.Empty

                ' With no matching row, the buttons are left as they were and the status text is
                ' not reset.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' The IsNumeric guard also skips DBNull, which cannot be assigned to a Text
                ' property.
                If IsNumeric(.Fields("CD_CONFIGURACAO").Value) Then lbl_Cod.Text = .Fields("CD_CONFIGURACAO").Value
                If IsNumeric(.Fields("CD_EMPRESA").Value) Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                If IsNumeric(.Fields("CD_FRETE").Value) Then txt_Frete.Text = .Fields("CD_FRETE").Value
                If IsNumeric(.Fields("CD_PRAZO_ENTREGA").Value) Then txt_PrEntrega.Text = .Fields("CD_PRAZO_ENTREGA").Value
                If IsNumeric(.Fields("CD_VENDEDOR_PADRAO").Value) Then txt_Vendedor_Padrao.Text = .Fields("CD_VENDEDOR_PADRAO").Value
                If IsNumeric(.Fields("CD_CLIENTE_PADRAO").Value) Then txt_Cliente_Padrao.Text = .Fields("CD_CLIENTE_PADRAO").Value
                ' Each flag column is used directly as an item index, e.g. 1 or True selects the
                ' second item. DBNull, or a value outside the item range, throws and ends the load
                ' here.
                cmb_Validar_Estoque.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDA_ESTOQUE").Value)
                cmb_Vinuclar_Item_OS.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_ITEM_ORDEM_SERVICO_VINCULADA").Value)
                cmb_Alerta_Sonoro.SelectedIndex = Convert.ToInt32(.Fields("X_EMITIR_SOM_ALERTA_REQUISICAO_PENDENTE").Value)
                cmb_Grava_Itens_Pesquisa.SelectedIndex = Convert.ToInt32(.Fields("X_GRAVAR_ITENS_PESQUISA").Value)
                cmb_Habilitar_PrDesconto_Janela_Gravar_Item.SelectedIndex = Convert.ToInt32(.Fields("X_HABILITAR_DESCONTO_JANELA_GRAVAR_ITENS").Value)
                cmb_Exibir_Consulta_Estoque_Lote.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_CONSULTA_ESTOQUE_LOTES").Value)
                cmb_Gerar_Produto_Ficha_Tecnica.SelectedIndex = Convert.ToInt32(.Fields("NR_GERAR_PRODUTOS_FICHA_TECNICA").Value)
                cmb_Metodo_Custo_Operacoes_Saida.SelectedIndex = Convert.ToInt32(.Fields("X_METODO_CUSTO_OPERACOES_SAIDA").Value)
                ' This value is assigned without Convert, so it depends on late-bound conversion
                ' of the field to Integer.
                cmb_Configuracao_Valor_Unitario.SelectedIndex = .Fields("NR_CONFIGURACAO_VALOR_UNITARIO").Value
                cmb_Gerar_Lancamento_Contabil.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_LANCAMENTO_CONTABIL").Value)
                cmb_Calcular_Custo_Medio.SelectedIndex = Convert.ToInt32(.Fields("X_CALCULAR_CUSTO_MEDIO").Value)
                cmb_Obriga_Conta_Contabil.SelectedIndex = Convert.ToInt32(.Fields("X_OBRIGA_CONTA_CONTABIL").Value)
                cmbDetAbrirCustoAutomaticamente.SelectedIndex = Convert.ToInt32(.Fields("X_ABRIR_CUSTO_AUTOMATICAMENTE").Value)
                cmbObrigarTabelaContabil.SelectedIndex = Convert.ToInt32(.Fields("X_OBRIGA_TABELA_CONTABIL").Value)
                ' IsDate guards against DBNull and non-date values; the label shows the date in
                ' the current culture's format.
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value


                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' The DS_ columns hold descriptions that the view returns beside each code, so the
                ' labels are filled without extra queries.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                If Not IsDBNull(.Fields("DS_FRETE").Value) Then lbl_Frete.Text = .Fields("DS_FRETE").Value
                If Not IsDBNull(.Fields("DS_PRAZO_ENTREGA").Value) Then lbl_PrEntrega.Text = .Fields("DS_PRAZO_ENTREGA").Value
                If Not IsDBNull(.Fields("DS_VENDEDOR_PADRAO").Value) Then lbl_Vendedor_Padrao.Text = .Fields("DS_VENDEDOR_PADRAO").Value
                If Not IsDBNull(.Fields("DS_CLIENTE_PADRAO").Value) Then lbl_Cliente_Padrao.Text = .Fields("DS_CLIENTE_PADRAO").Value
            End With

            ' Taken after the fill, so it holds the loaded value of whichever control has focus.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            ' Reached only when a row was loaded.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Excecao As Exception
            ' Every handler reports the error message together with the name of the method that
            ' failed.
            Call Trata_Erros(Excecao.Message & vbCrLf & _
                                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the form for a new record. Comando 0 checks the Novo button and offers to save
    ''' pending edits. Comando 2 closes the recordset. Any other value skips both checks and only
    ''' resets.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                ' Returns before Type_Cast, so the form is not cleared and the status text is not
                ' reset to "Pronto.".
                If Not btn_Novo.Enabled Then Exit Sub

                ' A disabled Editar button means a record is being edited. Answering No discards
                ' those edits.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                End If
            End If

            ' Closing the recordset drops the previously loaded row before the form is reset.
            If Comando = 2 Then
                If TbConfiguracao_Pedidos.State = 1 Then TbConfiguracao_Pedidos.Close()
            End If

            Type_Cast(Me)

            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & _
                                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Releases both recordsets and sets them to Nothing after the form has closed, then hands the
    ''' form to Libera_Form.
    ''' </summary>
    Private Sub frm_Requisicao_Configuracoes_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbConfiguracao_Pedidos.State = 1 Then TbConfiguracao_Pedidos.Close()
            TbConfiguracao_Pedidos = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & _
                                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The save prompt appears only when the user holds alteration permission and a record is under
    ''' edit. Without that permission, nothing here can cancel the close.
    ''' </summary>
    Private Sub frm_Requisicao_Configuracoes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                            ' A save that did not complete leaves Salvar on, and the form open.
                            If btn_Salvar.Enabled Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        ' Clearing the provider lets the error check below allow the close, so No
                        ' discards edits even when fields hold validation errors.
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed directly.
                            If (e.CloseReason = CloseReason.MdiFormClosing) Then MyBase.Dispose()
                        ' Any other answer falls through to the error check, which alone decides
                        ' whether the form closes.
                        Case Else
                    End Select
                End If
                ' This runs after the prompt, so errors still on the provider keep the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & _
                                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches the shortcut keys. Each branch fires only when Shift is not held (False compares
    ''' equal to 0) and exits after its action, so one key runs at most one action.
    ''' </summary>
    Private Sub frm_Requisicao_Configuracoes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Empresa.Enabled Then txt_Empresa.Focus()
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If

            ' Before searching, a record under edit that already exists under lbl_Cod can be
            ' saved. Answering No clears the errors so that they do not block the search.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONFIGURACOES_REQUISICAO", "CD_CONFIGURACAO", 0) Then
                            Select Case MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                                Case MsgBoxResult.Yes
                                    Gravar(0)
                                Case Else
                                    frm_Principal.ErrorProvider.Clear()
                            End Select
                        End If
                    End If
                End If

                ' Errors still on the provider, such as from a failed save, cancel the search.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                frm_Nome = Me.Name
                ' Localizar runs as soon as this returns and reads Codigo_Pesquisado; if no code
                ' was set, it exits at its first check.
                Call Centra_Pesquisa(frm_PesqRequisicao_Configuracoes, "frm_Requisicao_Configuracoes", False, False)
                Localizar()
                Exit Sub
            End If


            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If

            ' Focus moves to Empresa before Cancelar runs.
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Empresa.Enabled Then txt_Empresa.Focus()
                Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes both the base table and the view this form reads from.
                Call Informacao_Tabelas(Me, "TBL_CONFIGURACOES_REQUISICAO", "SEL_CONFIGURACOES_REQUISICAO")
                Exit Sub
            End If


            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Close raises FormClosing, so unsaved edits still get the save prompt.
                Close()
                Exit Sub
            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & _
                                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Requisicao_Configuracoes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key press on the form.
            Call Enter_Tab(Me, e)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & _
                                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions come first because KeyDown and FormClosing read TbPermissoes. The recordset is
    ''' bound before Novo, and before any later Localizar opens it.
    ''' </summary>
    Private Sub frm_Requisicao_Configuracoes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbConfiguracao_Pedidos
                .ActiveConnection = CnBanco
                ' A client cursor lets Localizar rely on RecordCount.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Read once when the form loads, so a change to this system default takes effect the
            ' next time the form opens.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' Comando 0 starts the form with a blank record, the same as pressing the Novo key.
            Novo(0)

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & _
                                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' The key name is wrapped in braces, as SendKeys requires for named keys. The click
            ' then runs the same KeyDown branch as the keyboard shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & _
                                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            ' Routes the click to the Editar branch of KeyDown, which calls Alterar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & _
                                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            ' Routes the click to the Excluir branch of KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & _
                                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Only the button path sets frm_Chamou; pressing the search key directly leaves its
            ' previous value.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & _
                                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            ' Routes the click to the Imprimir branch of KeyDown, which calls Relatorio.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & _
                                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            ' Routes the click to the Salvar branch of KeyDown, which calls Gravar(0).
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & _
                                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            ' Routes the click to the Cancelar branch of KeyDown, which focuses Empresa before
            ' cancelling.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & _
                                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
