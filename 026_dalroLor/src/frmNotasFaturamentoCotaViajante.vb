' Looks up a traveller quota, with its US$ balance, last sale and product quantities, and prints
' it as a Crystal report. The constructor that takes an entry code and an entity code asks the
' IntegracaoTalroLix service for the quota. When it gets one, it fills the header panel and the
' product grid from the local database; when it gets nothing, it sets a flag that closes the form
' once shown. The parameterless constructor opens a small centred lookup window instead, where the
' user types a CPF, or for a foreigner a name, document, document type and sometimes a country,
' plus a birth date. Consulting checks those fields through the main form's shared ErrorProvider,
' builds an EntidadeLancamento, calls the service, shows the answer and saves it through the
' material repository. Printing picks the simple CPF report or the complete entry report,
' depending on whether the header's entity field has text.
Imports System.ComponentModel
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.IntegracaoTalroLix.Entidades
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Materiais
Public Class frmNotasFaturamentoCotaViajante

#Region "Atributos"
    ''' <summary>
    ''' Set only when the service finds no quota for the entry; the Shown handler reads it to close
    ''' the form as soon as it appears.
    ''' </summary>
    Dim fecharForm As Boolean = False
    ''' <summary>
    ''' Both repositories wrap the shared instance returned by
    ''' RepositorioBaseEmpresarial.ObterInstancia, the same one PopularEntidadeCota queries directly
    ''' for country codes.
    ''' </summary>
    ReadOnly _materialRepositorio As New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    ReadOnly _faturamentoRepositorio As FaturamentoRepositorio = New FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
#End Region

    ''' <summary>
    ''' Entry mode: shows the quota of an existing billing entry, with the header filled and the
    ''' lookup fields hidden.
    ''' </summary>
    Public Sub New(codigoLancamento As Integer, CodigoEntidade As Integer)

        ' Esta chamada é exigida pelo designer.
        InitializeComponent()

        ' Adicione qualquer inicialização após a chamada InitializeComponent().

        CarregarIconeBotoes()

        ' The header controls go to DesabilitarControles with False before any data is loaded into
        ' them.
        DesabilitarControles(pnlCabecalho.Controls, False)
        ' Hides and disables every lookup panel, the country panel included, since this mode only
        ' displays stored data.
        HabilitarConsultaCota(False)

        'Procurar a Cota do Viajante
        Dim pesquisouCotaViajante = PesquisarCotaViajante(codigoLancamento, CodigoEntidade)

        ' The service result is used only as a found/not-found signal; the header and grid are
        ' read back from local tables by entry code, not from that result.
        If (pesquisouCotaViajante) Then

            PesquisarCabecalho(codigoLancamento)

            PesquisarProdutos(codigoLancamento)

        End If

        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        ' KeyPreview lets the form-level KeyDown handler see Escape and F9 before the focused
        ' control does.
        Me.WindowState = FormWindowState.Maximized
        Me.AutoScroll = True
        Me.KeyPreview = True

    End Sub

    ''' <summary>
    ''' Lookup mode: no entry is given, so the header and grid panels stay hidden and only the
    ''' lookup fields are shown.
    ''' </summary>
    Public Sub New()

        ' Esta chamada é exigida pelo designer.
        InitializeComponent()

        ' Adicione qualquer inicialização após a chamada InitializeComponent().

        CarregarIconeBotoes()

        Me.pnlCabecalho.Visible = False
        Me.pnlCabecalho.Enabled = False
        Me.pnlGrid.Visible = False
        Me.pnlGrid.Enabled = False

        ' The window is shrunk to fit the lookup fields alone, because the header and grid panels
        ' are hidden.
        Me.Size = New Size(637, 217)
        Me.WindowState = FormWindowState.Normal
        Me.StartPosition = FormStartPosition.CenterScreen

        ' Sets up the CPF or foreign-document fields to match the current state of ckEstrangeiro.
        HabilitarCamposConsultaCota()

        ' The country controls stay hidden until a document type of "1" is chosen, either by
        ' typing it or through the search dialog.
        Me.btnPais.Visible = False
        Me.lblPais.Visible = False
        Me.Pais.Visible = False
        Me.txtPais.Visible = False

        Me.Enabled = True

    End Sub

#Region "Métodos Form"

    ''' <summary>
    ''' Escape closes the form from any control; F9 opens table information for the two tables
    ''' behind this form.
    ''' </summary>
    Private Sub frmNotasFaturamentoCotaViajante_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F9 Then
            'Abre Informação de Help
            Call Informacao_Tabelas(Me, $"TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE_PRODUTOS{vbNewLine}TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE", "")
        End If

    End Sub

    ''' <summary>
    ''' Closing and disposing here, after the form is displayed, is how entry mode leaves when
    ''' PesquisarCotaViajante found no quota.
    ''' </summary>
    Private Sub frmNotasFaturamentoCotaViajante_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If fecharForm Then
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        'Abre Informação de Help
        Call Informacao_Tabelas(Me, $"TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE_PRODUTOS{vbNewLine}TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE", "")
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Takes the button icons by fixed index from the main form's menu image list, and gives the
    ''' menu bar that whole list.
    ''' </summary>
    Private Sub CarregarIconeBotoes()

        'Seta Icones Help e Sair
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        btnImprimir.Image = frm_Principal.img_Menus.Images(4)
        bar_Menu.ImageList = frm_Principal.img_Menus

        btn_Sair.Image = frm_Principal.img_Menus.Images(9)

    End Sub

    ''' <summary>
    ''' Gives the header panel's controls, the header table name and the header query to
    ''' LocalizarDadosPorTag, which fills the header from the stored quota of this entry.
    ''' </summary>
    Private Sub PesquisarCabecalho(codigoLancamento As Integer)
        LocalizarDadosPorTag(pnlCabecalho.Controls, "TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE", RetornarSqlPesquisaCabecalho(codigoLancamento))
    End Sub

    ''' <summary>
    ''' Switches the lookup fields between foreigner input (document type, document, name) and
    ''' resident input (CPF). It clears the birth date and the fields and error marks of the side
    ''' being hidden, so stale errors cannot block ValidarDadosInformados.
    ''' </summary>
    Private Sub HabilitarCamposConsultaCota()

        txtDtNascimento.Text = ""
        Provider_Erro(frm_Principal.ErrorProvider, txtDtNascimento, "", ErrorIconAlignment.MiddleLeft)

        ' Foreigner: the CPF is cleared and its panel hidden, so no CPF reaches
        ' PopularEntidadeCota.
        If Me.ckEstrangeiro.Checked Then
            Provider_Erro(frm_Principal.ErrorProvider, txtCpf, "", ErrorIconAlignment.MiddleLeft)
            txtCpf.Text = ""
            pnlCpf.Visible = False
            pnlCpf.Enabled = False
            pnlTipoDocumento.Visible = True
            pnlDocumento.Visible = True
            pnlNome.Visible = True
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtNome, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txtDocumento, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txtTipoDocumento, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txtPais, "", ErrorIconAlignment.MiddleLeft)

            txtNome.Text = ""
            txtDocumento.Text = ""
            txtTipoDocumento.Text = ""
            ' The country label is cleared here too, because BuscaNomePesquisaSecundaria writes
            ' the country name into it.
            lblPais.Text = ""
            txtPais.Text = ""

            pnlCpf.Enabled = True
            pnlCpf.Visible = True
            pnlTipoDocumento.Visible = False
            pnlDocumento.Visible = False
            pnlNome.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides, and enables or disables, every lookup panel together; entry mode calls it
    ''' with False.
    ''' </summary>
    Private Sub HabilitarConsultaCota(ByVal habilitar As Boolean)
        Me.pnlDtNascimento.Visible = habilitar
        Me.pnlCpf.Visible = habilitar
        Me.pnlNome.Visible = habilitar
        Me.pnlDocumento.Visible = habilitar
        Me.pnlTipoDocumento.Visible = habilitar

        Me.pnlDtNascimento.Enabled = habilitar
        Me.pnlCpf.Enabled = habilitar
        Me.pnlNome.Enabled = habilitar
        Me.pnlTipoDocumento.Enabled = habilitar
        Me.pnlDocumento.Enabled = habilitar

        Me.pnlPais.Enabled = habilitar
        Me.pnlPais.Visible = habilitar
    End Sub

    ''' <summary>
    ''' Builds a service client from the current company, branch, user and certificate, and asks for
    ''' the quota of the entry. Returns False and arms fecharForm when the service returns Nothing.
    ''' The entity code is accepted but not sent to the service.
    ''' </summary>
    Private Function PesquisarCotaViajante(codigoLancamento As Integer, codigoEntidade As Integer) As Boolean

        Dim cotaViajante = New Mivorio.Empresarial.IntegracaoTalroLix.IntegracaoTalroLix(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario, ObterCertificado()).ConsultarCotaViajante(codigoLancamento)

        If (cotaViajante Is Nothing) Then

            fecharForm = True

            Return False

        End If

        Return True

    End Function

    ''' <summary>
    ''' Turns the lookup fields into the EntidadeLancamento sent to the service. CDate and CInt
    ''' throw on text they cannot convert, and ValidarDadosInformados only checks that fields are
    ''' not empty. Callers therefore rely on the Validating handlers having caught bad formats
    ''' first.
    ''' </summary>
    Private Function PopularEntidadeCota() As EntidadeLancamento

        Dim entidadeCota = New EntidadeLancamento

        If Me.ckEstrangeiro.Checked Then
            entidadeCota.NumeroDocumento = CStr(Me.txtDocumento.Text)
            entidadeCota.DataNascimento = CDate(Me.txtDtNascimento.Text)
            entidadeCota.NomeNoDocumento = CStr(Me.txtNome.Text)
            entidadeCota.TipoDocumento = CInt(Me.txtTipoDocumento.Text)
            entidadeCota.Estrangeiro = CBool(Me.ckEstrangeiro.Checked)
            ' The three-argument If evaluates only the branch it picks, so only one query runs.
            ' With no country typed, the country comes from the chosen document type's row. With a
            ' country typed, that country's CD_PAIS_BACEN is read instead.
            entidadeCota.CodigoPais = If(Me.txtPais.Text = "", RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT CD_PAIS FROM TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE WHERE TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE.CD_TIPO_DOCUMENTO = {entidadeCota.TipoDocumento}"), RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT CD_PAIS_BACEN FROM  TBL_ENDERECO_PAIS WHERE CD_PAIS = {CInt(Me.txtPais.Text)}"))

            ' Codes longer than three digits lose their last digit. For example, 1058 becomes
            ' "1058", then "105", then 105. A code of 105 has length 3 and stays as it is.
            entidadeCota.CodigoPais = If(entidadeCota.CodigoPais.ToString.Length > 3, Convert.ToInt32(entidadeCota.CodigoPais.ToString.Remove(entidadeCota.CodigoPais.ToString.Length - 1)), entidadeCota.CodigoPais)

        Else
            ' Resident path: only CPF, birth date and the flag are filled, and CodigoPais keeps
            ' its default.
            entidadeCota.CPF = CStr(Me.txtCpf.Text)
            entidadeCota.DataNascimento = CDate(Me.txtDtNascimento.Text)
            entidadeCota.Estrangeiro = CBool(Me.ckEstrangeiro.Checked)
        End If

        Return entidadeCota

    End Function

    ''' <summary>
    ''' Runs the product query into a new DataSet table. It wraps that table in a BindingSource so
    ''' the user's stored sort settings can apply before the grid is bound. The BindingSource
    ''' created on the next line is replaced before it is ever used.
    ''' </summary>
    Private Sub PesquisarProdutos(codigoLancamento As Integer)

        Dim dsDados As New DataSet
        Dim bsDados As New BindingSource

        Call Set_Data_Pesquisa(RetornarSqlPesquisaProdutos(codigoLancamento), dsDados, "TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE_PRODUTOS", 0)

        bsDados = New BindingSource With {.DataSource = dsDados, .DataMember = "TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE_PRODUTOS"}

        ' Sorting is applied to the BindingSource before it becomes the grid's DataSource, so the
        ' grid first appears already ordered.
        Call Ordenar_Dados_Configuracao_Usuario(bsDados)

        Me.dgvDetalhamento.DataSource = bsDados

    End Sub

    ''' <summary>
    ''' Marks each required field that is empty on the shared ErrorProvider, then refuses if any
    ''' error is showing on the form. That includes marks left by the Validating handlers, such as
    ''' the mandatory country warning or an invalid date.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean

        If String.IsNullOrEmpty(txtDtNascimento.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtDtNascimento, "É necessário informar a Data de Nascimento.", ErrorIconAlignment.MiddleLeft)
        End If

        ' The required fields depend on ckEstrangeiro: name, document and document type for
        ' foreigners, or the CPF alone otherwise. The birth date is required in both cases.
        If Me.ckEstrangeiro.Checked Then

            If String.IsNullOrEmpty(txtNome.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtNome, "É necessário informar o Nome do Cliente.", ErrorIconAlignment.MiddleLeft)
            End If

            If String.IsNullOrEmpty(txtDocumento.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtDocumento, "É necessário informar o Documento.", ErrorIconAlignment.MiddleLeft)
            End If

            If String.IsNullOrEmpty(txtTipoDocumento.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtTipoDocumento, "É necessário informar o Tipo de Documento.", ErrorIconAlignment.MiddleLeft)
            End If

        Else

            If String.IsNullOrEmpty(txtCpf.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtCpf, "É necessário informar o Cpf.", ErrorIconAlignment.MiddleLeft)
            End If

        End If

        ' Verifica_ErrorProvider scans the whole form, so an error placed by another handler fails
        ' validation even when every required field has text.
        If (Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True) Then

            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            ' Seta_Foco_Erro is called after the message box, with the shared ErrorProvider and
            ' this form.
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

            Return False

        End If

        Return True

    End Function

#End Region

#Region "Queries"

    ''' <summary>
    ''' Header query for one entry. It joins the entity table to get its fantasy name as DS_ENTIDADE
    ''' and converts the last sale to DATE so the time part is dropped. The entry code is an
    ''' Integer, so only digits go into the WHERE clause.
    ''' </summary>
    Private Function RetornarSqlPesquisaCabecalho(codigoLancamento As Integer) As String

        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("SELECT CD_LANCAMENTO,")
        sql.AppendLine("       TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE.CD_ENTIDADE,")
        sql.AppendLine("	   TBL_ENTIDADES.DS_FANTASIA as DS_ENTIDADE,")
        sql.AppendLine("	   TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE.DS_NOME_VIAJANTE,")
        sql.AppendLine("	   TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE.VL_SALDO_COTA,")
        sql.AppendLine("	   CONVERT(DATE,TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE.DT_ULTIMA_VENDA) as DT_ULTIMA_VENDA ")
        sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE")
        sql.AppendLine("INNER JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE.CD_ENTIDADE")
        sql.AppendLine($"WHERE TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE.CD_LANCAMENTO = {codigoLancamento}")

        Return sql.ToString

    End Function

    ''' <summary>
    ''' Builds a query that follows a client's city to its state and country, by the document number
    ''' typed in txtDocumento. It returns that country together with the client's traveller document
    ''' type. Single quotes in the text are doubled so they stay inside the SQL literal.
    ''' </summary>
    Private Function RetornaSqlCodigoPaisTipoDocumento() As String

        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("SELECT TBL_ENDERECO_PAIS.CD_PAIS AS CodigoPais,")
        sql.AppendLine("       TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE.CD_TIPO_DOCUMENTO AS CodigoTipoDocumento")
        sql.AppendLine("FROM TBL_ENDERECO_PAIS")
        sql.AppendLine("JOIN TBL_ENDERECO_ESTADOS ON TBL_ENDERECO_PAIS.CD_PAIS = TBL_ENDERECO_ESTADOS.CD_PAIS")
        sql.AppendLine("JOIN TBL_ENDERECO_CIDADES ON TBL_ENDERECO_ESTADOS.CD_ESTADO = TBL_ENDERECO_CIDADES.CD_ESTADO")
        sql.AppendLine("JOIN TBL_ENTIDADES ON TBL_ENDERECO_CIDADES.CD_CIDADE = TBL_ENTIDADES.CD_CIDADE")
        sql.AppendLine("JOIN TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE ON TBL_ENTIDADES.CD_TIPO_DOCUMENTO_VIAJANTE = TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE.CD_TIPO_DOCUMENTO")
        sql.AppendLine($"WHERE TBL_ENTIDADES.DS_DOCUMENTO_VIAJANTE = '{txtDocumento.Text.Replace("'", "''")}'")

        Return sql.ToString

    End Function

    ''' <summary>
    ''' Product query for one entry: the products are joined to the quota by CD_COTA and filtered on
    ''' the quota's entry code. The CASE turns codes 1, 5, 6 and 7 into names and labels any other
    ''' code "Não informado na documentação".
    ''' </summary>
    Private Function RetornarSqlPesquisaProdutos(codigoLancamento As Integer) As String

        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("SELECT CD_PRODUTO,")
        sql.AppendLine("       CASE ")
        sql.AppendLine("	     when CD_PRODUTO = 1 then 'Bebida Alcóolica'")
        sql.AppendLine("		 when CD_PRODUTO = 5 then 'Cigarro'")
        sql.AppendLine("		 when CD_PRODUTO = 6 then 'Charuto ou Cigarrilha'")
        sql.AppendLine("		 when CD_PRODUTO = 7 then 'Fumo'")
        sql.AppendLine("       ELSE ")
        sql.AppendLine("	     'Não informado na documentação'")
        sql.AppendLine("	   END as DS_PRODUTO,")
        sql.AppendLine("	   NR_QUANTIDADE")
        sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE_PRODUTOS")
        sql.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE ON TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE.CD_COTA = TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE_PRODUTOS.CD_COTA")
        sql.AppendLine($"WHERE TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE.CD_LANCAMENTO = {codigoLancamento}")

        Return sql.ToString

    End Function

    ''' <summary>
    ''' Builds a query that returns CD_COTA for one entry and entity pair; both values are Integers
    ''' placed straight into the text.
    ''' </summary>
    Private Function RetornarSqlPesquisaCota(codigoLancamento As Integer, codigoEntidade As Integer) As String

        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("SELECT CD_COTA ")
        sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE ")
        sql.AppendLine($"WHERE CD_LANCAMENTO = {codigoLancamento} AND")
        sql.AppendLine($"      CD_ENTIDADE = {codigoEntidade}")

        Return sql.ToString

    End Function

#End Region

#Region "Eventos"

    ''' <summary>
    ''' Each toggle rebuilds the lookup fields for the other traveller type and clears what was
    ''' typed on the side being hidden.
    ''' </summary>
    Private Sub ckEstrangeiro_CheckedChanged(sender As Object, e As EventArgs) Handles ckEstrangeiro.CheckedChanged
        HabilitarCamposConsultaCota()
    End Sub

    ''' <summary>
    ''' Maps codes 1 to 4 to product names for the consult message. Any other code leaves descricao
    ''' unassigned, so the method returns Nothing and the message shows an empty name.
    ''' </summary>
    Private Function RetornaTipoProduto(codigoProduto As Integer) As String

        Dim descricao As String

        If (codigoProduto = 1) Then
            descricao = "Bebida Alcóolica"
        ElseIf (codigoProduto = 2) Then
            descricao = "Cigarro"
        ElseIf (codigoProduto = 3) Then
            descricao = "Fumo"
        ElseIf (codigoProduto = 4) Then
            descricao = "Charuto ou Cigarrilha"
        End If

        Return descricao

    End Function

    ''' <summary>
    ''' Blank text is left alone here; the empty case is reported by ValidarDadosInformados.
    ''' Format_Data receives the text box itself, and a False result puts the invalid-date mark that
    ''' later blocks the consult.
    ''' </summary>
    Private Sub txtDtNascimento_Validating(sender As Object, e As CancelEventArgs) Handles txtDtNascimento.Validating
        Try
            If Trim(Me.txtDtNascimento.Text) <> "" Then

                If Format_Data(Me.txtDtNascimento, Me.txtDtNascimento.Text) = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtDtNascimento, "Data Informada Inválida", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txtDtNascimento, "", ErrorIconAlignment.MiddleLeft)
                End If

            End If

        Catch ex As Exception
            ' Any exception goes to Trata_Erros with the handler's name added to the message.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the service about a traveller who has no local record. It shows what comes back and
    ''' saves it locally. Nothing happens at all when validation fails.
    ''' </summary>
    Private Sub btnConsultarCota_Click(sender As Object, e As EventArgs) Handles btnConsultarCota.Click

        Dim validacaoParametros As Boolean = Me.ValidarDadosInformados()

        If (validacaoParametros) Then

            ' PopularEntidadeCota runs only after validation, since it converts the date and
            ' document type with CDate and CInt.
            Dim retorno = New Mivorio.Empresarial.IntegracaoTalroLix.IntegracaoTalroLix(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario, ObterCertificado()).PequisarCotacaoViajanteSemCadastro(PopularEntidadeCota())

            If (retorno IsNot Nothing) Then

                Dim mensagem = New System.Text.StringBuilder

                mensagem.AppendLine($"Nome: {retorno.NomeViajante}")
                mensagem.AppendLine($"Data da Última Venda: {retorno.DataUltimaVenda}")
                mensagem.AppendLine($"Saldo Cota US$: {retorno.SaldoCota}")
                ' Only the first entry of Produtos appears in the message, named through
                ' RetornaTipoProduto.
                mensagem.AppendLine($"Saldo Produto {RetornaTipoProduto(retorno.Produtos(0).CodigoProduto)}: {retorno.Produtos(0).Quantidade}")

                MsgBox(mensagem.ToString)

                ' The save passes the CPF box text even on the foreigner path, where
                ' HabilitarCamposConsultaCota has cleared it to an empty string.
                _materialRepositorio.SalvarCotaViajante(retorno, Me.txtCpf.Text, Variaveis.Codigo_Usuario)

            End If
            ' The country controls are hidden after every validated consult, whether or not the
            ' service returned data, ready for the next lookup.
            Me.btnPais.Visible = False
            Me.lblPais.Visible = False
            Me.Pais.Visible = False
            Me.txtPais.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Clears this field's error only when it has text. Leaving the CPF empty keeps any "required"
    ''' mark set earlier by ValidarDadosInformados.
    ''' </summary>
    Private Sub txtCpf_Validating(sender As Object, e As CancelEventArgs) Handles txtCpf.Validating

        If Me.txtCpf.Text = "" Then Exit Sub

        Provider_Erro(frm_Principal.ErrorProvider, Me.txtCpf, "", ErrorIconAlignment.MiddleLeft)

    End Sub

    Private Sub txtNome_Validating(sender As Object, e As CancelEventArgs) Handles txtNome.Validating

        If Me.txtNome.Text = "" Then Exit Sub

        Provider_Erro(frm_Principal.ErrorProvider, Me.txtNome, "", ErrorIconAlignment.MiddleLeft)

    End Sub

    Private Sub txtDocumento_Validating(sender As Object, e As CancelEventArgs) Handles txtDocumento.Validating

        If Me.txtDocumento.Text = "" Then Exit Sub

        Provider_Erro(frm_Principal.ErrorProvider, Me.txtDocumento, "", ErrorIconAlignment.MiddleLeft)

    End Sub

    ''' <summary>
    ''' Clears the error when text is present, then looks up the document type's description into
    ''' lblTipoDocumento. Type "1" makes the country visible, moves focus to it and marks it as
    ''' mandatory, which blocks the consult until txtPais_Validating clears the mark.
    ''' </summary>
    Private Sub txtTipoDocumento_Validating(sender As Object, e As CancelEventArgs) Handles txtTipoDocumento.Validating
        If Me.txtTipoDocumento.Text <> "" Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txtTipoDocumento, "", ErrorIconAlignment.MiddleLeft)
        End If

        Call BuscaNomePesquisaSecundaria(Me.txtTipoDocumento.Text, "TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE", Me.lblTipoDocumento, Me.txtTipoDocumento, "DS_TIPO_DOCUMENTO", "CD_CODIGO", "", True, False)
        If (Me.txtTipoDocumento.Text = "1") Then
            Me.btnPais.Visible = True
            Me.lblPais.Visible = True
            Me.Pais.Visible = True
            Me.txtPais.Visible = True

            Me.txtPais.Focus()
            Provider_Erro(frm_Principal.ErrorProvider, txtPais, "Código de País é Obrigatório para Este Tipo de Documento", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from the birth date to the first field of the active mode: the name for
    ''' foreigners, the CPF otherwise. Shift+Enter moves back in tab order.
    ''' </summary>
    Private Sub txtDtNascimento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDtNascimento.KeyDown

        If e.Shift = False AndAlso e.KeyCode = Keys.Enter Then

            If ckEstrangeiro.Checked Then
                txtNome.Focus()
            End If

            If ckEstrangeiro.Checked = False Then
                txtCpf.Focus()
            End If

        End If

        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then
            SelectNextControl(ActiveControl, False, True, True, True)
        End If

    End Sub

    ''' <summary>
    ''' From the CPF, Enter jumps straight to the consult button and Shift+Enter goes back to the
    ''' birth date.
    ''' </summary>
    Private Sub txtCpf_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCpf.KeyDown

        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then
            txtDtNascimento.Focus()
        End If

        If e.Shift = False AndAlso e.KeyCode = Keys.Enter Then
            btnConsultarCota.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Enter goes forward and Shift+Enter goes back to the birth date, keeping to the foreigner
    ''' field order.
    ''' </summary>
    Private Sub txtNome_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNome.KeyDown

        If e.Shift = False AndAlso e.KeyCode = Keys.Enter Then
            SelectNextControl(ActiveControl, True, True, True, True)
        End If

        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then
            txtDtNascimento.Focus()
        End If

    End Sub

    Private Sub txtDocumento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDocumento.KeyDown

        If e.Shift = False AndAlso e.KeyCode = Keys.Enter Then
            SelectNextControl(ActiveControl, True, True, True, True)
        End If

        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then
            SelectNextControl(ActiveControl, False, True, True, True)
        End If

    End Sub

    ''' <summary>
    ''' The document type is the last foreigner field, so Enter jumps to the consult button.
    ''' </summary>
    Private Sub txtTipoDocumento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTipoDocumento.KeyDown

        If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then
            SelectNextControl(ActiveControl, False, True, True, True)
        End If

        If e.Shift = False AndAlso e.KeyCode = Keys.Enter Then
            btnConsultarCota.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Text equal to Variaveis.txt_DescCampo leaves the handler at once, with no lookup and no
    ''' change to the error mark. Any other value, blank included, clears the mark. Non-blank text
    ''' is then resolved to a country name in lblPais.
    ''' </summary>
    Private Sub txtPais_Validating(sender As Object, e As CancelEventArgs) Handles txtPais.Validating

        Try

            If Me.txtPais.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If Me.txtPais.Text <> "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txtPais, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Whitespace-only input is normalised to an empty string, so PopularEntidadeCota's
            ' empty test then picks the document-type country.
            If Me.txtPais.Text.Trim = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txtPais, "", ErrorIconAlignment.MiddleLeft)
                txtPais.Text = ""
            Else
                Call BuscaNomePesquisaSecundaria(Me.txtPais.Text, "TBL_ENDERECO_PAIS", Me.lblPais, Me.txtPais, "DS_PAIS", "CD_PAIS", "", True, False)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the shared search dialog on the country table, then reads the chosen code back from
    ''' the global codigos_Pesquisados and resolves its name the same way txtPais_Validating does.
    ''' </summary>
    Private Sub btnPais_Click(sender As Object, e As EventArgs) Handles btnPais.Click
        Try

            ' frm_Nome and Codigo_Pesquisado are globals that the search dialog works with, so
            ' they are set before it opens.
            frm_Nome = Me.Name
            Codigo_Pesquisado = 0

            Dim pesquisa As New ParametrosPesquisa
            pesquisa.tituloFormulario = "Pesquisa de Clientes"

            pesquisa.AdicionarColunaGrid("Código", "CD_PAIS", False, 160, False, False, DataGridViewContentAlignment.NotSet)
            pesquisa.AdicionarColunaGrid("País", "DS_PAIS", True, 400, True, True, DataGridViewContentAlignment.NotSet)

            pesquisa.tabelaPesquisa = "TBL_ENDERECO_PAIS"
            pesquisa.sqlPesquisa = "SELECT CD_PAIS,DS_PAIS FROM TBL_ENDERECO_PAIS"

            Dim frmPesquisaPadrao As New frmPesquisaPadraoPraticagem(pesquisa, CInt(0))
            frmPesquisaPadrao.ShowDialog()

            If codigos_Pesquisados <> "" Then

                txtPais.Text = codigos_Pesquisados

                Call BuscaNomePesquisaSecundaria(Me.txtPais.Text, "TBL_ENDERECO_PAIS", Me.lblPais, Me.txtPais, "DS_PAIS", "CD_PAIS", "", True, False)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared search dialog on traveller document types. Codigo_Pesquisado is reset to 0
    ''' first, so a dialog closed with no choice leaves it at 0 and nothing is filled.
    ''' </summary>
    Private Sub btnTipoDocumentoViajante_Click(sender As Object, e As EventArgs) Handles btnTipoDocumentoViajante.Click

        frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim pesquisa As New ParametrosPesquisa
        ' The StringBuilder is created with an initial capacity of 114 characters.
        Dim sql As New System.Text.StringBuilder(114)

        pesquisa.tituloFormulario = "Pesquisa de Tipo de Documento Viajante"

        pesquisa.AdicionarColunaGrid("Código", "CD_CODIGO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        pesquisa.AdicionarColunaGrid("Tipo Documento", "DS_TIPO_DOCUMENTO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        pesquisa.AdicionarColunaGrid("Código País", "CD_PAIS", False, 200, False, False, DataGridViewContentAlignment.NotSet)
        pesquisa.AdicionarColunaGrid("País", "DS_PAIS", False, 200, True, True, DataGridViewContentAlignment.NotSet)

        pesquisa.tabelaPesquisa = "TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE"

        sql.AppendLine("Select CD_CODIGO,")
        sql.AppendLine("       DS_TIPO_DOCUMENTO,")
        sql.AppendLine("	   CD_PAIS,")
        sql.AppendLine("	   DS_PAIS")
        sql.AppendLine("FROM TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE")

        pesquisa.sqlPesquisa = sql.ToString

        Dim frmPesquisaPadrao As New frmPesquisaPadraoPraticagem(pesquisa, 0)
        frmPesquisaPadrao.ShowDialog()

        If Codigo_Pesquisado > 0 Then

            ' The Integer is converted implicitly to text before the description lookup and the
            ' "1" test below.
            Me.txtTipoDocumento.Text = Codigo_Pesquisado

            BuscaNomePesquisaSecundaria(Me.txtTipoDocumento.Text, "TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE", Me.lblTipoDocumento, Me.txtTipoDocumento, "DS_TIPO_DOCUMENTO", "CD_CODIGO", "", True, False)
            ' This repeats the rule in txtTipoDocumento_Validating, so picking type "1" from the
            ' dialog also asks for a country.
            If (Me.txtTipoDocumento.Text = "1") Then
                Me.btnPais.Visible = True
                Me.lblPais.Visible = True
                Me.Pais.Visible = True
                Me.txtPais.Visible = True

                Me.txtPais.Focus()
                Provider_Erro(frm_Principal.ErrorProvider, txtPais, "Código de País é Obrigatório para Este Tipo de Documento", ErrorIconAlignment.MiddleLeft)
            End If

        End If

    End Sub

    ''' <summary>
    ''' An empty txtEntidade means the header was never filled, which is lookup mode: it prints the
    ''' simple report found by CPF. Otherwise it prints the complete report for the entry code shown
    ''' on frm_Notas_Faturamento_Simplificado.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        Try

            If String.IsNullOrEmpty(Me.txtEntidade.Text) Then

                ' After the missing-CPF message, control still reaches Me.Close below, because
                ' only the no-record branches leave early with Exit Sub.
                If String.IsNullOrEmpty(Me.txtCpf.Text.Trim) Then

                    MsgBox("Informe o cpf para imprimir", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Else

                    Dim cotaViajante = _faturamentoRepositorio.ObterCotaViajante(Me.txtCpf.Text.Trim)

                    If IsNothing(cotaViajante) Then

                        MsgBox("Sem registro para imprimir.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        Exit Sub

                    End If

                    ' A missing report file gives an empty ReportDocument here, and a failure
                    ' while building one gives Nothing; both are passed to
                    ' ImpressaoDiretaRelatorio as they are.
                    UtilitariosRelatorio.ImpressaoDiretaRelatorio(CriarRelatorioCotaViajante(cotaViajante), Variaveis.Codigo_Usuario)

                End If

            Else

                ' The entry code is read from a label on frm_Notas_Faturamento_Simplificado, not
                ' from this form's header.
                Dim cotaViajante = _faturamentoRepositorio.ObterDadosRelatorioCotaViajante(frm_Notas_Faturamento_Simplificado.lbl_Cod.Text)

                If IsNothing(cotaViajante) Then

                    MsgBox("Sem registro para imprimir.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Exit Sub

                End If

                UtilitariosRelatorio.ImpressaoDiretaRelatorio(CriarRelatorioCotaViajanteCompleto(cotaViajante), Variaveis.Codigo_Usuario)

            End If

            ' The form closes after any print attempt that did not exit early.
            Me.Close()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads rel_CotaViajanteCompleto.lay and fills its parameters from the complete record. A copy
    ''' in rpt\Personalizado comes before the one in rpt\Grafico, both under the application folder.
    ''' If neither exists, the user is told and an empty ReportDocument is returned.
    ''' </summary>
    Private Function CriarRelatorioCotaViajanteCompleto(cotaViajante As DadosRelatorioCotaViajante) As ReportDocument

        Try

            Dim rel As New ReportDocument

            Dim local_Grafico As String = String.Format("{0}\rpt\Grafico\", My.Application.Info.DirectoryPath)
            Dim local_Personalizado As String = String.Format("{0}\rpt\Personalizado\", My.Application.Info.DirectoryPath)

            Dim nome_Arquivo_Relatorio As String = "rel_CotaViajanteCompleto.lay"

            If File.Exists(local_Personalizado & nome_Arquivo_Relatorio) Then
                rel.Load(local_Personalizado & nome_Arquivo_Relatorio)
            ElseIf File.Exists(local_Grafico & nome_Arquivo_Relatorio) Then
                rel.Load(local_Grafico & nome_Arquivo_Relatorio)
            Else
                MsgBox("Relatório não encontrado", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return New ReportDocument
            End If

            'Seta Logon Database
            rel.SetDatabaseLogon(ConexaoBd.User_DB, ConexaoBd.Senha_DB, Variaveis.Ds_ServerName_Relatorio, Variaveis.Ds_DatabaseName_Relatorio)

            ' These parameter names must match the ones defined in the report file, or
            ' SetParameterValue throws and the Catch returns Nothing.
            rel.SetParameterValue("codigoCota", cotaViajante.CodigoCota)
            rel.SetParameterValue("codigoLancamento", cotaViajante.CodigoLancamento)
            rel.SetParameterValue("codigoEntidade", cotaViajante.CodigoEntidade)
            rel.SetParameterValue("nomeEntidade", cotaViajante.NomeEntidade)
            rel.SetParameterValue("dataUltimaVenda", cotaViajante.DataUltimaVenda)
            rel.SetParameterValue("valorSaldo", cotaViajante.ValorSaldo)
            rel.SetParameterValue("nomeViajante", cotaViajante.NomeViajante)
            rel.SetParameterValue("codigoProduto", cotaViajante.CodigoProduto)
            rel.SetParameterValue("quantidade", cotaViajante.Quantidade)
            rel.SetParameterValue("descricaoProduto", cotaViajante.DescricaoProduto)

            Return rel

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            ' Returning Nothing after Trata_Erros leaves the caller to deal with a report that was
            ' never built.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Same loading order and logon as the complete report, but with rel_CotaViajanteSimples.lay
    ''' and the fields of the CPF lookup record.
    ''' </summary>
    Private Function CriarRelatorioCotaViajante(cotaViajante As Mivorio.Empresarial.Repositorio.Faturamentos.CotaViajanteConsulta) As ReportDocument

        Try

            Dim rel As New ReportDocument

            Dim local_Grafico As String = String.Format("{0}\rpt\Grafico\", My.Application.Info.DirectoryPath)
            Dim local_Personalizado As String = String.Format("{0}\rpt\Personalizado\", My.Application.Info.DirectoryPath)

            Dim nome_Arquivo_Relatorio As String = "rel_CotaViajanteSimples.lay"

            If File.Exists(local_Personalizado & nome_Arquivo_Relatorio) Then
                rel.Load(local_Personalizado & nome_Arquivo_Relatorio)
            ElseIf File.Exists(local_Grafico & nome_Arquivo_Relatorio) Then
                rel.Load(local_Grafico & nome_Arquivo_Relatorio)
            Else
                MsgBox("Relatório não encontrado", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return New ReportDocument
            End If

            'Seta Logon Database
            rel.SetDatabaseLogon(ConexaoBd.User_DB, ConexaoBd.Senha_DB, Variaveis.Ds_ServerName_Relatorio, Variaveis.Ds_DatabaseName_Relatorio)

            rel.SetParameterValue("numeroCpf", cotaViajante.NumeroCpf)
            rel.SetParameterValue("dataConsulta", cotaViajante.DataConsulta)
            ' A missing last sale date is sent as a fixed default date, so the report always
            ' receives a Date value.
            rel.SetParameterValue("dataUltimaVenda", If(IsNothing(cotaViajante.DataUltimaVenda), New Date(1900, 1, 1), cotaViajante.DataUltimaVenda))
            rel.SetParameterValue("valorSaldo", cotaViajante.ValorSaldo)
            rel.SetParameterValue("quantidade", cotaViajante.Quantidade)
            rel.SetParameterValue("codigoUsuario", cotaViajante.CodigoUsuario)
            rel.SetParameterValue("codigoUsuarioAtualizacao", cotaViajante.CodigoUsuarioAtualizacao)
            rel.SetParameterValue("dataCadastro", cotaViajante.DataCadastro)
            rel.SetParameterValue("dataAtualizacao", cotaViajante.DataAtualizacao)

            Return rel

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return Nothing
        End Try

    End Function

#End Region
End Class
