' Supports a Windows form that imports NFS-e service invoices as purchase entries. On startup it
' loads branch defaults, sets up the grids and prepares the Zen integration service. It then lets
' the user pick a source file or folder and shows the parsed notes in a grid, coloured and locked
' per row by database lookups. It also fills in suppliers by their CNPJ digits, gathers the import
' parameters from the form fields, and runs the withheld-tax step for imported notes.
' _listaNfseImportacao feeds both grids, linked through the "Id" column, and ConfigurarGrids has
' to run before AtualizarGridNfse because it adds the "Selecionar" and "CodigoLancamento" columns
' that the grid refresh reads. A countdown controlled by _tempoRestantePesquisaZen keeps the Zen
' query button disabled until the wait ends.
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Text
Imports System.Linq.Expressions
Imports Newtonsoft.Json
Imports Ninject
Imports nMivorio.Feed
Imports nMivorio.TabOrder
Imports nMivorio.Tools
Imports dalroLor.usuario_Controle
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Contabilidade
Imports Mivorio.Empresarial.Dominio.Entidades.DDA
Imports Mivorio.Empresarial.Entities.Estoque.Grupos
Imports Mivorio.Empresarial.Entities.Faturamento.Entidade
Imports Mivorio.Empresarial.Entities.Faturamento.NotaCompra
Imports Mivorio.Empresarial.Entities.Faturamento.NotaVenda
Imports Mivorio.Empresarial.Entities.Faturamento.TributacoesRetidaProcesso
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.AutoMapper
Imports Mivorio.Empresarial.Negocios.Integracoes
Imports Mivorio.Empresarial.Negocios.Integracoes.Zen
Imports Mivorio.Empresarial.TalsaRo.General
Imports Mivorio.SuporteOnline

Partial Public Class frm_Importar_NFSe_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region "Metodos"

    ''' <summary>
    ''' Called when a supplier is known for a CNPJ. It copies that supplier's code and name onto
    ''' every pending note whose CnpjDestinatario equals the digit-only CNPJ, then redraws the grid.
    ''' Exceptions are passed to TratarErro instead of propagating.
    ''' </summary>
    Private Sub AtualizarDadosFornecedorGrid(cnpjRegistrado As String)
        Try
            Dim fornecedor = ObterFornecedorPorCnpj(LimparCnpj(cnpjRegistrado))

            ' If no supplier is registered, the recordset is closed and the notes are left
            ' untouched.
            If fornecedor.RecordCount = 0 Then
                fornecedor.Close()
                Return
            End If

            Dim codigoFornecedor As Integer = CInt(fornecedor.Fields("CD_ENTIDADE").Value)
            Dim nomeFornecedor = fornecedor.Fields("DS_ENTIDADE").Value.ToString()
            fornecedor.Close()

            Dim ultimosDigitosCnpj = LimparCnpj(cnpjRegistrado)

            Dim notas = _listaNfseImportacao.Where(Function(n) n.CnpjDestinatario = ultimosDigitosCnpj)

            For Each nota In notas
                nota.CodigoFornecedor = codigoFornecedor
                nota.NomeFornecedor = nomeFornecedor
                ' Clearing the registration data marks the note as no longer needing a new
                ' supplier to be registered.
                nota.DadosCadastrarFornecedor = Nothing
            Next

            AtualizarGridNfse()

        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the items grid to the note selected in the header grid, matched through its "Id" cell.
    ''' When there is no current row or no matching note, the items grid is emptied.
    ''' </summary>
    Private Sub AtualizarGridItens()
        If dgvNfse.CurrentRow Is Nothing Then
            dgvNfseItens.DataSource = Nothing
            Return
        End If

        Dim notaSelecionadaId = CLng(dgvNfse.CurrentRow.Cells("Id").Value)
        Dim notaObjeto = _listaNfseImportacao.FirstOrDefault(Function(n) n.Id = notaSelecionadaId)

        If notaObjeto IsNot Nothing Then
            Dim bindingSourceItens = New BindingSource With {
            .DataSource = notaObjeto.Itens
        }
            dgvNfseItens.DataSource = bindingSourceItens
        Else
            dgvNfseItens.DataSource = Nothing
        End If

        dgvNfseItens.Refresh()
    End Sub

    ''' <summary>
    ''' Rebinds the header grid to _listaNfseImportacao and then sets each row's state. A row that
    ''' already has an entry code turns blue and is locked. A row whose key was imported before
    ''' turns gray and is locked. A row with no supplier is looked up by CNPJ, turning green if
    ''' found and misty rose if not. A row that already has a supplier turns green and is checked
    ''' for duplicates.
    ''' </summary>
    Private Sub AtualizarGridNfse()
        ' Clearing the source first forces the grid to rebuild its rows from the current list
        ' contents.
        dgvNfse.DataSource = Nothing

        Dim bindingSource As New BindingSource With {
        .DataSource = _listaNfseImportacao
    }

        dgvNfse.DataSource = bindingSource

        dgvNfse.Refresh()

        For Each row As DataGridViewRow In dgvNfse.Rows
            Dim chk As DataGridViewCheckBoxCell = CType(row.Cells("Selecionar"), DataGridViewCheckBoxCell)

            row.Cells("NotaDuplicada").Value = False
            row.Cells("CodigoLancamento").Value = String.Empty

            chk.ReadOnly = False
            chk.ToolTipText = ""
            row.DefaultCellStyle.ForeColor = SystemColors.ControlText

            Dim idNota = CLng(row.Cells("Id").Value)
            Dim dadosNota = _listaNfseImportacao.FirstOrDefault(Function(n) n.Id = idNota)

            If dadosNota IsNot Nothing Then
                ' The entry-code check comes before the imported-key check, so a note that matches
                ' both shows its code in "CodigoLancamento" and the blue style.
                Dim codigoLancamento = ObterCodigoLancamentoNotaEntrada(dadosNota.ChaveNfse)

                If Not IsNothing(codigoLancamento) AndAlso Not codigoLancamento.IsNullOrEmpty(True) Then
                    row.DefaultCellStyle.BackColor = Color.LightSkyBlue
                    row.DefaultCellStyle.ForeColor = Color.DimGray
                    row.Cells("CodigoLancamento").Value = codigoLancamento
                    chk.ReadOnly = True
                    ' Unticking as well as locking keeps a blocked note out of any selection made
                    ' earlier.
                    chk.Value = False
                    chk.ToolTipText = $"Nota já baixada (Lançamento: {codigoLancamento}). Nenhuma ação é permitida."
                ElseIf ChaveNfseJaImportada(dadosNota.ChaveNfse) Then
                    row.DefaultCellStyle.BackColor = Color.LightGray
                    row.DefaultCellStyle.ForeColor = Color.DimGray
                    chk.ReadOnly = True
                    chk.Value = False
                    chk.ToolTipText = "Esta nota fiscal já foi importada anteriormente e não pode ser processada novamente."
                ElseIf dadosNota.CodigoFornecedor = 0 Then

                    Dim cnpjOriginal As String = row.Cells("CpfCnpjFornecedor").Value.ToString()

                    If String.IsNullOrWhiteSpace(cnpjOriginal) Then
                        row.DefaultCellStyle.BackColor = Color.MistyRose
                    Else
                        ' A supplier found here is written both to the list object and to the
                        ' visible cells, so later refreshes skip the lookup for this note.
                        Dim fornecedor = ObterFornecedorPorCnpj(LimparCnpj(cnpjOriginal))
                        If fornecedor.RecordCount > 0 Then
                            dadosNota.CodigoFornecedor = CInt(fornecedor.Fields("CD_ENTIDADE").Value)
                            dadosNota.NomeFornecedor = fornecedor.Fields("DS_ENTIDADE").Value.ToString()

                            row.Cells("CodigoFornecedor").Value = dadosNota.CodigoFornecedor
                            row.Cells("NomeFornecedor").Value = dadosNota.NomeFornecedor

                            row.DefaultCellStyle.BackColor = Color.PaleGreen
                        Else
                            row.DefaultCellStyle.BackColor = Color.MistyRose
                        End If
                        fornecedor.Close()
                    End If
                Else
                    row.DefaultCellStyle.BackColor = Color.PaleGreen

                    ' Only notes that already have a supplier get the duplicate check, which marks
                    ' the "NotaDuplicada" cell.
                    If IsNotaDuplicadaNoBanco(row.Cells) Then
                        row.Cells("NotaDuplicada").Value = True
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Startup sequence. CarregarDadosPadrao fills the city and panel visibility,
    ''' CarregarConfiguracoesZen creates _contexto and the Zen service, and ConfigurarGrids adds the
    ''' extra columns before any grid refresh. cmbTipoDataEntrada starts on its third item.
    ''' </summary>
    Private Sub CarregarConfiguracoesIniciais()
        Procedures.Dicas_BarraMenu(Me, bar_Menu)
        Procedures.Carrega_Configuracoes_Formulario(Me)

        CarregarImagemBotoes()
        CarregarDadosPadrao()

        CarregarConfiguracoesZen()

        ConfigurarGrids()

        cmbLayout.SelectedIndex = 0
        cmbTipoDataEntrada.SelectedIndex = 2

    End Sub

    ''' <summary>
    ''' Hands the cached _dadosFornecedor back to the caller through the ByRef parameter.
    ''' </summary>
    Private Sub CarregarDadosFornecedor(ByRef DadosFornecedor As DadosFornecedorSimplificado)
        DadosFornecedor = _dadosFornecedor
    End Sub

    ''' <summary>
    ''' Runs two read-only, forward-only queries on one recordset, closing it in between. The first
    ''' reads the current branch's city, NFS-e import module and cost regime. The second reads the
    ''' system-wide flags that make the management account and the cost centre mandatory.
    ''' </summary>
    Private Sub CarregarDadosPadrao()
        Dim consulta As New StringBuilder
        consulta.Append("SELECT E.CD_CIDADE, C.DS_CIDADE, C.CD_MODULO_NFSE_IMPORTACAO, F.NR_REGIME_APURACAO_CUSTOS ")
        consulta.Append("FROM TBL_EMPRESAS_FILIAIS F ")
        consulta.Append("JOIN TBL_ENTIDADES E ON F.CD_ENTIDADE = E.CD_ENTIDADE ")
        consulta.Append("JOIN TBL_ENDERECO_CIDADES C ON E.CD_CIDADE = C.CD_CIDADE ")
        consulta.Append($"WHERE F.CD_FILIAL = {Variaveis.Codigo_Filial}")

        Dim rst As New ADODB.Recordset
        rst.Open(consulta.ToString(), ConexaoBd.CnBanco, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        If Not rst.EOF Then
            txtCidade.Text = rst.Fields("CD_CIDADE").Value.ToString()
            lblCidade.Text = rst.Fields("DS_CIDADE").Value.ToString()
            Dim cidadeNome = lblCidade.Text.ToUpper().RemoveAcentos()
            Dim codigoModuloSelecionado = rst.Fields("CD_MODULO_NFSE_IMPORTACAO").Value.ToString().ToLongNew()

            ' A regime value of 3 shows the cost centre, management account and construction
            ' panels; any other value hides them.
            If rst.Fields("NR_REGIME_APURACAO_CUSTOS").Value = 3 Then
                pnlCentrodeCusto.Visible = True
                pnlContaGerencial.Visible = True
                pnlObra.Visible = True
            Else
                pnlCentrodeCusto.Visible = False
                pnlContaGerencial.Visible = False
                pnlObra.Visible = False
            End If

            ' The layout panel appears only when the city name, upper-cased and with accents
            ' removed, is "SAO PAULO" and the module code is 1. For example, "São Paulo" with
            ' module 1 shows it, while the same city with module 2 hides it.
            pnlLayout.Visible = cidadeNome = "SAO PAULO" AndAlso codigoModuloSelecionado = 1
        End If

        rst.Close()
        consulta.Clear()

        consulta.Append("SELECT X_CONTA_GERENCIAL_OBRIGATORIA, X_DESDOBRAMENTO_CUSTO_OBRIGATORIO ")
        consulta.Append("FROM TBL_CONFIGURACOES_PADRAO_SISTEMA ")
        consulta.Append("WHERE CD_CONFIGURACAO > 0")

        rst.Open(consulta.ToString(), ConexaoBd.CnBanco, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        ' Only the first row returned is read. With no row, both flags keep their current values.
        If Not rst.EOF Then
            _contaGerencialObrigatorio = Funcoes.BooleanValue(rst.Fields("X_CONTA_GERENCIAL_OBRIGATORIA"), False)
            _centroCustoObrigatorio = Funcoes.BooleanValue(rst.Fields("X_DESDOBRAMENTO_CUSTO_OBRIGATORIO"), False)
        End If

        rst.Close()

    End Sub

    ''' <summary>
    ''' Button icons are taken by position from the main form's shared image list.
    ''' </summary>
    Private Sub CarregarImagemBotoes()
        bar_Menu.ImageList = frm_Principal.img_Menus

        btn_Executar.Image = frm_Principal.img_Menus.Images(3)
        btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
        btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        btn_Importar.Image = frm_Principal.img_Menus.Images(20)
    End Sub

    Private Sub ConfigurarGrids()
        dgvNfse.AutoGenerateColumns = False
        dgvNfseItens.AutoGenerateColumns = False

        Dim chkCol As New DataGridViewCheckBoxColumn With {
        .Name = "Selecionar",
        .HeaderText = "✓",
        .Width = 30,
        .AutoSizeMode = DataGridViewAutoSizeColumnMode.None,
        .SortMode = DataGridViewColumnSortMode.NotSortable
    }

        With chkCol
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        dgvNfse.Columns.Insert(0, chkCol)

        If Not dgvNfse.Columns.Contains("CodigoLancamento") Then
            Dim txtCol As New DataGridViewTextBoxColumn With {
            .Name = "CodigoLancamento",
            .HeaderText = "Cód. Lanc.",
            .Width = 80,
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None,
            .ReadOnly = True
        }

            With txtCol
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With

            dgvNfse.Columns.Insert(1, txtCol)
        End If

    End Sub

    ''' <summary>
    ''' Gathers the import parameters from the form and the session variables. Every code text box
    ''' except the purchase order must hold a whole number, because CInt raises an exception on
    ''' blank or non-numeric text. A blank purchase order becomes 0.
    ''' </summary>
    Private Function ConstruirDadosImportacao() As Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseNotaEntrada.DadosImportacaoNfse
        Dim dados As New Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseNotaEntrada.DadosImportacaoNfse With {
                .CodigoCarteira = CInt(txtCarteira.Text),
                .CodigoEmpresa = CInt(Variaveis.Codigo_Empresa),
                .CodigoFilial = CInt(Variaveis.Codigo_Filial),
                .CodigoFormaPagamento = CInt(txtFormaPagamento.Text),
                .CodigoNaturezaEstoque = CInt(txtNaturezaEstoque.Text),
                .CodigoNaturezaEstoqueRetido = CInt(txtNaturezaEstoqueRetido.Text),
                .CodigoServico = CInt(txtServico.Text),
                .CodigoUsuario = CInt(Variaveis.Codigo_Usuario),
                .DescricaoNaturezaEstoque = lblNaturezaEstoque.Text,
                .DescricaoServico = lblServico.Text,
                .CodigoOrdemCompra = CInt(If(String.IsNullOrWhiteSpace(txtOrdemCompra.Text), 0, txtOrdemCompra.Text))
            }

        Return dados
    End Function

    ''' <summary>
    ''' Keyboard shortcuts are ignored while Shift is held. Keys are compared with the configurable
    ''' codes in Variaveis, and any other key does nothing.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As System.Windows.Forms.Keys, ByVal Shift As Boolean)
        If Shift Then Exit Sub

        Select Case KeyCode
            Case Variaveis.Cd_InfoTab
                Informacao()

            Case Variaveis.Cd_Pesquisar
                ExecutarPesquisaPrincipal()

            Case Variaveis.Cd_Sair
                FecharFormulario()

        End Select
    End Sub

    Private Sub FecharFormulario()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the table information for the two temporary NF-e import tables.
    ''' </summary>
    Private Sub Informacao()
        Call Procedures.Informacao_Tabelas(Me, "TMP_NFE_IMPORTAR, TMP_NFE_IMPORTAR_ITENS", "")
    End Sub

    ''' <summary>
    ''' Keeps only the digits of the input, so "12.345.678/0001-90" becomes "12345678000190". Null
    ''' or empty input returns an empty string.
    ''' </summary>
    Private Function LimparCnpj(cnpjBruto As String) As String
        If String.IsNullOrEmpty(cnpjBruto) Then
            Return String.Empty
        End If

        Dim sb As New StringBuilder()
        For Each c As Char In cnpjBruto
            If Char.IsDigit(c) Then
                sb.Append(c)
            End If
        Next

        Return sb.ToString()

    End Function

    Private Function MapearNfseParaDadosFornecedor(nfse As Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseNotaEntrada.NfseImportacao) As DadosFornecedorSimplificado
        ' Mapeia os dados do DTO para o objeto que a tela de fornecedor espera.
        Dim dados As New DadosFornecedorSimplificado With {
            .Bairro = nfse.DadosCadastrarFornecedor.Bairro,
            .Cep = nfse.DadosCadastrarFornecedor.Cep,
            .Complemento = nfse.DadosCadastrarFornecedor.Complemento,
            .Email = nfse.DadosCadastrarFornecedor.Email,
            .Endereco = nfse.DadosCadastrarFornecedor.Endereco,
            .EnderecoNumero = nfse.DadosCadastrarFornecedor.EnderecoNumero,
            .InscricaoMunicipal = nfse.DadosCadastrarFornecedor.InscricaoMunicipal,
            .Nome = nfse.NomeFornecedor
        }

        ' CNPJ notes use the stored value as it is. Otherwise a value longer than 11 characters is
        ' cut to the 11 characters starting at index 3; for a 14-character value that is positions
        ' 3 through 13.
        If nfse.BoolCnpj Then
            dados.CnpjCpf = nfse.DadosCadastrarFornecedor.Cnpj
        Else
            If nfse.DadosCadastrarFornecedor.Cnpj.ToString().Length > 11 Then
                dados.CnpjCpf = nfse.DadosCadastrarFornecedor.Cnpj.Substring(3, 11)
            Else
                dados.CnpjCpf = nfse.DadosCadastrarFornecedor.Cnpj
            End If
        End If

        Return dados
    End Function

    ''' <summary>
    ''' Opens the file picker in the last used folder if it still exists, otherwise in the
    ''' application folder. It remembers the chosen file's directory for the next search.
    ''' </summary>
    Private Sub PesquisarArquivoXml()
        Dim openFileDialog As New OpenFileDialog With {
            .Title = "Selecione o Arquivo",
            .Filter = "Arquivo XML (*.xml)|*.xml|Arquivo Texto (*.txt)|*.txt|Arquivo CSV (*.csv)|*.csv",
            .InitialDirectory = If(IO.Directory.Exists(_ultimoDiretorioSelecionado), _ultimoDiretorioSelecionado, My.Application.Info.DirectoryPath)
        }

        If openFileDialog.ShowDialog() = DialogResult.OK Then
            txtCaminhoArquivoDiretorio.Text = openFileDialog.FileName
            _ultimoDiretorioSelecionado = IO.Path.GetDirectoryName(openFileDialog.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Folder variant of the search. It shares the path text box and _ultimoDiretorioSelecionado
    ''' with the file search, but it stores the chosen folder itself.
    ''' </summary>
    Private Sub PesquisarDiretorioXml()
        Dim folderBrowser As New FolderBrowserDialog With {
            .Description = "Selecione a Pasta que Contém os Arquivos NFS-e",
            .ShowNewFolderButton = False,
            .SelectedPath = If(IO.Directory.Exists(_ultimoDiretorioSelecionado), _ultimoDiretorioSelecionado, "")
        }

        If folderBrowser.ShowDialog() = DialogResult.OK Then
            txtCaminhoArquivoDiretorio.Text = folderBrowser.SelectedPath
            _ultimoDiretorioSelecionado = folderBrowser.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Adds the failing method's name to the error message before passing it to the shared error
    ''' handler.
    ''' </summary>
    Private Sub TratarErro(ex As Exception, metodo As String)
        Procedures.Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {metodo}", Me.Name, ex)
    End Sub

    Private Sub ValidarCampoCarteira(e As CancelEventArgs)
        ' {0} is filled with the typed code, so only active wallets marked as purchase-only are
        ' accepted.
        Const consulta As String = "SELECT DS_CARTEIRA FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = {0} AND X_ATIVO = 1 AND X_SOMENTE_COMPRA = 1"
        ValidarCampoGenerico(txtCarteira, lblCarteira, e, consulta, "Carteira", True)
    End Sub

    Private Sub ValidarCampoCidade(e As CancelEventArgs)
        Const consulta As String = "SELECT DS_CIDADE FROM TBL_ENDERECO_CIDADES WHERE CD_CIDADE = {0}"
        ValidarCampoGenerico(txtCidade, lblCidade, e, consulta, "Cidade", True)

        ' CarregarDadosPadrao refreshes the panels and mandatory flags, but it also overwrites the
        ' city fields with the branch's city. The user's validated city is therefore saved and
        ' restored around the call. The layout panel's visibility is still worked out from the
        ' branch's city.
        If Not String.IsNullOrEmpty(lblCidade.Text) Then
            Dim cidadeInformada = txtCidade.Text
            Dim descricaoCidadeInformada = lblCidade.Text
            CarregarDadosPadrao()
            txtCidade.Text = cidadeInformada
            lblCidade.Text = descricaoCidadeInformada
        End If

    End Sub

    ''' <summary>
    ''' Runs only when the Cme whose CodigoCme equals the stock nature code has
    ''' BoolGerarImpostosRetidos set. Each imported code is converted to Int32, its purchase note is
    ''' loaded, and the withheld taxes are generated from the note's code, entry date and value.
    ''' Codes with no matching note are skipped.
    ''' </summary>
    Private Sub GerarImpostosRetidosAutomaticamente(codigosNotasImportadas As Object)
        Dim configuracao = _contexto.BuscarTodosRegistros(Of Cme)() _
            .FirstOrDefault(Function(x) x.CodigoCme = CDbl(txtNaturezaEstoque.Text))

        If configuracao IsNot Nothing AndAlso configuracao.BoolGerarImpostosRetidos Then
            For Each codigoNota As Object In codigosNotasImportadas
                Dim codigo As Integer = Convert.ToInt32(codigoNota)
                Dim nota = _contexto.BuscarTodosRegistros(Of NotaCompra)() _
                    .FirstOrDefault(Function(x) x.Codigo = codigo)

                If nota IsNot Nothing Then
                    Procedures.Gerar_Impostos_Retidos(Me, nota.Codigo, nota.DataEntrada, nota.Valor)
                End If
            Next
        End If
    End Sub

#End Region

#Region "TimersGeradosZen"

    ''' <summary>
    ''' While the deadline is still in the future the label is updated. Once it has passed, the
    ''' countdown stops and the Zen query is released.
    ''' </summary>
    Private Sub AtualizarCronometro()
        If _tempoRestantePesquisaZen > DateTime.Now Then
            AtualizarLabelCronometro()
        Else
            PararCronometro()
        End If
    End Sub

    ''' <summary>
    ''' Displays the time left until _tempoRestantePesquisaZen and clamps negative spans to zero.
    ''' Only the minutes and seconds parts are shown, so 4 minutes and 7 seconds displays "Tempo
    ''' Restante: 04:07".
    ''' </summary>
    Private Sub AtualizarLabelCronometro()
        Dim tempoDecorrido = _tempoRestantePesquisaZen - DateTime.Now
        If tempoDecorrido.TotalSeconds < 0 Then
            tempoDecorrido = TimeSpan.Zero
        End If

        Dim minutos = tempoDecorrido.Minutes
        Dim segundos = tempoDecorrido.Seconds

        LblTimerZen.Text = String.Format("Tempo Restante: {0:D2}:{1:D2}", minutos, segundos)
    End Sub


    ''' <summary>
    ''' Resolves the database context from the Ninject kernel and builds the Zen service for the
    ''' current branch, company and user. If a wait is still pending, the countdown resumes. The
    ''' date range defaults to one month ago through today in dd/MM/yyyy format.
    ''' </summary>
    Private Sub CarregarConfiguracoesZen()
        _contexto = Ioc.Kernel.Get(Of BancoContexto)()
        _integracaoZen = New IntegracaoZenServico(_contexto, CInt(Variaveis.Codigo_Filial), CInt(Variaveis.Codigo_Empresa), CInt(Variaveis.Codigo_Usuario))

        _timerPesquisaZenIntervalo = New TimeSpan()
        _stopWatchPesquisaZen = New Stopwatch()
        If _isTempoEsperaPesquisaZen Then
            IniciarCronometro()
        End If

        txt_dataInicialZen.Text = DateTime.Now.AddMonths(-1).ToString("dd/MM/yyyy")
        txt_dataFinalZen.Text = DateTime.Now.ToString("dd/MM/yyyy")
    End Sub

    ''' <summary>
    ''' A new deadline of now plus the fixed wait is set only when no wait is pending, so resuming
    ''' keeps the earlier deadline. The query button stays disabled and the label turns red while
    ''' counting.
    ''' </summary>
    Private Sub IniciarCronometro()
        timerPesquisaZen.Start()

        If Not _isTempoEsperaPesquisaZen Then
            _tempoRestantePesquisaZen = DateTime.Now.AddMinutes(Variaveis._tempoFixoPesquisaZen)
        End If

        _isTempoEsperaPesquisaZen = True

        LblTimerZen.ForeColor = Color.Red
        btnConsultaNfeZen.Enabled = False
        AtualizarLabelCronometro()
    End Sub

    ''' <summary>
    ''' Stops the timer, clears the waiting flag and sets the next deadline to now plus the fixed
    ''' wait, ready for the next start. It also re-enables the query button and marks it as
    ''' released.
    ''' </summary>
    Private Sub PararCronometro()
        timerPesquisaZen.Stop()
        _isTempoEsperaPesquisaZen = False
        _tempoRestantePesquisaZen = DateTime.Now.AddMinutes(Variaveis._tempoFixoPesquisaZen)
        btnConsultaNfeZen.Enabled = True
        LblTimerZen.ForeColor = Color.Green
        LblTimerZen.Text = "Liberado!"
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when the end date is strictly later than the start plus one
    ''' month. From 01/03 to 01/04 passes without asking, while 01/03 to 02/04 prompts, and
    ''' answering No returns False.
    ''' </summary>
    Private Function ConfirmarConsultaLonga(dataInicial As DateTime, dataFinal As DateTime) As Boolean
        Const intervaloMaximoRecomendadoMeses As Integer = 1

        If dataFinal > dataInicial.AddMonths(intervaloMaximoRecomendadoMeses) Then
            Return MsgBox("O intervalo entre as datas é maior que 1 mês. A consulta pode demorar. Deseja continuar?",
                          vbQuestion + vbYesNo,
                          "Aviso de Performance") = vbYes
        End If

        Return True
    End Function

#End Region


#Region "ValidacoesCampos"

    ''' <summary>
    ''' A blank field, or text that Funcoes.Format_Data rejects, shows the "Data inválida." icon
    ''' next to the box. A valid date clears the message.
    ''' </summary>
    Private Sub ValidarCampoData(txt As TextBox, e As System.ComponentModel.CancelEventArgs)
        Try
            If String.IsNullOrWhiteSpace(txt.Text) OrElse Not Funcoes.Format_Data(txt, txt.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt, "Data inválida.", ErrorIconAlignment.MiddleLeft)
            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

#End Region

End Class
