' Reads SINTEGRA state registry pages shown in the embedded WebBrowser control, shows each state's
' captcha in pb_Captcha, and copies company registration fields from the loaded page into an
' entidade structure passed by reference. Most captcha loaders load the image's src URL into the
' picture box, while Mato Grosso and Mato Grosso do Sul copy the rendered image through the
' clipboard in RecortarCaptchaBrowser. The Santa Catarina loader also stores the page's
' __VIEWSTATE and __EVENTVALIDATION values in Code_View and Code_Validation, and the Sergipe
' loader stores a token cut from the image file name in Code_Captcha. Field readers either look
' elements up by id or match label text in AdicionarInformacaoEntidadeSintegra, and small helpers
' reshape date and CNAE text. Each captcha loader catches any exception and reports its message
' and method name through Trata_Erros.
Imports System.Text

Partial Public Class frm_Busca_Dados_SEFAZ
    Inherits System.Windows.Forms.Form

    Private Sub CarregarCaptchaEstadoSantaCatarina()

        Try

            ' When the page already contains frm_EmpresaSocios, the method returns without loading
            ' a captcha or touching Code_View and Code_Validation.
            If IsNothing(Me.navegador.Document.GetElementById("frm_EmpresaSocios")) = False Then Exit Sub

            ' A not-found label shows the message and sends the browser back to the search page;
            ' nothing more is read from the current page.
            If IsNothing(Me.navegador.Document.GetElementById("lblNaoEncontrado")) = False Then
                MsgBox(" O CNPJ Informado não consta na base de dados do SINTEGRA.", MsgBoxStyle.Information)
                Me.navegador.Navigate("http://sistemas3.sef.sc.gov.br/sintegra/consulta_empresa_pesquisa.aspx")
                Exit Sub
            End If

            ' Only the first img inside UpdatePanel1 is used; the ?. operators make a missing
            ' panel give Nothing instead of throwing.
            Dim imagens As HtmlElement = Me.navegador.Document.GetElementById("UpdatePanel1")?.GetElementsByTagName("img")?(0)
            If IsNothing(imagens) = False Then
                Me.pb_Captcha.Load(imagens.GetAttribute("src"))
            End If

            ' There is no null check here, so a page without __VIEWSTATE throws into the Catch and
            ' Code_Validation keeps its previous value.
            Me.Code_View = Me.navegador.Document.GetElementById("__VIEWSTATE").GetAttribute("value")
            Me.Code_Validation = Me.navegador.Document.GetElementById("__EVENTVALIDATION").GetAttribute("value")

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, ControlChars.NewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub CarregarCaptchaEstadoSaoPaulo()

        Try

            ' If the page has no element with this id, the picture box is left unchanged.
            Dim loliimg As HtmlElement = navegador.Document.GetElementById("ctl00_conteudoPaginaPlaceHolder_filtroTabContainer_filtroEmitirCertidaoTabPanel_imagemDinamica")
            If IsNothing(loliimg) = False Then
                Me.pb_Captcha.Load(loliimg.GetAttribute("src"))
            End If

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, ControlChars.NewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub CarregarCaptchaEstadoMatoGrosso()
        Try

            ' The page text is matched literally, including its replacement characters; on a match
            ' a new captcha is requested and the old image is not copied.
            If Me.navegador.DocumentText.Contains("C�digo de caracteres inv�lido") Then
                MsgBox(String.Format("Código de caracteres inválido!{0}Captcha Inválido.", ControlChars.NewLine), MsgBoxStyle.Information)
                GerarCaptcha()
                Exit Sub
            End If

            ' Copies the image whose src contains "geradorcaracteres" into pb_Captcha by way of
            ' the clipboard.
            RecortarCaptchaBrowser(Me.navegador, "geradorcaracteres")

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, ControlChars.NewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub CarregarCaptchaEstadoMatoGrossoDoSul()

        Try

            RecortarCaptchaBrowser(Me.navegador, "GetCaptcha")

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, ControlChars.NewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub CarregarCaptchaEstadoParana()
        Try

            ' Focusing the code field and running the page script apareceImg happen before
            ' imgSintegra's src is read. A missing input field throws here and goes to the Catch.
            Me.navegador.Document.GetElementById("data[Sintegra1][CodImage]").InvokeMember("focus")
            Me.navegador.Document.InvokeScript("apareceImg")

            Dim imgsintegra As HtmlElement = navegador.Document.GetElementById("imgSintegra")
            If IsNothing(imgsintegra) = False Then
                Me.pb_Captcha.Load(imgsintegra.GetAttribute("src"))
            End If

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, ControlChars.NewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub CarregarCaptchaEstadoRoraima()

        Try

            ' Unlike the Santa Catarina loader, a missing captchaImage container throws into the
            ' Catch; the IsNothing check below only guards the img lookup.
            Dim img As HtmlElement = Me.navegador.Document.GetElementById("captchaImage").GetElementsByTagName("img")(0)
            If IsNothing(img) = False Then
                Me.pb_Captcha.Load(img.GetAttribute("src"))
            End If

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, ControlChars.NewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try


    End Sub

    Private Sub CarregarCaptchaEstadoSergipe()

        Try

            ' The captcha is the first img under the parent of the cdImagem element.
            Dim img As HtmlElement = Me.navegador.Document.GetElementById("cdImagem").Parent.GetElementsByTagName("img")(0)
            If IsNothing(img) = False Then
                Dim scr As String = img.GetAttribute("src")
                Me.pb_Captcha.Load(scr)

                ' Keeps the file name after the last "/" without ".jpg"; for example, a src ending
                ' in "/img/ab12.jpg" gives "ab12".
                Me.Code_Captcha = scr.Substring(scr.LastIndexOf("/") + 1).Replace(".jpg", "")

            End If

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, ControlChars.NewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Joins the street type and the street name with one space; if both are empty the result is "
    ''' ", which callers Trim.
    ''' </summary>
    Private Function MontarLogadouroSintegraMG(ByVal navegador As WebBrowser) As String
        Return navegador.Document.GetElementById("enderecoEstabelecimento.nomeTipoLogradouro").GetAttribute("value") & " " &
               navegador.Document.GetElementById("enderecoEstabelecimento.nomeLogradouro").GetAttribute("value")

    End Function

    ''' <summary>
    ''' Returns nothing; its results go through the ByRef entidade. Any missing element id throws a
    ''' NullReferenceException to the caller, and fields set before that point stay set. Ds_Fantasia
    ''' copies Ds_Nome, and Nr_Cnae keeps the first 9 characters of the CNAE description, so
    ''' "4711-3/01 Comércio" gives "4711-3/01".
    ''' </summary>
    Private Function ObterInformacoesDadosPrincipaisSintegraMg(ByRef entidade As entidade,
                                                              ByVal navegador As WebBrowser)


        entidade.Ds_IE = Trim(Funcoes.ObterSomenteNumeros(navegador.Document.GetElementById("inscricaoEstadual.identificacaoFormatada").GetAttribute("value")))
        entidade.Ds_CNPJ = Trim(Mivorio.Empresarial.Utilitarios.UtilitarioTexto.RemoverFormatacaoCnpjCpf(navegador.Document.GetElementById("cnpj.identificacaoFormatada").GetAttribute("value")))
        entidade.Ds_Nome = Trim(navegador.Document.GetElementById("nomeEmpresarial").GetAttribute("value"))
        entidade.Ds_Fantasia = entidade.Ds_Nome

        entidade.Nr_Cnae = Microsoft.VisualBasic.Mid(Trim(navegador.Document.GetElementById("cnaefPrincipal.descricao").GetAttribute("value")), 1, 9)
        entidade.Dt_Abertura = Trim(navegador.Document.GetElementById("dataSituacao").GetAttribute("value"))



    End Function

    ''' <summary>
    ''' Fills the address fields from the same page as the main data and, like that method, throws
    ''' on the first missing id.
    ''' </summary>
    Private Function ObterInformacoesEnderecoSintegraMG(ByRef entidade As entidade,
                                                        ByVal navegador As WebBrowser)


        entidade.Ds_Endereco = Trim(MontarLogadouroSintegraMG(navegador))
        entidade.Ds_Numero = Trim(Funcoes.ObterSomenteNumeros(navegador.Document.GetElementById("enderecoEstabelecimento.numero").GetAttribute("value")))
        entidade.Ds_Complemento = Trim(navegador.Document.GetElementById("txtComplemento").GetAttribute("value"))
        entidade.Ds_CEP = Trim(Funcoes.ObterSomenteNumeros(navegador.Document.GetElementById("enderecoEstabelecimento.cep").GetAttribute("value")))
        entidade.Ds_Bairro = Trim(navegador.Document.GetElementById("enderecoEstabelecimento.nomeBairro").GetAttribute("value"))
        entidade.Ds_Cidade = Trim(navegador.Document.GetElementById("enderecoEstabelecimento.nomeMunicipio").GetAttribute("value"))
        entidade.Ds_UF = Trim(navegador.Document.GetElementById("enderecoEstabelecimento.sgUf_").GetAttribute("value"))


    End Function

    ''' <summary>
    ''' Builds a form-urlencoded body: cnpj is inserted unchanged into both tDoc and tCNPJ, the
    ''' empty tCCE and tCPF keys are still sent, and "%28%29" is already percent-encoded. The string
    ''' is returned as UTF-8 bytes.
    ''' </summary>
    Private Function MontarPostSintegraGO(ByVal cnpj As String) As Byte()

        Dim postDataString As String = "rTipoDoc=2" & "&"
        postDataString = postDataString &
                         "tDoc=" & cnpj & "&"

        postDataString = postDataString &
                         "tCCE=" & "&"

        postDataString = postDataString &
                         "tCNPJ=" & cnpj & "&"

        postDataString = postDataString &
                         "tCPF=" & "&"

        postDataString = postDataString &
                         "btCGC=Consultar&" &
                         "zion.SystemAction=consultarSintegra%28%29&" &
                         "zion.OnSubmited=" & "&" &
                         "zion.FormElementPosted=zionFormID_1" & "&" &
                         "zionPostMethod=" & "&" &
                         "zionRichValidator=true"

        Dim postBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(postDataString)

        Return postBytes

    End Function

    ''' <summary>
    ''' Converts the text to UTF-8 bytes only; no URL encoding is applied.
    ''' </summary>
    Private Function ConverterStringParaEncodeBytes(ByVal entrada As String) As Byte()

        Dim postBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(entrada)
        Return postBytes

    End Function


    ''' <summary>
    ''' Matches the label cell's InnerHtml exactly, so whitespace or markup differences miss. Each
    ''' field accepts two label styles, plain text ending in a colon and bold uppercase text.
    ''' Unknown labels leave entidade unchanged, and a label seen twice overwrites the earlier
    ''' value.
    ''' </summary>
    Private Function AdicionarInformacaoEntidadeSintegra(ByRef entidade As entidade,
                                                        ByVal elementoPai As HtmlElement,
                                                        ByVal elementoFilho As HtmlElement)

        Select Case elementoPai.InnerHtml
            Case "Inscrição Estadual - CCE :", "<b>CF/DF</b>"
                entidade.Ds_IE = Trim(elementoFilho.InnerText)
            Case "CNPJ:", "<b>CNPJ/CPF</b>"
                entidade.Ds_CNPJ = Trim(elementoFilho.InnerText)
            Case "Nome Empresarial:", "<b>RAZÃO SOCIAL</b>"
                entidade.Ds_Nome = Trim(elementoFilho.InnerText)
                entidade.Ds_Fantasia = entidade.Ds_Nome
            Case "Logradouro:", "<b>LOGRADOURO</b>"
                entidade.Ds_Endereco = Trim(elementoFilho.InnerText)
            Case "Número:", "<b>NÚMERO</b>"
                entidade.Ds_Numero = Trim(elementoFilho.InnerText)
            Case "Complemento:", "<b>Complemento</b>"
                entidade.Ds_Complemento = Trim(elementoFilho.InnerText)
            Case "CEP:", "<b>CEP</b>"
                entidade.Ds_CEP = Trim(elementoFilho.InnerText)
            Case "Bairro:", "<b>BAIRRO</b>"
                entidade.Ds_Bairro = Trim(elementoFilho.InnerText)
            Case "Município:", "<b>MUNICÍPIO</b>"
                entidade.Ds_Cidade = Trim(elementoFilho.InnerText)
            Case "UF:", "<b>UF</b>"
                entidade.Ds_UF = Trim(elementoFilho.InnerText)
            Case "Atividade Econômica:"
                ' The first 7 characters are taken as raw CNAE digits; "4711301 - Comércio"
                ' becomes "4711301" and then "4711-3/01".
                entidade.Nr_Cnae = FormatarCnae(Mid(Trim(elementoFilho.InnerText), 1, 7), 1)
            Case "<b>ATIVIDADE PRINCIPAL</b>"
                ' Here the first 10 characters are passed to format type 2, which skips the first
                ' character.
                entidade.Nr_Cnae = FormatarCnae(Mid(Trim(elementoFilho.InnerText), 1, 10), 2)
            Case "Data de Cadastramento:", "<b>DATA DESSA SITUAÇÃO CADASTRAL</b>"
                entidade.Dt_Abertura = Trim(elementoFilho.InnerText)
        End Select

    End Function


    ''' <summary>
    ''' Type 1 turns characters 1 to 4, 5 and 6 to 7 into "dddd-d/dd". Any other type uses
    ''' characters 2 to 6, 7 and 8 to 9. Mid returns empty text past the end, so short input yields
    ''' shorter parts around the "-" and "/".
    ''' </summary>
    Private Function FormatarCnae(ByVal entrada As String, ByVal tipo As Int32) As String

        Dim resultado As String

        If tipo = 1 Then
            resultado = Mid(entrada, 1, 4) & "-" & Mid(entrada, 5, 1) & "/" & Mid(entrada, 6, 2)
        Else
            resultado = Mid(entrada, 2, 5) & "-" & Mid(entrada, 7, 1) & "/" & Mid(entrada, 8, 2)
        End If

        Return resultado

    End Function

    ''' <summary>
    ''' Uses an MSHTML control range to copy each matching image to the clipboard and reads it back
    ''' as a Bitmap. IndexOf &gt; 0 skips a match at index 0. Each match overwrites pb_Captcha, so
    ''' the last matching image wins. The clipboard's previous content is replaced. If the clipboard
    ''' holds no image, GetImage returns Nothing and the picture box is cleared.
    ''' </summary>
    Private Function RecortarCaptchaBrowser(ByVal navegador As WebBrowser,
                                            ByVal nomeImagem As String)

        Dim document As mshtml.IHTMLDocument2 = navegador.Document.DomDocument

        Dim body As mshtml.HTMLBody = document.body

        Dim imgSelecionada As mshtml.IHTMLImgElement
        Dim ctrlRange As mshtml.IHTMLControlRange

        Dim img As Bitmap = Nothing

        For Each imgSelecionada In document.images

            If imgSelecionada.src.IndexOf(nomeImagem) > 0 Then

                ctrlRange = body.createControlRange()

                ctrlRange.add(imgSelecionada)
                ctrlRange.execCommand("Copy", False)

                ' Lets pending Windows messages run between the copy and the clipboard read.
                Application.DoEvents()

                img = Clipboard.GetImage()
                Me.pb_Captcha.Image = img

                Application.DoEvents()

            End If
        Next


    End Function

    ''' <summary>
    ''' Values are stored exactly as the page gives them, without Trim. Nr_Cnae is set to empty, and
    ''' the opening date is reshaped by FormatarDataSintegraMS.
    ''' </summary>
    Private Function MontarInformacoesSintegraMS(ByRef entidade As entidade,
                                                 ByVal navegador As WebBrowser)

        entidade.Ds_IE = navegador.Document.GetElementById("inscricaoEstadual").GetAttribute("value")
        entidade.Ds_CNPJ = navegador.Document.GetElementById("pessoa_cnpjcpf").GetAttribute("value")
        entidade.Ds_Nome = navegador.Document.GetElementById("pessoa_nome").GetAttribute("value")
        entidade.Ds_Fantasia = entidade.Ds_Nome

        entidade.Ds_Endereco = navegador.Document.GetElementById("pessoa_pessoaEndereco_logradouro").GetAttribute("value")
        entidade.Ds_Numero = navegador.Document.GetElementById("pessoa_pessoaEndereco_numero").GetAttribute("value")
        entidade.Ds_Complemento = navegador.Document.GetElementById("pessoa_pessoaEndereco_complemento").GetAttribute("value")
        entidade.Ds_CEP = navegador.Document.GetElementById("pessoa_pessoaEndereco_cep").GetAttribute("value")
        entidade.Ds_Bairro = navegador.Document.GetElementById("pessoa_pessoaEndereco_bairro").GetAttribute("value")
        entidade.Ds_Cidade = navegador.Document.GetElementById("pessoa_pessoaEndereco_municipio").GetAttribute("value")
        entidade.Ds_UF = navegador.Document.GetElementById("pessoa_pessoaEndereco_uf").GetAttribute("value")

        entidade.Nr_Cnae = ""

        entidade.Dt_Abertura = FormatarDataSintegraMS(navegador.Document.GetElementById("dataInicioAtividade").GetAttribute("value"))
    End Function

    ''' <summary>
    ''' Puts characters 3 to 4 first, then the month, then characters 6 to 9. When characters 1 to 2
    ''' are not numeric, the single first character gets a leading zero. For example, "3/15/2021"
    ''' gives "15" + "/03" + "/2021" = "15/03/2021".
    ''' </summary>
    Private Function FormatarDataSintegraMS(ByVal data As String) As String

        Dim resultado As String = ""

        resultado = Mid(data, 3, 2)

        If IsNumeric(Mid(data, 1, 2)) Then
            resultado = resultado & "/" & Mid(data, 1, 2)
        Else
            resultado = resultado & "/0" & Mid(data, 1, 1)
        End If


        resultado = resultado & "/" & Mid(data, 6, 4)

        Return resultado

    End Function

    ''' <summary>
    ''' A value type, so the fill methods take it ByRef to update the caller's copy. Dates, CEP,
    ''' CNPJ and IE are kept as text.
    ''' </summary>
    Private Structure entidade
        Public Ds_Dados As String
        Public Ds_Linha As String
        Public Ds_Nome As String
        Public Ds_Fantasia As String
        Public Ds_Endereco As String
        Public Ds_Numero As String
        Public Ds_Complemento As String
        Public Ds_CEP As String
        Public Ds_Bairro As String
        Public Cd_Cidade As String
        Public Ds_Cidade As String
        Public Ds_UF As String
        Public X_Estrangeira As Boolean
        Public Ds_CNPJ As String
        Public Ds_IE As String
        Public Nr_Cnae As String
        Public Cd_Atividade_Federal As String
        Public Ds_Atividade_Federal As String
        Public Dt_Abertura As String
    End Structure

End Class
