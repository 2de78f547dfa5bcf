' Searches a product catalog by EAN using the text typed in frm_Materiais.txt_Material, shows the
' matches in a grid, and sends the chosen barcode back to frm_Materiais. When the form is shown,
' CarregarFormulario sets up icons and the grid and then runs Pesquisar. A double-click, Enter or
' the multi-select button calls Selecionar, which fills the barcode, starts the detail lookup on
' frm_Materiais and closes the dialog. It shares caller tracking with other forms through
' Variaveis.frm_Nome and Variaveis.frm_Chamou, which are cleared on close.
Imports Mivorio
Imports Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros

Public Class frmPesquisaMaterialGs1

#Region "Eventos do Formulario"

  Private Sub frmPesquisaMaterialGs1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    ' Clearing both names stops the next form that is opened from seeing this dialog as its
    ' caller.
    Variaveis.frm_Nome = String.Empty
    Variaveis.frm_Chamou = String.Empty
  End Sub

  Private Sub frmPesquisaMaterialGs1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
  End Sub

  Private Sub frmPesquisaMaterialGs1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
    If e.KeyChar = Convert.ToChar(Keys.Escape) Then Close()
  End Sub

  Private Sub frmPesquisaMaterialGs1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    CarregarFormulario()
  End Sub

  Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
    Close()
  End Sub

  Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
    Selecionar()
  End Sub

  Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
    Selecionar()
  End Sub

  Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
    If e.KeyCode = Keys.Enter Then Selecionar()
  End Sub

#End Region

#Region "Procedimentos do Formulario"

  Private Sub CarregarFormulario()
    Try
      CarregarIconeBotoes()

      'Aplica as configuracoes gerais do formulario
      Call Procedures.Dicas_BarraMenu(Me, Nav_Bar)
      Call Procedures.Carrega_Configuracoes_Formulario(Me)

      'Realiza as configuracoes do grid
      ConfigurarGrid()

      'Verificando quem chamou o formulario
      If String.IsNullOrEmpty(Variaveis.frm_Chamou) Then
        ' When no caller was recorded, the current form name is stored as the caller.
        Variaveis.frm_Chamou = Variaveis.frm_Nome
      End If

      'Carregue a pesquisa
      Pesquisar()

    Catch ex As Exception
      Procedures.Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
    End Try
  End Sub

  Private Sub ConfigurarGrid()
    ' Only the designer-defined columns are shown, and Selecionar relies on one of them being
    ' named CodigoBarra.
    dgv_Pesquisa.AutoGenerateColumns = False
  End Sub

  Private Sub CarregarIconeBotoes()
    Nav_Bar.ImageList = frm_Principal.img_Menus
    ' Icons are taken by index from the main form's shared image list, so reordering that list
    ' changes these buttons.
    btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
    btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
    btn_Sair.Image = frm_Principal.img_Menus.Images(9)
  End Sub

  Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
    If Shift = False Then
      Select Case KeyCode
        Case Variaveis.Cd_Sair : Close() 'Escape
      End Select
    End If
  End Sub

  Private Sub Pesquisar()
    Try
      Dim Criterios = frm_Materiais.txt_Material.Text
      ' With empty criteria the grid is left as it is and no message is shown.
      If String.IsNullOrEmpty(Criterios) Then Return

      Procedures.Loading_Inicia(False)

      'Executando a requisicao
      Dim retorno = CatalogoProdutoEan.CatalogoProdutoEan(Of DadosCatalogoProdutoEan).ExecutarRequisicao(Nothing, Criterios)
      ' If the response or its results are null, materiais is Nothing and the no-records branch
      ' runs.
      Dim materiais = retorno?.Results?.Registros

      If materiais IsNot Nothing Then
        dgv_Pesquisa.DataSource = materiais
        dgv_Pesquisa.Focus()
      Else
        dgv_Pesquisa.DataSource = Nothing
        MsgBox($"Nenhum Registro Localizado.{vbNewLine}Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
      End If

    Catch ex As Exception
      Procedures.Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)

    Finally
      ' This runs on every exit from the Try, including the early return for empty criteria and
      ' after an error.
      Procedures.Loading_Fim(False)
    End Try
  End Sub

  Private Sub Selecionar()
    Try
      ' With an empty grid nothing happens and the dialog stays open.
      If dgv_Pesquisa.RowCount <= 0 Then Return

      Dim codigoBarras = dgv_Pesquisa.CurrentRow.Cells("CodigoBarra").Value
      frm_Materiais.txt_CodBarras.Text = CStr(codigoBarras)
      ' A null barcode cell leaves the text empty, so the detail lookup is skipped.
      If Not String.IsNullOrEmpty(frm_Materiais.txt_CodBarras.Text) Then
        Call frm_Materiais.btnBuscarDetalhesByCodigoBarra.PerformClick()
      End If
      ' SendKeys.Send queues the keystroke without waiting for it to be processed, and the form
      ' closes right after.
      SendKeys.Send("{TAB}")
      Close()

    Catch ex As Exception
      Procedures.Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
    End Try
  End Sub

#End Region

End Class
