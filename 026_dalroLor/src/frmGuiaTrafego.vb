' Fills in an online traffic-guide form, shown in a WebBrowser control, with data from an invoice
' that is already open in another form. On Shown, Inicializar loads the invoice's entity, that
' entity's city, the invoice items and the material of the first item, taking each from the form
' named in frm_Chamou. Only after that does it navigate to the login page, so every later fill
' step can rely on these fields. Each DocumentCompleted then runs the whole chain of fill steps.
' Each step writes into page inputs found by id, name or position and fires clicks or onchange
' events, and AplicarEvento pauses so the page's scripts can reload dependent lists.
Imports System.Linq
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Armamento
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports jalneMex
Public Class frmGuiaTrafego
    ''' <summary>
    ''' The repositories and services below are created in Inicializar and stay Nothing until the
    ''' form has been shown.
    ''' </summary>
    Dim _entidadeRepositorio As Mivorio.Empresarial.Repositorio.Cadastros.EntidadeRepositorio
    Dim _notaFiscalVendaServico As Mivorio.Empresarial.Negocios.Faturamento.NotaFiscalVendaServico
    Dim _materialRepositorio As Mivorio.Empresarial.Repositorio.Materiais.MaterialRepositorio
    Dim _faturamentoServicoBuscar As Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoServicoBusca
    Dim _buscarOutrasNotasServico As Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas.BuscarOutrasNotasServico
    ''' <summary>
    ''' The entity of the open invoice. The same record fills both the transporter tab and the
    ''' destination tab.
    ''' </summary>
    Dim _entidade As Mivorio.Empresarial.Entities.Entidades.Entidade
    ''' <summary>
    ''' The city of _entidade. Its UF and Descricao drive the state and city selects.
    ''' </summary>
    Dim _cidade As Mivorio.Empresarial.Entities.Entidades.Cidade
    ''' <summary>
    ''' Items come typed from either repository, so they are held as Object and their members are
    ''' read through late binding.
    ''' </summary>
    Private _itensNotaFiscal As New List(Of Object)
    ''' <summary>
    ''' The material of the first item only. Its arms-control type sets the origin activity code and
    ''' chooses which serial field goes into every product.
    ''' </summary>
    Private _material As Mivorio.Empresarial.Entities.Materiais.Material
    ''' <summary>
    ''' Set once the products tab starts filling, so later DocumentCompleted events skip that tab.
    ''' </summary>
    Private _produtosPreenchidos As Boolean

    ''' <summary>
    ''' Image indexes refer to the shared image list on frm_Principal. A missing index is reported
    ''' through Trata_Erros together with this method's name.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            btn_Avancar.Image = frm_Principal.img_Menus.Images(25)
            btn_Voltar.Image = frm_Principal.img_Menus.Images(26)

            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmGuiaTrafego_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Carrega_Imagens()
    End Sub

    ''' <summary>
    ''' DocumentCompleted fires for every page and frame the portal loads, so the whole sequence
    ''' runs on each load. Each step first checks that its element id exists, so only the steps for
    ''' tabs present on the current page do anything. The products are entered only once.
    ''' </summary>
    Private Sub navegador_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles navegador.DocumentCompleted
        Try
            AcessarGuiaTrafego()
            PreencherGruiaEmpresaProprietária()
            PreencherTransportador()
            PreencherEmpresaDestino()
            PreencherProdutos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub AcessarGuiaTrafego()
        ' Links are picked by position among all anchors of the page (HtmlElement.Document is the
        ' whole page): the fifth, then the eighth. The Count checks only guarantee that indexes 4
        ' and 7 exist.
        If IsNothing(navegador.Document.GetElementById("FormEfetuarLoginUsuarioRequerente")) = False Then
            Dim Pagina As HtmlElement = navegador.Document.GetElementById("top")
            If Pagina.Document.GetElementsByTagName("a").Count > 4 Then
                Pagina.Document.GetElementsByTagName("a")(4).InvokeMember("click")
            End If

            Dim paginaCampos As HtmlElement = navegador.Document.GetElementById("conteudo")

            If paginaCampos.Document.GetElementsByTagName("a").Count > 7 Then
                paginaCampos.Document.GetElementsByTagName("a")(7).InvokeMember("click")
            End If
        End If
    End Sub

    Private Sub PreencherGruiaEmpresaProprietária()

        If IsNothing(navegador.Document.GetElementById("aba1")) = False Then

            ' The element is looked up again here, although only its Document is used, so the row
            ' search below spans the whole page.
            Dim Documento As HtmlElement = navegador.Document.GetElementById("aba1")

            ' The field is located through the eighth table row of the page. The value comes from
            ' whichever form opened this one, as recorded in frm_Chamou.
            Documento.Document.GetElementsByTagName("tr")(7).GetElementsByTagName("input").GetElementsByName("nuNotaFiscal")(0).SetAttribute("value", If(frm_Chamou = "frm_Notas_Faturamento", frm_Notas_Faturamento.ed_Documento.Text, frm_Outras_Notas.ed_Documento.Text))
            Documento.Document.GetElementsByTagName("tr")(7).GetElementsByTagName("input").GetElementsByName("dtEmissao")(0).SetAttribute("value", If(frm_Chamou = "frm_Notas_Faturamento", frm_Notas_Faturamento.txt_DtEmissao.Text, frm_Outras_Notas.txt_DtEmissao.Text))

            ' Origin activity and signer are set only when tab aba1 is present. The signer step
            ' also checks for aba2 on its own.
            Call PreencherAtividadeEmpresaOrigem()
            Call SelecionarResponsavelAssinaturaGuiaTrafego()

        End If
    End Sub

    ''' <summary>
    ''' Sets the origin activity field to a code chosen by _material's control type. Any other
    ''' control type leaves the field unchanged, and a Nothing _material would fail here.
    ''' </summary>
    Private Sub PreencherAtividadeEmpresaOrigem()
        If IsNothing(navegador.Document.GetElementById("idAtvSelEmpresaField")) = False Then
            If _material.ControleArmamento = TipoControleArmamento.ControlePorSerie Then
                navegador.Document.GetElementById("idAtvSelEmpresaField").SetAttribute("value", "167")
            End If
            If _material.ControleArmamento = TipoControleArmamento.ControlePorLote Then
                navegador.Document.GetElementById("idAtvSelEmpresaField").SetAttribute("value", "171")
            End If
        End If
    End Sub

    Private Sub PreencherTransportador()
        If IsNothing(navegador.Document.GetElementById("aba3")) = False Then
            Dim Documento As HtmlElement = navegador.Document.GetElementById("aba3")
            ' Checks the first radio of the tpIsentoRegistroTran group.
            Documento.Children.Item(0).GetElementsByTagName("input").GetElementsByName("tpIsentoRegistroTran").Item(0).SetAttribute("checked", "1")

            ' Fills the transporter fields from _entidade, the same data used for the destination.
            Call PrenncherDadosEntidadeTransportador(Documento)
        End If
    End Sub

    Private Sub PreencherEmpresaDestino()
        If IsNothing(navegador.Document.GetElementById("aba4")) = False Then
            Dim Documento As HtmlElement = navegador.Document.GetElementById("aba4")
            ' Checks the first radio of the tpIsentoRegistroDes group before the destination
            ' fields are written.
            Documento.Children.Item(0).GetElementsByTagName("input").GetElementsByName("tpIsentoRegistroDes").Item(0).SetAttribute("checked", "1")

            Call PrenncherDadosEntidadeEmpresaDestino(Documento)
        End If
    End Sub

    Private Sub PrenncherDadosEntidadeEmpresaDestino(ByVal htmlElement As HtmlElement)
        Dim htmlElements = htmlElement.Children.Item(0).GetElementsByTagName("input")
        ' Ticks the CPF or CNPJ radio from the digit count of the unformatted number. The
        ' formatted number goes into the text field.
        Call SelecionarFormatoIdentificacao(_entidade.NumeroCPFCNPJSemFormatacao, htmlElements, "tpCnpjCpfDes")
        htmlElements.GetElementsByName("nuCnpjDes").Item(0).SetAttribute("value", _entidade.NumeroCPFCNPJ)
        htmlElements.GetElementsByName("dsNomeDes").Item(0).SetAttribute("value", _entidade.Nome)
        htmlElements.GetElementsByName("dsEnderecoDes").Item(0).SetAttribute("value", _entidade.Endereco)
        htmlElements.GetElementsByName("dsBairroDes").Item(0).SetAttribute("value", _entidade.Bairro)
        htmlElements.GetElementsByName("nuCEPDes").Item(0).SetAttribute("value", _entidade.CEP)
        htmlElements.GetElementsByName("nuTelefoneDes").Item(0).SetAttribute("value", _entidade.Telefone)

        ' Selects the state first, then the city, because the city list depends on the state.
        Call PreencherEstado(htmlElement, "idUFDes", "dsCidadeDes")
        ' The transporter tab does not do this: here the city's onchange is fired by hand, and the
        ' page gets 3 seconds to react.
        htmlElement.Document.GetElementById("dsCidadeDes").InvokeMember("onchange")
        Call AplicarEvento(3000)

    End Sub

    Private Sub PreencherProdutos()
        ' The flag is set before the loop. AplicarEvento pumps messages, so DocumentCompleted can
        ' fire again while items are still being entered, and the flag makes that reentrant run
        ' skip this tab.
        If IsNothing(navegador.Document.GetElementById("aba7")) = False AndAlso Not _produtosPreenchidos Then
            _produtosPreenchidos = True
            Dim htmlElement As HtmlElement = navegador.Document.GetElementById("aba7")
            ' Each item is filled and submitted in turn, in the order the repository returned
            ' them.
            _itensNotaFiscal.ToList().ForEach(Sub(item) PreencherCamposProduto(htmlElement, item))
        End If
    End Sub

    ''' <summary>
    ''' Looks up the item's armament data through the service that matches frm_Chamou, then fills
    ''' one product row and submits it.
    ''' </summary>
    Private Sub PreencherCamposProduto(ByVal htmlElement As HtmlElement, ByVal notaFiscalItem As Object)

        Dim _notaFiscalItemMaterial As Mivorio.Empresarial.Entities.Faturamento.Nota_Fiscal.NotaFiscalItemArmamento
        If frm_Chamou = "frm_Notas_Faturamento" Then
            _notaFiscalItemMaterial = _faturamentoServicoBuscar.BuscarNotaFiscalItemMaterial(
            notaFiscalItem.codigoMaterial, notaFiscalItem.codigoLancamento)
        Else
            _notaFiscalItemMaterial = _buscarOutrasNotasServico.BuscarOutrasNotasItemMaterial(
            notaFiscalItem.codigoMaterial, notaFiscalItem.codigoLancamento)
        End If

        ' An item with no record, or with no NumeroOrdem, is skipped without touching the page.
        If IsNothing(_notaFiscalItemMaterial?.NumeroOrdem) = False Then
            Dim htmlElements = htmlElement.Children.Item(0).GetElementsByTagName("input")
            Dim htmlElementsTextarea = htmlElement.Children.Item(0).GetElementsByTagName("textarea")
            htmlElements.GetElementsByName("nuOrdem").Item(0).SetAttribute("value", _notaFiscalItemMaterial.NumeroOrdem)
            ' Inputs are clicked by position: index 1 after the order number and index 7 to
            ' submit. A change in the page layout shifts both.
            htmlElements.Item(1).InvokeMember("click")
            htmlElementsTextarea.GetElementsByName("dsComplemento").Item(0).SetAttribute("value", _notaFiscalItemMaterial.Complemento)
            ' Quantity is rounded to 2 decimals, for example 3.456 becomes 3.46.
            htmlElements.GetElementsByName("nuQuantidade").Item(0).SetAttribute("value", Math.Round(_notaFiscalItemMaterial.Quantidade, 2))
            ' Convert.ToInt32 rounds half to even, so a Volume of 2.5 becomes 2 and 3.5 becomes 4.
            htmlElements.GetElementsByName("dsVolume").Item(0).SetAttribute("value", Convert.ToInt32(_notaFiscalItemMaterial.Volume))
            htmlElements.GetElementsByName("dsMarca").Item(0).SetAttribute("value", _notaFiscalItemMaterial.Marca)
            ' Lot-controlled material takes the ammunition serial, and everything else takes
            ' NumeroSerie. The choice uses the first item's material for every item.
            htmlElementsTextarea.GetElementsByName("dsNumero").Item(0).SetAttribute("value",
                                                                                    If(_material.ControleArmamento = TipoControleArmamento.ControlePorLote,
                                                                                    _notaFiscalItemMaterial.NumeroSerieMunicao, _notaFiscalItemMaterial.NumeroSerie))

            Call PreencherCombobox(htmlElement, "dsUnidade", _notaFiscalItemMaterial.Unidade)

            ' Waits 10 seconds for the page to process the entered fields before the submit click.
            Call AplicarEvento(10000)
            htmlElements.Item(7).InvokeMember("click")
        End If
    End Sub

    ''' <summary>
    ''' Pumps pending messages, blocks the UI thread for tempo milliseconds, then pumps again. This
    ''' lets page scripts, requests and redraws started by earlier clicks or onchange events run
    ''' before the next step.
    ''' </summary>
    Private Sub AplicarEvento(ByVal tempo As Integer)
        Application.DoEvents()
        Threading.Thread.Sleep(tempo)
        Application.DoEvents()
    End Sub

    Private Sub PrenncherDadosEntidadeTransportador(ByVal htmlElement As HtmlElement)
        Dim htmlElements = htmlElement.Children.Item(0).GetElementsByTagName("input")
        Call SelecionarFormatoIdentificacao(_entidade.NumeroCPFCNPJSemFormatacao, htmlElements, "tpCnpjCpfTran")
        htmlElements.GetElementsByName("dsNomeTran").Item(0).SetAttribute("value", _entidade.Nome)
        htmlElements.GetElementsByName("nuCnpjTran").Item(0).SetAttribute("value", _entidade.NumeroCPFCNPJ)
        htmlElements.GetElementsByName("dsEnderecoTran").Item(0).SetAttribute("value", _entidade.Endereco)
        htmlElements.GetElementsByName("dsBairroTran").Item(0).SetAttribute("value", _entidade.Bairro)
        htmlElements.GetElementsByName("nuCEPTran").Item(0).SetAttribute("value", _entidade.CEP)
        htmlElements.GetElementsByName("nuTelefoneTran").Item(0).SetAttribute("value", _entidade.Telefone)

        ' Unlike the destination tab, no onchange is fired for the city here and there is no extra
        ' wait.
        Call PreencherEstado(htmlElement, "dsUFTranField", "dsCidadeTran")

    End Sub

    Private Sub PreencherEstado(ByVal htmlElement As HtmlElement, ByVal idEstado As String, ByVal idCidade As String)
        ' Enum.Parse turns the UF text into an EstadoEnum member, and its integer value becomes
        ' the option value to match. For example, a member with value 25 selects the option whose
        ' value is "25". A UF that names no member throws ArgumentException.
        If PreencherCombobox(htmlElement, idEstado, CInt(CType(System.Enum.Parse(GetType(Mivorio.Empresarial.BD.Tabelas.Armamento.Enum.EstadoEnum), _cidade.UF), Mivorio.Empresarial.BD.Tabelas.Armamento.Enum.EstadoEnum)).ToString()) = True Then
            ' The city list loads only after the state's onchange runs, hence the 6-second wait
            ' before choosing the city.
            htmlElement.Document.GetElementById(idEstado).InvokeMember("onchange")
            Call AplicarEvento(6000)
            ' City options are matched by their value in proper case, so "SAO PAULO" is looked up
            ' as "Sao Paulo". If nothing matches, the city is left unselected.
            Call PreencherCombobox(htmlElement, idCidade, StrConv(_cidade.Descricao, VbStrConv.ProperCase))
        End If
    End Sub

    ''' <summary>
    ''' Selects the first option whose value attribute equals value exactly. Returns False when the
    ''' select is absent or no option matches. The id is searched across the whole page, not just
    ''' inside htmlElement.
    ''' </summary>
    Private Function PreencherCombobox(ByVal htmlElement As HtmlElement, ByVal id As String, ByVal value As String) As Boolean
        Dim comboBox = htmlElement.Document.GetElementById(id)
        If (IsNothing(comboBox)) = False Then
            Dim combelElemnt = comboBox.GetElementsByTagName("option").Cast(Of HtmlElement).FirstOrDefault(Function(el As HtmlElement) el.GetAttribute("value") = value)
            If IsNothing(combelElemnt) = False Then
                combelElemnt.SetAttribute("selected", "true")
                Return True
            End If

        End If
        Return False
    End Function

    ''' <summary>
    ''' 11 characters, the length of a CPF, checks the second radio of the group. 14 characters, the
    ''' length of a CNPJ, checks the first. Any other length leaves both radios as they are.
    ''' </summary>
    Private Sub SelecionarFormatoIdentificacao(ByVal cpfCnpj As String, ByVal input As HtmlElementCollection, ByVal name As String)
        Select Case cpfCnpj.Length
            Case 11
                input.GetElementsByName(name).Item(1).SetAttribute("checked", "1")
            Case 14
                input.GetElementsByName(name).Item(0).SetAttribute("checked", "1")
            Case Else
                Return
        End Select
    End Sub

    Private Sub SelecionarResponsavelAssinaturaGuiaTrafego()
        If IsNothing(navegador.Document.GetElementById("aba2")) = False Then
            Dim Documento As HtmlElement = navegador.Document.GetElementById("aba2")
            ' Checks the first input of tab aba2.
            Documento.Children.Item(0).GetElementsByTagName("input").Item(0).SetAttribute("checked", "1")
        End If
    End Sub

    Private Sub frmGuiaTrafego_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' DoEvents lets the status text repaint before the database loads block the thread.
            frm_Principal.st_Status.Text = "Aguarde..."
            Application.DoEvents()
            Inicializar()
            ' Navigation is asynchronous. "Pronto." is shown as soon as the request starts, and
            ' the filling happens later in DocumentCompleted.
            Me.navegador.Navigate("https://sgte.eb.mil.br/guiatrafego/login.jsp")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Must run before the first DocumentCompleted, because every fill step reads the fields set
    ''' here. Any value of frm_Chamou other than "frm_Notas_Faturamento" reads from
    ''' frm_Outras_Notas.
    ''' </summary>
    Private Sub Inicializar()
        _entidadeRepositorio = New Mivorio.Empresarial.Repositorio.Cadastros.EntidadeRepositorio(
            Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
        _notaFiscalVendaServico = New Mivorio.Empresarial.Negocios.Faturamento.NotaFiscalVendaServico(
            Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto))
        _materialRepositorio = New Mivorio.Empresarial.Repositorio.Materiais.MaterialRepositorio(
            Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

        _faturamentoServicoBuscar = New Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoServicoBusca(
            Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto))

        _buscarOutrasNotasServico = New Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas.BuscarOutrasNotasServico(
            Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto))

        _entidade = _entidadeRepositorio.ObterEntidade(
            If(frm_Chamou = "frm_Notas_Faturamento", frm_Notas_Faturamento.txt_Cliente.Text, frm_Outras_Notas.txt_Entidade.Text))

        ' The city comes from the entity's own city code, so both transporter and destination use
        ' the entity's address.
        _cidade = _entidadeRepositorio.ObterCidade(_entidade.CodigoCidade)
        If frm_Chamou = "frm_Notas_Faturamento" Then
            _itensNotaFiscal.AddRange(New Mivorio.Empresarial.Repositorio.Faturamentos.NotaVenda.NotaVendaRepositorio(
            RepositorioBaseEmpresarial.ObterInstancia).ObterNotaVendaItens(frm_Notas_Faturamento.lbl_Cod.Text))
        Else
            _itensNotaFiscal.AddRange(New Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas.OutrasNotasRepositorio(
            RepositorioBaseEmpresarial.ObterInstancia).ObterNotasItem(frm_Outras_Notas.lbl_Cod.Text))
        End If

        ' Needs at least one item. An empty list makes FirstOrDefault return Nothing, the
        ' late-bound member access throws, and Shown reports the error.
        _material = _materialRepositorio.BuscarMaterial(_itensNotaFiscal.FirstOrDefault().CodigoMaterial)

    End Sub

    Private Sub btn_Voltar_Click(sender As Object, e As EventArgs) Handles btn_Voltar.Click
        Try
            ' Browser history moves through the portal pages, and each page reached raises
            ' DocumentCompleted and the fill chain again.
            navegador.GoBack()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Avancar_Click(sender As Object, e As EventArgs) Handles btn_Avancar.Click
        Try
            navegador.GoForward()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            ' The toolbar buttons send the keys configured in Cd_Ajuda, Cd_InfoTab and Cd_Sair, so
            ' they behave like pressing those keys.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With Shift held neither key is handled. Each branch exits after its action, so one key press
    ''' triggers at most one action.
    ''' </summary>
    Private Sub frmGuiaTrafego_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then ' F9 - Tabelas Auxiliares
                e.Handled = False : Informacao_Tabelas(Me, "", "") : Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False : Me.Close() : Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
