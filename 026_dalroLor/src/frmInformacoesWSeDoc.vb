' Collects details for a generated report and publishes the report's bytes to a remote document
' service. The constructor receives the report name, its stream and the name of the form that
' produced it. On load the form picks a suggested category from that form's module, reads the
' user's access key and the service URL from the database, and fills a tree with the categories
' the service returns. Selecting a category records its code and enables only the date, member and
' value fields named in that category's attributes. Executing checks the enabled fields, builds a
' Doc with its Atributos and sends it asynchronously, closing the form on success.
Imports System.ComponentModel
Imports System.IO
Imports System.Net.Http
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor
Imports Mivorio.Empresarial.Servico

Public Class frmInformacoesWSeDoc
    Public nomeRelatorioEnvio As String = ""
    ''' <summary>
    ''' Report content from the caller; it is read into bytes only when the document is sent, not
    ''' when the form opens.
    ''' </summary>
    Public streamArquivo As Stream
    ''' <summary>
    ''' Service base URL, filled by buscarCategorias from the branch-specific row or else from the
    ''' row with a null branch.
    ''' </summary>
    Public url As String = ""
    Public cnpj As String = ""
    ''' <summary>
    ''' User's access key; it becomes a path segment of the categories request.
    ''' </summary>
    Public chave As String = ""
    ''' <summary>
    ''' Code of the chosen category; while it is empty validarInformacoes blocks sending.
    ''' </summary>
    Public categoria As String = ""
    ''' <summary>
    ''' Holds the selected category's attribute names as both key and value; only the keys matter,
    ''' and they are compared with control Name values.
    ''' </summary>
    Dim filtrosHabilitados As New Dictionary(Of String, String)
    Public moduloRel As String
    ''' <summary>
    ''' Set by buscarCategoriaSugerida and compared with category descriptions when the tree is
    ''' filled.
    ''' </summary>
    Public categoriaSugerida As String = ""
    Public listaCategoriasPadrao As New CategoriasSugeridasEDoc()

#Region " VALIDATING DATA ENVIO "

    ''' <summary>
    ''' Blank text passes. Non-blank text goes to Funcoes.Format_Data with the control, and a False
    ''' result cancels validation so focus stays in the box. The two other date boxes repeat this
    ''' pattern.
    ''' </summary>
    Private Sub DateExpire_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles DateExpire.Validating

        Try

            If Trim(DateExpire.Text) <> "" Then
                If Not Funcoes.Format_Data(DateExpire, DateExpire.Text) Then e.Cancel = True : Exit Sub
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "GOTFOCUS DATA ENVIO"

    Private Sub DateExpire_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateExpire.GotFocus

        Try
            ' Paired with Procedures.SemFocus in the LostFocus handler below; the same pair is
            ' used for each date box.
            Call Procedures.ComFocus(Me, DateExpire, "Data Vencimento.", 0)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region " LOSTFOCUS DATA ENVIO "

    Private Sub DateExpire_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateExpire.LostFocus

        Try
            Call Procedures.SemFocus(Me, DateExpire, 1)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub DateExpire_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles DateExpire.KeyPress
        ' Replaces the typed character with the character code returned by Funcoes.Numeros, so
        ' that function decides which keys reach the date box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub DateCompetence_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles DateCompetence.Validating

        Try

            If Trim(DateCompetence.Text) <> "" Then
                If Not Funcoes.Format_Data(DateCompetence, DateCompetence.Text) Then e.Cancel = True : Exit Sub
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub DateCompetence_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateCompetence.GotFocus

        Try
            Call Procedures.ComFocus(Me, DateCompetence, "Data Competência.", 0)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub DateCompetence_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateCompetence.LostFocus

        Try
            Call Procedures.SemFocus(Me, DateCompetence, 1)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub DateCompetence_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles DateCompetence.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub DatePublication_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles DatePublication.Validating

        Try

            If Trim(DatePublication.Text) <> "" Then
                If Not Funcoes.Format_Data(DatePublication, DatePublication.Text) Then e.Cancel = True : Exit Sub
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub DatePublication_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DatePublication.GotFocus

        Try
            Call Procedures.ComFocus(Me, DatePublication, "Data Competência.", 0)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub DatePublication_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatePublication.LostFocus

        Try
            Call Procedures.SemFocus(Me, DatePublication, 1)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub DatePublication_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles DatePublication.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

#Region " PROCEDURES "

    ''' <summary>
    ''' Stores the caller's values before Load runs; moduloRelatorio is later matched against
    ''' DS_NOMEFORM to find the module and the subject text.
    ''' </summary>
    Public Sub New(nomeRelatorio As String, str As System.IO.Stream, moduloRelatorio As String)

        InitializeComponent()
        nomeRelatorioEnvio = nomeRelatorio
        streamArquivo = str
        moduloRel = moduloRelatorio
    End Sub

#End Region

    ''' <summary>
    ''' buscarCategoriaSugerida must run before buscarCategorias, because the tree-filling loop
    ''' compares each category description with categoriaSugerida.
    ''' </summary>
    Private Sub frmInformacoesWSeDoc_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        formatarCampos()
        buscarCategoriaSugerida()
        buscarCategorias()

        ' Rebuilds the tab sequence over the form's controls using the AcrossFirst scheme.
        Dim alterarTab As New nMivorio.TabOrder.TabOrderManager(Me)
        alterarTab.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

        ' PDF is preselected in the format combo.
        cmbFormato.SelectedItem = "PDF"
        btnExecutar.Image = frm_Principal.img_Menus.Images(20)
        Me.CenterToScreen()

    End Sub

    Private Sub formatarCampos()

        ' The VB "Standard" named format gives thousands separators and two decimals, so a numeric
        ' 1234.5 shows as 1,234.50 under a culture that uses those separators.
        Value.Text = Format(Value.Text, "Standard")

    End Sub

    Private Sub buscarCategoriaSugerida()

        Dim integracaoEDoc As New Mivorio.Empresarial.Servico.IntegracaoEDoc()

        ' Default categories for the current branch; when the service returns Nothing, no
        ' suggestion or subject is set.
        listaCategoriasPadrao = integracaoEDoc.BuscarCategoriaPadrao(CInt(Variaveis.Codigo_Filial))

        If listaCategoriasPadrao IsNot Nothing Then

            Dim cdModulo As Integer

            ' Single quotes in moduloRel are doubled so the name stays one SQL string literal.
            cdModulo = Funcoes.retornarValorConsulta(Of Integer)(String.Format("SELECT TBL_FORMULARIOS.CD_MODULO FROM TBL_FORMULARIOS INNER JOIN TBL_FORMULARIOS_MODULOS ON TBL_FORMULARIOS.CD_MODULO = TBL_FORMULARIOS_MODULOS.CD_MODULO WHERE TBL_FORMULARIOS.DS_NOMEFORM = '{0}' ", Replace(moduloRel, "'", "''")), 0, False)

            txtAssunto.Text = Funcoes.retornarValorConsulta(Of String)(String.Format("SELECT DS_FORMULARIO FROM TBL_FORMULARIOS WHERE DS_NOMEFORM = '{0}'", Replace(moduloRel, "'", "''")), Nothing, False)

            ' Module codes 1, 2, 3, 4, 6 and 7 map to the billing, financial, stock, purchasing,
            ' accounting and NFe defaults; any other code, such as 5, leaves categoriaSugerida
            ' unchanged.
            If cdModulo = 1 Then
                categoriaSugerida = listaCategoriasPadrao.categoriaFaturamento
            ElseIf cdModulo = 2 Then
                categoriaSugerida = listaCategoriasPadrao.categoriaFinanceiro
            ElseIf cdModulo = 3 Then
                categoriaSugerida = listaCategoriasPadrao.categoriaEstoque
            ElseIf cdModulo = 4 Then
                categoriaSugerida = listaCategoriasPadrao.categoriaCompras
            ElseIf cdModulo = 6 Then
                categoriaSugerida = listaCategoriasPadrao.categoriaContabilidade
            ElseIf cdModulo = 7 Then
                categoriaSugerida = listaCategoriasPadrao.categoriaNFe
            End If

        End If
    End Sub

    ''' <summary>
    ''' Each of the five fields is enabled only when its control Name is a key in
    ''' filtrosHabilitados, so attribute names must match control names exactly. Disabled fields are
    ''' then skipped by validarInformacoes.
    ''' </summary>
    Private Sub habilitarDesabiitarCampos()
        Dim filt As String = ""
        If filtrosHabilitados.TryGetValue($"{DateCompetence.Name}", filt) Then
            DateCompetence.Enabled = True
        Else
            DateCompetence.Enabled = False
        End If

        If filtrosHabilitados.TryGetValue($"{DatePublication.Name}", filt) Then
            DatePublication.Enabled = True
        Else
            DatePublication.Enabled = False
        End If

        If filtrosHabilitados.TryGetValue($"{DateExpire.Name}", filt) Then
            DateExpire.Enabled = True
        Else
            DateExpire.Enabled = False
        End If

        If filtrosHabilitados.TryGetValue($"{Member.Name}", filt) Then
            Member.Enabled = True
        Else
            Member.Enabled = False
        End If

        If filtrosHabilitados.TryGetValue($"{Value.Name}", filt) Then
            Value.Enabled = True
        Else
            Value.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Each failure path shows a message and closes the form: a missing access key, a missing URL,
    ''' an empty category list, or any exception while querying or calling the service.
    ''' </summary>
    Private Sub buscarCategorias()
        Try
            Dim crypto As New Cryptografia

            chave = Funcoes.retornarValorConsulta(Of String)(String.Format("SELECT DS_CHAVE_ACESSO_WS_EDOC FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {0}", Variaveis.Codigo_Usuario), "", False)

            If chave = String.Empty Then
                MsgBox(String.Format("Chave de acesso não configurada para o usuário {0}.", Variaveis.Codigo_Usuario), MsgBoxStyle.Information, "Atenção")
                Me.Close()
                Me.Dispose()
                Exit Sub
            End If

            ' The branch-specific URL is tried first, and the row with a null CD_FILIAL is used
            ' only when that lookup comes back empty.
            url = Funcoes.retornarValorConsulta(Of String)(String.Format("SELECT DS_URL FROM TBL_CONFIGURACOES_EDOC_RELATORIOS WHERE CD_FILIAL = {0}", Variaveis.Codigo_Filial), "", False)
            If url = "" Then
                url = Funcoes.retornarValorConsulta(Of String)("SELECT DS_URL FROM TBL_CONFIGURACOES_EDOC_RELATORIOS WHERE CD_FILIAL IS NULL", Nothing, False)
            End If

            cnpj = Funcoes.retornarValorConsulta(Of String)(String.Format("SELECT NR_CNPJCPF FROM TBL_EMPRESAS WHERE CD_EMPRESA = {0}", Variaveis.Codigo_Empresa), Nothing, False)

            ' The company document number is passed through clsCrypto, and the '/', '.' and '-'
            ' characters are then stripped, leaving only its digits.
            If Not String.IsNullOrWhiteSpace(cnpj) Then
                cnpj = crypto.clsCrypto(cnpj, False)
                cnpj = cnpj.Replace("/", "").Replace(".", "").Replace("-", "")
            End If

            If url = String.Empty Then
                MsgBox("Informações para envio EDoc não configuradas!", MsgBoxStyle.Information, "Atenção")
                Me.Close()
                Me.Dispose()
                Exit Sub
            End If

            ' The request path is built as {url}/api/v1/{chave}/categorias.
            Dim categoriasLista As List(Of Categoria) = (New IntegracaoEDoc()).BuscarCategorias($"{url}/api/v1/{chave}/categorias")

            Dim defaultNode = New TreeNode()

            ' Each top-level category becomes a root node without a Tag, and its child categories
            ' become child nodes whose Tag holds the Categoria object.
            If categoriasLista.Count > 0 Then
                Dim countVE As Integer = 0
                TreeView1.BeginUpdate()
                For countVE = 0 To categoriasLista.Count - 1
                    TreeView1.Nodes.Add("0", categoriasLista(countVE).Descricao)
                    For itens = 0 To categoriasLista(countVE).Categorias.Count - 1

                        ' When several children match the suggestion, the last match wins, because
                        ' defaultNode is overwritten each time.
                        If categoriasLista(countVE).Categorias(itens).Descricao = categoriaSugerida Then
                            defaultNode = (New TreeNode() With {
                                .Tag = categoriasLista(countVE).Categorias(itens),
                                .Text = $"Categoria Sugerida: {categoriasLista(countVE).Categorias(itens).Descricao}"
                            })
                        End If
                        TreeView1.Nodes(countVE).Nodes.Add(New TreeNode() With {
                            .Tag = categoriasLista(countVE).Categorias(itens),
                            .Text = categoriasLista(countVE).Categorias(itens).Descricao
                        })
                    Next
                Next

                ' Any match is added as an extra root node at the end of the tree. Setting
                ' SelectedNode raises AfterSelect, which enables that category's fields, and
                ' categoria is also set here directly.
                If defaultNode.Text <> "" Then
                    TreeView1.Nodes.Add(defaultNode)
                    TreeView1.SelectedNode = defaultNode

                    Dim categoriaSelecioncada = New Categoria
                    categoriaSelecioncada = DirectCast(defaultNode.Tag, Categoria)

                    categoria = categoriaSelecioncada.Codigo

                End If
                TreeView1.EndUpdate()
            Else
                MsgBox("Não foi possível obter as categorias da empresa, verifique as informações no ambiente ou o token de acesso", MsgBoxStyle.Information, "Atenção")
                Me.Close()
            End If

        Catch ex As Exception
            MsgBox("Não foi possível obter as categorias da empresa, verifique as configurações de comunicação", MsgBoxStyle.Information, "Atenção")
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Root nodes carry no Tag, so DirectCast yields Nothing and the handler exits after clearing
    ''' the filters, leaving the field states as they were.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try
            filtrosHabilitados.Clear()

            Dim categoriaSelecioncada = New Categoria

            categoriaSelecioncada = DirectCast(e.Node.Tag, Categoria)

            If categoriaSelecioncada Is Nothing Then Exit Sub

            If categoriaSelecioncada.Codigo <> "" Then
                categoria = categoriaSelecioncada.Codigo
            End If

            Dim countCat = 0

            If categoriaSelecioncada.Atributos.Count > 0 Then
                For countCat = 0 To categoriaSelecioncada.Atributos.Count - 1
                    ' Dictionary.Add throws on a repeated attribute name; the catch below reports
                    ' it, and habilitarDesabiitarCampos is not reached.
                    filtrosHabilitados.Add(categoriaSelecioncada.Atributos(countCat), categoriaSelecioncada.Atributos(countCat))
                Next
            End If

            habilitarDesabiitarCampos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Async handler shows the loading indicator before awaiting the upload. The
    ''' HttpRequestException branch hides it and shows the request error message.
    ''' </summary>
    Private Async Sub btnExecutar_Click(sender As Object, e As EventArgs) Handles btnExecutar.Click


        Try

            If validarInformacoes() <> "" Then
                MsgBox(validarInformacoes, MsgBoxStyle.Information, "Atenção")
            Else

                Dim II = $"{My.Application.Info.DirectoryPath}\rpt\Personalizado\EDoc\{nomeRelatorioEnvio}"

                Dim integracaoEDoc = New IntegracaoEDoc(CInt(Variaveis.Codigo_Filial), CInt(Variaveis.Codigo_Usuario), Variaveis.Codigo_Cliente)
                Dim doc = New Doc()
                Dim atributos = New Atributos()

                If DateCompetence.Text <> "" Then
                    ' The box text is taken by position as dd/MM/yyyy: characters 6-9 are the
                    ' year, 3-4 the month and 0-1 the day, reassembled as yyyy-MM-dd. The other
                    ' two date boxes are converted the same way.
                    atributos.DataCompetencia = $"{DateCompetence.Text.Substring(6, 4)}-{DateCompetence.Text.Substring(3, 2)}-{DateCompetence.Text.Substring(0, 2)}"
                End If

                If DatePublication.Text <> "" Then
                    atributos.DataPublicacao = $"{DatePublication.Text.Substring(6, 4)}-{DatePublication.Text.Substring(3, 2)}-{DatePublication.Text.Substring(0, 2)}"
                End If

                If DateExpire.Text <> "" Then
                    atributos.DataVencimento = $"{DateExpire.Text.Substring(6, 4)}-{DateExpire.Text.Substring(3, 2)}-{DateExpire.Text.Substring(0, 2)}"
                End If

                ' Member and value are always copied, even when their boxes are disabled.
                atributos.Colaborador = Member.Text
                atributos.Valor = Value.Text
                doc.CodigoCategoria = categoria
                doc.Observacao = txt_OBS.Text
                doc.Atributo = atributos
                doc.Titulo = txtAssunto.Text

                Procedures.Loading_Inicia(False)

                ' Sends the Doc, the report name and the bytes read from streamArquivo. A True
                ' result shows the success message and closes the form.
                Dim respEnvio As Boolean = Await integracaoEDoc.EnviarDocumentoEDocAsync(doc, nomeRelatorioEnvio, integracaoEDoc.ReadAllBytes(streamArquivo))

                If respEnvio Then
                    MsgBox("Documento publicado com sucesso!", MsgBoxStyle.Information, "Sucesso")
                    Me.Close()
                End If

                Procedures.Loading_Fim(False)

            End If
        Catch ex As HttpRequestException
            Procedures.Loading_Fim(False)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Atenção")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the message for the first failed check, in the order category, subject, competence,
    ''' publication, expiry, value, member, or an empty string when all pass. A date or text field
    ''' is required only while it is enabled.
    ''' </summary>
    Private Function validarInformacoes()

        If categoria = "" Then
            validarInformacoes = "Informe uma categoria para o envio do documento"
        ElseIf txtAssunto.Text = "" Then
            validarInformacoes = "Informe um assunto para o envio do documento"
        ElseIf DateCompetence.Enabled = True AndAlso DateCompetence.Text = "" Then
            validarInformacoes = "Informe uma date de competência para o envio do documento"
        ElseIf DatePublication.Enabled = True AndAlso DatePublication.Text = "" Then
            validarInformacoes = "Informe uma date de publicação para o envio do documento"
        ElseIf DateExpire.Enabled = True AndAlso DateExpire.Text = "" Then
            validarInformacoes = "Informe uma date de expiração para o envio do documento"
        ElseIf Value.Enabled = True AndAlso Value.Text = "" Then
            validarInformacoes = "Informe um valor para o envio do documento"
        ElseIf Member.Enabled = True AndAlso Member.Text = "" Then
            validarInformacoes = "Informe um colaborador para o envio do documento"
        Else
            validarInformacoes = ""
        End If

    End Function

End Class
