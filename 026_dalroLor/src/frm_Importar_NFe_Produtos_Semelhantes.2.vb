' Runs the load, show and close lifecycle of a form that shows rows in dgv_NFe beside rows in
' dgv_Produtos. Load sets up repositories, stock status icons and saved grid column records, and
' switches the temporary table and key field names when isNfce is set. Shown then reads a system
' default flag, loads the grid and, when ativaServico is set, relabels the screen and its combo
' boxes for services. Closing offers to save pending changes and keeps the form open on cancel or
' on a failed save. Each handler catches its own exceptions and passes them to
' Procedures.Trata_Erros with the method name.
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.Enumeracoes
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Models.Enumeradores
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Importar_NFe_Produtos_Semelhantes
    Inherits Form

    Public Property ChavesNFeSelecionadas As List(Of String)

    ''' <summary>
    ''' All steps share one Try, so an exception in any step, such as a missing embedded image,
    ''' skips every later step, including the grid records and the table name switch.
    ''' </summary>
    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ConfigurarCabecalho()

            CarregarImagens()

            Procedures.Dicas_BarraMenu(Me, Me.navBar)

            'Carrega as configurações de layout para o formulário em execução
            Procedures.Carrega_Configuracoes_Formulario(Me)


            _materialRepositorio = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

            ' Resolves the context from the Ninject kernel through its generic Get.
            _bancoContexto = IoC.Kernel.Get(Of BancoContexto)()

            imgEstoqueGreen = New Bitmap(Funcoes.GetEmbeddedResourceStream("dalroLor.green.png"))
            imgEstoqueYellow = New Bitmap(Funcoes.GetEmbeddedResourceStream("dalroLor.yellow.png"))
            imgEstoqueRed = New Bitmap(Funcoes.GetEmbeddedResourceStream("dalroLor.red.png"))

            CriarConfiguracoesGrids()

            HabilitarDesabilitarCamposGrid()

            ' Only overrides the table and key field names when isNfce is True; otherwise they
            ' keep the values they already held.
            If isNfce Then
                TabelaTemporariaCabecalho = "TMP_NFCE_IMPORTAR"
                TabelaTemporariaItens = "TMP_NFCE_IMPORTAR_ITENS"
                NomeCampoChave = "NR_CHAVE_NFCE"
            End If

            ' cmb_Campos must hold at least one item, otherwise this throws
            ' ArgumentOutOfRangeException and the catch below reports it.
            cmb_Campos.SelectedIndex = 0

            ' DoubleBuffered is a protected Control property, so it is set through reflection to
            ' reduce flicker when the grid repaints.
            GetType(DataGridView).InvokeMember("DoubleBuffered", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.SetProperty, Nothing, dgv_NFe, {True})

        Catch Ex As Exception
            Procedures.Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The saved records are fetched once before both loops, and matching compares header text
    ''' only, whatever grid the record belongs to. Hidden columns never get a record.
    ''' </summary>
    Private Sub CriarConfiguracoesGrids()
        Dim configuracoesPesquisas = _notaCompraRepositorio.ObterConfiguracoesPesquisa("DS_FORM_PESQUISA = 'frm_Importar_NFe_Produtos_Semelhantes'")

        For Each clc As DataGridViewColumn In dgv_NFe.Columns
            If (configuracoesPesquisas.FirstOrDefault(Function(cfg) cfg.ColunaCabecalho.Equals(clc.HeaderText)) Is Nothing) Then
                If (clc.Visible) Then
                    ' Colunas receives the total column count, hidden columns included: in a
                    ' 12-column grid, a missing column at index 3 is stored with Colunas 12 and
                    ' IndiceColuna 3.
                    Dim configuracaoColuna = PopularConfiguracoesGrid(clc.HeaderText, clc.DataPropertyName, clc.Name, dgv_NFe.Columns.Count, clc.Index, "dgv_NFe")
                    _notaCompraRepositorio.CadastrarEntidade(configuracaoColuna)
                End If
            End If
        Next
        For Each cle As DataGridViewColumn In dgv_Produtos.Columns
            If (configuracoesPesquisas.FirstOrDefault(Function(cfg) cfg.ColunaCabecalho.Equals(cle.HeaderText)) Is Nothing) Then
                If (cle.Visible) Then
                    Dim configuracaoColuna = PopularConfiguracoesGrid(cle.HeaderText, cle.DataPropertyName, cle.Name, dgv_Produtos.Columns.Count, cle.Index, "dgv_Produtos")
                    _notaCompraRepositorio.CadastrarEntidade(configuracaoColuna)
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Builds a record for the current user with width 0 and Visivel True; CInt throws if the user
    ''' code cannot be converted.
    ''' </summary>
    Private Function PopularConfiguracoesGrid(colunaCabecalho As String,
                                              colunaPropriedadeDados As String,
                                              descricaoColuna As String,
                                              colunas As Integer,
                                              indice As Integer,
                                              nomeGrid As String) As Mivorio.Empresarial.Entities.Faturamento.NotaCompra.ConfiguracaoPesquisa
        Return New Mivorio.Empresarial.Entities.Faturamento.NotaCompra.ConfiguracaoPesquisa() With {
                .CodigoUsuario = CInt(Variaveis.Codigo_Usuario),
                .ColunaCabecalho = colunaCabecalho,
                .ColunaPropriedadeDados = colunaPropriedadeDados,
                .DescricaoColuna = descricaoColuna,
                .Colunas = colunas,
                .FormPesquisa = "frm_Importar_NFe_Produtos_Semelhantes",
                .IndiceColuna = indice,
                .LarguraColuna = 0,
                .NomeGrid = nomeGrid,
                .Visivel = True
            }

    End Function

    ''' <summary>
    ''' Runs after Load, so grid records and table names are already set when CarregarGrid runs.
    ''' </summary>
    Private Sub OnFormShown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' This empty DataSet is replaced at once by the returned one.
            Dim ds As New DataSet

            ds = Funcoes.Get_Configuracoes_Padrao_Sistema()

            ' With no table or no row, isPesquisaCodIdentificacaoVinculado keeps its earlier
            ' value; CBool throws on text other than a boolean form.
            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Rows.Count > 0 Then
                    isPesquisaCodIdentificacaoVinculado = CBool(ds.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString())
                End If
            End If

            CarregarGrid()

            CustomizaVisualParaServico()
        Catch ex As Exception
            Procedures.Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Columns are looked up by Name, so a renamed column makes the indexer return Nothing and the
    ''' catch reports the failure.
    ''' </summary>
    Private Sub CustomizaVisualParaServico()
        Try

            If (Not ativaServico) Then Exit Sub
            Me.Text = Me.Text.Replace("Produtos", "Serviços")
            dgv_NFe.Columns("DS_MATERIAL_NFE").HeaderText = "Serviço"
            dgv_NFe.Columns("CD_BARRAS").Visible = False
            dgv_NFe.Columns("CD_NCM_NFE").Visible = False

            Me.Label2.Text = Me.Label2.Text.Replace("Produto", "Serviço")
            dgv_Produtos.Columns("DS_MATERIAL").HeaderText = "Serviço"

            Me.Label1.Text = Me.Label1.Text.Replace("Produtos", "Serviços").Replace("XML NF-e", "Txt")
            Me.Label3.Text = Me.Label3.Text.Replace("Produto", "Serviço")

            ' The title has already had "Produtos" replaced, so it ends with both the service
            ' wording and "NFSe".
            Me.Text = Me.Text.Replace("NF-e", "NFSe")

            AjustaValorComboBox(cmb_Campos)
            AjustaValorComboBox(cmbCampoXml)

        Catch ex As Exception
            Procedures.Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Drops entries containing BARRAS, INTELIGENTE or NCM and renames the rest, so "DS_MATERIAL"
    ''' becomes "DS_SERVIÇO". Items are cleared before binding because the item list cannot be
    ''' changed once DataSource is set.
    ''' </summary>
    Private Sub AjustaValorComboBox(comboBox As ComboBox)
        Try
            Dim lista = New List(Of String)
            For Each itm In comboBox.Items

                If Not (itm.ToString().Contains("BARRAS") OrElse itm.ToString.Contains("INTELIGENTE") OrElse
                    itm.ToString.Contains("NCM")) Then
                    lista.Add(itm.ToString().Replace("MATERIAL", "SERVIÇO"))
                End If
            Next
            comboBox.Items.Clear()
            comboBox.DataSource = lista

        Catch ex As Exception
            Procedures.Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prompts only when changes are pending and the grid has rows; No closes without saving, and
    ''' Cancel is the default button.
    ''' </summary>
    Private Sub OnFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If _alteracoesNaoSalvas Then
                If dgv_NFe.RowCount > 0 Then
                    Select Case MsgBox($"Alterações Não Salvas. {Chr(13)}Salvar Registro(s)?", vbYesNoCancel + vbQuestion + vbDefaultButton3, My.Application.Info.Title)

                        Case vbCancel
                            e.Cancel = True
                        Case vbYes
                            ' If saving fails, the error is reported and the form stays open,
                            ' since the failed save leaves _alteracoesNaoSalvas set.
                            e.Cancel = True
                            ' e.Cancel is already True, so an exception thrown by SalvarAlteracoes
                            ' still keeps the form open.
                            SalvarAlteracoes()
                            e.Cancel = _alteracoesNaoSalvas

                    End Select
                End If
            End If
        Catch Ex As Exception
            Procedures.Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub


End Class
