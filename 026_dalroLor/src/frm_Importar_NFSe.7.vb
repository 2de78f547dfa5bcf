' Imports NFS-e (Brazilian service invoices) into billing. It marks each loaded note in the grid
' by status, loads branch and system defaults, and validates the code fields against database
' tables. It also builds the import parameters and runs a countdown that limits how often the Zen
' query can run. The methods share the note list _listaNfseImportacao, the last-used folder, the
' database context and the countdown fields. ConfigurarGrids must run before AtualizarGridNfse,
' because the refresh writes to the Selecionar and CodigoLancamento columns that ConfigurarGrids
' adds.
Imports nMivorio.Tools
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseFaturamento
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports System.Text

Partial Public Class frm_Importar_NFSe
    Inherits Form

#Region "Metodos Privados"

    ''' <summary>
    ''' Rebinds the grid to the current note list, then classifies every row by the first rule that
    ''' matches: already billed, then already imported, then no client resolved, then client known.
    ''' Only the first two rules lock the checkbox.
    ''' </summary>
    Private Sub AtualizarGridNfse()
        ' Clearing the data source first makes the grid rebuild its rows from the list as it is
        ' now, instead of keeping rows from the previous binding.
        dgvNfse.DataSource = Nothing
        dgvNfse.DataSource = New BindingSource With {
                    .DataSource = _listaNfseImportacao
                    }
        dgvNfse.Refresh()

        For Each row As DataGridViewRow In dgvNfse.Rows
            Dim currentRow = row
            Dim checkBoxCell = CType(currentRow.Cells("Selecionar"), DataGridViewCheckBoxCell)

            ' Every row starts unlocked, with no launch code, no duplicate flag and the default
            ' text colour; only the branches below change these.
            currentRow.Cells("NotaDuplicada").Value = False
            currentRow.Cells("CodigoLancamento").Value = String.Empty
            checkBoxCell.ReadOnly = False
            checkBoxCell.ToolTipText = ""
            currentRow.DefaultCellStyle.ForeColor = SystemColors.ControlText

            ' The row is matched back to its list item through the Id column and IdNaGrid. A row
            ' with no match keeps the reset state and gets no back colour.
            Dim idNaGrid As Long = CLng(currentRow.Cells("Id").Value)
            Dim nfse = _listaNfseImportacao.FirstOrDefault(Function(n) n.IdNaGrid = idNaGrid)
            If nfse Is Nothing Then Continue For

            ' PRIORIDADE 1: Nota já foi faturada/baixada?
            Dim codigoLancamentoBaixado = ObterCodigoLancamentoNotaFaturamento(nfse.ChaveNfse)
            ' A non-empty launch code means the note is billed. This check runs before the
            ' imported check, so a note that is both shows as billed and displays its launch code.
            If Not IsNothing(codigoLancamentoBaixado) AndAlso
               Not codigoLancamentoBaixado.IsNullOrEmpty(True) Then
                currentRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                currentRow.DefaultCellStyle.ForeColor = Color.DimGray
                currentRow.Cells("CodigoLancamento").Value = codigoLancamentoBaixado
                ' bloquear checkbox
                checkBoxCell.ReadOnly = True
                checkBoxCell.Value = False
                checkBoxCell.ToolTipText = $"Nota já baixada (Lançamento: {codigoLancamentoBaixado}). Nenhuma ação é permitida."
                Continue For
            End If

            ' PRIORIDADE 2: Nota já foi importada?
            If ChaveNfseJaImportada(nfse.ChaveNfse) Then
                currentRow.DefaultCellStyle.BackColor = Color.LightGray
                currentRow.DefaultCellStyle.ForeColor = Color.DimGray

                ' bloquear checkbox
                checkBoxCell.ReadOnly = True
                checkBoxCell.Value = False
                checkBoxCell.ToolTipText = "Esta nota fiscal já foi importada anteriormente e não pode ser processada novamente."
                Continue For
            End If

            ' A client code of 0 means no client has been resolved yet. A blank CPF/CNPJ cell
            ' cannot be looked up, so the row is only coloured as a problem.
            If nfse.CodigoCliente = 0 Then
                Dim cpfCnpjInvalido = Convert.ToString(currentRow.Cells("CpfCnpjCliente").Value)
                If String.IsNullOrWhiteSpace(cpfCnpjInvalido) Then
                    currentRow.DefaultCellStyle.BackColor = Color.MistyRose
                    Continue For
                End If

                ' The lookup uses digits only. When it finds a client, the code and name are
                ' written to both the list item and the grid cells, so the next refresh takes the
                ' known-client branch.
                Dim rs = ObterEntidadePorCnpj(LimparCnpj(cpfCnpjInvalido))

                If rs.RecordCount > 0 Then
                    nfse.CodigoCliente = CInt(rs.Fields("CD_ENTIDADE").Value)
                    nfse.NomeCliente = rs.Fields("DS_ENTIDADE").Value.ToString()
                    currentRow.Cells("CodigoCliente").Value = nfse.CodigoCliente
                    currentRow.Cells("NomeCliente").Value = nfse.NomeCliente
                    currentRow.DefaultCellStyle.BackColor = Color.PaleGreen
                Else
                    currentRow.DefaultCellStyle.BackColor = Color.MistyRose
                End If

                ' The recordset is closed whether or not a client was found.
                rs.Close()
            Else
                currentRow.DefaultCellStyle.BackColor = Color.PaleGreen

                ' The duplicate check runs only for rows with a known client. It sets the
                ' NotaDuplicada cell but leaves the row green and the checkbox unlocked.
                If IsNotaDuplicadaNoBanco(currentRow.Cells) Then
                    currentRow.Cells("NotaDuplicada").Value = True
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' Startup order matters: defaults and the Zen service load before the grid columns are added.
    ''' Selecting index 0 requires cmbLayout to already have items.
    ''' </summary>
    Private Sub CarregarConfiguracoesIniciais()
        Procedures.Dicas_BarraMenu(Me, Me.bar_Menu)
        Procedures.Carrega_Configuracoes_Formulario(Me)

        CarregarImagemBotoes()
        CarregarDadosPadrao()
        CarregarConfiguracoesZen()
        ConfigurarGrids()

        cmbLayout.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Reads the current branch's city, that city's NFS-e import module code and the branch's cost
    ''' regime, then reads two mandatory-field flags from the system configuration. Both flags stay
    ''' as they were when their query returns no row.
    ''' </summary>
    Private Sub CarregarDadosPadrao()
        Dim query As New StringBuilder()
        query.Append("SELECT E.CD_CIDADE, C.DS_CIDADE, C.CD_MODULO_NFSE_IMPORTACAO, F.NR_REGIME_APURACAO_CUSTOS ")
        query.Append("FROM TBL_EMPRESAS_FILIAIS F ")
        query.Append("JOIN TBL_ENTIDADES E ON F.CD_ENTIDADE = E.CD_ENTIDADE ")
        query.Append("JOIN TBL_ENDERECO_CIDADES C ON E.CD_CIDADE = C.CD_CIDADE ")
        query.Append($"WHERE F.CD_FILIAL = {Variaveis.Codigo_Filial}")

        Dim rs As New ADODB.Recordset()
        rs.Open(query.ToString, ConexaoBd.CnBanco, 0, 1)

        If Not rs.EOF Then
            txtCidade.Text = rs.Fields("CD_CIDADE").Value.ToString
            lblCidade.Text = rs.Fields("DS_CIDADE").Value.ToString
            Dim cidade As String = (lblCidade.Text.ToUpper).RemoveAcentos()
            Dim codigoModulo As Long = rs.Fields("CD_MODULO_NFSE_IMPORTACAO").Value.ToString.ToLongNew

            ' A regime of 3 shows the cost center, managerial account and project panels; any
            ' other value hides all three.
            If rs.Fields("NR_REGIME_APURACAO_CUSTOS").Value = 3 Then
                pnlCentrodeCusto.Visible = True
                pnlContaGerencial.Visible = True
                pnlObra.Visible = True
            Else
                pnlCentrodeCusto.Visible = False
                pnlContaGerencial.Visible = False
                pnlObra.Visible = False
            End If

            ' The city name is uppercased and stripped of accents before comparing. For example,
            ' "São Paulo" becomes "SAO PAULO" and shows the layout panel only when the module code
            ' is 1.
            pnlLayout.Visible = (cidade = "SAO PAULO") AndAlso (codigoModulo = 1)
        End If

        ' The same Recordset and StringBuilder are reused for the second query, so both are closed
        ' or cleared first.
        rs.Close()
        query.Clear()

        query.Append($"SELECT X_CONTA_GERENCIAL_OBRIGATORIA, X_DESDOBRAMENTO_CUSTO_OBRIGATORIO ")
        query.Append($"FROM TBL_CONFIGURACOES_PADRAO_SISTEMA ")
        ' Any row with a positive configuration code qualifies, and only the first row returned is
        ' read.
        query.Append("WHERE CD_CONFIGURACAO > 0")
        rs.Open(query.ToString, ConexaoBd.CnBanco, 0, 1)
        If Not rs.EOF Then
            _contaGerencialObrigatorio = Funcoes.BooleanValue(rs.Fields("X_CONTA_GERENCIAL_OBRIGATORIA"), False)
            _centroCustoObrigatorio = Funcoes.BooleanValue(rs.Fields("X_DESDOBRAMENTO_CUSTO_OBRIGATORIO"), False)
        End If
        rs.Close()
    End Sub
    ''' <summary>
    ''' Button images come by fixed index from the main form's shared image list, so that list must
    ''' contain at least 21 images.
    ''' </summary>
    Private Sub CarregarImagemBotoes()
        bar_Menu.ImageList = frm_Principal.img_Menus
        btn_Executar.Image = frm_Principal.img_Menus.Images(3)
        btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
        btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btn_Importar.Image = frm_Principal.img_Menus.Images(20)
    End Sub
    ''' <summary>
    ''' AutoGenerateColumns is turned off, so only the designer columns plus the two added here
    ''' appear. The launch-code column is added only if absent and is placed right after the
    ''' checkbox at index 0.
    ''' </summary>
    Private Sub ConfigurarGrids()
        dgvNfse.AutoGenerateColumns = False
        dgvNfseItens.AutoGenerateColumns = False

        Dim colCheckBox As New DataGridViewCheckBoxColumn With {
                .Name = "Selecionar",
                .HeaderText = "✓",
                .Width = 30,
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.None,
                .SortMode = DataGridViewColumnSortMode.NotSortable
            }

        With colCheckBox
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        dgvNfse.Columns.Insert(0, colCheckBox)

        If Not dgvNfse.Columns.Contains("CodigoLancamento") Then
            Dim colCodigoLanc As New DataGridViewTextBoxColumn With {
        .Name = "CodigoLancamento",
        .HeaderText = "Cód. Lanc.",
        .Width = 80,
        .AutoSizeMode = DataGridViewAutoSizeColumnMode.None,
        .ReadOnly = True
    }

            With colCodigoLanc
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With

            dgvNfse.Columns.Insert(1, colCodigoLanc)
        End If
    End Sub
    ''' <summary>
    ''' CInt throws on empty or non-numeric text. The carteira, payment, nature and service boxes
    ''' must therefore already hold numbers when this is called.
    ''' </summary>
    Private Function ConstruirDadosImportacao() As DadosImportacaoNfse
        Dim dados As New DadosImportacaoNfse With {
                .CodigoCarteira = CInt(txtCarteira.Text),
                .CodigoEmpresa = Variaveis.Codigo_Empresa,
                .CodigoFilial = Variaveis.Codigo_Filial,
                .CodigoFormaPagamento = CInt(txtFormaPagamento.Text),
                .CodigoNaturezaEstoque = CInt(txtNaturezaEstoque.Text),
                .CodigoServico = CInt(txtServico.Text),
                .CodigoUsuario = Variaveis.Codigo_Usuario,
                .DescricaoNaturezaEstoque = lblNaturezaEstoque.Text,
                .DescricaoServico = lblServico.Text
            }
        Return dados
    End Function
    ''' <summary>
    ''' Shortcuts act only without Shift. The pressed key is compared with key codes stored in
    ''' Variaveis, not with fixed keys.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        If Shift = False Then
            Select Case KeyCode
                Case Variaveis.Cd_InfoTab
                    Informacao()
                Case Variaveis.Cd_Pesquisar
                    ExecutarPesquisaPrincipal()
                Case Variaveis.Cd_Sair
                    FecharFormulario()
            End Select
        End If
    End Sub
    Private Sub FecharFormulario()
        Me.Close()
    End Sub
    Private Sub Informacao()
        ' Passes the two temporary import table names to the shared table-information screen.
        Call Procedures.Informacao_Tabelas(Me, "TMP_NFE_IMPORTAR, TMP_NFE_IMPORTAR_ITENS", "")
    End Sub
    ''' <summary>
    ''' Keeps only digit characters, so "12.345.678/0001-90" becomes "12345678000190". Nothing or an
    ''' empty string returns an empty string.
    ''' </summary>
    Private Function LimparCnpj(cnpjBruto As String) As String
        If String.IsNullOrEmpty(cnpjBruto) Then Return String.Empty

        Dim sb As New StringBuilder()

        For Each c As Char In cnpjBruto
            If Char.IsDigit(c) Then
                sb.Append(c)
            End If
        Next

        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Opens in the last folder the user chose, or in the application folder if that folder no
    ''' longer exists. The chosen file's folder is remembered for next time.
    ''' </summary>
    Private Sub PesquisarArquivoXml()
        Dim ofdAbrir As New OpenFileDialog With {
                .Title = "Selecione o Arquivo",
                .Filter = "Arquivo XML (*.xml)|*.xml|Arquivo Texto (*.txt)|*.txt|Arquivo CSV (*.csv)|*.csv",
                .InitialDirectory = If(System.IO.Directory.Exists(_ultimoDiretorioSelecionado), _ultimoDiretorioSelecionado, My.Application.Info.DirectoryPath)
            }

        If ofdAbrir.ShowDialog = DialogResult.OK Then
            txtCaminhoArquivoDiretorio.Text = ofdAbrir.FileName
            _ultimoDiretorioSelecionado = IO.Path.GetDirectoryName(ofdAbrir.FileName)
        End If
    End Sub
    ''' <summary>
    ''' Shares the remembered folder with the file dialog. An empty SelectedPath leaves the dialog
    ''' at its default location.
    ''' </summary>
    Private Sub PesquisarDiretorioXml()
        Dim fbd As New FolderBrowserDialog With {
                .Description = "Selecione a Pasta que Contém os Arquivos NFS-e",
                .ShowNewFolderButton = False,
                .SelectedPath = If(System.IO.Directory.Exists(_ultimoDiretorioSelecionado), _ultimoDiretorioSelecionado, "")
            }

        If fbd.ShowDialog() = DialogResult.OK Then
            txtCaminhoArquivoDiretorio.Text = fbd.SelectedPath
            _ultimoDiretorioSelecionado = fbd.SelectedPath
        End If
    End Sub
    ''' <summary>
    ''' Appends the calling method's name to the message before passing it to the shared error
    ''' handler with the form name.
    ''' </summary>
    Private Sub TratarErro(ex As Exception, metodo As String)
        Procedures.Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {metodo}", Name, ex)
    End Sub
    Private Sub ValidarCampoCarteira(e As System.ComponentModel.CancelEventArgs)
        Dim consulta = "SELECT DS_CARTEIRA FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = {0} AND X_ATIVO = 1"
        ValidarCampoGenerico(txtCarteira, lblCarteira, e, consulta, "Carteira", True)
    End Sub
    ''' <summary>
    ''' After a successful lookup, CarregarDadosPadrao reruns to refresh panel visibility and the
    ''' mandatory flags. Because it overwrites the city box and label with the branch's city, the
    ''' typed code and description are saved and then put back.
    ''' </summary>
    Private Sub ValidarCampoCidade(e As System.ComponentModel.CancelEventArgs)
        Dim consulta = "SELECT DS_CIDADE FROM TBL_ENDERECO_CIDADES WHERE CD_CIDADE = {0}"
        ValidarCampoGenerico(txtCidade, lblCidade, e, consulta, "Cidade", True)

        If Not String.IsNullOrEmpty(lblCidade.Text) Then
            Dim codigoCidade As String = txtCidade.Text
            Dim descricaoCidade As String = lblCidade.Text
            CarregarDadosPadrao()
            txtCidade.Text = codigoCidade
            lblCidade.Text = descricaoCidade
        End If
    End Sub
    ''' <summary>
    ''' Generates withheld taxes only when the nature code in txtNaturezaEstoque matches a CME that
    ''' has its withheld-tax flag set. It then calls the tax routine for each imported note, using
    ''' that note's emission date and value.
    ''' </summary>
    Private Sub GerarImpostosRetidosAutomaticamente(codigosNotasImportadas As Object)
        Dim cmeConsulta = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Contabilidade.Cme).FirstOrDefault(Function(x) x.CodigoCme = CDbl(txtNaturezaEstoque.Text))

        If cmeConsulta IsNot Nothing AndAlso cmeConsulta.BoolGerarImpostosRetidos Then
            For Each itemNota As Object In codigosNotasImportadas
                ' Each element is converted with Convert.ToInt32, so the collection must hold
                ' numeric note codes; codes with no matching note are skipped.
                Dim codigoImportacao As Integer = Convert.ToInt32(itemNota)
                Dim notaConsulta = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.NotaFiscal)().FirstOrDefault(Function(x) x.Codigo = codigoImportacao)
                If notaConsulta IsNot Nothing Then
                    Procedures.Gerar_Impostos_Retidos(Me, notaConsulta.Codigo, notaConsulta.DataEmissao.Value, notaConsulta.Valor)
                End If
            Next
        End If
    End Sub


#Region "Cronomêtro para Pesquisa Zen"
    ''' <summary>
    ''' Runs on each timer tick. While the deadline is still ahead only the label changes; once it
    ''' passes, the query is released.
    ''' </summary>
    Private Sub AtualizarCronometro()
        ' Verifica se a pesquisa já está liberada ou se precisa atualizar o Label
        If _tempoRestantePesquisaZen > DateTime.Now Then
            AtualizarLabelCronometro()
        Else
            PararCronometro()
        End If
    End Sub
    ''' <summary>
    ''' Shows only the minutes and seconds parts, clamped at zero. A deadline 2 minutes 5 seconds
    ''' away shows "Tempo Restante: 02:05".
    ''' </summary>
    Private Sub AtualizarLabelCronometro()
        ' Calcula o tempo restante
        Dim tempoRestante As TimeSpan = _tempoRestantePesquisaZen - DateTime.Now
        If tempoRestante.TotalSeconds < 0 Then tempoRestante = TimeSpan.Zero

        Dim minutos As Integer = tempoRestante.Minutes
        Dim segundos As Integer = tempoRestante.Seconds
        LblTimerZen.Text = $"Tempo Restante: {minutos:D2}:{segundos:D2}"
    End Sub
    ''' <summary>
    ''' Resolves the database context from the Ninject kernel and builds the Zen service for the
    ''' current branch, company and user. If a wait was already in progress, the countdown restarts
    ''' with its existing deadline. The query period defaults to one month before today through
    ''' today.
    ''' </summary>
    Private Sub CarregarConfiguracoesZen()
        ' Inicializa o contexto e o serviço de integração
        _contexto = IoC.Kernel.Get(Of BancoContexto)()
        _integracaoZen = New Mivorio.Empresarial.Negocios.Integracoes.Zen.IntegracaoZenServico(_contexto, Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa, Variaveis.Codigo_Usuario)

        ' Inicializa o cronômetro e o controle de intervalo
        _timerPesquisaZenIntervalo = New TimeSpan()
        _stopWatchPesquisaZen = New Stopwatch()

        ' Inicia o cronômetro de espera, se necessário
        If _isTempoEsperaPesquisaZen Then IniciarCronometro()


        ' Inicializa as datas de perído da pesquisa 
        txt_dataInicialZen.Text = DateTime.Now.AddMonths(-1).ToString("dd/MM/yyyy")
        txt_dataFinalZen.Text = DateTime.Now.ToString("dd/MM/yyyy")
    End Sub
    ''' <summary>
    ''' A new deadline of now plus Variaveis._tempoFixoPesquisaZen minutes is set only when no wait
    ''' is in progress, so restarting during a wait keeps the old deadline. The query button stays
    ''' disabled until PararCronometro runs.
    ''' </summary>
    Private Sub IniciarCronometro()
        timerPesquisaZen.Start()


        If Not _isTempoEsperaPesquisaZen Then _tempoRestantePesquisaZen = DateTime.Now.AddMinutes(Variaveis._tempoFixoPesquisaZen)

        _isTempoEsperaPesquisaZen = True


        LblTimerZen.ForeColor = Color.Red
        btnConsultaNfeZen.Enabled = False
        AtualizarLabelCronometro()
    End Sub
    ''' <summary>
    ''' Clears the waiting flag and re-enables the query button. The deadline stored here is
    ''' replaced on the next IniciarCronometro, because that flag is now False.
    ''' </summary>
    Private Sub PararCronometro()
        ' Para o cronômetro e reseta os controles
        timerPesquisaZen.Stop()
        _isTempoEsperaPesquisaZen = False
        _tempoRestantePesquisaZen = DateTime.Now.AddMinutes(Variaveis._tempoFixoPesquisaZen)
        btnConsultaNfeZen.Enabled = True

        ' Atualiza os componentes de interface
        LblTimerZen.ForeColor = Color.Green
        LblTimerZen.Text = "Liberado!"

    End Sub
#End Region

    ''' <summary>
    ''' Asks for confirmation only when the final date is strictly later than one month after the
    ''' initial date. From the 10th to the 10th of the next month does not prompt; to the 11th does.
    ''' Declining returns False.
    ''' </summary>
    Private Function ConfirmarConsultaLonga(dataInicial As Date, dataFinal As Date) As Boolean

        ' Se o intervalo for maior que 1 mês, exibe alerta para o usuário
        If dataFinal > dataInicial.AddMonths(1) Then
            Dim confirmar = MsgBox("O intervalo entre as datas é maior que 1 mês. A consulta pode demorar. Deseja continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Aviso de Performance")
            Return confirmar = MsgBoxResult.Yes
        End If

        Return True

    End Function

#End Region

#Region "Validações por Controle Privados"
    ''' <summary>
    ''' A blank date or one that Funcoes.Format_Data rejects shows an error icon; otherwise the icon
    ''' is cleared. e.Cancel is not set, so focus can still leave the box.
    ''' </summary>
    Private Sub ValidarCampoData(txt As TextBox, e As System.ComponentModel.CancelEventArgs)
        Try
            If String.IsNullOrWhiteSpace(txt.Text) OrElse Not Funcoes.Format_Data(txt, txt.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt, "Data inválida.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    Private Sub ValidarCampoFormaPagamento(e As System.ComponentModel.CancelEventArgs)
        Dim consulta = "SELECT DS_FORMA_PAGAMENTO FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {0} AND X_ATIVO = 1"
        ValidarCampoGenerico(txtFormaPagamento, lblFormaPagamento, e, consulta, "Forma de Pagamento", True)
    End Sub
    ''' <summary>
    ''' Trims the box, then clears any previous error and description. It checks that the field is
    ''' filled and numeric, then looks up the description. An empty label after this is the sign
    ''' that validation failed, which ValidarCampoCidade relies on. e.Cancel is never set.
    ''' </summary>
    Private Sub ValidarCampoGenerico(txt As TextBox, lbl As Label, e As System.ComponentModel.CancelEventArgs, query As String, nomeCampo As String, Optional campoObrigatorio As Boolean = True)
        txt.Text = txt.Text.Trim
        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt, "", ErrorIconAlignment.MiddleLeft)
        lbl.Text = ""

        If campoObrigatorio AndAlso String.IsNullOrWhiteSpace(txt.Text) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt, $"O campo {nomeCampo} é obrigatório.", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        If Not IsNumeric(txt.Text) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt, $"O código do {nomeCampo} deve ser numérico.", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        frm_Principal.st_Status.Text = $"Aguarde... Pesquisando {nomeCampo}."
        ' DoEvents lets the status bar message repaint before the query blocks the UI thread.
        Application.DoEvents()

        ' The code is put into the {0} slot, so "15" with the carteira query becomes "... WHERE
        ' CD_CARTEIRA = 15 AND X_ATIVO = 1". A query that finds nothing yields "".
        lbl.Text = Funcoes.retornarValorConsulta(Of String)(String.Format(query, txt.Text), "", False)

        If String.IsNullOrEmpty(lbl.Text) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt, $"Nenhum(a) {nomeCampo} encontrado(a) com este código.", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub
    Private Sub ValidarCampoNaturezaEstoque(e As System.ComponentModel.CancelEventArgs)
        Dim consulta = "SELECT DS_CME FROM TBL_CME WHERE CD_CME = {0} AND X_ATIVO = 1 AND CD_TRANSACAO = 2"
        ValidarCampoGenerico(txtNaturezaEstoque, lblNaturezaEstoque, e, consulta, "Natureza de Estoque", True)
    End Sub
    ''' <summary>
    ''' Clears both date errors, then stops at the first invalid date, so at most one error icon
    ''' shows. The order of the two dates is not checked here.
    ''' </summary>
    Private Function ValidarCamposConsultaZen() As Boolean
        ' Limpa os erros existentes
        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_dataInicialZen, "", ErrorIconAlignment.MiddleLeft)
        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_dataFinalZen, "", ErrorIconAlignment.MiddleLeft)

        ' Valida se as datas são preenchidas corretamente
        If Not IsDate(txt_dataInicialZen.Text) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_dataInicialZen, "A data inicial deve ser preenchida e válida.", ErrorIconAlignment.MiddleLeft)
            Return False
        End If

        If Not IsDate(txt_dataFinalZen.Text) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_dataFinalZen, "A data final deve ser preenchida e válida.", ErrorIconAlignment.MiddleLeft)
            Return False
        End If

        Return True
    End Function
    Private Sub ValidarCampoServico(e As System.ComponentModel.CancelEventArgs)
        ' Without stock control for services, only materials flagged X_SERVICO = 1 are accepted.
        ' The doubled braces keep a literal {0} in the interpolated string for the later
        ' String.Format.
        Dim parte = If(Variaveis.X_Controlar_Estoque_Servicos, "", "AND X_SERVICO = 1")
        Dim consulta = $"SELECT DS_MATERIAL FROM TBL_MATERIAIS WHERE CD_MATERIAL = {{0}} AND X_ATIVO = 1 {parte}"
        ValidarCampoGenerico(txtServico, lblServico, e, consulta, "Serviço", True)
    End Sub
    Private Sub ValidarCampoSubGrupo(e As System.ComponentModel.CancelEventArgs)
        Dim consulta = "SELECT DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = {0}"
        ValidarCampoGenerico(txt_SubGrupo, lbl_SubGrupo, e, consulta, "Sub-Grupo", True)
    End Sub

#End Region

End Class
