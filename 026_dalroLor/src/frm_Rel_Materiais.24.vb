' Drives the armament map report: three code fields (armament type, map group, entity) are filled
' either by typing, with each code turned into a description on Validating, or through a modal
' multi-select search opened by a button or a hotkey. BuscarNome is the shared lookup step that
' writes the description label and sets or clears the error icon on the field. When the report
' runs, ChamarRelatorioMapa has CriarRelatorioMapa build the document and then shows it.
' CriarRelatorioMapa picks the layout from the combo's text, logs onto the report database and
' passes the filter string from ObterFiltrosRelatorio, the date range and the company header data.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Mivorio.Empresarial.Repositorio.Cadastros
Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the code typed in campoCodigo to its description in campoNome, using the given
    ''' table, code column and name column, with an optional extra filter. The field's error icon
    ''' shows textoErrorProvider only when the lookup fails.
    ''' </summary>
    Private Sub BuscarNome(ByRef campoCodigo As TextBox, ByRef campoNome As Label, nomeTabela As String,
                           campoPesquisa As String,
                           campoPesquisaNome As String,
                           textoErrorProvider As String,
                           Optional filtroAdicional As String = "")

        ' An empty field is not an error: the label is blanked and any earlier error icon is
        ' cleared before returning.
        If campoCodigo.Text = "" Then
            campoNome.Text = ""
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, campoCodigo, "",
                                     System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        ' A ";" marks several codes coming back from a multi-select search, for example "3;7". The
        ' label gets a placeholder, no lookup is made, and the error icon is left as it was.
        If campoCodigo.Text.Contains(";") Then
            campoNome.Text = "SELEÇÃO MULTIPLA"
            Exit Sub
        End If

        ' A False result puts the given error text on the field, and a True result clears it, so a
        ' code that was corrected loses its old icon.
        If Not FuncoesPraticagem.BuscaNomePesquisaSecundaria(campoCodigo.Text, nomeTabela, campoNome, campoCodigo,
                                                             campoPesquisaNome, campoPesquisa, filtroAdicional, False, False) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, campoCodigo, textoErrorProvider,
                                     System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Else
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, campoCodigo, "",
                                     System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub btnTipoArmamento_Click(sender As Object, e As EventArgs) Handles btnTipoArmamento.Click
        Try
            ' The grid has a narrow code column and a wide description column, and multi-select is
            ' on, so the returned codes may be joined by ";".
            Dim parametros = New ParametrosPesquisa
            parametros.tituloFormulario = "Pesquisa de Tipo de Armamento"
            parametros.AdicionarColunaGrid("Código", "CD_CODIGO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Descrição", "DS_DESCRICAO", False, 1300, True, True, DataGridViewContentAlignment.NotSet)
            parametros.tabelaPesquisa = "TBL_TIPO_ARMAMENTO"
            parametros.sqlPesquisa = "SELECT CD_CODIGO, DS_DESCRICAO FROM TBL_TIPO_ARMAMENTO"
            parametros.habilitaMultSelecao = True

            Dim pesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
            pesquisa.ShowDialog()

            ' The outcome is read from SelecionouRegistroPesquisa and codigos_Pesquisados only
            ' after the modal dialog has returned. The label is then refreshed with the same rule
            ' the Validating handler uses.
            If SelecionouRegistroPesquisa = True Then
                txtTipoArmamento.Text = codigos_Pesquisados
                BuscarNome(txtTipoArmamento, lblTipoArmamento, "TBL_TIPO_ARMAMENTO",
                       "CD_CODIGO", "DS_DESCRICAO", "O Código de Armamento Não é Valido!")
            End If
        Catch ex As Exception
            ' Any exception is passed to Trata_Erros with the handler's own name appended, so the
            ' form stays open.
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                      "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txtTipoArmamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTipoArmamento.KeyDown
        ' Pressing the key held in Cd_Campo_Pesq opens the same search as the button.
        If e.KeyCode = Cd_Campo_Pesq Then btnTipoArmamento_Click(sender, e)
    End Sub

    Private Sub btnGrupoMapa_Click(sender As Object, e As EventArgs) Handles btnGrupoMapa.Click
        Try
            Dim parametros = New ParametrosPesquisa
            parametros.tituloFormulario = "Pesquisa de Grupo Mapa"
            parametros.AdicionarColunaGrid("Código", "CD_CODIGO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Descrição", "DS_DESCRICAO", False, 1300, True, True, DataGridViewContentAlignment.NotSet)
            parametros.tabelaPesquisa = "TBL_TIPO_ARMAMENTO"
            parametros.sqlPesquisa = "SELECT CD_CODIGO, DS_DESCRICAO FROM TBL_GRUPO_MAPA_ARMAMENTO"
            parametros.habilitaMultSelecao = True

            Dim pesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
            pesquisa.ShowDialog()

            ' Same flow as the armament type search, but the codes are checked against the map
            ' group table.
            If SelecionouRegistroPesquisa = True Then
                txtGrupoMapa.Text = codigos_Pesquisados
                BuscarNome(txtGrupoMapa, lblGrupoMapa, "TBL_GRUPO_MAPA_ARMAMENTO",
                       "CD_CODIGO", "DS_DESCRICAO", "O Código de Grupo Mapa Não é Valido!")
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                      "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txtGrupoMapa_KeyDown(sender As Object, e As KeyEventArgs) Handles txtGrupoMapa.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnGrupoMapa_Click(sender, e)
    End Sub

    Private Sub btnEntidade_Click(sender As Object, e As EventArgs) Handles btnEntidade.Click
        Try
            Dim parametros = New ParametrosPesquisa
            parametros.tituloFormulario = "Pesquisa de Entidade"
            parametros.AdicionarColunaGrid("Código", "CD_ENTIDADE", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Descrição", "DS_ENTIDADE", False, 1300, True, True, DataGridViewContentAlignment.NotSet)
            parametros.tabelaPesquisa = "TBL_ENTIDADES"
            parametros.sqlPesquisa = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM TBL_ENTIDADES"
            parametros.habilitaMultSelecao = True

            Dim pesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
            pesquisa.ShowDialog()

            ' Entities are keyed by CD_ENTIDADE and DS_ENTIDADE rather than CD_CODIGO and
            ' DS_DESCRICAO.
            If SelecionouRegistroPesquisa = True Then
                txtEntidade.Text = codigos_Pesquisados
                BuscarNome(txtEntidade, lblEntidade, "TBL_ENTIDADES",
                       "CD_ENTIDADE", "DS_ENTIDADE", "O Código de Entidade Não é Valido!")
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                      "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub ChamarRelatorioMapa()
        Dim rp = CriarRelatorioMapa()
        ' Only the exact text "Estoque Armamento Mapa Entrada" gives the entries title. Any other
        ' combo text gives the exits title, the same split that CriarRelatorioMapa uses to choose
        ' the layout.
        Dim rptitulo = If(cmb_Relatorio.Text = "Estoque Armamento Mapa Entrada", "Relatório de Armamento - Mapa Entradas",
                          "Relatório de Armamento - Mapa Saidas")
        UtilitariosRelatorio.ExibirRelatorio(rp, rptitulo)
    End Sub

    Private Function CriarRelatorioMapa() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim rp As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        ' The layout name follows the combo the same way: "relatorioMapaEntradas" for the entries
        ' text, otherwise "relatorioMapaSaidas".
        Dim relatorio = If(cmb_Relatorio.Text = "Estoque Armamento Mapa Entrada", "relatorioMapaEntradas", "relatorioMapaSaidas")
        ' A copy under rpt\personalizado takes priority over the one under rpt\grafico. If neither
        ' file exists, nothing is loaded.
        If File.Exists(String.Format("{0}\rpt\personalizado\{1}.lay", My.Application.Info.DirectoryPath, relatorio)) Then
            rp.Load(String.Format("{0}\rpt\personalizado\{1}.lay", My.Application.Info.DirectoryPath, relatorio))
        ElseIf File.Exists(String.Format("{0}\rpt\grafico\{1}.lay", My.Application.Info.DirectoryPath, relatorio)) Then
            rp.Load(String.Format("{0}\rpt\grafico\{1}.lay", My.Application.Info.DirectoryPath, relatorio))
        End If

        ' The logon comes before the parameters, using the report-specific server and database
        ' names.
        rp.SetDatabaseLogon(User_DB, Senha_DB, Ds_ServerName_Relatorio, Ds_DatabaseName_Relatorio)

        rp.SetParameterValue("filtros", ObterFiltrosRelatorio())

        ' An index above 0 is passed as that integer, for example 2. Index 0 passes the text
        ' "1,2".
        rp.SetParameterValue("tipoArmamento", If(cmbControleArmamento.SelectedIndex > 0, cmbControleArmamento.SelectedIndex, "1,2"))

        rp.SetParameterValue("dataInicial", txt_DtInicial.Text)
        rp.SetParameterValue("dataFinal", txt_DtFinal.Text)

        ' The header fields are looked up for the current company and branch.
        Dim dcr = _entidadeRepositorio.ObterDadosCabecalhoRelatorio(CInt(Codigo_Empresa), CInt(Codigo_Filial))
        ' Each header field that comes back as Nothing is sent as an empty string, so every
        ' parameter gets a value.
        rp.SetParameterValue("razaoSocial", IIf(dcr.RazaoSocial Is Nothing, "", dcr.RazaoSocial))
        rp.SetParameterValue("fantasia", IIf(dcr.Fantasia Is Nothing, "", dcr.Fantasia))
        rp.SetParameterValue("cr", IIf(dcr.Cr Is Nothing, "", dcr.Cr))
        rp.SetParameterValue("cnpj", IIf(dcr.Cnpj Is Nothing, "", dcr.Cnpj))
        rp.SetParameterValue("endereco", IIf(dcr.Endereco Is Nothing, "", dcr.Endereco))
        rp.SetParameterValue("email", IIf(dcr.Email Is Nothing, "", dcr.Email))
        rp.SetParameterValue("fone", IIf(dcr.Fone Is Nothing, "", dcr.Fone))
        rp.SetParameterValue("cep", IIf(dcr.Cep Is Nothing, "", dcr.Cep))
        rp.SetParameterValue("cidade", IIf(dcr.Cidade Is Nothing, "", dcr.Cidade))
        rp.SetParameterValue("uf", IIf(dcr.Uf Is Nothing, "", dcr.Uf))
        rp.SetParameterValue("numero", IIf(dcr.Numero Is Nothing, "", dcr.Numero))
        rp.SetParameterValue("letra", IIf(dcr.Letra Is Nothing, "", dcr.Letra))
        rp.SetParameterValue("bairro", IIf(dcr.Bairro Is Nothing, "", dcr.Bairro))

        Return rp
    End Function

    ''' <summary>
    ''' Builds SQL fragments that each start with "AND " and end with a space. For example, entity
    ''' 15 and company 1 give "AND CD_FORNECEDOR = 15 AND CD_EMPRESA = 1 ". With no numeric fields
    ''' the result is "".
    ''' </summary>
    Private Function ObterFiltrosRelatorio() As String
        Dim filtros As New StringBuilder

        ' Each field is added only if IsNumeric accepts its text, so an empty field or a
        ' multi-select value such as "3;7" adds no condition.
        If IsNumeric(txtEntidade.Text) Then filtros.Append(String.Format("AND CD_FORNECEDOR = {0} ", txtEntidade.Text))
        If IsNumeric(txtTipoArmamento.Text) Then filtros.Append(String.Format("AND CD_TIPO_ARMAMENTO = {0} ", txtTipoArmamento.Text))
        If IsNumeric(txt_Produto.Text) Then filtros.Append(String.Format("AND CD_MATERIAL = {0} ", txt_Produto.Text))
        If IsNumeric(txtGrupoMapa.Text) Then filtros.Append(String.Format("AND CD_TIPO_ARMAMENTO = {0} ", txtGrupoMapa.Text))

        ' Company and branch come from the ed_Empresa and ed_Filial fields, not from the header
        ' codes used in CriarRelatorioMapa.
        If IsNumeric(ed_Empresa.Text) Then filtros.Append(String.Format("AND CD_EMPRESA = {0} ", ed_Empresa.Text))
        If IsNumeric(ed_Filial.Text) Then filtros.Append(String.Format("AND CD_FILIAL = {0} ", ed_Filial.Text))

        Return filtros.ToString()
    End Function

    Private Sub txtEntidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEntidade.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnEntidade_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Leaving a field re-resolves its description. e.Cancel is never set, so an invalid code only
    ''' shows the error icon and does not hold the focus.
    ''' </summary>
    Private Sub txtTipoArmamento_Validating(sender As Object, e As CancelEventArgs) Handles txtTipoArmamento.Validating
        BuscarNome(txtTipoArmamento, lblTipoArmamento, "TBL_TIPO_ARMAMENTO",
                   "CD_CODIGO", "DS_DESCRICAO", "O Código de Armamento Não é Valido!")
    End Sub

    Private Sub txtGrupoMapa_Validating(sender As Object, e As CancelEventArgs) Handles txtGrupoMapa.Validating
        BuscarNome(txtGrupoMapa, lblGrupoMapa, "TBL_GRUPO_MAPA_ARMAMENTO",
                   "CD_CODIGO", "DS_DESCRICAO", "O Código de Grupo Mapa Não é Valido!")
    End Sub

    Private Sub txtEntidade_Validating(sender As Object, e As CancelEventArgs) Handles txtEntidade.Validating
        BuscarNome(txtEntidade, lblEntidade, "TBL_ENTIDADES",
                   "CD_ENTIDADE", "DS_ENTIDADE", "O Código de Entidade Não é Valido!")
    End Sub
End Class
