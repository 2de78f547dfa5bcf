' Looks up DUIMP import declarations through ConsultaDuimpServico. Each returned item becomes an
' addition with one goods line and its tax values. The results are listed in a grid where the user
' ticks which declarations to import. The constructor builds the services on one shared
' BancoContexto and stops if no purchase configuration exists. A search fetches the declaration,
' then each item by its link, then product, exporter and importer data. Importing hands the ticked
' rows to DeclaracaoImportacaoImportarView and closes the form. All of these steps share
' listaDeclaracaoUnicaImportacao, which keeps growing across searches and is rebound to the grid.
Imports ADODB
Imports System.Text.RegularExpressions
Imports calviFen.DeclaracaoImportacao.Entities
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Compras
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Integracoes.Duimp
Imports Mivorio.Empresarial.Entities.Integracoes.Duimp.ItemDuimp
Imports Mivorio.Empresarial.Entities.Integracoes.Duimp.ProdutoDuimp
Imports Mivorio.Empresarial.IntegracaoDUIMP.Servicos
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Newtonsoft.Json
Imports Ninject

Public Class DeclaracaoImportacaoSelecaoDuimpView

    ''' <summary>
    ''' Handed to Get_Permissao_Usuario together with the form when the form loads.
    ''' </summary>
    Dim recordSetPermissoes As ADODB.Recordset

    ''' <summary>
    ''' Read once in the constructor from TBL_EMPRESAS, for the company in Variaveis.Codigo_Empresa.
    ''' </summary>
    Private ReadOnly _tipoEmpresa As Integer
    Private ReadOnly _consultaDuinmpServico As ConsultaDuimpServico
    Private ReadOnly _buscaEntidadeServico As BuscaEntidadeServico
    Private ReadOnly _compraConfiguracaoServico As CompraConfiguracaoServico
    Private ReadOnly _declaracaoImportacaoServico As DeclaracaoImportacaoServico
    Private ReadOnly _paisServico As PaisServico
    Private ReadOnly _regrasCalculo As New RegrasCalculo

    ''' <summary>
    ''' Data source of dgvPesquisa. Each successful single search appends one row, so results from
    ''' earlier searches stay listed and can be ticked together.
    ''' </summary>
    Private listaDeclaracaoUnicaImportacao As New List(Of DeclaracaoUnicaImportacao)

    Public Sub New()

        ' The context is resolved once, and the same instance is passed to every service built
        ' below, so they all work against one context.
        Dim contexto = IoC.Kernel.Get(Of BancoContexto)()

        Dim repositorioBanco As Mivorio.Empresarial.DBO.RepositorioBase = New Mivorio.Empresarial.Repositorio.RepositorioBase()
        _tipoEmpresa = repositorioBanco.BuscarPorQuery(Of Integer)($"SELECT NR_TIPO_EMPRESA " &
                                                                   $" FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa}")
        _buscaEntidadeServico = New BuscaEntidadeServico(contexto)
        _compraConfiguracaoServico = New CompraConfiguracaoServico(contexto, Variaveis.Codigo_Usuario, Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa)
        _paisServico = New PaisServico(contexto)
        _declaracaoImportacaoServico = New DeclaracaoImportacaoServico(contexto)

        ' The purchase configuration supplies the client id and secret that ConsultaDuimpServico
        ' needs. Without it, the throw prevents the form from being created at all.
        Dim configuracaoCompras = _compraConfiguracaoServico.BuscarConfiguracaoCompras()
        If configuracaoCompras Is Nothing Then
            Throw New InvalidOperationException("Configuração de compras não encontrada.")
        End If
        Try
            _consultaDuinmpServico = New ConsultaDuimpServico(configuracaoCompras.DescricaoChaveClientId, configuracaoCompras.DescricaoSenhaClientSecret)
        Catch ex As Exception
            Throw
        End Try
        InitializeComponent()
    End Sub

#Region " Formulario "

    ''' <summary>
    ''' Sets up the form in a fixed sequence: tab order, the current user's permissions, menu hints,
    ''' maximised window, and finally the toolbar icons.
    ''' </summary>
    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim manager = New nMivorio.TabOrder.TabOrderManager(Me)
        manager.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

        Get_Permissao_Usuario(recordSetPermissoes, Me)

        Call Dicas_BarraMenu(Me, barMenu)

        Me.WindowState = FormWindowState.Maximized

        LoadImages()

    End Sub

    Private Sub OnFormClose(sender As Object, e As EventArgs) Handles MyBase.Closed
        Try
            Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press on the form is passed to Enter_Tab together with the form.
    ''' </summary>
    Private Sub OnFormKeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only keys pressed without Shift are handled. The key codes come from Variaveis: the
    ''' table-info key opens Informacao_Tabelas and returns, the search key is only marked
    ''' unhandled, and the exit key closes the form.
    ''' </summary>
    Private Sub OnFormKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Shift = 0 Then
                If e.KeyCode = Variaveis.Cd_InfoTab Then
                    e.Handled = False
                    Call Informacao_Tabelas(Me, "")
                    Exit Sub
                ElseIf e.KeyCode = Variaveis.Cd_Pesquisar Then
                    e.Handled = False
                End If
                If e.KeyCode = Variaveis.Cd_Sair Then
                    e.Handled = False
                    Me.Close()
                End If

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Icons are taken by position from the main form's shared image list. Any error here goes to
    ''' Trata_Erros, so a bad index does not stop the form from loading.
    ''' </summary>
    Private Sub LoadImages()
        Try
            barMenu.ImageList = frm_Principal.img_Menus
            btnPesquisar.Image = frm_Principal.img_Menus.Images(3)
            btnAjuda.Image = frm_Principal.img_Menus.Images(7)
            btnInformacao.Image = frm_Principal.img_Menus.Images(8)
            btnSair.Image = frm_Principal.img_Menus.Images(9)
            btnImportar.Image = frm_Principal.img_Menus.Images(20)
            btnTodos.Image = frm_Principal.img_Menus.Images(58)
            btnNenhum.Image = frm_Principal.img_Menus.Images(17)
            btnGeraLotes.Image = frm_Principal.img_Menus.Images(102)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, CType(Me, Form).Name)
        End Try
    End Sub

    ''' <summary>
    ''' When the initial date is empty, the final date is cleared too. When Format_Data rejects the
    ''' text, e.Cancel keeps focus on the field. When both dates are filled, the same event args go
    ''' to the final-date check, which compares the two dates.
    ''' </summary>
    Private Sub txtDataInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataInicial.Validating
        Try

            If Trim(txtDataInicial.Text) <> "" Then
                If Format_Data(txtDataInicial, txtDataInicial.Text) Then
                    If Trim(txtDataFinal.Text) = "" Then
                        txtDataInicial.Text = txtDataInicial.Text
                    Else
                        Call txtDataFinal_Validating(Me, e)
                        Exit Sub
                    End If
                Else
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                txtDataFinal.Text = ""
            End If

            ' Reached only when no comparison was delegated, so both error icons are cleared here.
            Call Provider_Erro(frm_Principal.ErrorProvider, txtDataInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txtDataFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When the initial date is empty, it is copied from the final date so that CDate has two
    ''' values to compare. A final date one day before the initial date shows an error icon but does
    ''' not cancel validation. The icon later blocks the search through Verifica_ErrorProvider.
    ''' </summary>
    Private Sub txtDataFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataFinal.Validating
        Try

            If Trim(txtDataFinal.Text) <> "" Then
                If Format_Data(txtDataFinal, txtDataFinal.Text) Then
                    If Trim(txtDataInicial.Text) = "" Then
                        txtDataInicial.Text = txtDataFinal.Text
                    End If
                    If CDate(txtDataFinal.Text) < CDate(txtDataInicial.Text) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtDataFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtDataInicial, "", ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtDataFinal, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                ' Empty text is never a date, so an empty final date is filled with the initial
                ' date.
                If Not IsDate(txtDataFinal.Text) Then
                    txtDataFinal.Text = txtDataInicial.Text
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Batch mode hides the DUIMP number panel and stacks the due-date and CPF/CNPJ panels at y 55
    ''' and 84, in the space that panel used.
    ''' </summary>
    Private Sub radioBtnConsultaLote_Click(sender As Object, e As EventArgs) Handles radioBtnConsultaLote.Click
        pnlNumeroDuimp.Visible = False
        pnlVencimento.Visible = True
        pnlVencimento.Location = New Point(0, 55)
        pnlCpfCnpj.Visible = True
        pnlCpfCnpj.Location = New Point(0, 84)
    End Sub

    ''' <summary>
    ''' Single mode shows only the number panel, placed where the due-date panel sits in batch mode.
    ''' </summary>
    Private Sub radioBtnConsultaUnica_Click(sender As Object, e As EventArgs) Handles radioBtnConsultaUnica.Click
        pnlVencimento.Visible = False
        pnlCpfCnpj.Visible = False
        pnlNumeroDuimp.Visible = True
        pnlNumeroDuimp.Location = New Point(0, 55)
    End Sub

    ''' <summary>
    ''' Only rows with Importar ticked are passed on. The form closes right after, and the list is
    ''' discarded with it.
    ''' </summary>
    Private Sub ImportarDados()
        DeclaracaoImportacaoImportarView.ImportarViaDuimp(listaDeclaracaoUnicaImportacao.Where(Function(x) x.Importar).ToList())
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each button's Tag names a field of Variaveis. That field's key code is turned into a key
    ''' description and sent as a {KEY} keystroke, so clicking the button behaves like pressing the
    ''' key.
    ''' </summary>
    Private Sub OnBtnMenuClick(sender As Object, e As EventArgs) Handles btnSair.Click, btnInformacao.Click, btnAjuda.Click
        Try
            SendKeys.Send($"{{{Busca_Descricao_Tecla(GetType(Variaveis).GetField(CType(sender, ToolStripButton).Tag).GetValue(Me))}}}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, CType(Me, Form).Name)
        End Try
    End Sub

    ''' <summary>
    ''' EndEdit commits a checkbox still being edited in the grid. This makes the current row's
    ''' Importar flag up to date before the list is read.
    ''' </summary>
    Private Sub OnBtnImportarClick(sender As Object, e As EventArgs) Handles btnImportar.Click
        dgvPesquisa.EndEdit()
        If ValidarImportarDados() Then
            ImportarDados()
        End If
    End Sub

    ''' <summary>
    ''' Returns True without asking when no ticked row is already imported. Otherwise it asks a
    ''' Yes/No question, and only Yes lets the import continue.
    ''' </summary>
    Private Function ValidarImportarDados() As Boolean
        Dim confirmar As Boolean

        ' The warning looks only at the ticked rows.
        Dim duimsImportadas = listaDeclaracaoUnicaImportacao.
            Any(Function(x) x.Importar AndAlso x.Importada)

        If duimsImportadas Then
            confirmar = MessageBox.Show($"A DUIMP selecionada já foi importada. {vbNewLine}Deseja continuar?", "Atenção", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
        Else
            confirmar = True
        End If

        Return confirmar
    End Function

    ''' <summary>
    ''' Checks the search fields first. Batch mode passes the period and CPF/CNPJ to
    ''' BuscarDuimpPorPeriodo. Single mode fetches one declaration and builds a grid row from it.
    ''' </summary>
    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Try
            If ValidarCamposDePesquisa() = False Then Exit Sub

            If radioBtnConsultaLote.Checked Then

                _consultaDuinmpServico.BuscarDuimpPorPeriodo(txtDataInicial.Text, txtDataFinal.Text, txtCpfCnpj.Text)

            Else

                Dim retornoDuimp = _consultaDuinmpServico.BuscarDuimpUnica(txtNumeroDuimp.Text)
                ' Must run before the supplier and additions are built, because both read
                ' ItemDuimpRetornos, which this call fills.
                ObterAdicoesDuimp(retornoDuimp)
                ' The importer is matched by the NI in the declaration. If it is not registered,
                ' the exception goes to the catch below and no row is added.
                Dim entidadeImportador = _buscaEntidadeServico.BuscarEntidadePorCpfCnpj(retornoDuimp.Identificacao.Importador.Ni)

                If entidadeImportador Is Nothing Then
                    Throw New Exception($"Filial/Entidade com CNPJ {retornoDuimp.Identificacao.Importador.Ni} não localizado.")
                End If

                Dim estadoImportador As Estado = _buscaEntidadeServico.BuscarEstadoPorCodigoCidade(entidadeImportador.CodigoCidade)

                ' The supplier comes from the exporter of the first item only.
                Dim fornecedorDuimp = ObterPopularFornecedor(retornoDuimp.ItemDuimpRetornos.FirstOrDefault())

                ' Each item of the declaration becomes its own addition, in item order.
                Dim adicoes = retornoDuimp.ItemDuimpRetornos.Select(Function(itemRetorno) PopularDeclaracaoUnicaImportacaoAdicao(itemRetorno)).ToList()

                ' New rows start ticked. Inside the initializer, .NumeroDI refers to the value
                ' already assigned above. Importada becomes True when a stored declaration has
                ' that number, which is what later triggers the confirmation in
                ' ValidarImportarDados. The weights, freight and insurance are sums over every
                ' goods line of every addition.
                listaDeclaracaoUnicaImportacao.Add(
                    New DeclaracaoUnicaImportacao() With {.Importar = True,
                                                          .NumeroDI = retornoDuimp.Identificacao.NumeroDI,
                                                          .DataRegistro = retornoDuimp.Identificacao.DataRegistro,
                                                          .TotalAdicoes = retornoDuimp.Adicoes.Count(),
                                                          .FornecedorNome = fornecedorDuimp.NomeFantasia,
                                                          .Fornecedor = fornecedorDuimp,
                                                          .ImportadorNome = entidadeImportador.Nome,
                                                          .ImportadorEnderecoUf = estadoImportador.Uf,
                                                          .LocalDescargaTotalReais = retornoDuimp.Tributos.Mercadoria.ValorTotalLocalEmbarqueBrl,
                                                          .Importada = Not _declaracaoImportacaoServico.BuscarDeclaracaoImportacaoPorNumeroDi(.NumeroDI) Is Nothing,
                                                          .InformacaoComplementar = retornoDuimp.Identificacao.InformacaoComplementar,
                                                          .PesoLiquido = ObterTotalPesoLiquido(adicoes),
                                                          .PesoBruto = ObterTotalPesoLiquido(adicoes),
                                                          .FreteTotalReais = ObterTotalFrete(adicoes),
                                                          .SeguroTotalReais = ObterTotalSeguro(adicoes),
                                                          .DeclaracaoUnicaImportacaoAdicoes = adicoes})

                dgvPesquisa.AutoGenerateColumns = False
                ' Clearing the data source first makes the grid rebind to the same list instance
                ' and show the appended row. List(Of T) raises no change notifications.
                dgvPesquisa.DataSource = Nothing
                dgvPesquisa.DataSource = listaDeclaracaoUnicaImportacao
            End If

        Catch ex As Exception
            ' Service errors may carry a JSON body of type DuimpRetornoErro in the message. If the
            ' message is not JSON, the JsonException branch shows the raw message and returns.
            ' Otherwise the deserialized message is shown.
            Dim novaException As DuimpRetornoErro = Nothing
            Try

                novaException = JsonConvert.DeserializeObject(Of DuimpRetornoErro)(ex.Message)

            Catch jsonEx As JsonException
                Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, CType(Me, Form).Name)
                Exit Sub
            End Try

            Call Trata_Erros(novaException.message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, CType(Me, Form).Name)
        End Try

    End Sub

    ''' <summary>
    ''' Flattens every goods line of every addition and sums its Seguro. An empty list gives 0. For
    ''' example, two additions with one line each, Seguro 10,5 and 4,5, give 15.
    ''' </summary>
    Private Function ObterTotalSeguro(delaracaoUnicaImportacaoAdicoes As List(Of DeclaracaoUnicaImportacaoAdicao)) As Decimal
        Return delaracaoUnicaImportacaoAdicoes.SelectMany(Function(adicaoItem) adicaoItem.DeclaracaoUnicaImportacaoMercadorias, Function(adicaoItem, mercadoria) mercadoria.Seguro).Sum()
    End Function

    ''' <summary>
    ''' Same flattening as ObterTotalSeguro, summing Frete.
    ''' </summary>
    Private Function ObterTotalFrete(delaracaoUnicaImportacaoAdicoes As List(Of DeclaracaoUnicaImportacaoAdicao)) As Decimal
        Return delaracaoUnicaImportacaoAdicoes.SelectMany(Function(adicaoItem) adicaoItem.DeclaracaoUnicaImportacaoMercadorias, Function(adicaoItem, mercadoria) mercadoria.Frete).Sum()
    End Function

    ''' <summary>
    ''' Same flattening, summing each goods line's PesoLiquido.
    ''' </summary>
    Private Function ObterTotalPesoLiquido(delaracaoUnicaImportacaoAdicoes As List(Of DeclaracaoUnicaImportacaoAdicao)) As Decimal
        Return delaracaoUnicaImportacaoAdicoes.SelectMany(Function(adicaoItem) adicaoItem.DeclaracaoUnicaImportacaoMercadorias, Function(adicaoItem, mercadoria) mercadoria.PesoLiquido).Sum()
    End Function

    ''' <summary>
    ''' Only single mode checks the number field. After that, an error icon still set anywhere on
    ''' the form, including the date fields, blocks the search with a message.
    ''' </summary>
    Private Function ValidarCamposDePesquisa() As Boolean

        If radioBtnConsultaUnica.Checked Then
            If String.IsNullOrWhiteSpace(txtNumeroDuimp.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtNumeroDuimp, "Informe o número da DUIMP.", ErrorIconAlignment.MiddleLeft)
            ElseIf Not FormatoCodigoDiValido(txtNumeroDuimp.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtNumeroDuimp, "Formato inválido. Use o formato AABRSSSSSSSSSSD.", ErrorIconAlignment.MiddleLeft)
            End If
        End If

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não foram validados. Favor Corrigir!", 48, My.Application.Info.Title)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Requires exactly two digits, two uppercase letters and eleven digits, 15 characters in all.
    ''' For example, "25BR00000000001" passes, while lowercase letters or any extra character fail.
    ''' </summary>
    Public Function FormatoCodigoDiValido(ByVal valor As String) As Boolean
        If String.IsNullOrWhiteSpace(valor) Then
            Return False
        End If

        Dim pattern As String = "^\d{2}[A-Z]{2}\d{11}$"

        Return Regex.IsMatch(valor, pattern)
    End Function

    ''' <summary>
    ''' Makes one service call per item link and appends each result, in link order, to the object
    ''' passed in. Running it twice on the same object would append every item again.
    ''' </summary>
    Private Sub ObterAdicoesDuimp(retornoDuimp As DuimpRetorno)

        For Each itemLink In retornoDuimp.Itens

            Dim itemRetorno = _consultaDuinmpServico.BuscarItemDuimp(itemLink.Link)
            retornoDuimp.ItemDuimpRetornos.Add(itemRetorno)
        Next

    End Sub

    ''' <summary>
    ''' Builds the single goods line of an item. NCM and denomination come from a separate product
    ''' lookup by the responsible NI, product code and version.
    ''' </summary>
    Private Function PopularDeclaracaoUnicaImportacaoMercadoria(itemRetorno As ItemDuimpRetorno) As DeclaracaoUnicaImportacaoMercadoria

        Dim produtoRetorno = _consultaDuinmpServico.BuscarProduto(itemRetorno.Produto.NiResponsavel, itemRetorno.Produto.Codigo, itemRetorno.Produto.Versao)

        Dim mercadoria As New DeclaracaoUnicaImportacaoMercadoria
        With mercadoria
            .NumeroAdicao = (itemRetorno.Identificacao.NumeroItem)
            .NumeroSequencialItem = (itemRetorno.Identificacao.NumeroItem)
            .CodigoNcm = produtoRetorno.Ncm
            .DescricaoMercadoria = produtoRetorno.Denominacao
            .DescricaoComplementar = itemRetorno.Mercadoria.Descricao
            .UnidadeMedida = itemRetorno.Mercadoria.UnidadeComercial
            ' The service text uses a dot as the decimal separator. It is changed to a comma
            ' before being assigned to the numeric properties, so the string is converted by the
            ' current culture with a comma separator. For example, "123.45" becomes "123,45".
            .Quantidade = itemRetorno.Mercadoria.QuantidadeComercial.Replace(".", ",")
            .ValorTotal = itemRetorno.CondicaoVenda.ValorBrl.Replace(".", ",")
            ' The unit price is the total divided by the quantity, rounded to 7 places by
            ' ArredondamentoAbnt. For example, a total of 100 and a quantity of 3 give 33,3333333.
            .ValorUnitario = RegrasCalculo.ArredondamentoAbnt(.ValorTotal / .Quantidade, 7)
            .PesoBruto = itemRetorno.Mercadoria.PesoLiquido.Replace(".", ",")
            .PesoLiquido = itemRetorno.Mercadoria.PesoLiquido.Replace(".", ",")
            .Frete = itemRetorno.CondicaoVenda.Frete.ValorBRL.Replace(".", ",")
            .Seguro = itemRetorno.CondicaoVenda.Seguro.ValorBRL.Replace(".", ",")
        End With

        Return mercadoria
    End Function

    ''' <summary>
    ''' Builds one addition per item and numbers it with the item number. Each tax field is picked
    ''' from TributosCalculados by the type code II, IPI, COFINS or PIS. A type absent from the list
    ''' leaves the field at 0, and two entries of the same type make SingleOrDefault throw.
    ''' </summary>
    Private Function PopularDeclaracaoUnicaImportacaoAdicao(itemRetorno As ItemDuimpRetorno) As DeclaracaoUnicaImportacaoAdicao

        Dim adicaoDuimp As New DeclaracaoUnicaImportacaoAdicao With {.NumeroAdicao = (itemRetorno.Identificacao.NumeroItem),
                                                                     .DadosMercadoriaPesoLiquido = itemRetorno.Mercadoria.PesoLiquido.Replace(".", ",")}

        With adicaoDuimp
            .IiBaseCalculo = If(itemRetorno.Tributos.TributosCalculados.Where(Function(a1) a1.Tipo = "II").Select(Function(a2) a2.MemoriaCalculo.BaseCalculoBrl).SingleOrDefault(), 0)
            .IiAliquotaAdValorem = If(itemRetorno.Tributos.TributosCalculados.Where(Function(a1) a1.Tipo = "II").Select(Function(a2) a2.MemoriaCalculo.ValorAliquota).SingleOrDefault(), 0)
            .IiAliquotaValorRecolher = If(itemRetorno.Tributos.TributosCalculados.Where(Function(a1) a1.Tipo = "II").Select(Function(a2) a2.ValoresBrl.ARecolher).SingleOrDefault(), 0)
            .IpiBaseCalculo = If(itemRetorno.Tributos.TributosCalculados.Where(Function(a1) a1.Tipo = "IPI").Select(Function(a2) a2.MemoriaCalculo.BaseCalculoBrl).SingleOrDefault(), 0)
            .IpiAliquotaAdValorem = If(itemRetorno.Tributos.TributosCalculados.Where(Function(a1) a1.Tipo = "IPI").Select(Function(a2) a2.MemoriaCalculo.ValorAliquota).SingleOrDefault(), 0)
            .IpiAliquotaValorRecolher = If(itemRetorno.Tributos.TributosCalculados.Where(Function(a1) a1.Tipo = "IPI").Select(Function(a2) a2.ValoresBrl.ARecolher).SingleOrDefault(), 0)
            .CofinsBaseCalculoValor = If(itemRetorno.Tributos.TributosCalculados.Where(Function(a1) a1.Tipo = "COFINS").Select(Function(a2) a2.MemoriaCalculo.BaseCalculoBrl).SingleOrDefault(), 0)
            .CofinsAliquotaAdValorem = If(itemRetorno.Tributos.TributosCalculados.Where(Function(a1) a1.Tipo = "COFINS").Select(Function(a2) a2.MemoriaCalculo.ValorAliquota).SingleOrDefault(), 0)
            .CofinsAliquotaValorRecolher = If(itemRetorno.Tributos.TributosCalculados.Where(Function(a1) a1.Tipo = "COFINS").Select(Function(a2) a2.ValoresBrl.ARecolher).SingleOrDefault(), 0)
            .PisBaseCalculoValor = If(itemRetorno.Tributos.TributosCalculados.Where(Function(a1) a1.Tipo = "PIS").Select(Function(a2) a2.MemoriaCalculo.BaseCalculoBrl).SingleOrDefault(), 0)
            .PisPasepAliquotaAdValorem = If(itemRetorno.Tributos.TributosCalculados.Where(Function(a1) a1.Tipo = "PIS").Select(Function(a2) a2.MemoriaCalculo.ValorAliquota).SingleOrDefault(), 0)
            .PisPasepAliquotaValorRecolher = If(itemRetorno.Tributos.TributosCalculados.Where(Function(a1) a1.Tipo = "PIS").Select(Function(a2) a2.ValoresBrl.ARecolher).SingleOrDefault(), 0)
            .DadosMercadoriaCodigoNcm = itemRetorno.Produto.Ncm
            ' The FCP percentage is always set to zero here.
            .PercentualFcpIcms = 0.00D
            ' Each addition carries exactly one goods line, built from the same item.
            .DeclaracaoUnicaImportacaoMercadorias = New List(Of DeclaracaoUnicaImportacaoMercadoria) From {PopularDeclaracaoUnicaImportacaoMercadoria(itemRetorno)}
        End With

        Return adicaoDuimp
    End Function

    ''' <summary>
    ''' Looks up the exporter by the item's operator NI and code, using the first match. With no
    ''' match, an empty Fornecedor is returned.
    ''' </summary>
    Private Function ObterPopularFornecedor(itemRetorno As ItemDuimpRetorno) As calviFen.DeclaracaoImportacao.Entities.Fornecedor

        Dim operadorEstancgeiro = _consultaDuinmpServico.BuscarOperadorEstangeiro(itemRetorno.Exportador.NiOperador, itemRetorno.Exportador.Codigo).FirstOrDefault()

        If operadorEstancgeiro Is Nothing Then
            Return New calviFen.DeclaracaoImportacao.Entities.Fornecedor()
        End If

        ' The registered entity is searched by the operator's name, and the country by the
        ' operator's country code.
        Dim entidadeFornecedor As Mivorio.Empresarial.BD.Tabelas.Entidade = _buscaEntidadeServico.BuscarEntidadePorNome(operadorEstancgeiro.Nome)

        Dim paisFornecedor As Pais = _paisServico.BuscarPaisPorSigla(operadorEstancgeiro.CodigoPais)

        ' When no registered entity is found, name, city, street and country come from the
        ' operator and country lookup. Otherwise they come from the entity and its city, state and
        ' country chain, with empty text where a link is missing. IIf evaluates both arms every
        ' time, which is why the entity arms use ?. and so do not fail when the entity is Nothing.
        ' State, district, CNPJ, CEP and state registration are fixed values in every case.
        Dim fornecedorRetorno = New calviFen.DeclaracaoImportacao.Entities.Fornecedor With {.RazaoSocial = IIf(entidadeFornecedor Is Nothing, operadorEstancgeiro.Nome, If(entidadeFornecedor?.Nome, String.Empty)),
                                                       .NomeFantasia = IIf(entidadeFornecedor Is Nothing, operadorEstancgeiro.Nome, If(entidadeFornecedor?.Nome, String.Empty)),
                                                       .PaisNome = IIf(entidadeFornecedor Is Nothing, If(paisFornecedor?.DescricaoPais, String.Empty), If(entidadeFornecedor?.Cidades?.Estados?.EnderecosPaises?.DescricaoPais, String.Empty)),
                                                       .PaisBacen = IIf(entidadeFornecedor Is Nothing, If(paisFornecedor?.CodigoBacen, 0), If(entidadeFornecedor?.Cidades?.Estados?.EnderecosPaises?.CodigoPaisBacen, String.Empty)),
                                                       .Estado = "EX",
                                                       .Cidade = IIf(entidadeFornecedor Is Nothing, operadorEstancgeiro.NomeCidade, If(entidadeFornecedor?.Cidades?.Nome, String.Empty)),
                                                       .Numero = IIf(entidadeFornecedor Is Nothing, 0, If(entidadeFornecedor?.NumeroEndereco, String.Empty)),
                                                       .Complemento = IIf(entidadeFornecedor Is Nothing, String.Empty, If(entidadeFornecedor?.ComplementoEntrega, String.Empty)),
                                                       .Bairro = "N/I",
                                                       .Endereco = IIf(entidadeFornecedor Is Nothing, operadorEstancgeiro.Logradouro, If(entidadeFornecedor?.Logradouro, String.Empty)),
                                                       .Cnpj = "00.000.000/0000-00",
                                                       .Cep = "00000-000",
                                                       .InscEstadual = "ISENTO"}

        Return fornecedorRetorno
    End Function

#End Region

#Region " Validações "

    ''' <summary>
    ''' Reformats the field only when the text is fully numeric, so text that is already masked
    ''' stays as typed. This handler never cancels validation.
    ''' </summary>
    Private Sub txtCpfCnpj_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCpfCnpj.Validating
        If txtCpfCnpj.Text <> "" Then
            If IsNumeric(txtCpfCnpj.Text) Then
                txtCpfCnpj.Text = RetornaCpfCnpjFormatado(Me, txtCpfCnpj.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the number field's error icon as soon as it has text, so an error from an earlier
    ''' attempt does not block the next search. The format is checked again when searching.
    ''' </summary>
    Private Sub txtNumeroDuimp_TextChanged(sender As Object, e As EventArgs) Handles txtNumeroDuimp.TextChanged
        Dim campoTexto As TextBox = CType(sender, TextBox)
        If Not String.IsNullOrWhiteSpace(txtNumeroDuimp.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, campoTexto, String.Empty, ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' Only the column named "Importada" is changed, and only when its value is a Boolean.
    ''' FormattingApplied tells the grid not to format that cell any further.
    ''' </summary>
    Private Sub dgvPesquisa_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles dgvPesquisa.CellFormatting
        If dgvPesquisa.Columns(e.ColumnIndex).Name = "Importada" Then
            ' Converte o valor para "SIM" ou "NÃO"
            If e.Value IsNot Nothing AndAlso TypeOf e.Value Is Boolean Then
                e.Value = If(CBool(e.Value), "SIM", "NÃO")
                e.FormattingApplied = True
            End If
        End If
    End Sub


#End Region

End Class
