' Counter-order form logic that looks up the invoice linked to the current order, records order
' items (with an automatic lot-by-lot path), and manages the form's lifecycle and keyboard
' commands. Every toolbar button only sends its shortcut key, so clicks and shortcuts both run the
' same branch of the KeyDown handler. Showing the form first requires an order configuration row
' for the current company and branch. Closing the form releases the record lock, then closes and
' clears the shared recordsets and disposes the repository.
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

#Region " Declaração Recorsets "
#End Region

#Region " Declaração de Variaveis "

#End Region

#Region " Funções "

    ''' <summary>
    ''' Shows in lbl_Nota_Fiscal the number and issue date of the invoice linked to the order in
    ''' lbl_Cod, checking both the direct order column and the semicolon-separated list of imported
    ''' orders, and leaves the label blank when no row confirms the link.
    ''' </summary>
    Private Sub Get_Nota_Fiscal()
        Try

            ' lbl_Cod.Text is concatenated straight into the SQL below, so only a numeric code
            ' reaches the query text.
            If Not IsNumeric(lbl_Cod.Text) Then
                Return
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Nota Fiscal Vinculada."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Dim TbNota As New ADODB.Recordset : Dim Comando As String = ""

            With TbNota
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' LIKE '%12%' also selects rows whose list holds 112 or 120, so the loop below
                ' re-checks each list element for an exact match.
                Comando = "SELECT ISNULL(NR_DOCUMENTO, 0) AS NR_DOCUMENTO, DT_EMISSAO, CD_PEDIDO, CD_PEDIDOS_IMPORTADOS " &
                          "FROM DBO.TBL_NOTAS_FATURAMENTO " &
                          "WHERE (CD_PEDIDO = " & lbl_Cod.Text & ") " &
                          "OR (CD_PEDIDOS_IMPORTADOS LIKE '%" & lbl_Cod.Text & "%')"

                ' Open is retried for as long as Get_DeadLock returns True. The loop ends on a
                ' successful open or when Get_DeadLock returns False, and in that case the
                ' recordset is not open.
                Do
                    Try
                        .Open(Comando, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        Exit Do
                    Catch ex As Exception
                        If Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, ex.Message & vbNewLine & "Comando: " & Comando) = False Then Exit Do
                    End Try
                Loop : Comando = String.Empty

                ' Rows are examined in order until one of them sets the label. Rows matched only
                ' by substring leave it blank and the next row is checked.
                lbl_Nota_Fiscal.Text = ""
                Do While Not .EOF AndAlso lbl_Nota_Fiscal.Text = ""
                    ' For example, with code 12, the list "112;12;300" splits into three elements,
                    ' only "12" matches, and the label is set. The list "112;300" was selected by
                    ' LIKE but matches nothing, so the label stays blank and the next row is read.
                    ' The For loop keeps going after a match, and a later match writes the same
                    ' text again.
                    If Not IsDBNull(.Fields("CD_PEDIDOS_IMPORTADOS").Value) Then
                        Dim itensPedidos = Split(.Fields("CD_PEDIDOS_IMPORTADOS").Value, ";")

                        For i As Long = 0 To itensPedidos.Length - 1
                            If (IsNumeric(itensPedidos(i))) AndAlso (Trim(lbl_Cod.Text) = Trim(itensPedidos(i))) Then
                                lbl_Nota_Fiscal.Text = "Pedido Vinculado a Nota Fiscal : " & .Fields("NR_DOCUMENTO").Value & " Emitida em: " & .Fields("DT_EMISSAO").Value
                            End If
                        Next
                    ElseIf IsNumeric(.Fields("CD_PEDIDO").Value) Then
                        ' With no imported-order list, the row cannot have come through the LIKE
                        ' test, because a NULL LIKE comparison is not true. It was therefore
                        ' selected by CD_PEDIDO equal to the code, so a numeric CD_PEDIDO is
                        ' enough to link it.
                        lbl_Nota_Fiscal.Text = "Pedido Vinculado a Nota Fiscal : " & .Fields("NR_DOCUMENTO").Value & " Emitida em: " & .Fields("DT_EMISSAO").Value
                    Else
                        ' Leaving the label blank keeps the While condition true, so the next row
                        ' is examined.
                        lbl_Nota_Fiscal.Text = ""
                    End If
                    ' MoveNext runs even after a match. The loop condition then stops on the
                    ' filled label rather than on EOF.
                    .MoveNext()
                Loop

                .Close()
            End With : TbNota = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the invoice only through an exact CD_PEDIDO match and takes the first returned row.
    ''' RecordCount can be used because the cursor is client-side.
    ''' </summary>
    Private Sub Get_Nota_Fiscal_OLD()
        Try

            If Not IsNumeric(lbl_Cod.Text) Then
                Return
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Nota Fiscal Vinculada."
            Application.DoEvents()

            Dim TbNota As New ADODB.Recordset : Dim Comando As String = ""
            With TbNota
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Comando = "SELECT ISNULL(NR_DOCUMENTO, 0) AS NR_DOCUMENTO, DT_EMISSAO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_PEDIDO = " & lbl_Cod.Text
                Do
                    Try
                        .Open(Comando, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        Exit Do
                    Catch ex As Exception
                        If Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, ex.Message & vbNewLine & "Comando: " & Comando) = False Then Exit Do
                    End Try
                Loop : Comando = String.Empty
                ' When several invoices share the order code, only the first row's number and date
                ' are shown.
                If .RecordCount > 0 Then
                    lbl_Nota_Fiscal.Text = "Pedido Vinculado a Nota Fiscal : " & .Fields("NR_DOCUMENTO").Value & " Emitida em: " & .Fields("DT_EMISSAO").Value
                Else
                    lbl_Nota_Fiscal.Text = ""
                End If
                .Close()
            End With : TbNota = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses between saving one item and the automatic lot routine. TryParse leaves the code at 0
    ''' when the field is not an integer. The automatic path runs only when the product uses lot
    ''' control and the automatic lot search type is nonzero. The Boolean returned by
    ''' AutomatizaControleLotes is not used here.
    ''' </summary>
    Private Sub GravarItens()

        Dim codigoProduto As Integer
        Integer.TryParse(txt_Produto.Text, codigoProduto)
        If (_loteServico.UsaControleLote(codigoProduto) AndAlso _loteServico.ObterTipoBuscaLoteAutomatica() <> 0) Then
            AutomatizaControleLotes()
            Exit Sub
        End If

        Gravar_Itens(0)

    End Sub

    ''' <summary>
    ''' Validates the item fields, asks for confirmation when the quantity exceeds the lots on hand,
    ''' then saves one item per lot until the lot lookup reports no quantity. Returns False when
    ''' validation fails, when the user declines, or when a save does not complete. Returns True
    ''' after the loop ends normally.
    ''' </summary>
    Private Function AutomatizaControleLotes() As Boolean
        ' Each failed check only marks its field in the shared ErrorProvider. All marks are
        ' evaluated together by Verifica_ErrorProvider further down, so the user sees every
        ' invalid field at once.
        If Not IsNumeric(txt_Produto.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(txt_VlUnitario.Text) OrElse CDbl(txt_VlUnitario.Text) <= 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(txt_NrQuantidade.Text) OrElse CDbl(txt_NrQuantidade.Text) <= 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(txt_Vendedor.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        If txt_Motivo_VlUnitario.Visible = True Then
            If Trim(txt_Motivo_VlUnitario.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo do Valor Unitário Abaixo do Valor Mínimo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If
        ' ValidarCampoLote runs before the expiry test and may add its own mark on the lot field.
        Call ValidarCampoLote()
        If txt_Lote.Enabled = True And txt_Lote.Text <> "" Then
            If Verifica_Lote_Vencido(txt_Lote.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Lote Informado Está Vencido.", ErrorIconAlignment.MiddleLeft)
        End If
        ' If any field is marked, a single message is shown and focus moves to a marked field
        ' before the routine returns False.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        'Validação para verificar se a quantidade informada é superior à soma total dos lotes existentes
        If (VerificarExistenciaDataLote(txt_Produto.Text, txt_Lote.Text) <> "") Then
            ' For example, if 10 is typed and the lots add up to 7.5, the prompt reads "10.00 …
            ' 7.50 … 7.50". Answering No returns False. Answering Yes continues into the save
            ' loop.
            Dim qtdTotal = BuscarQuantidadeTotalDisponivelLote(txt_Produto.Text)
            If (qtdTotal < CType(txt_NrQuantidade.Text, Double)) Then
                ' vbDefaultButton2 makes No the default answer, so pressing Enter aborts the save.
                If MsgBox(String.Format("Quantidade informada {0} é superior a soma dos lotes {1}, deseja finalizar com {2}?", Format(CDbl(txt_NrQuantidade.Text), "0.00"), Format(CDbl(qtdTotal), "0.00"), Format(CDbl(qtdTotal), "0.00")), vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Return False
                End If
            End If
        End If

        frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação Automática dos Itens"
        Application.DoEvents()

        Dim codigoProduto As Integer
        ' Each pass re-reads the product code and saves the current fields as one item.
        ' RetornarCamposLote then refills the fields for the next pass. The loop repeats while the
        ' product still uses lot control and BuscarQuantidadeLote for the product and lot now in
        ' the fields is above zero.
        Do
            Integer.TryParse(txt_Produto.Text, codigoProduto)
            Call Gravar_Itens(0)
            'Verifica se foi possível gravar, se pressionou cancelar o ultimo não grava os novos
            If (Variaveis.X_Gravar_Produto_Lote AndAlso Not String.IsNullOrWhiteSpace(txt_Produto.Text)) Then
                RetornarCamposLote(produto)
            Else
                Return False
            End If
        Loop While _loteServico.UsaControleLote(codigoProduto) AndAlso BuscarQuantidadeLote(txt_Produto.Text, txt_Lote.Text) > 0

        Return True

    End Function

#End Region

#Region " Form "

    ''' <summary>
    ''' Saves the grid column layout if it has not been saved yet, then releases the shared
    ''' resources. Each recordset is closed only when its state is open, because calling Close on a
    ''' closed ADODB recordset raises an error.
    ''' </summary>
    Private Sub frm_Pedidos_Balcao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            If Not SalvouConfiguracaoColunasGrid Then
                SalvarConfiguracaoColunasGrid(Name, dgv_Detalhamento, False)
            End If

            ' The lock is released while TbOrcamentos is still open, because that recordset is
            ' passed to Set_Registro_Bloqueado and is closed and set to Nothing only afterwards.
            Call Set_Registro_Bloqueado(True, 0, TbOrcamentos, Me)
            If TbOrcamentos.State = ADODB.ObjectStateEnum.adStateOpen Then TbOrcamentos.Close()
            TbOrcamentos = Nothing
            If TbOrcamentosItens.State = ADODB.ObjectStateEnum.adStateOpen Then TbOrcamentosItens.Close()
            TbOrcamentosItens = Nothing
            If TbOrcamentos_Total.State = ADODB.ObjectStateEnum.adStateOpen Then TbOrcamentos_Total.Close()
            TbOrcamentos_Total = Nothing
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Repositorio.Dispose()

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central command dispatcher. Each branch acts only when its configured key is pressed without
    ''' Shift, and exits after handling, so one key press runs at most one command.
    ''' </summary>
    Private Sub frm_Pedidos_Balcao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Cliente.Enabled = True Then txt_Cliente.Focus()
                Exit Sub
            End If
            ' Saving is refused when Verifica_Minimo_Pedido fails.
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                If Not Verifica_Minimo_Pedido() Then Return
                Call Gravar(0)
                Exit Sub
            End If
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Before a new search, a user allowed to alter records whose current order exists
                ' in TBL_PEDIDOS is asked to save pending edits. Edit mode is detected by
                ' btn_Editar being disabled. Answering No clears the error marks so they do not
                ' block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_PEDIDOS", "CD_PEDIDO", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                If Not Verifica_Minimo_Pedido() Then Return
                                Call Gravar(0)
                            Else : frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' The search is abandoned while any field is still marked, for example after a
                ' save that failed validation.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqPedidos, "frm_Pedidos_Balcao", False, False)
                ' Both positions are reset before Localizar loads the chosen order, so no position
                ' from the previous order carries over.
                Me.iTopRow = 0
                Me.Linha_Atual = 0
                Call Localizar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio(1)
                Exit Sub
            End If
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Cliente.Enabled = True Then txt_Cliente.Focus()
                Call Cancelar()
                Exit Sub
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_PEDIDOS", "SEL_PEDIDOS")
                Exit Sub
            End If
            ' Closing the form raises FormClosed, which performs the cleanup above.
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Pedidos_Balcao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Novo.Click
        Try
            ' The key name from Busca_Descricao_Tecla is wrapped in braces, as SendKeys requires,
            ' so the click runs the same KeyDown branch as the shortcut.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set before the key is sent, so the search started from this button
            ' knows which form called it.
            Variaveis.frm_Chamou = Me.Name
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the across-first tab order and checks that an order configuration exists for the
    ''' current company and branch. If none exists, it warns and disposes the form. When the form
    ''' was opened from a cadastro with a searched code above zero, it loads that record and returns
    ''' early, which skips the focus and column steps at the end.
    ''' </summary>
    Private Sub frm_Pedidos_Balcao_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            Dim tabMgr As TabOrderManager = New TabOrderManager(Me)
            tabMgr.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            '-----------------------------------------------------------------------------
            ' Verifica Configuração dos Pedidos
            '-----------------------------------------------------------------------------
            If Busca_Count("TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial) <= 0 Then
                MsgBox("Configuração dos Pedidos não Configurado para a Filial Atual!" & vbNewLine & "Verifique as Configurações [Menu / Faturamento / Pedidos / Configurações].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Me.Dispose()
                Exit Sub
            End If

            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            If txt_Cliente.Enabled = True Then txt_Cliente.Focus()

            ' The per-row delete button column is hidden for users without delete permission.
            If Not TbPermissoes.Fields("X_EXCLUIR").Value Then
                dgv_Detalhamento.Columns("BTN_EXCLUIR_PRODUTO").Visible = False
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
