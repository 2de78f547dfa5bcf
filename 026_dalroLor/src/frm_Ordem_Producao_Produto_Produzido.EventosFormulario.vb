''' <summary>
''' The form events of the produced items of a production order, as the twin screens (the
''' consumption of the order and the produced items of the third-party order) have them: Shown sets
''' the screen up and loads the order's items, the keys run the record routines, closing asks to
''' save.
''' </summary>
Partial Public Class frm_Ordem_Producao_Produto_Produzido

    ''' <summary>
    ''' Tab order runs across each row first. A failure is reported and does not stop the load.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Produto_Produzido_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim TabOrderManager As New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            TabOrderManager.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Producao_Produto_Produzido_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' TbPermissoes is filled here first. FormClosing later reads its X_ALTERAR field.
            Call Get_Permissao_Usuario(Me.TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Empresa()
            Call Carrega_Configuracoes_Filial()
            Call Carrega_Configuracoes_Usuario()

            Call Cria_TxtFoco(Me)

            ' Both recordsets are bound to the shared connection with client-side cursors before
            ' Novo and the Carrega_* loads below use them.
            Me.TbOrdemProducao_Produto.ActiveConnection = ConexaoBd.CnBanco
            Me.TbOrdemProducao_Produto.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Me.TbOrdemProducao_Total.ActiveConnection = ConexaoBd.CnBanco
            Me.TbOrdemProducao_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim Dt_Configuracoes As DataSet = Get_Configuracoes_Padrao_Sistema()
            ' The flags are set only when the settings query returns a row; otherwise they keep
            ' their prior values. The text of each column is converted to Boolean.
            If Dt_Configuracoes.Tables.Count > 0 AndAlso Dt_Configuracoes.Tables(0).Rows.Count > 0 Then
                Me.X_Lote_Consumo_Igual_Lote_Produzido = CType(Dt_Configuracoes.Tables(0).Rows(0).Item("X_GERAR_LOTE_CONSUMO_IGUAL_LOTE_PRODUZIDO_ORDEM_PRODUCAO").ToString, Boolean)
                Me.X_Pesquisa_Cod_Identificacao_Vinculado = CType(Dt_Configuracoes.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString, Boolean)
            End If

            ' Novo(0) clears the entry fields first. Then the order header, the item grid and the
            ' totals are loaded in that order.
            Call Novo(0)
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            Call Carrega_Totais_Itens()

            Me.WindowState = FormWindowState.Maximized

            ' When opened from the search with a code picked, that record is located. Otherwise a
            ' finished order (status 2) locates item 1.
            If Variaveis.frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Call Localizar()
            ElseIf frm_Ordem_Producao.ed_Status.Text = 2 Then
                ' A finished order opens on its first item, read-only.
                Codigo_Pesquisado = 1
                Call Localizar()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Producao_Produto_Produzido_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' State 1 is ADODB's open state. Only open recordsets are closed, then every reference
            ' is released before Libera_Form.
            If TbOrdemProducao_Produto.State = 1 Then TbOrdemProducao_Produto.Close()
            TbOrdemProducao_Produto = Nothing

            If TbOrdemProducao_Total.State = 1 Then TbOrdemProducao_Total.Close()
            TbOrdemProducao_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Producao_Produto_Produzido_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Users without change permission close with no prompt and no error-provider check.
            If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                ' The unsaved prompt appears only while btn_Editar is disabled.
                If Not btn_Editar.Enabled Then
                    ' DefaultButton3 makes Cancel the default answer.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' After saving, the error-provider check below can still keep the form
                            ' open.
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' No discards the edit and clears the error marks. The form is
                            ' disposed here only when the MDI parent is closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If

                ' Closing is cancelled when Verifica_ErrorProvider returns True, after either Yes
                ' or No.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Producao_Produto_Produzido_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Shift combinations are ignored, so none of the shortcuts below fire with Shift held.
            If e.Shift Then Exit Sub
            Select Case e.KeyCode
                Case Cd_Novo
                    e.Handled = False
                    ' Focus is moved only when txt_Produto is enabled, and before Novo resets the
                    ' screen.
                    If txt_Produto.Enabled Then txt_Produto.Focus()
                    Call Novo(0)
                Case Cd_Salvar
                    e.Handled = False
                    Call Gravar(0)
                Case Cd_Imprimir
                    e.Handled = False
                    Call Relatorio()
                Case Cd_Editar
                    e.Handled = False
                    Call Alterar()
                Case Cd_Excluir
                    e.Handled = False
                    Call Excluir()
                Case Cd_Cancelar
                    e.Handled = False
                    If txt_Produto.Enabled Then txt_Produto.Focus()
                    Call Cancelar()
                Case Cd_InfoTab
                    e.Handled = False
                    ' The table and its view are both passed for the information display.
                    Call Informacao_Tabelas(Me, "TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO")
                Case Cd_Sair
                    e.Handled = False
                    Me.Close()
            End Select
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Producao_Produto_Produzido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Every key press goes through Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
