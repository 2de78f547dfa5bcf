' Event handlers of the import screen. It reads import declarations from DI XML files, or receives
' DUIMPs, into a declaration grid whose current row drives the additions and goods grids, and
' stores the ticked ones. The user first registers unknown products through Importar Produtos,
' sets supplier, ICMS rate and default lot and storeroom, may override lot and storeroom per goods
' row, and then presses Importar. Declarations, additions and goods live only in memory, bound as
' lists, until btnImportar_Click writes them through the view model. Search forms are opened after
' setting frm_Nome to this form's name, often with a suffix.
Imports System.ComponentModel
Imports System.Reflection
Imports calviFen.DeclaracaoImportacao.Entities

Partial Public Class DeclaracaoImportacaoImportarView

#Region "Formulário"

    Private Sub DeclaracaoImportacaoImportarView_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Applies the user's permissions to the form and the menu hints before the form is
            ' maximized.
            Get_Permissao_Usuario(recordSetPermissoes, Me)
            Dicas_BarraMenu(Me, barMenu)
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub DeclaracaoImportacaoImportarView_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        Try
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub DeclaracaoImportacaoImportarView_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub DeclaracaoImportacaoImportarView_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Key combinations with Shift are ignored, so only the bare shortcut keys act.
            If e.Shift Then Exit Sub
            ' Cd_InfoTab shows the table information for TBL_DECLARACAO_IMPORTACAO, and Cd_Sair
            ' closes the form.
            If e.KeyCode = Cd_InfoTab Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_DECLARACAO_IMPORTACAO", "SEL_DECLARACAO_IMPORTACAO")
            ElseIf e.KeyCode = Cd_Sair Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Barra de Menu"

    ''' <summary>Each of these sends its shortcut key, so the click goes through the form's KeyDown.</summary>
    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Try
            ' Sends the key Cd_InfoTab stands for, wrapped in braces as SendKeys expects, so that
            ' KeyDown does the work.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btnAjuda_Click(sender As Object, e As EventArgs) Handles btnAjuda.Click
        Try
            ' Same for Cd_Ajuda. The KeyDown here checks only Cd_InfoTab and Cd_Sair.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the DI XML file named in txtArquivoXML (or every .xml of that folder) into the declaration grid;
    ''' a declaration whose number is already stored comes marked as imported.
    ''' </summary>
    Private Sub btnExecutar_Click(sender As Object, e As EventArgs) Handles btnExecutar.Click
        Try
            Dim caminho As String = Trim(txtArquivoXML.Text)
            ' Trim makes blank text count as empty. The field is flagged and nothing is read.
            If caminho = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txtArquivoXML, "Arquivo XML é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' An empty message clears an earlier error mark on the field.
            Provider_Erro(frm_Principal.ErrorProvider, txtArquivoXML, "", ErrorIconAlignment.MiddleLeft)

            frm_Principal.st_Status.Text = "Aguarde... Lendo Arquivos XML."
            ' DoEvents lets the status text paint before the reading blocks the UI thread.
            Application.DoEvents()
            Loading_Inicia(False)

            Dim arquivos As New List(Of String)
            ' A folder gives the .xml files directly inside it, since GetFiles here does not
            ' search subfolders. Any other text is taken as one file path, as typed.
            If IO.Directory.Exists(caminho) Then
                arquivos.AddRange(IO.Directory.GetFiles(caminho, "*.xml"))
            Else
                arquivos.Add(caminho)
            End If

            Dim declaracoes As New List(Of calviFen.DeclaracaoImportacao.Entities.DeclaracaoImportacao)
            For Each arquivo As String In arquivos
                Dim lidas = viewModel.ObterDIFromXml(arquivo)
                ' A file that yields Nothing adds nothing, and one file may add several
                ' declarations.
                If lidas IsNot Nothing Then declaracoes.AddRange(lidas)
            Next
            For Each declaracao In declaracoes
                ' A positive result from ObterDeclaracao for the DI number marks the declaration
                ' as already stored.
                declaracao.IsImportada = viewModel.ObterDeclaracao(declaracao.NumeroDI) > 0
            Next

            dgvPesquisa.AutoGenerateColumns = False
            dgvAdicoes.AutoGenerateColumns = False
            dgvProdutos.AutoGenerateColumns = False
            ' Binding the list and then calling Mostra_Declaracao_Atual fills the additions and
            ' goods grids for the current row.
            dgvPesquisa.DataSource = declaracoes
            Mostra_Declaracao_Atual()

            ' An empty result still rebinds the grids, which clears what an earlier reading
            ' showed.
            If declaracoes.Count = 0 Then
                MsgBox("Nenhuma DI encontrada no arquivo informado!", MsgBoxStyle.Information, My.Application.Info.Title)
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        Finally
            ' Finally closes the loading indicator even when the reading fails.
            Loading_Fim(False)
        End Try
    End Sub

    ''' <summary>
    ''' Stores every ticked declaration with its additions and items (their products must be registered
    ''' first, by Importar Produtos): the supplier of the first addition (or the one typed in), the carrier
    ''' and, for imports on account and order or by order, the acquirer.
    ''' </summary>
    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        Try
            ' Commits a pending checkbox edit, so the tick is in the cell value read below.
            dgvPesquisa.EndEdit()
            ' Convert.ToBoolean treats an empty cell as False. DataBoundItem is the declaration
            ' object itself, so setting IsImportada below changes what the grid shows.
            Dim marcadas = dgvPesquisa.Rows.Cast(Of DataGridViewRow)().
                Where(Function(row) Convert.ToBoolean(row.Cells("IsImportar").Value)).
                Select(Function(row) CType(row.DataBoundItem, calviFen.DeclaracaoImportacao.Entities.DeclaracaoImportacao)).ToList()

            If marcadas.Count = 0 Then
                MsgBox("Nenhuma DI selecionada para importação!", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            ' Any goods entry with a Codigo of 0 or less blocks the whole import. A null goods
            ' array counts as empty.
            If marcadas.Any(Function(d) d.Adicoes.Any(Function(a) (If(a.Mercadorias, New Mercadoria() {})).Any(Function(m) m.Codigo <= 0))) Then
                MsgBox("Existem Produtos não cadastrados. Utilize Importar Produtos antes de importar a DI!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' One confirmation covers all ticked declarations, with No as the default button.
            ' Because of AndAlso, the question is asked only when at least one is already
            ' imported.
            If marcadas.Any(Function(d) d.IsImportada) AndAlso
               MsgBox(String.Format("A DI selecionada já foi importada.{0}Deseja continuar?", vbNewLine), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Text that is not a number gives an ICMS rate of 0 for every item.
            Dim prIcms As Decimal = If(IsNumeric(txtPrIcms.Text), CDec(txtPrIcms.Text), 0D)

            Loading_Inicia(False)
            For Each declaracao In marcadas
                frm_Principal.st_Status.Text = "Aguarde... Importando DI " & declaracao.NumeroDI & "."
                Application.DoEvents()

                ' A numeric txtFornecedor sets the supplier of every ticked declaration. Otherwise
                ' ObterCodigoFornecedor chooses one per declaration.
                Dim codigoFornecedor As Integer = If(IsNumeric(txtFornecedor.Text), CInt(txtFornecedor.Text), ObterCodigoFornecedor(declaracao))
                ' A non-positive supplier ends the whole loop. Declarations already written stay,
                ' the remaining ones are skipped, no success message appears, and Finally still
                ' closes the loading indicator.
                If codigoFornecedor <= 0 Then Exit Sub

                Dim codigoTransportador As Integer = 0
                ' The carrier is looked up by name and, when it is not found, created from the
                ' declaration. With no carrier name its code stays 0.
                If Trim(If(declaracao.ViaTransporteNomeTransportador, "")) <> "" Then
                    codigoTransportador = viewModel.ObterEntidade(declaracao.ViaTransporteNomeTransportador, False)
                    If codigoTransportador <= 0 Then codigoTransportador = CriarEntidade(declaracao, False)
                End If

                Dim codigoAdquirente As Integer = 0
                ' Operation types 2 and 3 look up the acquirer by the operation number, and any
                ' other type keeps 0.
                If declaracao.CaracterizacaoOperacaoCodigoTipo = 2 OrElse declaracao.CaracterizacaoOperacaoCodigoTipo = 3 Then
                    codigoAdquirente = viewModel.ObterAdquirente(declaracao.CaracterizacaoOperacaoNumero)
                End If

                ' The declaration row is written first, because its code is the parent of every
                ' addition and item written below.
                Dim codigoDeclaracao As Integer = viewModel.CriarDeclaracao(declaracao, codigoFornecedor, codigoTransportador, codigoAdquirente)

                ' Item numbers run across the whole declaration instead of restarting per
                ' addition. For example, additions with 3 and 2 goods give items 1 to 5.
                Dim codigoItem As Integer = 0
                For Each adicao In declaracao.Adicoes
                    viewModel.CriarAdicao(adicao, codigoFornecedor, codigoDeclaracao)
                    Dim mercadorias = If(adicao.Mercadorias, New Mercadoria() {})
                    ' The addition's net weight is shared among its items by quantity.
                    Dim quantidadeTotal As Decimal = mercadorias.Sum(Function(m) m.Quantidade)
                    For Each mercadoria In mercadorias
                        codigoItem += 1
                        ' Net weight 100 with quantities 30 and 70 gives 30 and 70. When every
                        ' quantity is 0, each item gets 0 instead of a division by zero.
                        Dim peso As Decimal = If(quantidadeTotal > 0, adicao.DadosMercadoriaPesoLiquido * mercadoria.Quantidade / quantidadeTotal, 0D)
                        ' The header lot and storeroom are the defaults, and a numeric value in
                        ' the goods row's cell replaces them.
                        Dim lote As String = txtLote.Text
                        Dim almoxarifado As String = txtAlmoxarifado.Text
                        ' The row is matched by reference to the same Mercadoria. It is found only
                        ' while this declaration is the one shown in dgvProdutos, so other
                        ' declarations keep the defaults.
                        Dim linha = dgvProdutos.Rows.Cast(Of DataGridViewRow)().FirstOrDefault(Function(r) r.DataBoundItem Is mercadoria)
                        If linha IsNot Nothing Then
                            If IsNumeric(linha.Cells("Lote").Value) Then lote = CStr(linha.Cells("Lote").Value)
                            If IsNumeric(linha.Cells("Almoxarifado").Value) Then almoxarifado = CStr(linha.Cells("Almoxarifado").Value)
                        End If
                        ' An empty string is passed when the lot or storeroom field is disabled by
                        ' the company settings, or when the value is not numeric.
                        viewModel.CriarProduto(mercadoria, adicao, codigoDeclaracao, peso, codigoItem, prIcms,
                                               If(txtLote.Enabled AndAlso IsNumeric(lote), lote, ""), If(txtAlmoxarifado.Enabled AndAlso IsNumeric(almoxarifado), almoxarifado, ""))
                    Next
                Next

                ' Marked as imported in memory, so the grid shows it after Refresh and importing
                ' it again asks for confirmation.
                declaracao.IsImportada = True
                ' After the loop, Codigo_Pesquisado holds the code of the last declaration stored.
                Codigo_Pesquisado = codigoDeclaracao
            Next

            dgvPesquisa.Refresh()
            frm_Principal.st_Status.Text = "Pronto."
            MsgBox("DI Importada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        Finally
            Loading_Fim(False)
        End Try
    End Sub

    Private Sub btnTodos_Click(sender As Object, e As EventArgs) Handles btnTodos.Click
        Marca_Declaracoes(True)
    End Sub

    Private Sub btnNenhum_Click(sender As Object, e As EventArgs) Handles btnNenhum.Click
        Marca_Declaracoes(False)
    End Sub

    Private Sub Marca_Declaracoes(ByVal Marcar As Boolean)
        ' Ends any cell edit first, so a cell in edit mode does not keep its own value over the
        ' one set here.
        dgvPesquisa.EndEdit()
        For Each linha As DataGridViewRow In dgvPesquisa.Rows
            linha.Cells("IsImportar").Value = Marcar
        Next
    End Sub

#End Region

#Region "Arquivo XML"

    Private Sub btnArquivoXml_Click(sender As Object, e As EventArgs) Handles btnArquivoXml.Click
        Try
            Dim ofd As New OpenFileDialog With {.Title = "Selecione o Arquivo XML da DI", .Filter = "Arquivo XML|*.xml"}
            ' The file dialog starts in the folder of the current path when that folder exists.
            If Trim(txtArquivoXML.Text) <> "" AndAlso IO.Directory.Exists(IO.Path.GetDirectoryName(txtArquivoXML.Text)) Then
                ofd.InitialDirectory = IO.Path.GetDirectoryName(txtArquivoXML.Text)
            End If
            If ofd.ShowDialog() = DialogResult.OK Then txtArquivoXML.Text = ofd.FileName
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btnDiretorioXml_Click(sender As Object, e As EventArgs) Handles btnDiretorioXml.Click
        Try
            Dim fbd As New FolderBrowserDialog
            ' The folder dialog opens at the typed folder or, when that does not exist, at the
            ' current directory.
            fbd.SelectedPath = If(IO.Directory.Exists(txtArquivoXML.Text), txtArquivoXML.Text, Environment.CurrentDirectory)
            If fbd.ShowDialog() = DialogResult.OK Then txtArquivoXML.Text = fbd.SelectedPath
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txtArquivoXML_GotFocus(sender As Object, e As EventArgs) Handles txtArquivoXML.GotFocus
        ComFocus(Me, txtArquivoXML, "Arquivo XML ou Pasta das DIs.", 0)
    End Sub

    Private Sub txtArquivoXML_LostFocus(sender As Object, e As EventArgs) Handles txtArquivoXML.LostFocus
        SemFocus(Me, txtArquivoXML, 2)
    End Sub

    ''' <summary>Opens the DUIMP selection; the DUIMPs chosen there come back through ImportarViaDuimp.</summary>
    Private Sub BtnDuimp_Click(sender As Object, e As EventArgs) Handles BtnDuimp.Click
        Try
            ' frm_Nome is set to this form before the DUIMP selection screen opens.
            frm_Nome = Me.Name
            Centra_Detalhamento(New DeclaracaoImportacaoSelecaoDuimpView(), 4)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Grades"

    ''' <summary>The additions and goods of the declaration on the current row.</summary>
    Private Sub Mostra_Declaracao_Atual()
        ' With no current row, atual is Nothing and both grids get empty lists.
        Dim atual = TryCast(dgvPesquisa.CurrentRow?.DataBoundItem, calviFen.DeclaracaoImportacao.Entities.DeclaracaoImportacao)
        dgvAdicoes.DataSource = If(atual?.Adicoes?.ToList(), New List(Of Adicao))
        ' The goods of all additions are flattened into one list, and an addition with a null
        ' goods array adds none.
        dgvProdutos.DataSource = If(atual?.Adicoes?.SelectMany(Function(a) If(a.Mercadorias, New Mercadoria() {})).ToList(), New List(Of Mercadoria))
    End Sub

    Private Sub dgvPesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgvPesquisa.SelectionChanged
        Try
            Mostra_Declaracao_Atual()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>A click on the Importar box is committed at once, so CellValueChanged sees it.</summary>
    Private Sub dgvPesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPesquisa.CellContentClick
        ' A checkbox cell stays in edit mode after a click, so CellValueChanged would fire only on
        ' leaving the cell. Committing here makes it fire at once.
        If e.RowIndex >= 0 AndAlso dgvPesquisa.Columns(e.ColumnIndex).Name = "IsImportar" Then dgvPesquisa.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub dgvPesquisa_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPesquisa.CellValueChanged
        Try
            ' The header row and every column other than IsImportar are ignored.
            If e.RowIndex < 0 OrElse dgvPesquisa.Columns(e.ColumnIndex).Name <> "IsImportar" Then Exit Sub
            Dim declaracao = TryCast(dgvPesquisa.Rows(e.RowIndex).DataBoundItem, calviFen.DeclaracaoImportacao.Entities.DeclaracaoImportacao)
            ' Only ticking an already imported DI warns, not unticking it, and the tick stays.
            If declaracao IsNot Nothing AndAlso declaracao.IsImportada AndAlso Convert.ToBoolean(dgvPesquisa.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                MsgBox("A DI " & declaracao.NumeroDI & " já foi importada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub dgvPesquisa_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvPesquisa.CellFormatting
        ' The boolean IsImportada is shown as SIM or NÃO. FormattingApplied keeps the grid from
        ' formatting the value again.
        If dgvPesquisa.Columns(e.ColumnIndex).Name = "isImportada" AndAlso TypeOf e.Value Is Boolean Then
            e.Value = If(CBool(e.Value), "SIM", "NÃO")
            e.FormattingApplied = True
        End If
    End Sub

    ''' <summary>The "..." cells of the goods grid search the row's lot or storeroom.</summary>
    Private Sub dgvProdutos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProdutos.CellContentClick
        Try
            If e.RowIndex < 0 Then Exit Sub
            Select Case dgvProdutos.Columns(e.ColumnIndex).Name
                Case "BTN_PESQ_LOTE"
                    ' The lot search is not offered while lots are disabled for the company.
                    If Not txtLote.Enabled Then Exit Sub
                    ' The flag is cleared before the search opens, so a selection left from an
                    ' earlier search is not taken.
                    SelecionouRegistroPesquisa = False
                    frm_Nome = Me.Name & "_Grid"
                    Centra_Pesquisa_Sem_Maximizar(frm_PesqLotes)
                    ' The chosen lot comes back in Codigo_Pesquisado, the same shared variable
                    ' that btnImportar_Click sets.
                    If SelecionouRegistroPesquisa AndAlso Codigo_Pesquisado > 0 Then dgvProdutos.Rows(e.RowIndex).Cells("Lote").Value = CStr(Codigo_Pesquisado)
                Case "BTN_PESQ_ALMO"
                    If Not txtAlmoxarifado.Enabled Then Exit Sub
                    ' Cd_Almo_Grid is cleared first, so a non-empty value afterwards means a
                    ' storeroom was chosen.
                    Cd_Almo_Grid = ""
                    frm_Nome = Me.Name & "_Grid"
                    Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Almoxarifado", False, False)
                    If Cd_Almo_Grid <> "" Then dgvProdutos.Rows(e.RowIndex).Cells("Almoxarifado").Value = Cd_Almo_Grid
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>A lot or storeroom typed in the goods grid must exist; an unknown code is cleared.</summary>
    Private Sub dgvProdutos_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProdutos.CellEndEdit
        Try
            If e.RowIndex < 0 Then Exit Sub
            Dim celula = dgvProdutos.Rows(e.RowIndex).Cells(e.ColumnIndex)
            Dim codigo As String = Trim(Convert.ToString(celula.Value))
            ' Clearing a cell is allowed without any look-up.
            If codigo = "" Then Exit Sub
            Dim descricao As String = Nothing
            Select Case dgvProdutos.Columns(e.ColumnIndex).Name
                Case "Lote"
                    ' Non-numeric text skips the look-up and leaves descricao as Nothing, so the
                    ' cell is cleared as unknown.
                    If IsNumeric(codigo) Then descricao = viewModel.ObterLote(codigo)
                Case "Almoxarifado"
                    If IsNumeric(codigo) Then descricao = viewModel.ObterAlmoxarifado(codigo)
                ' Cells of other columns are not checked.
                Case Else
                    Exit Sub
            End Select
            If String.IsNullOrEmpty(descricao) Then
                MsgBox("Nenhum Registro Encontrado com este Código.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                celula.Value = Nothing
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Cadastro dos Produtos"

    Private Sub btn_Importar_Produtos_Click(sender As Object, e As EventArgs) Handles btn_Importar_Produtos.Click
        ImportarProdutos()
    End Sub

    ''' <summary>
    ''' Shared body of the code fields' Validating: the view model's look-up gives the description, which
    ''' goes to the label; an unknown code keeps the focus with an error. Empty text clears both.
    ''' </summary>
    Private Sub Valida_Codigo(ByVal Campo As TextBox, ByVal Rotulo As Label, ByVal Busca As Func(Of String, String), ByVal e As CancelEventArgs)
        Try
            ' When the field holds txt_DescCampo, nothing is checked.
            If Campo.Text = txt_DescCampo Then Exit Sub
            ' A numeric code is looked up. Any other text, including empty, clears the label and
            ' the error instead of failing validation.
            If IsNumeric(Campo.Text) Then
                Dim descricao As String = Busca(Trim(Campo.Text))
                If String.IsNullOrEmpty(descricao) Then
                    Provider_Erro(frm_Principal.ErrorProvider, Campo, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancel keeps the focus in the field until a known code or non-numeric text
                    ' is entered.
                    e.Cancel = True
                Else
                    Rotulo.Text = descricao
                    Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Rotulo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btnFornecedor_Click(sender As Object, e As EventArgs) Handles btnFornecedor.Click
        Try
            frm_Nome = Me.Name & "_Fornecedor"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txtFornecedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFornecedor.KeyDown
        ' The search key opens the supplier search, as the button does.
        If e.KeyCode = Cd_Campo_Pesq Then btnFornecedor_Click(sender, e)
    End Sub

    ''' <summary>A name may be typed too: the supplier search opens on it (frm_PesqEntidades reads the text).</summary>
    Private Sub txtFornecedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFornecedor.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txtFornecedor_Validating(sender As Object, e As CancelEventArgs) Handles txtFornecedor.Validating
        Try
            ' Text with letters is taken as a name and opens the supplier search instead of being
            ' validated as a code.
            If Trim(txtFornecedor.Text) <> "" AndAlso Not IsNumeric(txtFornecedor.Text) Then
                btnFornecedor_Click(sender, e)
                Exit Sub
            End If
            Valida_Codigo(txtFornecedor, lblFornecedor,
                          Function(codigo)
                              ' Only entities with X_FORNECEDOR = 1 count as suppliers. No row
                              ' gives Nothing, which Valida_Codigo reports as unknown.
                              Dim Tb As ADODB.Recordset = Sistema.ViewModels.DeclaracaoImportacaoGravacao.Consultar("SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ? AND X_FORNECEDOR = 1", CLng(codigo))
                              Dim descricao As String = If(Tb.EOF, Nothing, Convert.ToString(Tb.Fields("DS_ENTIDADE").Value))
                              Tb.Close()
                              Return descricao
                          End Function, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btnCMEFUF_Click(sender As Object, e As EventArgs) Handles btnCMEFUF.Click
        Try
            ' Both CME buttons open the same search form and differ only in this suffix of
            ' frm_Nome.
            frm_Nome = Me.Name & "_CME_FUF"
            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txtCMEFUF_GotFocus(sender As Object, e As EventArgs) Handles txtCMEFUF.GotFocus
        ComFocus(Me, txtCMEFUF, "Natureza de Operação Fora da UF.", 1)
    End Sub

    Private Sub txtCMEFUF_LostFocus(sender As Object, e As EventArgs) Handles txtCMEFUF.LostFocus
        SemFocus(Me, txtCMEFUF, 1)
    End Sub

    Private Sub txtCMEFUF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCMEFUF.KeyPress
        ' Each typed key is replaced by what Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCMEFUF_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCMEFUF.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnCMEFUF_Click(sender, e)
    End Sub

    Private Sub txtCMEFUF_Validating(sender As Object, e As CancelEventArgs) Handles txtCMEFUF.Validating
        ' The look-up is passed as a delegate, so the same validation serves each code field.
        Valida_Codigo(txtCMEFUF, lblCMEFUF, AddressOf viewModel.ObterCMEFUF, e)
    End Sub

    Private Sub btnCMEDUF_Click(sender As Object, e As EventArgs) Handles btnCMEDUF.Click
        Try
            frm_Nome = Me.Name & "_CME_DUF"
            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txtCMEDUF_GotFocus(sender As Object, e As EventArgs) Handles txtCMEDUF.GotFocus
        ComFocus(Me, txtCMEDUF, "Natureza de Operação Dentro da UF.", 1)
    End Sub

    Private Sub txtCMEDUF_LostFocus(sender As Object, e As EventArgs) Handles txtCMEDUF.LostFocus
        SemFocus(Me, txtCMEDUF, 1)
    End Sub

    Private Sub txtCMEDUF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCMEDUF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCMEDUF_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCMEDUF.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnCMEDUF_Click(sender, e)
    End Sub

    Private Sub txtCMEDUF_Validating(sender As Object, e As CancelEventArgs) Handles txtCMEDUF.Validating
        Valida_Codigo(txtCMEDUF, lblCMEDUF, AddressOf viewModel.ObterCMEDUF, e)
    End Sub

    Private Sub btnGradeTributaria_Click(sender As Object, e As EventArgs) Handles btnGradeTributaria.Click
        Try
            frm_Nome = Me.Name & "_Grade_Tributaria"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Grade_Tributaria", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txtGradeTributaria_GotFocus(sender As Object, e As EventArgs) Handles txtGradeTributaria.GotFocus
        ComFocus(Me, txtGradeTributaria, "Código da Grade Tributária.", 1)
    End Sub

    Private Sub txtGradeTributaria_LostFocus(sender As Object, e As EventArgs) Handles txtGradeTributaria.LostFocus
        SemFocus(Me, txtGradeTributaria, 1)
    End Sub

    Private Sub txtGradeTributaria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGradeTributaria.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtGradeTributaria_KeyDown(sender As Object, e As KeyEventArgs) Handles txtGradeTributaria.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnGradeTributaria_Click(sender, e)
    End Sub

    Private Sub txtGradeTributaria_Validating(sender As Object, e As CancelEventArgs) Handles txtGradeTributaria.Validating
        Valida_Codigo(txtGradeTributaria, lblGradeTributaria, AddressOf viewModel.ObterGradeTributaria, e)
    End Sub

    Private Sub btnSubGrupo_Click(sender As Object, e As EventArgs) Handles btnSubGrupo.Click
        Try
            ' The subgroup and item type searches set the bare form name, with no suffix.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txtSubGrupo_GotFocus(sender As Object, e As EventArgs) Handles txtSubGrupo.GotFocus
        ComFocus(Me, txtSubGrupo, "Código do SubGrupo.", 1)
    End Sub

    Private Sub txtSubGrupo_LostFocus(sender As Object, e As EventArgs) Handles txtSubGrupo.LostFocus
        SemFocus(Me, txtSubGrupo, 1)
    End Sub

    Private Sub txtSubGrupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSubGrupo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtSubGrupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSubGrupo.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnSubGrupo_Click(sender, e)
    End Sub

    Private Sub txtSubGrupo_Validating(sender As Object, e As CancelEventArgs) Handles txtSubGrupo.Validating
        Valida_Codigo(txtSubGrupo, lblSubGrupo, AddressOf viewModel.ObterSubGrupo, e)
    End Sub

    Private Sub btnTipoItem_Click(sender As Object, e As EventArgs) Handles btnTipoItem.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais_Tipo_Item, "frm_Materiais_Tipo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txtTipoItem_GotFocus(sender As Object, e As EventArgs) Handles txtTipoItem.GotFocus
        ComFocus(Me, txtTipoItem, "Código do Tipo de Item.", 1)
    End Sub

    Private Sub txtTipoItem_LostFocus(sender As Object, e As EventArgs) Handles txtTipoItem.LostFocus
        SemFocus(Me, txtTipoItem, 1)
    End Sub

    Private Sub txtTipoItem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoItem.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtTipoItem_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTipoItem.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnTipoItem_Click(sender, e)
    End Sub

    Private Sub txtTipoItem_Validating(sender As Object, e As CancelEventArgs) Handles txtTipoItem.Validating
        Valida_Codigo(txtTipoItem, lblTipoItem, AddressOf viewModel.ObterTipoItem, e)
    End Sub

    Private Sub txtLote_LostFocus(sender As Object, e As EventArgs) Handles txtLote.LostFocus
        SemFocus(Me, txtLote, 1)
    End Sub

    Private Sub txtAlmoxarifado_LostFocus(sender As Object, e As EventArgs) Handles txtAlmoxarifado.LostFocus
        SemFocus(Me, txtAlmoxarifado, 1)
    End Sub

    Private Sub txtPrIcms_GotFocus(sender As Object, e As EventArgs) Handles txtPrIcms.GotFocus
        ComFocus(Me, txtPrIcms, "Percentual de ICMS dos Itens.", 0)
    End Sub

    Private Sub txtPrIcms_LostFocus(sender As Object, e As EventArgs) Handles txtPrIcms.LostFocus
        SemFocus(Me, txtPrIcms, 1)
    End Sub

    Private Sub txtPrIcms_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrIcms.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), txtPrIcms.Text))
    End Sub

    Private Sub txtPrIcms_Validating(sender As Object, e As CancelEventArgs) Handles txtPrIcms.Validating
        ' A numeric rate is rewritten in the Standard format, with two decimals and group
        ' separators. Other text is left as typed.
        If IsNumeric(txtPrIcms.Text) Then txtPrIcms.Text = Format(CDbl(txtPrIcms.Text), "Standard")
    End Sub

    Private Sub txtPrFcpIcms_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrFcpIcms.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), txtPrFcpIcms.Text))
    End Sub

    ''' <summary>
    ''' The DI carries no FCP: the percentage typed here goes to the additions of the declaration shown, which
    ''' Importar Produtos writes to the products it registers.
    ''' </summary>
    Private Sub txtPrFcpIcms_Validating(sender As Object, e As CancelEventArgs) Handles txtPrFcpIcms.Validating
        Try
            ' Non-numeric text changes no addition.
            If Not IsNumeric(txtPrFcpIcms.Text) Then Exit Sub
            txtPrFcpIcms.Text = Format(CDbl(txtPrFcpIcms.Text), "Standard")
            Dim atual = TryCast(dgvPesquisa.CurrentRow?.DataBoundItem, calviFen.DeclaracaoImportacao.Entities.DeclaracaoImportacao)
            ' With no declaration shown, or one without additions, the rate is not applied.
            If atual?.Adicoes Is Nothing Then Exit Sub
            For Each adicao In atual.Adicoes
                ' CDec reads the text just formatted. Only the additions of the declaration on the
                ' current row change, so each declaration needs its own entry.
                adicao.PercentualFcpIcms = CDec(txtPrFcpIcms.Text)
            Next
            ' Repaints the additions grid so the new rate shows.
            dgvAdicoes.Refresh()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

End Class
