' Maintains the item list of one purchase request, read through ADODB on CnBanco and the request
' code in ed_Solicitacao. On Shown the form sets tab order, permissions and the two shared
' recordsets on CnBanco, then runs Novo, the header load and Carrega_Totais_Itens, which counts
' the items, rebinds the grid and formats the numeric fields. Toolbar buttons send their shortcut
' key through SendKeys, so every button action is run by the form's KeyDown handler. FormClosing
' asks about unsaved edits, and FormClosed closes the shared recordsets and releases the form.
#Region " Imports "

Imports ADODB
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio.Materiais

#End Region

Partial Public Class frm_Compras_Solicitacao_Itens
  Inherits System.Windows.Forms.Form

#Region " Funções "

  ''' <summary>
  ''' Counts the request's items into ed_TotalQuantidade, then reloads the grid and reformats the
  ''' fields. The count recordset is kept between calls, so later calls only re-run it.
  ''' </summary>
  Private Sub Carrega_Totais_Itens()

    Try

      'Status da Barra de Título 
      st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
      Application.DoEvents()

      'Total dos Itens 
      Dim vSql As String = ""

      ' An empty Source means the count recordset has not been opened yet. After the first open,
      ' this block is skipped and only the Requery below runs.
      If TbSolicitacao_Total.Source = "" Then

        With TbSolicitacao_Total
          If .State = 1 Then .Close()
        End With
        ' COUNT(*) returns 0 rather than NULL when nothing matches, so a request with no items
        ' shows 0. If ed_Solicitacao is not numeric, CLng throws and the Catch reports it through
        ' Trata_Erros.
        vSql = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE FROM DBO.TBL_COMPRAS_SOLICITACAO_ITENS WHERE (CD_SOLICITACAO = " & CLng(ed_Solicitacao.Text) & ")"
        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbSolicitacao_Total, vSql)
        vSql = String.Empty

      End If

      With TbSolicitacao_Total
        ' Requery is needed because the recordset stays open across calls; without it, items added
        ' or deleted since the last call would not change the count.
        .Requery()
        ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
      End With

      'Carrega Itens 
      Call Carrega_Grid_Itens()

      'Formata Campos 
      Call Formata_Campos()

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try

  End Sub

  ''' <summary>
  ''' Puts numeric defaults in empty or non-numeric boxes, then applies the "Standard" format:
  ''' thousands separators and two decimals in the current culture. For example, an empty quantity
  ''' becomes 1 and then "1.00", and 1234.5 becomes "1,234.50" (or "1.234,50" under pt-BR).
  ''' </summary>
  Private Sub Formata_Campos()

    Try

      'Status da Barra de Título 
      st_Status.Text = "Aguarde... Formatando Campos."
      Application.DoEvents()

      'Verifica se os Campos Estão Vazios 
      If Not IsNumeric(txt_NrQuantidade.Text) Then txt_NrQuantidade.Text = 1
      ' Any sent, sold or total box that is not numeric falls back to 0, while the requested
      ' quantity above falls back to 1.
      If Not IsNumeric(txt_NrQuantidade_Enviada.Text) Then txt_NrQuantidade_Enviada.Text = 0
      If Not IsNumeric(txt_NrQuantidade_Vendida.Text) Then txt_NrQuantidade_Vendida.Text = 0
      If Not IsNumeric(ed_TotalQuantidade.Text) Then ed_TotalQuantidade.Text = 0
      If Not IsNumeric(ed_TotalVl_Produtos.Text) Then ed_TotalVl_Produtos.Text = 0

      'Formata Campos 
      txt_NrQuantidade.Text = Format(txt_NrQuantidade.Text, "Standard")
      txt_NrQuantidade_Enviada.Text = Format(txt_NrQuantidade_Enviada.Text, "Standard")
      txt_NrQuantidade_Vendida.Text = Format(txt_NrQuantidade_Vendida.Text, "Standard")
      ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
      ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")

      'Status da Barra de Título 
      st_Status.Text = "Pronto."

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try

  End Sub

  ''' <summary>
  ''' Each call builds a new DataSet from the SEL_COMPRAS_SOLICITACAO_ITENS view, ordered by
  ''' CD_ITEM, and binds it to the grid through a new BindingSource. It then restores the selected
  ''' row from Linha_Atual and the scroll position from iTopRow.
  ''' </summary>
  Private Sub Carrega_Grid_Itens()

    Try

      Dim TbGrid As New DataSet
      Dim SourceGrid As New BindingSource
      Dim vSql As String = "SELECT * FROM DBO.SEL_COMPRAS_SOLICITACAO_ITENS WHERE (CD_SOLICITACAO = " & CLng(ed_Solicitacao.Text) & ") ORDER BY CD_ITEM"

      st_Status.Text = "Aguarde... Pesquisando Itens."
      Application.DoEvents()

      Call Loading_Inicia(False)
      ' The table name passed here is the same one read back from TbGrid.Tables below; the two
      ' must match.
      Call Set_Data_Pesquisa(vSql, TbGrid, "SEL_COMPRAS_SOLICITACAO_ITENS", 0)

      'Grade de Pesquisas 
      SourceGrid.DataSource = TbGrid
      SourceGrid.DataMember = TbGrid.Tables("SEL_COMPRAS_SOLICITACAO_ITENS").TableName
      dgv_Detalhamento.DataSource = SourceGrid

      If dgv_Detalhamento.RowCount = 0 Then

        st_Status.Text = "Nenhum Registro Localizado."

      Else

        ' Linha_Atual and iTopRow must be valid indices of the reloaded grid. An index past the
        ' last row throws, and the Catch then skips Loading_Fim and the final status text.
        If Linha_Atual >= 0 Then

          ' Clears the grid's default selection of the first row, so only the restored row ends up
          ' selected.
          dgv_Detalhamento.Rows(0).Selected = False
          dgv_Detalhamento.Rows(Linha_Atual).Selected = True
          dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
          dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow

        End If

      End If

      Call Loading_Fim(False)

      vSql = String.Empty

      st_Status.Text = "Pronto."

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try

  End Sub

  ''' <summary>
  ''' Renumbers CD_ITEM to 1..n in the current CD_ITEM order for the request. For example, items 1,
  ''' 3, 4 become 1, 2, 3. Each new number is at most the old one, and the rows before it already
  ''' hold 1..vCount-1, so an UPDATE never collides with another row.
  ''' </summary>
  Private Sub Atualiza_Item()

    Dim TbItem As New ADODB.Recordset

    Try

      Dim vSql As String

      With TbItem
        .ActiveConnection = CnBanco
        ' CursorLocation 3 is adUseClient, so rows are read into a client-side copy and
        ' RecordCount is available. The UPDATEs below therefore do not change the rows the loop is
        ' reading.
        .CursorLocation = 3
      End With

      vSql = "SELECT * FROM DBO.TBL_COMPRAS_SOLICITACAO_ITENS WHERE (CD_SOLICITACAO = " & CLng(ed_Solicitacao.Text) & ") ORDER BY CD_ITEM"
      Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItem, vSql)
      vSql = String.Empty

      ' With no rows, nothing is updated and the recordset is just closed.
      If TbItem.RecordCount > 0 Then

        Dim vCount As Integer = 1

        TbItem.MoveFirst()

        Do Until TbItem.EOF

          ' Each row is updated through its own Execute call, with no transaction around the loop.
          ' Rows renumbered before a failure stay renumbered.
          CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_SOLICITACAO_ITENS SET CD_ITEM = " & vCount & " WHERE (CD_SOLICITACAO = " & CLng(ed_Solicitacao.Text) & ") AND (CD_ITEM = " & TbItem.Fields("CD_ITEM").Value & ")")

          vCount += 1

          'Próximo 
          TbItem.MoveNext()
        Loop

      End If

      TbItem.Close()
      TbItem = Nothing
      TbItem = Nothing

    Catch ex As Exception

      ' On failure the recordset is released through Fechar_Recordset, because the Close in the
      ' Try block may not have been reached.
      Call Fechar_Recordset(TbItem)
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try

  End Sub

  ''' <summary>
  ''' Header alignment looks up columns by name, so each name must exist in the bound grid. A
  ''' missing column throws, skipping the remaining lines, including the AutoGenerateColumns
  ''' setting.
  ''' </summary>
  Private Sub Alinha_Header()

    Try

      'Alinhamento Cabeçalho 
      dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
      dgv_Detalhamento.Columns("DT_ENVIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
      dgv_Detalhamento.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
      dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
      dgv_Detalhamento.Columns("NR_QUANTIDADE_VENDIDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
      dgv_Detalhamento.Columns("NR_QUANTIDADE_ENVIADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
      dgv_Detalhamento.AutoGenerateColumns = False

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try

  End Sub

#End Region

#Region " Inicialização "

  ''' <summary>
  ''' State 1 is adStateOpen. Each shared recordset is closed only if it is open, so closing the
  ''' form before Shown finished does not raise here.
  ''' </summary>
  Private Sub frm_Compras_Solicitacao_Itens_FormClosed(ByVal sender As Object, _
                                                       ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    Try

      With TbSolicitacaoItens
        If .State = 1 Then .Close()
      End With
      TbSolicitacaoItens = Nothing

      With TbSolicitacao_Total
        If .State = 1 Then .Close()
      End With
      TbSolicitacao_Total = Nothing

      With TbPermissoes
        If .State = 1 Then .Close()
      End With
      TbPermissoes = Nothing

      'Libera Formulário da Memória
      Call Libera_Form(Me)

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try

  End Sub

  ''' <summary>
  ''' Each shortcut acts only when Shift is not pressed, so Shift plus the same key does nothing
  ''' here. The toolbar buttons reach these branches by sending the same keys.
  ''' </summary>
  Private Sub frm_Compras_Solicitacao_Itens_KeyDown(ByVal sender As Object,
                                                    ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    Try

      'Função para Teclas de Atalho 
      If e.KeyCode = Cd_Novo And e.Shift = 0 Then

        e.Handled = False
        ' Moves focus to the product box first, when it is enabled, so Novo and Cancelar leave the
        ' cursor on the first input.
        If txt_Produto.Enabled = True Then txt_Produto.Focus()
        Call Novo(0)

      ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then

        e.Handled = False
        Call Gravar(0)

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
        If txt_Produto.Enabled = True Then txt_Produto.Focus()
        Call Cancelar()

      ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then

        e.Handled = False
        ' Passes both the table and the view this form reads, for the table-information screen.
        Call Informacao_Tabelas(Me, "TBL_COMPRAS_SOLICITACAO_ITENS", "SEL_COMPRAS_SOLICITACAO_ITENS")

      ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then

        e.Handled = False
        Call Close()

      End If

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try

  End Sub

  Private Sub frm_Compras_Solicitacao_Itens_KeyPress(ByVal sender As Object,
                                                     ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

    Try

      'Coloca Auto Tab nos KeyPress 
      Call Enter_Tab(Me, e)

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try

  End Sub

  ''' <summary>
  ''' The order of calls matters. Permissions must be loaded before FormClosing reads TbPermissoes,
  ''' and both recordsets must have CnBanco before Novo and Carrega_Totais_Itens use them.
  ''' </summary>
  Private Sub frm_Compras_Solicitacao_Itens_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    ' AcrossFirst makes the tab order run across a row of controls before moving down.
    Dim oTabOrderManager As New nMivorio.TabOrder.TabOrderManager(Me)

    Try

      Dim tabScheme As nMivorio.TabOrder.TabOrderManager.TabScheme = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst

      oTabOrderManager.SetTabOrder(tabScheme)

      'Inicializações 
      Call Get_Permissao_Usuario(TbPermissoes, Me)
      Call Dicas_BarraMenu(Me, bar_Menu)
      Call Alinha_Header()
      Call Carrega_Imagens()

      'Verifica as Configurações 
      Call Carrega_Configuracoes_Formulario(Me)

      'Inicializações para Reconhecer o Enter 
      Call Cria_TxtFoco(Me)

      'Cria cnBanco 
      With TbSolicitacaoItens
        ' CursorLocation 3 (adUseClient) matches the item recordset used in Atualiza_Item.
        .ActiveConnection = CnBanco
        .CursorLocation = 3
      End With

      With TbSolicitacao_Total
        .ActiveConnection = CnBanco
        .CursorLocation = 3
      End With

      'Inicializa Formulário 
      Call Novo(0)
      Call Carrega_Dados_Cabecalho()
      Call Carrega_Totais_Itens()

      Call BuscarAliquotaImpostos()

      Me.WindowState = FormWindowState.Maximized

      ' When the form was opened from a register screen with a code selected, that record is
      ' located. Otherwise, when the parent request's status is 2, Codigo_Pesquisado is set to 1
      ' so Localizar shows item 1.
      If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then

        Call Localizar()

      ElseIf frm_Compras_Solicitacao.ed_Status.Text = 2 Then

        'Verifica o Status do Pedido para Exibir os Returnos de Venda 
        Codigo_Pesquisado = 1
        Call Localizar()

      End If

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try

  End Sub

  ''' <summary>
  ''' Load runs before Shown, so materialRepositorio exists before any handler that runs after the
  ''' form is displayed.
  ''' </summary>
  Private Sub frm_Compras_Solicitacao_Itens_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Try
      materialRepositorio = New Mivorio.Empresarial.Repositorio.Materiais.MaterialRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub frm_Compras_Solicitacao_Itens_FormClosing(ByVal sender As Object,
                                                        ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    Try

      ' The unsaved-changes check and the ErrorProvider check run only for users with X_Alterar
      ' permission.
      If TbPermissoes.Fields("X_Alterar").Value = True Then

        'Verfica se existe alguma modificação nos dados 
        If btn_Editar.Enabled = False Then

          ' DefaultButton3 makes Cancel the default answer, so pressing Enter keeps the form open.
          Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

            Case MsgBoxResult.Cancel
              e.Cancel = True
              Exit Sub

            Case MsgBoxResult.Yes
              Call Gravar(0)

            Case MsgBoxResult.No

              'Limpa o ErrorProvider 
              frm_Principal.ErrorProvider.Clear()

              ' When the MDI parent is closing, the form is disposed directly after the user
              ' declines to save.
              If e.CloseReason = CloseReason.MdiFormClosing Then Dispose()

          End Select

        End If

        'Verifica os ErrorsProvider 
        e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

      End If

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try

  End Sub

#End Region

#Region " Eventos dos Botões "

  Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
    Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
  End Sub

  Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
    Call SemFocus(Me, txt_Produto, 1)
  End Sub

  Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
    e.KeyChar = Letras(e.KeyChar, True)
  End Sub

  Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
    Try
      If e.KeyCode = Cd_Campo_Pesq Then Call btn_Produto_Click(sender, e)
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' An empty code only shows the error icon and does not set e.Cancel, so focus can still leave
  ''' the box.
  ''' </summary>
  Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating

    Dim TbProduto As Recordset

    Try

      'Verifica se o Campo está Vazio 
      If txt_Produto.Text.Trim.Equals("") Then
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
      Else

        ' When the text equals txt_DescCampo, the handler exits before the lookup and before
        ' BuscarAliquotaIcms runs.
        If txt_Produto.Text = txt_DescCampo Then Exit Sub

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
        Application.DoEvents()
        ' Keeps active materials that either have no branch list or list Codigo_Filial. The list
        ' is wrapped in semicolons and its spaces removed, so "1; 3" becomes ";1;3;". That matches
        ' "%;3;%" for branch 3 but not "%;13;%" for branch 13. Single quotes in the branch code
        ' are doubled.
        Dim vSql As String = $"SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA FROM DBO.SEL_MATERIAIS WHERE (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;{CStr(Codigo_Filial).Replace("'", "''")};%')"

        Try
          ' When no product matches, ObterProduto raises ProdutoNaoRetornadoException. The message
          ' goes on the error icon, e.Cancel keeps focus in the box, and non-numeric text is
          ' cleared. TbProduto then stays Nothing, so the fill block below is skipped.
          TbProduto = ObterProduto(vSql, txt_Produto.Text, True, False)
        Catch ex As ProdutoNaoRetornadoException
          Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, ex.Message, ErrorIconAlignment.MiddleLeft)
          e.Cancel = True
          If Not IsNumeric(txt_Produto.Text) Then txt_Produto.Text = ""
        End Try

        If Not IsNothing(TbProduto) Then

          With TbProduto

            lbl_Produto.Text = .Fields("DS_MATERIAL").Value
            lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value
            ' The typed text is replaced by the code returned from the database, and
            ' X_Unidade_Inteira is recomputed from that code.
            txt_Produto.Text = .Fields("CD_MATERIAL").Value
            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

            .Close()
            TbProduto = Nothing
            TbProduto = Nothing

          End With

        End If

        ' Runs after any non-empty code that does not match txt_DescCampo, including a code that
        ' found no product.
        BuscarAliquotaIcms()

      End If

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' frm_Nome is set to this form's name before the search opens; Shown also reads frm_Nome. After
  ''' the search returns, X_Unidade_Inteira is recomputed from whatever txt_Produto then holds.
  ''' </summary>
  Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click

    Try

      frm_Nome = Me.Name
      Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
      X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub


  Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

    Try

      ' The button sends the Cd_Novo key instead of calling Novo itself, so the click and the
      ' shortcut run the same KeyDown branch. The other toolbar buttons below follow the same
      ' pattern with their own keys.
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try

  End Sub

  Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

    Try

      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try

  End Sub


  Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

    Try

      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try

  End Sub


  Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

    Try

      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try

  End Sub


  Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

    Try

      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try

  End Sub

  Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

    Try

      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try

  End Sub

  Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

    Try

      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try

  End Sub

  Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

    Try

      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try

  End Sub

  Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus
    ' The text passed to ComFocus is the hint shown while the quantity box has focus.
    Call ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade Solicitada.", 0)
  End Sub

  Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus
    Call SemFocus(Me, txt_NrQuantidade, 1)
  End Sub

#End Region

End Class
