' Generates agronomic prescriptions (receituários) for pesticide items in an invoice or
' other-notes entry, and handles the prescription form's lookups, input filters and prescription
' numbering. Each generation routine takes the entry code from the calling form. If no
' prescription exists for that code yet, it picks the responsible technician and scans the items;
' if one already exists, it loads the existing grid. Numbering checks the CREA block limits,
' updates the counter, builds a state-specific number and stores it on the entry. The routines
' share module-level state such as SelecionouRegistroPesquisa, Codigo_Pesquisado, frm_Nome,
' Nr_Cultura and Cod_Material with the search forms, so the order of calls matters.
Imports System.ComponentModel
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Dominio.Enumeradores
Imports Mivorio.Empresarial.Dominio
Imports Mivorio.Empresarial.Dominio.Entidades

Partial Public Class frm_Receituarios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the item query for one note, keeping only materials flagged as both pesticide and
    ''' prescription-generating. Each item is joined to its unit row so that dosage, unit
    ''' description and capacity come back with it. The code is placed into the WHERE clause
    ''' unquoted, so it has to be numeric text. The builder is returned rather than a string, so the
    ''' caller can still append to it.
    ''' </summary>
    Private Function MontarQueryVerificarAgrotoxicoOutrasNotas(codigoLancamento As String) As StringBuilder
        Dim sql As New StringBuilder

        sql.AppendLine("SELECT dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_ITEM,")
        sql.AppendLine("    dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_MATERIAL,")
        sql.AppendLine("	  dbo.TBL_MATERIAIS.DS_MATERIAL,")
        sql.AppendLine("	  dbo.TBL_MATERIAIS.CD_UNIDADE,")
        sql.AppendLine("    dbo.TBL_NOTAS_EMITIDAS_ITENS.NR_QUANTIDADE,")
        sql.AppendLine("    dbo.TBL_MATERIAIS_UNIDADE.NR_DOSAGEM,")
        sql.AppendLine("	  dbo.TBL_MATERIAIS_UNIDADE.DS_UNIDADE,")
        sql.AppendLine("    dbo.TBL_MATERIAIS_UNIDADE.NR_CAPACIDADE")
        sql.AppendLine("FROM dbo.TBL_NOTAS_EMITIDAS_ITENS")
        sql.AppendLine("INNER JOIN dbo.TBL_MATERIAIS")
        sql.AppendLine("    ON dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_MATERIAL = dbo.TBL_MATERIAIS.CD_MATERIAL")
        sql.AppendLine("INNER JOIN dbo.TBL_MATERIAIS_UNIDADE")
        sql.AppendLine("    ON dbo.TBL_MATERIAIS.CD_UNIDADE = dbo.TBL_MATERIAIS_UNIDADE.CD_UNIDADE")
        sql.AppendLine(" WHERE (dbo.TBL_MATERIAIS.X_AGROTOXICO = 1 AND dbo.TBL_MATERIAIS.X_GERA_RECEITUARIO_AGRONOMICO = 1)  ")
        sql.AppendLine($"    AND ( dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA = {codigoLancamento} )")

        Return sql

    End Function
    ''' <summary>
    ''' Prescription flow for a billing invoice: the entry code comes from frm_Notas_Faturamento,
    ''' and generation runs only when TBL_RECEITUARIOS_GERADOS has no row for it.
    ''' </summary>
    Private Sub Gera_Receituario_Notas_Faturamento()
        Try
            st_Status.Text = "Aguarde... Gerando Receituários dos Produtos Agrotóxicos."
            ' DoEvents lets the status bar repaint before the blocking database work that follows.
            Application.DoEvents()

            lbl_Lancamento.Text = frm_Notas_Faturamento.lbl_Cod.Text

            st_Status.Text = "Aguarde... Verificando se o Lançamento já Gerou Receituário."
            Application.DoEvents()

            Dim RsAuxiliar As New ADODB.Recordset
            With RsAuxiliar
                .ActiveConnection = CnBanco
                ' A client-side cursor gives ADO an accurate RecordCount, which the branch below
                ' depends on. Server-side forward-only cursors report -1 instead.
                .CursorLocation = CursorLocationEnum.adUseClient
                'Consulta o Cadastro de Receituários Gerados.
                Dim Sql As String
                Sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_RECEITUARIOS_GERADOS WHERE (CD_LANCAMENTO = " & lbl_Lancamento.Text & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsAuxiliar, Sql)

                Sql = ""

                ' With no prior prescription, the technician must be set before the items are
                ' scanned. Otherwise the existing items are shown and nothing new is generated.
                If .RecordCount = 0 Then

                    Call VerificarReceiturario()

                    ''>> Faz a Varredura dos Itens para Verificar Cultura
                    Call Verifica_Cultura_Faturamento()

                    st_Status.Text = "Receituário Gerado com Sucesso."
                    Application.DoEvents()

                Else

                    Call Carrega_Grid_Itens()

                End If

                .Close()
            End With

            RsAuxiliar = Nothing

            ' Clears the shared culture and material values so that leftovers from this run do not
            ' carry into the next generation.
            Nr_Cultura = 0
            Cod_Material = 0

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Fills txt_RespTecnico with the responsible technician for the current branch. When the
    ''' branch has more than one active CREA prescription setup, the user has to pick one. With one
    ''' or none, the branch filter alone is used.
    ''' </summary>
    Public Sub VerificarReceiturario()

        Try
            ' Reset first so that a selection left over from an earlier search can neither skip
            ' the prompt nor change the query below.
            SelecionouRegistroPesquisa = False


            Dim quantidadeReceituarios As Integer = retornarValorConsulta(Of Integer)($"SELECT COUNT(CD_RECEITA) from TBL_EMPRESAS_FILIAIS_RECEITAS_CREA WHERE CD_FILIAL = {Codigo_Filial} AND X_INATIVA = 0")
            If (quantidadeReceituarios > 1) Then
                ' The search keeps reopening until SelecionouRegistroPesquisa becomes True, so
                ' closing it without choosing brings it back.
                Do While Not SelecionouRegistroPesquisa
                    frm_Nome = "Geracao"
                    Call Centra_Pesquisa(frm_PesqFilial_Receita_Crea, "frm_Filial_Receita_Crea")
                Loop
            End If

            ' A chosen setup is looked up by CD_RECEITA. Otherwise the query filters by branch and
            ' active flag, which identifies a single row when exactly one is active.
            txt_RespTecnico.Text = retornarValorConsulta(Of Integer)($"SELECT CD_RESPONSAVEL FROM TBL_EMPRESAS_FILIAIS_RECEITAS_CREA WHERE {If(SelecionouRegistroPesquisa, $"CD_RECEITA = {Codigo_Pesquisado}", $"CD_FILIAL = {Codigo_Filial} and X_INATIVA = 0")}")

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the billing version, but the code comes from frm_Outras_Notas and is matched
    ''' against the CD_LANCAMENTO_OUTRAS column. Items are scanned by Verifica_Cultura_Outras_Notas.
    ''' </summary>
    Private Sub Gera_Receituario_Outras_Notas()
        Try
            st_Status.Text = "Aguarde... Gerando Receituários dos Produtos Agrotóxicos."
            Application.DoEvents()

            lbl_Lancamento.Text = frm_Outras_Notas.lbl_Cod.Text

            st_Status.Text = "Aguarde... Verificando se o Lançamento já Gerou Receituário."
            Application.DoEvents()

            Dim RsAuxiliar As New ADODB.Recordset
            With RsAuxiliar
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                'Consulta o Cadastro de Receituários Gerados.
                Dim Sql As String
                Sql = "SELECT CD_LANCAMENTO_OUTRAS FROM DBO.TBL_RECEITUARIOS_GERADOS WHERE (CD_LANCAMENTO_OUTRAS = " & lbl_Lancamento.Text & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsAuxiliar, Sql)

                Sql = ""

                ' A zero count means this other-notes entry has no prescription yet. This branch
                ' then picks the technician before scanning the items.
                If .RecordCount = 0 Then

                    Call VerificarReceiturario()
                    ''>> Faz a Varredura dos Itens para Verificar Cultura
                    Call Verifica_Cultura_Outras_Notas()

                    st_Status.Text = "Receituário Gerado com Sucesso."
                    Application.DoEvents()

                Else

                    Call Carrega_Grid_Itens()

                End If

                .Close()
            End With

            RsAuxiliar = Nothing

            ' Resets the shared culture and material values, as the billing flow does.
            Nr_Cultura = 0
            Cod_Material = 0

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only once a record is loaded, which means lbl_Cod holds a
        ' numeric code.
        If IsNumeric(Me.lbl_Cod.Text) Then
            ''<< Pesquisa Historico de Alterações Componentes do Cadastro Selecionado.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
        End If
    End Sub

    Private Sub btn_Imprimir_ModeloTexto_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_ModeloTexto.Click

        ' Argument 1 selects the text-model print. The A4 graphic button below passes 2.
        Call Relatorio(1)

    End Sub

    Private Sub btn_Imprimir_ModeloGraficoA4_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_ModeloGraficoA4.Click

        Call Relatorio(2)

    End Sub

    Private Sub txt_Cultura_GotFocus(sender As Object, e As EventArgs) Handles txt_Cultura.GotFocus

        ' Each GotFocus/LostFocus pair passes the field and its label text to ComFocus, and
        ' SemFocus handles leaving the field. Some fields also pass an extra argument of 1.
        Call ComFocus(Me, Me.txt_Cultura, "Cultura.")

    End Sub

    Private Sub txt_Cultura_LostFocus(sender As Object, e As EventArgs) Handles txt_Cultura.LostFocus

        Call SemFocus(Me, Me.txt_Cultura)

    End Sub

    Private Sub txt_Diagnostico_GotFocus(sender As Object, e As EventArgs) Handles txt_Diagnostico.GotFocus

        Call ComFocus(Me, Me.txt_Diagnostico, "Diagnóstico.")

    End Sub

    Private Sub txt_Diagnostico_LostFocus(sender As Object, e As EventArgs) Handles txt_Diagnostico.LostFocus

        Call SemFocus(Me, Me.txt_Diagnostico)

    End Sub

    Private Sub txt_Dosagem_GotFocus(sender As Object, e As EventArgs) Handles txt_Dosagem.GotFocus

        Call ComFocus(Me, Me.txt_Dosagem, "Dosagem.")

    End Sub

    Private Sub txt_Dosagem_LostFocus(sender As Object, e As EventArgs) Handles txt_Dosagem.LostFocus

        Call SemFocus(Me, Me.txt_Dosagem)

    End Sub

    Private Sub txt_Epoca_Aplicacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Epoca_Aplicacao.GotFocus

        Call ComFocus(Me, Me.txt_Epoca_Aplicacao, "Época de Aplicação.")

    End Sub

    Private Sub txt_Epoca_Aplicacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Epoca_Aplicacao.LostFocus

        Call SemFocus(Me, Me.txt_Epoca_Aplicacao)

    End Sub

    Private Sub txt_Carrencia_GotFocus(sender As Object, e As EventArgs) Handles txt_Carrencia.GotFocus

        Call ComFocus(Me, Me.txt_Carrencia, "Carência.")

    End Sub

    Private Sub txt_Carrencia_LostFocus(sender As Object, e As EventArgs) Handles txt_Carrencia.LostFocus

        Call SemFocus(Me, Me.txt_Carrencia)

    End Sub

    Private Sub txt_Equipamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Equipamento.GotFocus

        Call ComFocus(Me, Me.txt_Equipamento, "Equipamento.")

    End Sub

    Private Sub txt_Equipamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Equipamento.LostFocus

        Call SemFocus(Me, Me.txt_Equipamento)

    End Sub

    Private Sub txt_Fitoxidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Fitoxidade.GotFocus

        Call ComFocus(Me, Me.txt_Fitoxidade, "Fitoxidade.")

    End Sub

    Private Sub txt_Fitoxidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Fitoxidade.LostFocus

        Call SemFocus(Me, Me.txt_Fitoxidade)

    End Sub

    Private Sub txt_Nr_Receita_GotFocus(sender As Object, e As EventArgs) Handles txt_Nr_Receita.GotFocus

        Call ComFocus(Me, Me.txt_Nr_Receita, "Número da Receita.")

    End Sub

    Private Sub txt_Nr_Receita_LostFocus(sender As Object, e As EventArgs) Handles txt_Nr_Receita.LostFocus

        Call SemFocus(Me, Me.txt_Nr_Receita)

    End Sub

    Private Sub txt_Observacoes_GotFocus(sender As Object, e As EventArgs) Handles txt_Observacoes.GotFocus

        Call ComFocus(Me, Me.txt_Observacoes, "Observações.")

    End Sub

    Private Sub txt_Observacoes_LostFocus(sender As Object, e As EventArgs) Handles txt_Observacoes.LostFocus

        Call SemFocus(Me, Me.txt_Observacoes)

    End Sub

    Private Sub txt_Toxidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Toxidade.GotFocus

        Call ComFocus(Me, Me.txt_Toxidade, "Toxidade.")

    End Sub

    Private Sub txt_Toxidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Toxidade.LostFocus

        Call SemFocus(Me, Me.txt_Toxidade)

    End Sub

    Private Sub txt_AreaTratar_GotFocus(sender As Object, e As EventArgs) Handles txt_AreaTratar.GotFocus

        Call ComFocus(Me, Me.txt_AreaTratar, "Área a Tratar.")

    End Sub

    Private Sub txt_AreaTratar_LostFocus(sender As Object, e As EventArgs) Handles txt_AreaTratar.LostFocus

        Call SemFocus(Me, Me.txt_AreaTratar)

    End Sub

    Private Sub txt_RespTecnico_GotFocus(sender As Object, e As EventArgs) Handles txt_RespTecnico.GotFocus
        Call ComFocus(Me, Me.txt_RespTecnico, "Código da Entidade.", 1)
    End Sub
    Private Sub txt_RespTecnico_LostFocus(sender As Object, e As EventArgs) Handles txt_RespTecnico.LostFocus
        Call SemFocus(Me, Me.txt_RespTecnico)
    End Sub
    Private Sub txt_RespTecnico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_RespTecnico.KeyPress
        ' The typed character is replaced by the character code that Numeros returns for it.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_RespTecnico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_RespTecnico.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the technician search, the same as
            ' clicking its button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_RespTecnico_Click(sender, e)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Checks a typed technician code against TBL_ENTIDADES. An unknown code shows an error and
    ''' cancels validation, so focus stays in the field. Non-numeric or empty text clears the name
    ''' and the error without cancelling.
    ''' </summary>
    Private Sub txt_RespTecnico_Validating(sender As Object, e As CancelEventArgs) Handles txt_RespTecnico.Validating
        Try
            If IsNumeric(txt_RespTecnico.Text) Then
                With frm_Principal
                    .st_Status.Text = "Aguarde... Pesquisando Responsável Técnico."
                    Application.DoEvents()
                End With

                Dim Sql As String

                Dim RsAcesso As New Recordset
                With RsAcesso
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The branch filter text is appended directly after the code value, so it has
                    ' to continue the WHERE clause (or be empty).
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_RespTecnico.Text & Get_Filtro_Entidade_Filial(Me)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsAcesso, Sql)

                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_RespTecnico, "Nenhuma Entidade com este Código.")
                        e.Cancel = True
                    Else
                        ' On success the entity name is shown and any earlier error mark is
                        ' cleared.
                        Me.lbl_RespTecnico.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_RespTecnico, "")
                    End If

                    .Close()
                End With

                RsAcesso = Nothing

            Else
                Me.lbl_RespTecnico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_RespTecnico, "")
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_RespTecnico_Click(sender As Object, e As EventArgs) Handles btn_RespTecnico.Click
        Try
            ' The "_Tecnico" suffix on frm_Nome sets this lookup apart from others started from
            ' this form, such as the history search, which passes the plain form name.
            frm_Nome = Me.Name & "_Tecnico"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Funcionario")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Calda_Agua_GotFocus(sender As Object, e As EventArgs) Handles txt_Calda_Agua.GotFocus
        Call ComFocus(Me, Me.txt_Calda_Agua, "Calda/Água.", 1)
    End Sub

    Private Sub txt_Calda_Agua_LostFocus(sender As Object, e As EventArgs) Handles txt_Calda_Agua.LostFocus
        Call SemFocus(Me, Me.txt_Calda_Agua)
    End Sub

    Private Sub btnModalidadeAplicacao_Click(sender As Object, e As EventArgs) Handles btnModalidadeAplicacao.Click


        ' Cleared before the search so that only a selection made in this dialog fills the
        ' modality fields.
        SelecionouRegistroPesquisa = False

        ChamarFormularioPesquisa()

        If SelecionouRegistroPesquisa Then

            ' Codigo_Pesquisado is filled by the search dialog and resolves here to the
            ' DS_MODALIDADE description. This call passes True where the Validating handler passes
            ' False.
            BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_MODALIDADE_APLICACAO", lbDescricaoModalidadeAplicacao, txtModalidade,
                           "DS_MODALIDADE", "CD_ID", "", True, False)


        End If

    End Sub

    Private Sub txt_DosagemProduto_GotFocus(sender As Object, e As EventArgs) Handles txt_DosagemProduto.GotFocus
        Call ComFocus(Me, Me.txt_DosagemProduto, "Dosagem Produto.", 1)
    End Sub

    Private Sub txtModalidade_Validating(sender As Object, e As CancelEventArgs) Handles txtModalidade.Validating

        ' An empty modality clears the description and the error mark instead of running a lookup.
        If txtModalidade.Text <> "" Then
            BuscaNomePesquisaSecundaria(txtModalidade.Text, "TBL_MODALIDADE_APLICACAO", lbDescricaoModalidadeAplicacao, txtModalidade,
                           "DS_MODALIDADE", "CD_ID", "", False, False)
        Else
            lbDescricaoModalidadeAplicacao.Text = ""
            Call Provider_Erro(frm_Principal.ErrorProvider, txtModalidade, "")
        End If

    End Sub

    Private Sub txtModalidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txtModalidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btnModalidadeAplicacao_Click(sender, e)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btnTipoLogradouro_Click(sender As Object, e As EventArgs) Handles btnTipoLogradouro.Click
        ' The dialog is modal. When nothing was chosen, its selection is Nothing and the fields
        ' stay as they were.
        Dim frmSelecao As New FrmTipoLogradouro
        frmSelecao.ShowDialog()
        Dim selecao = frmSelecao.ObterTipoLogradouro
        If Not IsNothing(selecao) Then
            txtTipoLogradouro.Text = selecao.idTipoLogradouro
            ' The code goes into the text box and the upper-cased name into the label.
            lblTipoLogradouro.Text = selecao.nmTipoLogradouro.ToUpper
        End If

    End Sub

    Private Sub btnLocalidade_Click(sender As Object, e As EventArgs) Handles btnLocalidade.Click
        Dim frmSelecao As New FrmLocalidade
        frmSelecao.ShowDialog()
        ' Reads the selection through FrmLocalidade's ObterTipoLogradouro and fills the locality
        ' code and its upper-cased name.
        Dim selecao = frmSelecao.ObterTipoLogradouro
        If Not IsNothing(selecao) Then
            txtLocalidade.Text = selecao.idLocalidade
            lblLocalidade.Text = selecao.nmlocalidade.ToUpper
        End If
    End Sub

    Private Sub txt_DosagemProduto_LostFocus(sender As Object, e As EventArgs) Handles txt_DosagemProduto.LostFocus
        Call SemFocus(Me, Me.txt_DosagemProduto)
    End Sub

    ''' <summary>
    ''' Opens the standard search over TBL_MODALIDADE_APLICACAO. The code is reset to 0 first, so a
    ''' stale value cannot look like a new choice. By default only active rows are listed; passing
    ''' True drops the X_ATIVO = 1 filter and lists inactive rows as well.
    ''' </summary>
    Public Function ChamarFormularioPesquisa(Optional filtrarInativos As Boolean = False)

        frm_Nome = Name
        Codigo_Pesquisado = 0

        Dim Sql As New StringBuilder

        Sql.AppendLine("SELECT CD_ID")
        Sql.AppendLine("	 , DS_MODALIDADE")
        Sql.AppendLine("	 , DS_INSTRUCAO")
        Sql.AppendLine("	 , DS_OBSERVACOES")
        ' The CASE turns the bit into SIM/NÃO text so the Ativo grid column reads as words.
        Sql.AppendLine("	 , CASE X_ATIVO")
        Sql.AppendLine("		WHEN 1 THEN 'SIM'")
        Sql.AppendLine("		WHEN 0 THEN 'NÃO'")
        Sql.AppendLine("	   END AS X_ATIVO")
        Sql.AppendLine("FROM TBL_MODALIDADE_APLICACAO")

        Dim parametros As New ParametrosPesquisa

        parametros.tituloFormulario = "Pesquisa de Modalidade de Aplicação"
        parametros.AdicionarColunaGrid("Código", "CD_ID", False, 80)
        parametros.AdicionarColunaGrid("Modalidade", "DS_MODALIDADE", True, 200, True, True)
        parametros.AdicionarColunaGrid("Instrução", "DS_INSTRUCAO", False, 300, True)
        parametros.AdicionarColunaGrid("Observações", "DS_OBSERVACOES", False, 300, False)
        parametros.AdicionarColunaGrid("Ativo", "X_ATIVO", True, 50, False)
        parametros.tabelaPesquisa = "TBL_MODALIDADE_APLICACAO"
        parametros.sqlPesquisa = Sql.ToString
        parametros.filtroSqlPesquisa = If(filtrarInativos, "", "X_ATIVO = 1")

        Dim pesquisaPadrao As New frmPesquisaPadraoPraticagem(parametros)

        ' The query text has already been copied into parametros through ToString, so the builder
        ' is no longer needed.
        Sql = Nothing

        pesquisaPadrao.ShowDialog()

    End Function

    ''' <summary>
    ''' Shared by the area and quantity boxes. NumerosD gets the key code together with the active
    ''' control's current text, so the decision can depend on what has been typed so far.
    ''' </summary>
    Private Sub SomenteNumerosDecimais_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_AreaTratar.KeyPress, txt_Quantidade.KeyPress

        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub FormataNumerosDecimais_Validating(sender As Object, e As CancelEventArgs) Handles txt_Quantidade.Validating, txt_AreaTratar.Validating
        Try
            ' When the box still holds the text in txt_DescCampo, formatting is skipped. Otherwise
            ' Formata_Campos formats the form's fields.
            If DirectCast(sender, TextBox).Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when ValidarBlocoSequencial stops generation because the block is used up.
    ''' Otherwise it updates the technician's counter and reads the configuration again, so the
    ''' number that is formatted and saved comes from the stored state after that update, not from
    ''' the object passed in.
    ''' </summary>
    Private Function GerarNumeroReceita(configuracaoCrea As Mivorio.Empresarial.Entities.Filial.ConfiguracaoReceitaCrea) As Boolean

        If (ValidarBlocoSequencial(configuracaoCrea)) Then Return True

        _repositorioEmpresa.AtualizarContadorReceituario(CInt(txt_RespTecnico.Text))

        AtualizarUltimaReceita(_repositorioEmpresa.ObterReceitasCreaConfiguracao(CInt(txt_RespTecnico.Text), Codigo_Filial))

    End Function

    Private Function ValidarBlocoSequencial(numeroSequencial As Mivorio.Empresarial.Entities.Filial.ConfiguracaoReceitaCrea) As Boolean

        ' Warning case: with a block limit set (above 0), a gap of 1 or less triggers a warning.
        ' For example, a limit of 100 with a last number of 99 warns that 100 comes next.
        If ((numeroSequencial.NumeroUltimaReceitaBloco > 0) AndAlso (numeroSequencial.NumeroUltimaReceitaBloco - numeroSequencial.NumeroUltimaReceita) <= 1) Then
            MsgBox($"Número da Receita a ser Gerada: {numeroSequencial.NumeroUltimaReceita + 1}" & vbNewLine &
                   "Número da Última Receita Bloco: " & numeroSequencial.NumeroUltimaReceitaBloco & vbNewLine &
                   "Verificar a necessidade de alteração de bloco ART/CREA.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        End If

        ' Blocking case: applies only when ArtTrt is False and a limit is set. A last number of
        ' 100 against a limit of 100 gives a gap of 0 and returns True. When ArtTrt is True, the
        ' warning can still show but generation is never blocked.
        If ((Not numeroSequencial.ArtTrt) AndAlso (numeroSequencial.NumeroUltimaReceitaBloco - numeroSequencial.NumeroUltimaReceita) <= 0) AndAlso numeroSequencial.NumeroUltimaReceitaBloco > 0 Then Return True

        Return False

    End Function

    Private Sub AtualizarUltimaReceita(configuracaoCrea As Mivorio.Empresarial.Entities.Filial.ConfiguracaoReceitaCrea)

        ' The number's format depends on the state shown in frm_Principal. For SC it is the state
        ' code, a two-digit year, the technician's CadastroProfissionalCidasc and the number
        ' padded to five digits (42 becomes 00042).
        If frm_Principal.st_UF.Text = "SC" Then
            txt_Nr_Receita.Text = $"{_repositorioEmpresa.BuscarCodigoUf(frm_Principal.st_UF.Text)}{DateTime.Now.ToString("yy")}{_repositorioEntidade.ObterEntidade(CInt(txt_RespTecnico.Text)).CadastroProfissionalCidasc}{configuracaoCrea.NumeroUltimaReceita.ToString("00000")}"
        ElseIf frm_Principal.st_UF.Text = "RS" AndAlso (Not IsNothing(configuracaoCrea.DataAnoMesBloco)) Then
            ' For RS, and only when a block date exists, the format is "BR", the block's
            ' four-digit year and two-digit month, "RA", then six digits (42 becomes RA000042 at
            ' the end). RS without a block date falls through to the plain five-digit form.
            txt_Nr_Receita.Text = $"BR{configuracaoCrea.DataAnoMesBloco.Value.ToString("yyyy")}{configuracaoCrea.DataAnoMesBloco.Value.ToString("MM")}RA{configuracaoCrea.NumeroUltimaReceita.ToString("000000")}"
        Else
            txt_Nr_Receita.Text = $"{configuracaoCrea.NumeroUltimaReceita.ToString("00000")}"
        End If

        ' The last argument records whether the form was opened from frm_Outras_Notas, so the
        ' number is saved against the right kind of entry.
        _repositorioFaturamento.AtualizarNumeroReceitaReceituario(CInt(lbl_Lancamento.Text), txt_Nr_Receita.Text, configuracaoCrea, frm_Chamou_Receituario = "frm_Outras_Notas")

    End Sub

    ''' <summary>
    ''' Asks for the converted consumption quantity, but only when the company is in RS. Other
    ''' states get an empty object straight away.
    ''' </summary>
    Private Function GerarUnidadeConvertida(quantidadeConsumoConvertidaSiga As QuantidadeConsumoConvertidaSiga) As QuantidadeConsumoConvertidaSiga

        Try
            If ObterUfEmpresa() <> "RS" Then Return New QuantidadeConsumoConvertidaSiga()

            Dim formulario = New FrmQuantidadeAdquirida(quantidadeConsumoConvertidaSiga)
            formulario.ShowDialog()
            Dim selecao = formulario.ObterQuantidadeConsumoConvertidaSiga

            ' A dialog closed without a selection is turned into an exception. The handler reports
            ' it, and the function then ends, returning Nothing.
            If (IsNothing(selecao)) Then Throw New Exception
            Return selecao
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try


    End Function

End Class
