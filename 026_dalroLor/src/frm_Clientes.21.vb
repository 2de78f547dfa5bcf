' Supports the client registration form: it looks up the default salesperson and the budget type
' with client-side ADO recordsets on ConexaoBd.CnBanco, filters keystrokes, and reports field
' errors through the ErrorProvider on frm_Principal. It also opens the modal search and detail
' forms. Those forms pass results back through shared globals such as Codigo_Pesquisado, frm_Nome
' and frm_Chamou, so each global has to be set or reset before its form opens. Exceptions in most
' handlers go to Trata_Erros, with the current method name added to the message. The CEP search
' button stays enabled only while a city is filled in and the address is long enough.
Imports ADODB
Imports System.ComponentModel
Imports System.Globalization
Imports nMivorio.ControleAcesso.Design
Imports nMivorio.Feed.Dominio.Negocios
Imports nMivorio.ServicosBancarios.Design.Configuracao
Imports nMivorio.TabOrder
Imports nMivorio.Utils
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design.Apresentacao.Cadastros.Entidade
Imports Mivorio.Empresarial.Design.Parametros
Imports Mivorio.Empresarial.Design.ViewModels.Comuns
Imports Mivorio.Empresarial.Dominio
Imports Mivorio.Empresarial.UI.Formularios
Imports Mivorio.Empresarial.Utilitarios.Utilitarios.VariaveisUtilitarios
Imports Mivorio.Empresarial.Dominio.Entidades.NFSe
Imports nMivorio.ControleAcesso.Bibliotecas

Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills txt_Vendedor and lbl_Vendedor with the logged-in user's own entity, but only when that
    ''' entity has X_VENDEDOR = 1 and is allowed in the current branch. When nothing matches, both
    ''' fields keep whatever they held before.
    ''' </summary>
    Private Sub Busca_Vendedor_Padrao()
        Dim rsBusca As Recordset

        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
            ' DoEvents lets the status text repaint before the blocking query runs.
            Application.DoEvents()

            rsBusca = New Recordset
            With rsBusca
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount the real row count; server-side
                ' forward-only ADO cursors can report -1, which would break the check below.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim sql As String

            ' A salesperson matches when DS_FILIAIS_ACESSO is NULL (no branch restriction), equals
            ' the current branch, or holds the branch as a whole list entry. For example, with
            ' branch 5 the list "3;5" matches through '%;5' and "3;15" does not.
            sql = "SELECT CD_ENTIDADE, DS_ENTIDADE" _
                & " FROM DBO.TBL_ENTIDADES" _
                & " WHERE CD_ENTIDADE = " & CStr(Codigo_Usuario_Vendedor) _
                & " AND X_VENDEDOR = 1" _
                & " AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')"

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsBusca, sql)
            sql = String.Empty

            ' Only the first row is read into the two fields.
            If rsBusca.RecordCount > 0 Then
                txt_Vendedor.Text = rsBusca.Fields("CD_ENTIDADE").Value
                lbl_Vendedor.Text = rsBusca.Fields("DS_ENTIDADE").Value
            End If
            rsBusca.Close()
            rsBusca = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filiais_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Filiais.GotFocus
        Call ComFocus(Me, txt_Filiais, "Código da Filial.", 0)
    End Sub

    Private Sub txt_Filiais_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filiais.KeyPress
        ' Every key except ";" is replaced by the character whose code Numeros returns for it; ";"
        ' is exempt so a list of branches such as "3;5" can be typed.
        If e.KeyChar <> ";" Then e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Filiais_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Filiais.LostFocus
        Call SemFocus(Me, txt_Filiais, 1)
    End Sub

    Private Sub txt_Filiais_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filiais.Validating
        ' The text returned by VerificaCadastrosFiliais becomes the field's error message;
        ' elsewhere in this form the same call with an empty message clears the icon.
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filiais, VerificaCadastrosFiliais(txt_Filiais.Text), ErrorIconAlignment.MiddleLeft)
    End Sub

    Private Sub btn_Detalhamento_Tabelas_Frete_PedidoWeb_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Tabelas_Frete_PedidoWeb.Click
        ' A numeric lbl_Cod means the client has been saved and has a code, so detail forms open
        ' only for saved clients.
        If IsNumeric(lbl_Cod.Text) Then
            ' frm_Nome is shared state and is set before the detail form opens.
            frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_Entidades_Tabela_Frete_Vinculadas, 1)
        End If
    End Sub

#Region "Txt_Tipo_Orcamento"

    Private Sub txt_Tipo_Orcamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Orcamento.GotFocus
        Call ComFocus(Me, txt_Tipo_Orcamento, "Código do Tipo de Orçamento.", 1)
    End Sub

    Private Sub txt_Tipo_Orcamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Orcamento.LostFocus
        Call SemFocus(Me, txt_Tipo_Orcamento, 1)
    End Sub

    Private Sub txt_Tipo_Orcamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_Orcamento.KeyPress
        ' Unlike the branch field, no character is exempt from the Numeros filter here.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Orcamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo_Orcamento.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key opens the same search as the button beside the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tipo_Orcamento_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    Private Sub btn_Cota_Capital_Integralizacao_Click(sender As Object, e As System.EventArgs) Handles btn_Cota_Capital_Integralizacao.Click
        If IsNumeric(lbl_Cod.Text) Then
            ' frm_Chamou gets a fixed key here rather than the form's name.
            frm_Chamou = "frm_Clientes_Cota_Capital"
            Call Centra_Detalhamento(frm_Entidades_Cota_Capital, 0)
        End If
    End Sub

    Private Sub btnTipoDocumentoViajante_Click(sender As Object, e As EventArgs) Handles btnTipoDocumentoViajante.Click
        Call ChamarBuscaTipoDocumentoViajante()
    End Sub

    Private Sub btnTipoLogradouro_Click(sender As Object, e As EventArgs) Handles btnTipoLogradouro.Click
        Dim formTipoLogradouro As New FrmTipoLogradouro
        formTipoLogradouro.ShowDialog()

        ' ShowDialog blocks until the dialog closes. When the returned selection is Nothing, the
        ' code and label stay as they were.
        Dim logradouroSelecionado = formTipoLogradouro.ObterTipoLogradouro()
        If Not IsNothing(logradouroSelecionado) Then
            Me.txtTipoLogradouro.Text = logradouroSelecionado.idTipoLogradouro
            Me.lblTipoLogradouro.Text = logradouroSelecionado.nmTipoLogradouro.ToUpper()
        End If
    End Sub

    Private Sub btnLocalidade_Click(sender As Object, e As EventArgs) Handles btnLocalidade.Click
        Dim formLocalidade As New FrmLocalidade
        formLocalidade.ShowDialog()

        ' FrmLocalidade also exposes a method named ObterTipoLogradouro, and here it returns the
        ' chosen locality.
        Dim localidadeSelecionada = formLocalidade.ObterTipoLogradouro()
        If Not IsNothing(localidadeSelecionada) Then
            Me.txtLocalidade.Text = localidadeSelecionada.idLocalidade
            Me.lblLocalidade.Text = localidadeSelecionada.nmlocalidade.ToUpper()
        End If
    End Sub

    Private Sub Coordenadas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Longitude.KeyPress, txt_Latitude.KeyPress
        e.KeyChar = ChrW(NumerosComPonto(AscW(e.KeyChar)))
    End Sub

    Private Function ObterValorLatitude() As Decimal
        ' The invariant culture makes the point the decimal separator whatever the Windows
        ' regional setting, so "-23.55" reads as -23.55 even where the comma is the local
        ' separator.
        Return StringExtensions.ToDecimal(Me.txt_Latitude.Text, CultureInfo.InvariantCulture)
    End Function

    Private Function ObterValorLongitude() As Decimal
        Return StringExtensions.ToDecimal(Me.txt_Longitude.Text, CultureInfo.InvariantCulture)
    End Function

    Private Sub txt_Tipo_Orcamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tipo_Orcamento.Validating
        Dim rsBusca As Recordset
        Dim sql As String
        Try
            ' When the text equals txt_DescCampo, validation is skipped and the label and error
            ' icon are left untouched.
            If txt_Tipo_Orcamento.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Non-numeric text, empty included, clears the description and the error instead of
            ' querying.
            If IsNumeric(txt_Tipo_Orcamento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Orçamento."
                Application.DoEvents()

                rsBusca = New Recordset
                With rsBusca
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                sql = "SELECT DS_TIPO_ORCAMENTO" _
                    & " FROM DBO.TBL_TIPO_ORCAMENTO" _
                    & " WHERE CD_TIPO_ORCAMENTO = " & CDbl(txt_Tipo_Orcamento.Text).ToString(CultureInfo.InvariantCulture)

                ' The open is retried for as long as Get_DeadLock returns True. When it returns
                ' False, the loop ends without a successful open and later failures reach the
                ' outer Catch.
                While True
                    Try
                        rsBusca.Open(sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                        Exit While
                    Catch ex As Exception
                        If Not Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex.Message & vbNewLine & "Comando: " & sql) Then
                            Exit While
                        End If
                    End Try
                End While
                sql = String.Empty

                ' When no row matches, e.Cancel keeps focus in the field until a valid code or
                ' non-numeric text is entered.
                If rsBusca.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Tipo_Orcamento.Text = rsBusca.Fields("DS_TIPO_ORCAMENTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento, "", ErrorIconAlignment.MiddleLeft)
                End If
                rsBusca.Close()
                rsBusca = Nothing
            Else
                lbl_Tipo_Orcamento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtTipoDocumentoViajante_Validating(sender As Object, e As CancelEventArgs) Handles txtTipoDocumentoViajante.Validating
        ' Looks up DS_TIPO_DOCUMENTO for the typed CD_CODIGO in
        ' TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE and writes it to lblTipoDocumentoViajante.
        Call BuscaNomePesquisaSecundaria(txtTipoDocumentoViajante.Text, "TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE", lblTipoDocumentoViajante, txtTipoDocumentoViajante, "DS_TIPO_DOCUMENTO", "CD_CODIGO", "", True, False)

        ' An empty field always ends with the error icon cleared, whatever the lookup did.
        If txtTipoDocumentoViajante.Text = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtTipoDocumentoViajante, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txtEmailCobranca_Validated(sender As Object, e As EventArgs) Handles txtEmailCobranca.Validated
        ' Only non-blank text clears the error; leaving the field blank keeps any icon already
        ' shown.
        If Trim(txtEmailCobranca.Text) <> "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtEmailCobranca, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub btnInscriçõesDeProdutorUnidadesProdutivas_Click(sender As Object, e As EventArgs) Handles btnInscriçõesDeProdutorUnidadesProdutivas.Click
        ' An empty lbl_Cod means the client has not been saved yet, so the production-unit form
        ' cannot be keyed to a client code.
        If Me.lbl_Cod.Text = "" Then
            MsgBox("É necessário salvar os dados do cliente", MsgBoxStyle.Exclamation, "Mivorio Sistemas")
        Else
            Dim frmIfp As New frmClientesInscricoesProdutor(Me.lbl_Cod.Text)
            frmIfp.ShowDialog()
        End If
    End Sub

    Private Sub btnEmpresaConvenio_Click(sender As Object, e As EventArgs) Handles btn_Empresa_Convenio.Click
        Try
            ' The modal search must close before this line runs. The lookup then runs only when
            ' a row was chosen, since Codigo_Pesquisado is reset to 0 before the search opens.
            Codigo_Pesquisado = 0
            Call GerarFormularioEmpresaConvenio()
            If Codigo_Pesquisado > 0 Then
                Call BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_ENTIDADES", Me.lbl_Empresa_Convenio, Me.txt_Empresa_Convenio, "DS_ENTIDADE", "CD_ENTIDADE", "", False, False)
            End If
            ' The error is cleared even when the search closed without a selection.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Convenio, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            ' Unlike the other handlers, this one passes an empty form name to Trata_Erros.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the standard search over TBL_ENTIDADES with a code column and a name column, limited
    ''' by the filter to rows with X_CLIENTE = 1. The result is not read here; the caller reads
    ''' Codigo_Pesquisado after this returns.
    ''' </summary>
    Private Sub GerarFormularioEmpresaConvenio()
        Dim parametrosPesquisa As New ParametrosPesquisa()
        parametrosPesquisa.tituloFormulario = "Pesquisa Operação"
        parametrosPesquisa.AdicionarColunaGrid("Cod.", "TBL_ENTIDADES.CD_ENTIDADE", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Entidade", "TBL_ENTIDADES.DS_ENTIDADE", True, 160, True, True, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.tabelaPesquisa = "TBL_ENTIDADES"
        parametrosPesquisa.sqlPesquisa = "SELECT TBL_ENTIDADES.CD_ENTIDADE, TBL_ENTIDADES.DS_ENTIDADE FROM TBL_ENTIDADES "
        parametrosPesquisa.filtroSqlPesquisa = "(X_CLIENTE = 1)"

        Dim frm = New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
        frm.ShowDialog()
    End Sub

    Private Sub btnConsultaBigData_Click(sender As Object, e As EventArgs) Handles btnConsultaBigData.Click
        Try

            ' frm_Chamou is set to "frm_Cliente" before the lookup form opens.
            frm_Chamou = "frm_Cliente"
            Centra_Pesquisa_Sem_Maximizar(frmBuscaCNPJReceitaWS)

        Catch ex As Exception
            ' Failures here go to Gravar_Historico_Erros with Err.Description, not to Trata_Erros.
            Call Gravar_Historico_Erros(Err.Description, Me.Name)

        End Try
    End Sub

    Private Sub txtPercentualRatFunrural_Validating(sender As Object, e As CancelEventArgs) Handles txtPercentualRatFunrural.Validating
        Try
            ' Text equal to txt_DescCampo skips the reformatting that Formata_Campos does.
            If txtPercentualRatFunrural.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub RegistroDeArmamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegistroDeArmamentoToolStripMenuItem.Click
        If IsNumeric(lbl_Cod.Text) Then
            Call Centra_Detalhamento(frmRegistroArmamento, 0)
        End If
    End Sub

    Private Sub btnMultiplasClassificacoes_Click(sender As Object, e As EventArgs) Handles btnMultiplasClassificacoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            Call Centra_Detalhamento(frmDetalhamentoClassificacoes, 0)
        End If
    End Sub

    Private Sub btnBuscarCep_Click(sender As Object, e As EventArgs) Handles btnBuscarCep.Click

        Try
            ' The same check that enables the button is repeated here before the dialog opens.
            If Me.ValidarCamposBuscaCep() Then
                ' lbl_Cidade is split at "/". For "SAO PAULO/SP", IndexOf gives 9, so the first
                ' argument is Mid(text, 11, …) = "SP" and the second is Mid(text, 1, 9) = "SAO
                ' PAULO". Without a slash, IndexOf gives -1 and Mid with length -1 throws, which
                ' lands in the Catch.
                Using frm As New frmBuscarCep(Mid(Me.lbl_Cidade.Text, Me.lbl_Cidade.Text.IndexOf("/") + 2, Me.lbl_Cidade.Text.Length), Mid(Me.lbl_Cidade.Text, 1, Me.lbl_Cidade.Text.IndexOf("/")), Me.txt_Endereco.Text)
                ' The dialog receives a reference to this form through FormOrigem.
                frm.FormOrigem = Me
                frm.ShowDialog()
                End Using
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & " Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Endereco_TextChanged(sender As Object, e As EventArgs) Handles txt_Endereco.TextChanged
        ' Each edit of the address re-evaluates whether the CEP search is allowed.
        Me.ValidarBotaoBuscarCep()
    End Sub

    Private Sub ValidarBotaoBuscarCep()
        Me.btnBuscarCep.Enabled = Me.ValidarCamposBuscaCep()
    End Sub

    Private Function ValidarCamposBuscaCep() As Boolean
        ' Needs a city code, a city label and an address longer than three characters. For
        ' example, "Rua" (3) keeps the button disabled, while "Rua A" (5) enables it.
        Return Not String.IsNullOrEmpty(Me.txt_Cidade.Text) AndAlso Not String.IsNullOrEmpty(Me.lbl_Cidade.Text) AndAlso Me.txt_Endereco.Text.Length > 3

    End Function

    Private Sub txtNumeroDocumento_Validating(sender As Object, e As CancelEventArgs) Handles txtNumeroDocumento.Validating
        Try

            ' An empty document number skips Verifica_DocumentoViajante.
            If Len(txtNumeroDocumento.Text) > 0 Then
                Call Verifica_DocumentoViajante()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub DadosDeAssinanteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DadosDeAssinanteToolStripMenuItem.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Me.Name

            Dim dadosAssinante As New frmDadosAssinante
            ' The dialog gets the client's code and name before it is shown modally.
            dadosAssinante.CodigoEntidade = lbl_Cod.Text
            dadosAssinante.NomeEntidade = txt_Entidade.Text
            Application.DoEvents()

            dadosAssinante.ShowDialog()
        End If
    End Sub

    Private Sub cmb_Entidade_Publica_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Entidade_Publica.SelectedIndexChanged
        ' Only the item at index 1 enables the government-entity type and rate fields.
        If cmb_Entidade_Publica.SelectedIndex = 1 Then
            cmbTipoEnteGovernamental.Enabled = True
            txtAliquotaGovernamental.Enabled = True
        Else
            cmbTipoEnteGovernamental.Enabled = False
            txtAliquotaGovernamental.Enabled = False

        End If

        If cmb_Entidade_Publica.SelectedIndex <> 1 Then

            ' When those fields are disabled, they reset to the first type and a rate of 0, but
            ' only if the type combo has items loaded.
            If cmbTipoEnteGovernamental.Items.Count > 0 Then
                cmbTipoEnteGovernamental.SelectedIndex = 0
                txtAliquotaGovernamental.Text = 0
            End If

        End If

    End Sub

    Private Sub btnPagamentosAntecipados_Click(sender As Object, e As EventArgs) Handles btnPagamentosAntecipados.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqPagamentosAntecipados_Entidade, Me.Name, False, False)
        End If
    End Sub

    Private Sub btn_Tipo_Orcamento_Click(sender As Object, e As EventArgs) Handles btn_Tipo_Orcamento.Click

        Try
            ' frm_Nome gets the suffix "_Tipo_Orcamento", and the standard search opens under the
            ' key "frm_Tipo_Orcamento".
            frm_Nome = Me.Name & "_Tipo_Orcamento"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Orcamento", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only affects users flagged as external salespeople; for every other user btn_Editar is left
    ''' as it is.
    ''' </summary>
    Private Sub Verifica_Vendedor_Externo()

        Try
            If X_Usuario_Vendedor_Externo Then
                If IsNumeric(txt_Vendedor.Text) Then
                    ' Editing stays enabled only when the client's salesperson is the user. For
                    ' example, "7" in txt_Vendedor enables it for user code 7 and disables it for
                    ' any other code.
                    If Codigo_Usuario_Vendedor = CDbl(txt_Vendedor.Text) Then
                        btn_Editar.Enabled = True
                    Else
                        btn_Editar.Enabled = False
                    End If
                Else
                    btn_Editar.Enabled = False
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produtos_Autorizados_Click(sender As Object, e As EventArgs) Handles btn_Produtos_Autorizados.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_Entidades_Produtos_Autorizados, 1)
        End If
    End Sub

    Private Sub btn_Eventos_Click(sender As Object, e As EventArgs) Handles btn_Eventos.Click
        ' Opens the events detail form only for a saved client with a numeric code.
        If IsNumeric(lbl_Cod.Text) Then Call Centra_Detalhamento(frm_Clientes_Eventos, 0)
    End Sub

    ''' <summary>
    ''' Runs the travel-document-type search, copies the chosen code into txtTipoDocumentoViajante
    ''' and fills its description. Codigo_Pesquisado is reset first so that a search closed without
    ''' a choice leaves the field unchanged.
    ''' </summary>
    Private Sub ChamarBuscaTipoDocumentoViajante()
        frm_Nome = Me.Name
        Codigo_Pesquisado = 0
        Dim parametrosPesquisa As New ParametrosPesquisa()
        Dim sqlPesquisa As New System.Text.StringBuilder(114)

        parametrosPesquisa.tituloFormulario = "Pesquisa de Tipo de Documento Viajante"

        parametrosPesquisa.AdicionarColunaGrid("Código", "CD_CODIGO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Tipo Documento", "DS_TIPO_DOCUMENTO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        ' The country columns come from the same table, so no join is needed.
        parametrosPesquisa.AdicionarColunaGrid("Código País", "CD_PAIS", False, 200, False, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("País", "DS_PAIS", False, 200, True, True, DataGridViewContentAlignment.NotSet)

        parametrosPesquisa.tabelaPesquisa = "TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE"

        sqlPesquisa.AppendLine("Select CD_CODIGO,")
        sqlPesquisa.AppendLine("       DS_TIPO_DOCUMENTO,")
        sqlPesquisa.AppendLine(vbTab & "   CD_PAIS,")
        sqlPesquisa.AppendLine(vbTab & "   DS_PAIS")
        sqlPesquisa.AppendLine("FROM TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE")

        parametrosPesquisa.sqlPesquisa = sqlPesquisa.ToString()

        Dim frm = New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
        ' ShowDialog blocks until the search closes, so Codigo_Pesquisado already holds the choice
        ' when the next line reads it.
        frm.ShowDialog()


        If Codigo_Pesquisado > 0 Then
            txtTipoDocumentoViajante.Text = CStr(Codigo_Pesquisado)

            ' The same description lookup as in the field's Validating handler, run immediately so
            ' the label matches the chosen code.
            Call BuscaNomePesquisaSecundaria(txtTipoDocumentoViajante.Text, "TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE", lblTipoDocumentoViajante, txtTipoDocumentoViajante, "DS_TIPO_DOCUMENTO", "CD_CODIGO", "", True, False)

        End If

        ' TAB is sent whether or not a row was chosen, moving focus on from the active control.
        SendKeys.Send("{TAB}")

    End Sub
End Class
