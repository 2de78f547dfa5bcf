' Drives the payables-title form's lifecycle and its keyboard-driven commands. Load binds two
' ADODB recordsets to the shared connection, reads branch and financial settings into form-level
' fields, adjusts the costs button and then calls Novo(0). Each toolbar button sends the keystroke
' mapped to its command code, so mouse and keyboard actions both go through the KeyDown
' dispatcher. Get_Nota_Compra sets X_Nota_Compra and the read-only state of the supplier, document
' and value fields, and the supplier KeyPress handler reads that flag again. FormClosed closes the
' recordsets and releases the form, and every handler sends exceptions to Trata_Erros tagged with
' its own method name.
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Partial Public Class frm_Financeiro_Titulos_APagar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decides whether the current title is locked by checking whether its row carries a
    ''' purchase-entry code, then sets X_Nota_Compra and the four value fields' ReadOnly state to
    ''' match. No query is made when there is no numeric code in lbl_Cod.
    ''' </summary>
    Private Sub Get_Nota_Compra()

        Try

            ' A non-numeric lbl_Cod, such as an empty label on a new record, would build the
            ' broken filter "CD_LANCAMENTO = ", so the fields are unlocked and the method returns
            ' before any lookup.
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                X_Nota_Compra = False
                Me.txt_VlTitulo.ReadOnly = False
                Me.txt_Documento.ReadOnly = False
                Me.txt_Fornecedor.ReadOnly = False
                Me.txt_VlTitulo_Moeda.ReadOnly = False
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verficando Nota de Compra."
            ' DoEvents lets the status bar repaint before the lookup blocks the UI thread.
            Application.DoEvents()

            ' Only a numeric CD_ENTRADA_COMPRA counts as a purchase link, so an empty or null
            ' result unlocks the fields. For example, lbl_Cod "57" gives the filter "CD_LANCAMENTO
            ' = 57".
            If IsNumeric(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTRADA_COMPRA", "TBL_FINANCEIRO_TITULOS_APAGAR", "CD_LANCAMENTO = " & Me.lbl_Cod.Text, "", "")) Then
                Me.txt_Fornecedor.ReadOnly = True
                Me.txt_Documento.ReadOnly = True
                Me.txt_VlTitulo.ReadOnly = True
                Me.txt_VlTitulo_Moeda.ReadOnly = True
                ' txt_Fornecedor_KeyPress reads this flag to refuse typing into the supplier
                ' field.
                X_Nota_Compra = True
            Else
                Me.txt_Fornecedor.ReadOnly = False
                Me.txt_Documento.ReadOnly = False
                Me.txt_VlTitulo.ReadOnly = False
                Me.txt_VlTitulo_Moeda.ReadOnly = False
                X_Nota_Compra = False
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' ADO raises an error when Close is called on an object that is not open, so each recordset is
    ''' closed only when State is 1 (open). Each reference is then cleared before Libera_Form runs.
    ''' </summary>
    Private Sub frm_Financeiro_Titulos_APagar_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbTitulos_APagar.State = 1 Then TbTitulos_APagar.Close()
            TbTitulos_APagar = Nothing

            If TbTitulos_APagar_Total.State = 1 Then TbTitulos_APagar_Total.Close()
            TbTitulos_APagar_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Central command dispatcher: each mapped key is acted on only when Shift is not held, and
    ''' toolbar buttons reach this method through SendKeys.
    ''' </summary>
    Private Sub frm_Financeiro_Titulos_APagar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If Me.txt_Codigo.Enabled Then Me.txt_Codigo.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Before a search, a user with alter permission whose btn_Editar is disabled is
                ' asked whether to save the existing record first. The prompt defaults to No, and
                ' declining clears the shared ErrorProvider.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Me.btn_Editar.Enabled = False Then
                    If Verifica_Localizar(Me.lbl_Cod.Text, "TBL_FINANCEIRO_TITULOS_APAGAR", "CD_LANCAMENTO", 0) = True Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If
                ' The search form opens only when no validation errors remain. frm_Nome tells it
                ' which form called, and Localizar then loads the chosen record.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = False Then
                    frm_Nome = Me.Name
                    Call Centra_Pesquisa(frm_PesqFinanceiro_Titulos_APagar, "frm_Financeiro_Titulos_APagar", False, False)
                    Call Localizar()
                End If
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to txt_Codigo before Cancelar runs.
                If Me.txt_Codigo.Enabled Then Me.txt_Codigo.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_TITULOS_APAGAR", "SEL_FINANCEIRO_TITULOS_APAGAR")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Financeiro_Titulos_APagar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            ' Enter_Tab receives every key press on the form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#Region "Botões Barra de Menu"

    ''' <summary>
    ''' Each toolbar button sends the brace-wrapped key name that Busca_Descricao_Tecla returns for
    ''' its command code. Sending the key keeps the button and the shortcut on the same path through
    ''' the KeyDown handler.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

        Try
            ' frm_Chamou is set before sending the key because SendKeys only queues the keystroke,
            ' and the search branch runs later when the key is processed.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' When another screen opened this form with frm_Nome "CHAMOU_CADASTRO", the record in
    ''' Codigo_Pesquisado is loaded right after display. A code of zero or less skips the load.
    ''' </summary>
    Private Sub frm_Financeiro_Titulos_APagar_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Load order matters: permissions, menu tips, images and form settings come first, then
    ''' recordset binding and configuration flags, and Novo(0) runs last but for the two lookups
    ''' that follow it.
    ''' </summary>
    Private Sub frm_Financeiro_Titulos_APagar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Habilita Tab_Order
        Dim TabEngine = New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            TabEngine.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            ' TbPermissoes is filled here, and the KeyDown search branch later reads its X_ALTERAR
            ' field.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            Me.TbTitulos_APagar.ActiveConnection = CnBanco
            ' Client-side cursors are set on both recordsets before they are opened anywhere else.
            Me.TbTitulos_APagar.CursorLocation = CursorLocationEnum.adUseClient

            Me.TbTitulos_APagar_Total.ActiveConnection = CnBanco
            Me.TbTitulos_APagar_Total.CursorLocation = CursorLocationEnum.adUseClient

            Dim ds_Configuracoes_Filial As New DataSet
            ds_Configuracoes_Filial = Get_Configuracoes_Filial()

            ' When there is no table or no row, Nr_Regime_Apuracao_Custo keeps whatever value it
            ' already held.
            If ds_Configuracoes_Filial.Tables.Count > 0 Then
                If ds_Configuracoes_Filial.Tables(0).Rows.Count > 0 Then
                    ' CInt of an empty string throws, so a null regime value sends Load into
                    ' Trata_Erros and skips every step below.
                    Nr_Regime_Apuracao_Custo = CInt(ds_Configuracoes_Filial.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString)
                End If
            End If

            ' Nr_Rateio_Parcelas is local and only decides whether the costs button is enabled.
            Dim Nr_Rateio_Parcelas As Boolean = False
            Dim Ds_Configuracoes_Financeiras As New DataSet
            Ds_Configuracoes_Financeiras = Get_Configuracoes_Financeiras()
            If Ds_Configuracoes_Financeiras.Tables.Count > 0 Then
                If Ds_Configuracoes_Financeiras.Tables(0).Rows.Count > 0 Then
                    ' Each flag is parsed from its text form with CBool, so a null column throws
                    ' and ends Load the same way.
                    X_Detalhar_Custos_Automatico = CBool(Ds_Configuracoes_Financeiras.Tables(0).Rows(0).Item("X_DETALHAR_CUSTOS_CONTAS_APAGAR_AUTOMATICAMENTE").ToString)
                    Nr_Rateio_Parcelas = CBool(Ds_Configuracoes_Financeiras.Tables(0).Rows(0).Item("X_DESDOBRAR_CUSTOS_PARCELAS").ToString)
                    X_Conta_Credito_Obrigatorio = CBool(Ds_Configuracoes_Financeiras.Tables(0).Rows(0).Item("X_CONTA_CREDITO_OBRIGATORIO").ToString)
                    X_Conta_Debito_Obrigatorio = CBool(Ds_Configuracoes_Financeiras.Tables(0).Rows(0).Item("X_CONTA_DEBITO_OBRIGATORIO").ToString)
                    X_Historico_Obrigatorio = CBool(Ds_Configuracoes_Financeiras.Tables(0).Rows(0).Item("X_HISTORICO_OBRIGATORIO_CP").ToString)
                    X_Copiar_Desdobro_Copiar_Registro = CBool(Ds_Configuracoes_Financeiras.Tables(0).Rows(0).Item("X_COPIAR_DESDOBRO_COPIAR_REGISTRO").ToString)
                    X_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber = CBool(Ds_Configuracoes_Financeiras.Tables(0).Rows(0).Item("X_GERA_PARCELAS_AUTOMATICAMENTE_LANCAMENTO_CONTAS_PAGAR_RECEBER").ToString)
                    nr_Metodo_Recalcular_Parcelas = Ds_Configuracoes_Financeiras.Tables(0).Rows(0).Item("NR_METODO_RECALCULAR_PARCELAS").ToString
                End If
            End If

            ' The costs button is disabled when the regime is 0 or 2, or when costs are split
            ' across installments. For example, regime 1 with splitting off leaves the button as
            ' the designer set it.
            If Nr_Regime_Apuracao_Custo = 0 Or Nr_Regime_Apuracao_Custo = 2 Then
                Me.btn_Custos.Enabled = False
            End If

            If Nr_Rateio_Parcelas = True Then
                Me.btn_Custos.Enabled = False
            End If

            ' X_Alterou_Valores is cleared before Novo runs.
            X_Alterou_Valores = False

            ' Novo(0) runs before validarFiliaisCarteiraPagamento and _contexto are assigned, so
            ' the work it does cannot rely on either value.
            Call Novo(0)

            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
            ' The database context is resolved from the Ninject kernel instead of being created
            ' here.
            _contexto = IoC.Kernel.[Get](Of BancoContexto)()
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Fornecedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fornecedor.GotFocus

        ' ComFocus and SemFocus are called as a pair with the same index 1: one shows the hint
        ' text on entry, the other runs on exit.
        Call ComFocus(Me, Me.txt_Fornecedor, "Código do Fornecedor.", 1)

    End Sub

    Private Sub txt_Fornecedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fornecedor.LostFocus

        Call SemFocus(Me, Me.txt_Fornecedor, 1)

    End Sub

    Private Sub txt_Fornecedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fornecedor.KeyPress

        ' When the title came from a purchase note, the warning explains why the field is locked
        ' and the keystroke is marked handled.
        If X_Nota_Compra Then
            Call MsgBox("Lançamento Gerado Automático Através de Emissão de Nota Fiscal de Compra!" & vbNewLine & "Impossível Alterar as Informações do Campo Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            e.Handled = True
        End If

        ' KeyChar still passes through Letras even after the keystroke has been refused above.
        e.KeyChar = CChar(Letras(e.KeyChar, True))

    End Sub

    Private Sub txt_Fornecedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Fornecedor.KeyDown

        Try
            ' The field's lookup key opens the supplier search by reusing the button's click
            ' handler, which receives these KeyEventArgs as its event argument.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Fornecedor_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
