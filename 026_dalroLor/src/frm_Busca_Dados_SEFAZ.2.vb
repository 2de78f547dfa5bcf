' Reads a company's registration details from a lookup page loaded in the form's embedded browser,
' completes them from the database, and then either updates an existing entity row or fills in the
' form that opened this one. Importar_Dados chooses a parsing branch from Me.Tag and, for
' SEFAZ_RS, from the state picked in cmb_UF; each branch pairs a label cell with the cell or cells
' next to it and writes the value into one entidade object. After parsing, the IE is masked, the
' city and CNAE are looked up through the shared CnBanco connection, and the CNPJ must end up 18
' characters long. Only then is TBL_ENTIDADES searched by CNPJ, and the form closes itself when
' that flow completes.
Imports ADODB
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities
Imports System.Text

Partial Public Class frm_Busca_Dados_SEFAZ
    Inherits Form

#Region "Metodos"

    ''' <summary>
    ''' Runs the whole import in one pass: parse the page, normalise fields, resolve the city and
    ''' federal activity, validate the CNPJ, then update or hand off. Status text and DoEvents calls
    ''' between stages keep the main window's status bar current while each blocking query runs.
    ''' </summary>
    Private Sub Importar_Dados()
        ' Declared outside the Try so the Catch block can still reach it to cancel a pending edit
        ' and close it.
        Dim rsDados As Recordset = Nothing
        Try
            Dim fr As HtmlWindow
            Dim rsCidade As Recordset
            ' Reused for all three queries and cleared after each recordset is opened.
            Dim StSql As String
            Dim rsAtividadeFederal As Recordset
            ' Collects every scraped value. The branches below fill only the fields whose labels
            ' they find, and later steps overwrite the city fields from the database.
            Dim DadosEntidade As New entidade
            'Frame central, listando as infomações do cliente
            Select Case Me.Tag
                ' For these tags only the raw text of the second frame (index 1) is stored in
                ' Ds_Dados; no individual field is parsed from it in this method.
                Case "SRF", "SINTEGRA"
                    fr = CType(navegador.Document.Window.Frames().Item(1), HtmlWindow)
                    DadosEntidade.Ds_Dados = fr.Document.Body.OuterText
            End Select

            ' Field-by-field parsing happens only under the SEFAZ_RS tag, and the layout used
            ' depends on the state shown in cmb_UF.
            If Me.Tag = "SEFAZ_RS" Then
                Select Case cmb_UF.Text
                    Case "RS"
                        ' Walks every element until one with id tdConteudo is found; elements
                        ' without an id are skipped so the comparison never runs on Nothing.
                        For Each Element As HtmlElement In navegador.Document.All
                            If Element.Id Is Nothing Then Continue For
                            If Element.Id = "tdConteudo" Then
                                Dim EIy As HtmlElement = navegador.Document.GetElementById(Element.Id)

                                If EIy IsNot Nothing Then
                                    ' EIy.Document is the element's owning HtmlDocument, so this
                                    ' collects every TD on the page, not only those inside
                                    ' tdConteudo.
                                    Dim webElementCollection As HtmlElementCollection = EIy.Document.GetElementsByTagName("TD")
                                    Dim j As Int32
                                    Dim texto As String
                                    For j = 0 To webElementCollection.Count - 1
                                        texto = webElementCollection(j).OuterText
                                        ' Labels are matched exactly against the cell's OuterText,
                                        ' and each value is read from the cell right after the
                                        ' label (j + 1), with single quotes removed and the result
                                        ' trimmed.
                                        Select Case texto
                                            Case "CAD ICMS"
                                                DadosEntidade.Ds_IE = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "CNPJ"
                                                DadosEntidade.Ds_CNPJ = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "Razão Social"
                                                DadosEntidade.Ds_Nome = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "Nome Fantasia"
                                                DadosEntidade.Ds_Fantasia = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "Logradouro"
                                                DadosEntidade.Ds_Endereco = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "Número"
                                                DadosEntidade.Ds_Numero = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "Complemento"
                                                DadosEntidade.Ds_Complemento = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "CEP"
                                                ' The CEP strips dots instead of quotes, e.g.
                                                ' "90.010-000" becomes "90010-000".
                                                DadosEntidade.Ds_CEP = Trim(Replace(webElementCollection(j + 1).OuterText, ".", ""))
                                            Case "Bairro"
                                                DadosEntidade.Ds_Bairro = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "Município"
                                                DadosEntidade.Ds_Cidade = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "UF"
                                                DadosEntidade.Ds_UF = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "CNAE Fiscal Principal"
                                                ' Only the first 10 characters of the activity cell
                                                ' are kept and then trimmed, e.g. "4751-2/01 -
                                                ' Comércio" gives "4751-2/01"; this value later
                                                ' drives the federal activity lookup.
                                                DadosEntidade.Nr_Cnae = Trim(Replace(Mid(webElementCollection(j + 1).OuterText, 1, 10), "'", ""))
                                            Case "Situação do contribuinte na data:"
                                                ' The first 10 characters of the cell after this
                                                ' label become the opening date, e.g. "15/03/2020
                                                ' ATIVA" gives "15/03/2020".
                                                DadosEntidade.Dt_Abertura = Trim(Replace(Mid(webElementCollection(j + 1).OuterText, 1, 10), "'", ""))
                                        End Select
                                    Next
                                End If
                            End If
                        Next
                    ' Looks for the form named frm_EmpresaSocios and then fetches it with
                    ' GetElementById using that name; if the lookup returns Nothing, no SC field
                    ' is filled.
                    Case "SC"
                        For Each Element As HtmlElement In navegador.Document.Forms
                            If Element.Name Is Nothing Then Continue For
                            If Element.Name = "frm_EmpresaSocios" Then
                                Dim EIy As HtmlElement = navegador.Document.GetElementById(Element.Name)
                                If EIy IsNot Nothing Then
                                    ' As in the RS branch, this gathers every TD in the document,
                                    ' not only the cells inside the form.
                                    Dim webElementCollection As HtmlElementCollection = EIy.Document.GetElementsByTagName("TD")
                                    Dim j As Int32
                                    Dim texto As String
                                    For j = 0 To webElementCollection.Count - 1
                                        texto = webElementCollection(j).OuterText
                                        Select Case texto
                                            ' SC labels end in a colon plus a trailing space, and
                                            ' the match is exact, so that whitespace must appear
                                            ' in the page text.
                                            Case "Inscrição Estadual: "
                                                DadosEntidade.Ds_IE = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "CPF/CNPJ: "
                                                DadosEntidade.Ds_CNPJ = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            ' Name and trade name are both set from the same cell,
                                            ' so both carry the legal name.
                                            Case "Nome/Razão Estadual: "
                                                DadosEntidade.Ds_nome = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                                DadosEntidade.Ds_Fantasia = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "Logradouro: "
                                                DadosEntidade.Ds_Endereco = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "Número: "
                                                DadosEntidade.Ds_Numero = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "Complemento: "
                                                DadosEntidade.Ds_Complemento = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "CEP: "
                                                DadosEntidade.Ds_CEP = Trim(Replace(webElementCollection(j + 1).OuterText, ".", ""))
                                            Case "Bairro: "
                                                DadosEntidade.Ds_Bairro = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "Município: "
                                                DadosEntidade.Ds_Cidade = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "UF: "
                                                DadosEntidade.Ds_UF = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "Código e Descrição da Atividade Econômica Principal : "
                                                ' The first seven characters of the activity cell
                                                ' are kept, e.g. "4751201 - Comércio" gives
                                                ' "4751201".
                                                DadosEntidade.Nr_Cnae = Trim(Replace(Mid(webElementCollection(j + 1).OuterText, 1, 7), "'", ""))
                                            Case "Data de Início de Atividade: "
                                                DadosEntidade.Dt_Abertura = Trim(Replace(Mid(webElementCollection(j + 1).OuterText, 1, 10), "'", ""))
                                        End Select
                                    Next
                                End If
                            End If
                        Next
                    ' MG is parsed by two helpers that read navegador directly and fill
                    ' DadosEntidade, main data first and then address.
                    Case "MG"

                        ' Without this container the inner Select is left at once, and the import
                        ' continues with whatever fields are still empty.
                        If navegador.Document.GetElementById("containerConteudoPrincipal") Is Nothing Then Exit Select
                        Me.ObterInformacoesDadosPrincipaisSintegraMg(DadosEntidade, navegador)

                        Me.ObterInformacoesEnderecoSintegraMG(DadosEntidade, navegador)

                    ' Same form lookup as SC, but these labels have no trailing space, except the
                    ' activity label, which still ends in " : ".
                    Case "BA"
                        For Each Element As HtmlElement In navegador.Document.Forms
                            If Element.Name Is Nothing Then Continue For
                            If Element.Name = "frm_EmpresaSocios" Then
                                Dim EIy As HtmlElement = navegador.Document.GetElementById(Element.Name)
                                If EIy IsNot Nothing Then
                                    Dim webElementCollection As HtmlElementCollection = EIy.Document.GetElementsByTagName("TD")
                                    Dim j As Int32
                                    Dim texto As String
                                    For j = 0 To webElementCollection.Count - 1
                                        texto = webElementCollection(j).OuterText
                                        Select Case texto
                                            Case "Inscrição Estadual:"
                                                DadosEntidade.Ds_IE = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "CNPJ:"
                                                DadosEntidade.Ds_CNPJ = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "Razão Social:"
                                                DadosEntidade.Ds_nome = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                                DadosEntidade.Ds_Fantasia = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "Logradouro:"
                                                DadosEntidade.Ds_Endereco = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "Número:"
                                                DadosEntidade.Ds_Numero = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "Complemento:"
                                                DadosEntidade.Ds_Complemento = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "CEP:"
                                                DadosEntidade.Ds_CEP = Trim(Replace(webElementCollection(j + 1).OuterText, ".", ""))
                                            Case "Bairro:"
                                                DadosEntidade.Ds_Bairro = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "Município:"
                                                DadosEntidade.Ds_Cidade = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "UF:"
                                                DadosEntidade.Ds_UF = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                            Case "Código e Descrição da Atividade Econômica Principal : "
                                                DadosEntidade.Nr_Cnae = Trim(Replace(Mid(webElementCollection(j + 1).OuterText, 1, 7), "'", ""))
                                            ' Here the opening date comes from the state
                                            ' registration date rather than an activity start
                                            ' date.
                                            Case "Data da Inscrição Estadual:"
                                                DadosEntidade.Dt_Abertura = Trim(Replace(Mid(webElementCollection(j + 1).OuterText, 1, 10), "'", ""))
                                        End Select
                                    Next
                                End If
                            End If
                        Next

                    ' PA has no form check: every TD in the document is scanned and paired with
                    ' the next cell.
                    Case "PA"
                        Dim webElementCollection As HtmlElementCollection = navegador.Document.GetElementsByTagName("TD")
                        Dim j As Int32
                        Dim texto As String
                        For j = 0 To webElementCollection.Count - 1
                            texto = webElementCollection(j).OuterText
                            Select Case texto
                                Case "Inscrição Estadual:"
                                    DadosEntidade.Ds_IE = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "CNPJ:"
                                    DadosEntidade.Ds_CNPJ = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "Razão Social:"
                                    DadosEntidade.Ds_nome = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                    DadosEntidade.Ds_Fantasia = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "Logradouro:"
                                    DadosEntidade.Ds_Endereco = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "Número:"
                                    DadosEntidade.Ds_Numero = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "Complemento:"
                                    DadosEntidade.Ds_Complemento = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "CEP:"
                                    DadosEntidade.Ds_CEP = Trim(Replace(webElementCollection(j + 1).OuterText, ".", ""))
                                Case "Bairro:"
                                    DadosEntidade.Ds_Bairro = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "Município:"
                                    DadosEntidade.Ds_Cidade = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "UF:"
                                    DadosEntidade.Ds_UF = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "Código e Descrição da Atividade Econômica Principal : "
                                    DadosEntidade.Nr_Cnae = Trim(Replace(Mid(webElementCollection(j + 1).OuterText, 1, 7), "'", ""))
                                Case "Data da Inscrição Estadual:"
                                    DadosEntidade.Dt_Abertura = Trim(Replace(Mid(webElementCollection(j + 1).OuterText, 1, 10), "'", ""))
                            End Select
                        Next
                    ' PR uses the same cell pairing, but the name label is "Nome Empresarial:" and
                    ' the activity label differs.
                    Case "PR"
                        Dim webElementCollection As HtmlElementCollection = navegador.Document.GetElementsByTagName("TD")
                        Dim j As Int32
                        Dim texto As String
                        For j = 0 To webElementCollection.Count - 1
                            texto = webElementCollection(j).OuterText
                            Select Case texto
                                Case "Inscrição Estadual:"
                                    DadosEntidade.Ds_IE = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "CNPJ:"
                                    DadosEntidade.Ds_CNPJ = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "Nome Empresarial:"
                                    DadosEntidade.Ds_Nome = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                    DadosEntidade.Ds_Fantasia = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "Logradouro:"
                                    DadosEntidade.Ds_Endereco = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "Número:"
                                    DadosEntidade.Ds_Numero = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "Complemento:"
                                    DadosEntidade.Ds_Complemento = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "CEP:"
                                    DadosEntidade.Ds_CEP = Trim(Replace(webElementCollection(j + 1).OuterText, ".", ""))
                                Case "Bairro:"
                                    DadosEntidade.Ds_Bairro = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "Município:"
                                    DadosEntidade.Ds_Cidade = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "UF:"
                                    DadosEntidade.Ds_UF = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "Atividade Econômica Principal:"
                                    DadosEntidade.Nr_Cnae = Trim(Replace(Mid(webElementCollection(j + 1).OuterText, 1, 7), "'", ""))
                                Case "Início das Atividades:"
                                    ' Only the first seven characters are taken and the day is
                                    ' supplied, e.g. a cell starting "03/2015" gives "01/03/2015".
                                    DadosEntidade.Dt_Abertura = "01/" + Trim(Replace(Mid(webElementCollection(j + 1).OuterText, 1, 7), "'", ""))
                            End Select
                        Next
                    Case "SP"
                        Dim webElementCollection As HtmlElementCollection = navegador.Document.GetElementsByTagName("TD")
                        Dim j As Int32
                        Dim texto As String
                        For j = 0 To webElementCollection.Count - 1
                            ' SP is the only branch that trims the label text before matching, so
                            ' labels with extra surrounding spaces still match.
                            texto = Trim(webElementCollection(j).OuterText)
                            Select Case texto
                                Case "Inscrição Estadual:"
                                    DadosEntidade.Ds_IE = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "CNPJ:"
                                    DadosEntidade.Ds_CNPJ = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "Razão Social:"
                                    DadosEntidade.Ds_Nome = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                    DadosEntidade.Ds_Fantasia = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "Logradouro:"
                                    DadosEntidade.Ds_Endereco = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "Número:"
                                    DadosEntidade.Ds_Numero = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "Complemento:"
                                    DadosEntidade.Ds_Complemento = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "CEP:"
                                    DadosEntidade.Ds_CEP = Trim(Replace(webElementCollection(j + 1).OuterText, ".", ""))
                                Case "Bairro:"
                                    DadosEntidade.Ds_Bairro = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "Município:"
                                    DadosEntidade.Ds_Cidade = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case "UF:"
                                    DadosEntidade.Ds_UF = Trim(Replace(webElementCollection(j + 1).OuterText, "'", ""))
                                Case " Atividade Econômica:"
                                Case "Data desta Situação Cadastral:"
                                    ' Reading from position 2 skips the first character of the
                                    ' cell, e.g. " 10/05/2018" gives "10/05/2018".
                                    DadosEntidade.Dt_Abertura = Trim(Replace(Mid(webElementCollection(j + 1).OuterText, 2, 10), "'", ""))
                            End Select
                        Next
                    ' MT labels are TH cells while values are TD cells, so the two collections are
                    ' matched by index offset rather than by adjacency.
                    Case "MT"
                        Dim webElementCollection As HtmlElementCollection = navegador.Document.GetElementsByTagName("TD")
                        Dim webElementCollectionTitulo As HtmlElementCollection = navegador.Document.GetElementsByTagName("TH")

                        Dim j As Int32
                        Dim texto As String

                        Dim btexto As String()

                        For j = 0 To webElementCollectionTitulo.Count - 1
                            texto = webElementCollectionTitulo(j).OuterText
                            Select Case texto
                                Case "Inscrição estadual:"
                                    ' The value cell is the TD at the label's TH index plus 4,
                                    ' which assumes the TH and TD sequences keep that fixed
                                    ' offset; the start date further down uses plus 3.
                                    DadosEntidade.Ds_IE = Trim(Replace(webElementCollection(j + 4).OuterText, "'", ""))
                                Case "CPF/CNPJ:"
                                    DadosEntidade.Ds_CNPJ = Trim(Replace(webElementCollection(j + 4).OuterText, "'", ""))
                                Case "Razão social:"
                                    DadosEntidade.Ds_nome = Trim(Replace(webElementCollection(j + 4).OuterText, "'", ""))
                                    DadosEntidade.Ds_Fantasia = Trim(Replace(webElementCollection(j + 4).OuterText, "'", ""))
                                Case "Logradouro:"
                                    DadosEntidade.Ds_Endereco = Trim(Replace(webElementCollection(j + 4).OuterText, "'", ""))
                                Case "Número:"
                                    DadosEntidade.Ds_Numero = Trim(Replace(webElementCollection(j + 4).OuterText, "'", ""))
                                Case "Complemento:"
                                    DadosEntidade.Ds_Complemento = Trim(Replace(webElementCollection(j + 4).OuterText, "'", ""))
                                Case "CEP:"
                                    DadosEntidade.Ds_CEP = Trim(Replace(webElementCollection(j + 4).OuterText, ".", ""))
                                Case "Bairro:"
                                    DadosEntidade.Ds_Bairro = Trim(Replace(webElementCollection(j + 4).OuterText, "'", ""))
                                Case "Município/UF:"
                                    ' City and state share one cell separated by " - ", e.g.
                                    ' "CUIABA - MT" gives Ds_Cidade "CUIABA" and Ds_UF "MT"; the
                                    ' parts are not trimmed.
                                    btexto = Split(webElementCollection(j + 4).OuterText, " - ")
                                    DadosEntidade.Ds_Cidade = btexto(0)
                                    DadosEntidade.Ds_UF = btexto(1)
                                Case "CNAE Fiscal:"

                                Case "Data de início da Obrigação:"
                                    DadosEntidade.Dt_Abertura = Trim(Replace(Mid(webElementCollection(j + 3).OuterText, 1, 10), "'", ""))
                            End Select
                        Next
                    ' GO labels are span elements whose OuterHtml contains "label_title"; each
                    ' label span and its value span are passed to
                    ' AdicionarInformacaoEntidadeSintegra.
                    Case "GO"
                        Dim webElementCollection As HtmlElementCollection = navegador.Document.GetElementsByTagName("span")
                        Dim i As Integer
                        ' The bound includes Count, but the next line exits at i = Count, so the
                        ' body runs only for indexes 0 to Count - 1.
                        For i = 0 To webElementCollection.Count
                            If (i = webElementCollection.Count) Then Exit For
                            If (webElementCollection(i).OuterHtml.Contains("label_title")) Then
                                If webElementCollection(i).InnerHtml = "Atividade Econômica:" Then
                                    ' For the activity label the value is two spans ahead instead
                                    ' of one, skipping the span in between.
                                    Me.AdicionarInformacaoEntidadeSintegra(DadosEntidade, webElementCollection(i), webElementCollection(i + 2))
                                Else
                                    Me.AdicionarInformacaoEntidadeSintegra(DadosEntidade, webElementCollection(i), webElementCollection(i + 1))
                                End If
                            End If
                        Next

                    ' DF passes each td together with the next one to
                    ' AdicionarInformacaoEntidadeSintegra, so value cells are passed in the label
                    ' position as well.
                    Case "DF"
                        Dim webElementCollection As HtmlElementCollection = navegador.Document.GetElementsByTagName("td")
                        ' The loop exits once count reaches Count - 1, so the last td is never a
                        ' label and count + 1 always stays inside the collection.
                        For count As Integer = 0 To webElementCollection.Count
                            If (count = webElementCollection.Count - 1) Then Exit For
                            ' For the main activity cell, the value is the first <b> element
                            ' inside the following cell rather than the cell itself.
                            If webElementCollection(count).InnerHtml = "<b>ATIVIDADE PRINCIPAL</b>" Then
                                Dim webElementCollection1 As HtmlElementCollection = webElementCollection(count + 1).GetElementsByTagName("b")
                                Me.AdicionarInformacaoEntidadeSintegra(DadosEntidade, webElementCollection(count), webElementCollection1(0))
                            Else
                                Me.AdicionarInformacaoEntidadeSintegra(DadosEntidade, webElementCollection(count), webElementCollection(count + 1))
                            End If
                        Next
                    Case "MS"
                        ' MS parsing is delegated entirely to MontarInformacoesSintegraMS.
                        Me.MontarInformacoesSintegraMS(DadosEntidade, navegador)
                End Select
            End If

            ' Runs for every tag after parsing; the mask is chosen by the scraped UF, so Ds_UF
            ' must already be set here.
            DadosEntidade.Ds_IE = Mascara_IE(DadosEntidade.Ds_UF, DadosEntidade.Ds_IE)
            ' A blank neighbourhood is stored as "-" so that later steps never get an empty value.
            If Trim(DadosEntidade.Ds_Bairro) = "" Then
                DadosEntidade.Ds_Bairro = "-"
            End If

            '----------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade."
            ' Lets the status text repaint before the synchronous query blocks the UI thread.
            Application.DoEvents()

            rsCidade = New ADODB.Recordset
            StSql = ""
            rsCidade.ActiveConnection = CnBanco
            ' A client-side cursor gives RecordCount the real row count; the empty-result check
            ' below depends on that.
            rsCidade.CursorLocation = CursorLocationEnum.adUseClient

            StSql = "SELECT CD_CIDADE, DS_CIDADE, X_ESTRANGEIRA "
            StSql = StSql + "FROM DBO.SEL_ENDERECO_CIDADES "
            ' The city name is trimmed, upper-cased and passed through TirarAcento, and quotes are
            ' doubled in both values; both must match DS_CIDADE and DS_UF exactly.
            StSql = StSql + "WHERE DS_CIDADE = '" & Replace(TirarAcento(DadosEntidade.Ds_Cidade.ToString().Trim().ToUpper()), "'", "''") & "' AND DS_UF = '" & Replace(DadosEntidade.Ds_UF, "'", "''") & "'"

            ' Opened through the shared Abrir_RecordSet helper, which receives the current method
            ' and form names.
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsCidade, StSql)
            StSql = String.Empty

            ' With no matching city, an error icon is placed on the city textbox of the form named
            ' in Variaveis.frm_Chamou, and the import carries on without Cd_Cidade.
            If rsCidade.RecordCount = 0 Then
                Select Case TryCast(Variaveis.frm_Chamou, String)
                    Case "frm_Clientes"
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes.txt_Cidade, "Nenhuma Cidade Localizada.", ErrorIconAlignment.MiddleLeft)
                    Case "frm_Clientes_Simplificado"
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes_Simplificado.txt_Cidade, "Nenhuma Cidade Localizada.", ErrorIconAlignment.MiddleLeft)
                    Case "frm_Fornecedor"
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Fornecedor.txt_Cidade, "Nenhuma Cidade Localizada.", ErrorIconAlignment.MiddleLeft)
                    Case "frm_Transportador"
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Transportador.txt_Cidade, "Nenhuma Cidade Localizada.", ErrorIconAlignment.MiddleLeft)
                End Select
            Else
                ' The first matching row supplies the city code, replaces the scraped name with
                ' the stored spelling, and sets X_Estrangeira, which later decides the stored
                ' CNPJ.
                DadosEntidade.Cd_Cidade = rsCidade.Fields("CD_CIDADE").Value
                DadosEntidade.Ds_Cidade = rsCidade.Fields("DS_CIDADE").Value
                DadosEntidade.X_Estrangeira = rsCidade.Fields("X_ESTRANGEIRA").Value
            End If
            rsCidade.Close()
            rsCidade = Nothing
            '----------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Atividade Federal."
            Application.DoEvents()

            rsAtividadeFederal = New ADODB.Recordset
            rsAtividadeFederal.ActiveConnection = CnBanco
            rsAtividadeFederal.CursorLocation = CursorLocationEnum.adUseClient

            StSql = "SELECT CD_ATIVIDADE_FEDERAL, DS_ATIVIDADE_FEDERAL "
            StSql = StSql + "FROM DBO.TBL_ATIVIDADE_FEDERAL "
            ' The stored NR_CNAE and the scraped code both pass through the same
            ' DBO.NUMEROS_STRING function, so the comparison is made on its output rather than on
            ' the raw text.
            StSql = StSql + "WHERE (DBO.NUMEROS_STRING(NR_CNAE)) = (DBO.NUMEROS_STRING('" & Replace(DadosEntidade.Nr_Cnae, "'", "''") & "'))"

            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsAtividadeFederal, StSql)
            StSql = String.Empty

            ' With no match, both fields are set to empty strings; an empty code later stops
            ' CD_ATIVIDADE_FEDERAL from being overwritten on an existing entity.
            If rsAtividadeFederal.RecordCount > 0 Then
                DadosEntidade.Cd_Atividade_Federal = rsAtividadeFederal.Fields("CD_ATIVIDADE_FEDERAL").Value
                DadosEntidade.Ds_Atividade_Federal = rsAtividadeFederal.Fields("DS_ATIVIDADE_FEDERAL").Value
            Else
                DadosEntidade.Cd_Atividade_Federal = ""
                DadosEntidade.Ds_Atividade_Federal = ""
            End If
            rsAtividadeFederal.Close()
            rsAtividadeFederal = Nothing
            '----------------------------------------------------------------------------------------------------------
            If IsNumeric(DadosEntidade.Ds_CNPJ) AndAlso Len(DadosEntidade.Ds_CNPJ) = 14 Then
                Dim mk As New MaskedTextProvider("99\.999\.999\/9999\-9999")
                mk.Set(DadosEntidade.Ds_CNPJ)
                DadosEntidade.Ds_CNPJ = mk.ToString
            End If
            ' Anything other than 18 characters, the length of a formatted CNPJ such as
            ' 12.345.678/0001-95, is rejected as not a company, and the sub exits without closing
            ' the form.
            If Len(DadosEntidade.Ds_CNPJ) <> 18 Then
                MsgBox("Só é Possível Importar Cadastro de Pessoas Jurídicas.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            'FormataCamposEntidade
            Me.FormataCamposEntidade(DadosEntidade)
            '----------------------------------------------------------------------------------------------------------
            If Not IsNumeric(DadosEntidade.Ds_Numero) Then
                ' A non-numeric street number such as "S/N" is replaced with "0".
                DadosEntidade.Ds_Numero = "0"
            End If
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Entidade já Existe."
            Application.DoEvents()

            rsDados = New ADODB.Recordset
            'Consulto com os dados que já retornam da aplicação anterior - sempre a Pessoa Jurídica
            rsDados.ActiveConnection = CnBanco
            rsDados.CursorLocation = CursorLocationEnum.adUseClient

            ' The search uses the formatted CNPJ exactly, so it finds stored rows only when they
            ' use the same punctuation.
            StSql = "SELECT * FROM DBO.TBL_ENTIDADES WHERE NR_CPFCNPJ = '" & Replace(DadosEntidade.Ds_CNPJ, "'", "''") & "'"
            ' Opened directly, not through Abrir_RecordSet, with a dynamic, pessimistic cursor so
            ' the found row can be edited in place and written back with Update.
            rsDados.Open(StSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            StSql = String.Empty

            ' An existing entity is updated, not duplicated. The notice lists its branches unless
            ' DS_FILIAL_ENTIDADE is a single character equal to the current branch, e.g. "1;3"
            ' becomes "Nas filiais: 1,3".
            If rsDados.RecordCount > 0 Then
                Dim msg As New System.Text.StringBuilder()
                If Not IsDBNull(rsDados.Fields("DS_FILIAL_ENTIDADE").Value) Then
                    If rsDados.Fields("DS_FILIAL_ENTIDADE").Value <> "" Then
                        If (Len(rsDados.Fields("DS_FILIAL_ENTIDADE").Value) = 1) Then
                            If rsDados.Fields("DS_FILIAL_ENTIDADE").Value <> Variaveis.Codigo_Filial Then
                                msg.Append($"Nas filiais: {Replace(rsDados.Fields("DS_FILIAL_ENTIDADE").Value, ";", ",")}")
                            End If
                        Else
                            msg.Append($"Nas filiais: {Replace(rsDados.Fields("DS_FILIAL_ENTIDADE").Value, ";", ",")}")
                        End If

                    End If
                End If

                ' The notice says the data were updated, but the fields are assigned and saved
                ' only after it is dismissed.
                MsgBox("ENTIDADE JÁ ENCONTRA-SE CADASTRADA NO SISTEMA!" + vbNewLine + "OS DADOS DA ENTIDADE FORAM ATUALIZADOS." + vbNewLine + msg.ToString(), vbInformation, My.Application.Info.Title)
                ' Only non-blank scraped values overwrite columns, so an empty field keeps the
                ' stored data; runs of spaces are collapsed, e.g. "LOJA   CENTRO" becomes "LOJA
                ' CENTRO".
                If Trim(DadosEntidade.Ds_nome) <> "" Then
                    rsDados.Fields("DS_ENTIDADE").Value = Trim(Regex.Replace(DadosEntidade.Ds_nome, " +", " "))
                End If
                If Trim(DadosEntidade.Ds_Fantasia) <> "" Then
                    rsDados.Fields("DS_FANTASIA").Value = Trim(Regex.Replace(DadosEntidade.Ds_Fantasia, " +", " "))
                End If
                If Trim(DadosEntidade.Ds_CNPJ) <> "" Then
                    rsDados.Fields("NR_CPFCNPJ").Value = Trim(Regex.Replace(DadosEntidade.Ds_CNPJ, " +", " "))
                End If
                If Trim(DadosEntidade.Ds_Endereco) <> "" Then
                    rsDados.Fields("DS_ENDERECO").Value = Trim(Regex.Replace(DadosEntidade.Ds_Endereco, " +", " "))
                End If
                If Trim(DadosEntidade.Ds_Numero) <> "" Then
                    rsDados.Fields("NR_NUMERO").Value = Trim(Regex.Replace(DadosEntidade.Ds_Numero, " +", " "))
                End If
                If Trim(DadosEntidade.Ds_Complemento) <> "" Then
                    rsDados.Fields("DS_COMPLEMENTO").Value = Trim(Regex.Replace(DadosEntidade.Ds_Complemento, " +", " "))
                End If
                If Trim(DadosEntidade.Ds_CEP) <> "" Then
                    rsDados.Fields("NR_CEP").Value = Trim(Regex.Replace(DadosEntidade.Ds_CEP, " +", " "))
                End If
                If Trim(DadosEntidade.Ds_Bairro) <> "" Then
                    rsDados.Fields("DS_BAIRRO").Value = Trim(Regex.Replace(DadosEntidade.Ds_Bairro, " +", " "))
                End If
                ' City and activity codes are written as returned by the lookups; a failed lookup
                ' leaves them blank or empty, so the stored codes remain.
                If Trim(DadosEntidade.Cd_Cidade) <> "" Then
                    rsDados.Fields("CD_CIDADE").Value = DadosEntidade.Cd_Cidade
                End If
                If Trim(DadosEntidade.Cd_Atividade_Federal) <> "" Then
                    rsDados.Fields("CD_ATIVIDADE_FEDERAL").Value = DadosEntidade.Cd_Atividade_Federal
                End If
                If Trim(DadosEntidade.Dt_Abertura) <> "" Then
                    rsDados.Fields("DT_ABERTURA").Value = DadosEntidade.Dt_Abertura
                End If
                If Trim(DadosEntidade.Ds_IE) <> "" Then
                    rsDados.Fields("NR_IE").Value = Trim(Regex.Replace(DadosEntidade.Ds_IE, " +", " "))
                End If
                ' This runs after the CNPJ assignment above, so for a foreign city it replaces the
                ' scraped CNPJ with this fixed value.
                If DadosEntidade.X_Estrangeira = True Then
                    rsDados.Fields("NR_CPFCNPJ").Value = "00.000.000/0000-00"
                End If
                ' The found entity's code is made available to other code through Variaveis before
                ' the row is saved.
                Variaveis.Codigo_Pesquisado = rsDados.Fields("CD_ENTIDADE").Value
                ' Writes every assigned column back to TBL_ENTIDADES in one update.
                rsDados.Update()

            Else
                ' For a new entity nothing is inserted here; the data go to the populate method of
                ' the calling form named in frm_Chamou, and any other name leaves every form
                ' untouched.
                Select Case TryCast(Variaveis.frm_Chamou, String)
                    Case "frm_Clientes"
                        PopulaFormularioCliente(DadosEntidade)
                    Case "frm_Clientes_Simplificado"
                        PopulaFormularioClienteSimplificado(DadosEntidade)
                    Case "frm_Fornecedor"
                        PopulaFormularioFornecedor(DadosEntidade)
                    Case "frm_Transportador"
                        PopulaFomularioTransportador(DadosEntidade)
                End Select
            End If
            rsDados.Close()
            rsDados = Nothing

            ' Reached after either the update or the hand-off; the CNPJ rejection and any
            ' exception leave the form open.
            Me.Close()
        Catch ex As Exception
            ' The error is reported with the current method's name. Then, if rsDados is open with
            ' a pending edit, CancelUpdate discards the unsaved field changes before
            ' Fechar_Recordset closes it.
            Procedures.Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
            If rsDados IsNot Nothing AndAlso rsDados.State = ObjectStateEnum.adStateOpen AndAlso rsDados.EditMode <> EditModeEnum.adEditNone Then rsDados.CancelUpdate()
            Call Fechar_Recordset(rsDados)
        End Try
    End Sub


#End Region


End Class
