' Runs a report form for armament material maps. The user picks a material, armament type, map
' group, entity and calibre by code or through search dialogs, and enters an initial and a final
' date. Code boxes are checked when they lose focus: the code's description is looked up in its
' table and written to the paired label, and the main form's ErrorProvider shows a message when
' the lookup fails. Search dialogs return their choice through shared fields of Variaveis
' (codigos_Pesquisados, Codigo_Pesquisado, SelecionouRegistroPesquisa), so those fields are read
' right after each dialog closes. CriarRelatorioMapa combines the dates, the filter text from
' ObterFiltrosRelatorio and the company header into parameters of a Crystal Reports document.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Text
Imports Mivorio.Empresarial.Design.Cadastro
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Cadastros

Partial Public Class frm_Rel_Armamentos_Mapas
    Inherits System.Windows.Forms.Form

#Region "Validação"

    ''' <summary>
    ''' Numeric text is looked up in SEL_MATERIAIS, limited to the current branch and to rows with
    ''' CD_CONTROLE_ARMAMENTO above zero. A miss cancels the focus change. Non-numeric text without
    ''' ';' opens the material search. Text containing ';' is kept as a multiple selection, and the
    ''' shared search results are reset.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            If IsNumeric(txt_Produto.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."

                ' Lets the status text repaint before the query blocks the UI thread.
                Application.DoEvents()
                Dim Rec_Pesquisa As New ADODB.Recordset
                Dim Cmd As String

                With Rec_Pesquisa
                    .ActiveConnection = CnBanco
                    ' With a client-side cursor, ADO returns the real RecordCount. A server-side
                    ' forward-only cursor would report -1, and the zero test below would never
                    ' match.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' CD_FILIAL_MATERIAL holds branch codes separated by ';'. Null or empty means
                ' every branch. Spaces are removed and the list is wrapped in ';' so LIKE matches
                ' whole codes only. Example: ' 1; 5 ' becomes ';1;5;', which matches '%;5;%' but
                ' not '%;15;%'.
                Cmd = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & ") And (CD_FILIAL_MATERIAL Is NULL Or CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;" & Codigo_Filial & ";%')  AND  CD_CONTROLE_ARMAMENTO > 0"

                Try
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rec_Pesquisa, Cmd)

                Cmd = String.Empty

                If Rec_Pesquisa.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    ' Keeps focus in the box until a known code is typed or the text is changed to
                    ' something non-numeric.
                    e.Cancel = True
                Else
                    lbl_Produto.Text = Rec_Pesquisa.Fields("DS_MATERIAL").Value

                    ' An empty message clears any icon left by an earlier failed lookup.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If
                Finally
                    ' The recordset is closed before the reference is dropped, also when an
                    ' exception is thrown earlier.
                    Fechar_Recordset(Rec_Pesquisa)
                    Rec_Pesquisa = Nothing
                End Try
            Else
                If txt_Produto.Text <> "" Then
                    If Not txt_Produto.Text.Contains(";") Then
                        ' Sets the shared form name before the search dialog opens. Left(Name, 17)
                        ' turns frm_Rel_Armamentos_Mapas into "frm_Rel_Armamento". PesquisaCalibre
                        ' stores the full name instead.
                        Variaveis.frm_Nome = Microsoft.VisualBasic.Left(Name, 17)

                        Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                        ' Checked again after the search returns. If the box still holds neither a
                        ' number nor a ';' list, the text, label and error icon are cleared.
                        If IsNumeric(txt_Produto.Text) = False AndAlso Not txt_Produto.Text.Contains(";") Then
                            txt_Produto.Text = ""
                            lbl_Produto.Text = ""

                            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Else
                        ' This branch only runs when the text contains ';', so the label keeps
                        ' what it showed.
                        lbl_Produto.Text = If(txt_Produto.Text.Contains(";") = False, "", lbl_Produto.Text)

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                        ' Clears the shared search results so an older selection cannot be read
                        ' later as if it were new.
                        Variaveis.codigos_Pesquisados = ""
                        Variaveis.Codigo_Pesquisado = 0
                    End If
                Else
                    ' The text is empty here, so the condition is always false and the label is
                    ' cleared.
                    lbl_Produto.Text = If(txt_Produto.Text.Contains(";") = False, "", lbl_Produto.Text)

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                    Variaveis.codigos_Pesquisados = ""
                    Variaveis.Codigo_Pesquisado = 0
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Pesquisa"

    ''' <summary>
    ''' Opens the material search, then copies its result into the box. A ';' list in
    ''' codigos_Pesquisados wins over the single code. A single code of 0 means nothing was chosen
    ''' and gives an empty box. Example: codigos "" and code 42 gives "42". Codigos "3;7" gives
    ''' "3;7", and the label then shows SELEÇÃO MULTIPLA.
    ''' </summary>
    Private Sub btn_Produto_Click(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) Handles btn_Produto.Click
        Try
            Variaveis.frm_Nome = Microsoft.VisualBasic.Left(Name, 17)
            Centra_Pesquisa(frm_PesqMateriais, "frm_Rel_Armamentos_Mapas", False, False)

            txt_Produto.Text = If(String.IsNullOrEmpty(Variaveis.codigos_Pesquisados), If(Variaveis.Codigo_Pesquisado = 0, "", Variaveis.Codigo_Pesquisado), Variaveis.codigos_Pesquisados)

            ' The error text argument is empty, so a failed lookup here leaves no visible message
            ' on the box.
            BuscarNome(txt_Produto, lbl_Produto, "TBL_MATERIAIS", "CD_MATERIAL", "DS_MATERIAL", "")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the material, map group and armament type labels from the codes currently in their
    ''' boxes.
    ''' </summary>
    Private Sub RetornarDescricaoLabels()
        RetornarPesquisaTextBox(lbl_Produto, txt_Produto, "TBL_MATERIAIS", "DS_MATERIAL", "CD_MATERIAL")
        RetornarPesquisaTextBox(lblGrupoMapa, txtGrupoMapa, "TBL_GRUPO_MAPA_ARMAMENTO", "DS_DESCRICAO", "CD_CODIGO")
        RetornarPesquisaTextBox(lblTipoArmamento, txtTipoArmamento, "TBL_TIPO_ARMAMENTO", "DS_DESCRICAO", "CD_CODIGO")
    End Sub

    ''' <summary>
    ''' Looks up only codes that pass IsNumeric and convert to a positive Int32. Empty text, zero,
    ''' negative values and ';' lists clear both the box and the label. Decimal text such as "1.5"
    ''' passes IsNumeric, but Convert.ToInt32 throws on it, and that exception goes to Trata_Erros.
    ''' The description column is passed before the code column, the same order BuscarNome uses.
    ''' </summary>
    Private Sub RetornarPesquisaTextBox(ByVal labelTexto As Label, ByVal campoTexto As TextBox, ByVal tabela As String, ByVal descricao As String, ByVal codigo As String, Optional filtro As String = "")
        Try
            Dim valorCampo = campoTexto.Text

            If IsNumeric(valorCampo) AndAlso Convert.ToInt32(valorCampo) > 0 Then
                BuscaNomePesquisaSecundaria(valorCampo, tabela, labelTexto, campoTexto, descricao, codigo, filtro, True, False)
            Else
                campoTexto.Text = ""
                labelTexto.Text = ""
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "DataInicial"

    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus
        ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
        SemFocus(Me, txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Each typed character goes through Numeros by its character code, and the returned code
        ' replaces it. The filtering rule lives in Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty date shows the required message but does not set e.Cancel, so focus can still leave
    ''' the box. Non-empty text is normalised by Format_Data, and a failure cancels the move.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            If txt_DtInicial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "A Data Inicial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub
            End If

            ' Text made only of spaces passes the first check but skips formatting, and still
            ' reaches the Select below.
            If Trim(txt_DtInicial.Text) <> "" Then
                If Not Format_Data(txt_DtInicial, txt_DtInicial.Text) Then
                    e.Cancel = True

                    Exit Sub
                End If
            End If

            ' For the Inventário report the final date is forced to the initial date, so the
            ' report covers a single day.
            Select Case cmb_Relatorio.Text
                Case "Inventário" : txt_DtFinal.Text = txt_DtInicial.Text
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "DataFinal"

    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
        ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
        SemFocus(Me, txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same rules as the initial date, except nothing is copied to the other box.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If txt_DtFinal.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub
            Else
                If Trim(txt_DtFinal.Text) <> "" Then
                    If Not Format_Data(txt_DtFinal, txt_DtFinal.Text) Then
                        e.Cancel = True

                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Informação"

    Private Sub btn_Informacao_Click(ByVal sender As System.Object,
                                     ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' Passes the temporary table name and the view name that the report data is drawn
            ' from.
            Informacao_Tabelas(Me, "TMP_MATERIAIS_ESTOQUE_ARMAMENTOS", "SEL_MATERIAIS_ESTOQUE_ARMAMENTOS")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Has three outcomes. Empty text clears the label and the icon. Text containing ';' shows
    ''' SELEÇÃO MULTIPLA with no lookup and leaves the icon unchanged. Otherwise one lookup runs,
    ''' and its Boolean result decides between showing the given error text and clearing it. Callers
    ''' never set e.Cancel, so an invalid code shows the icon but does not hold focus.
    ''' </summary>
    Private Sub BuscarNome(ByRef campoCodigo As TextBox, ByRef campoNome As Label, nomeTabela As String, campoPesquisa As String, campoPesquisaNome As String, textoErrorProvider As String, Optional filtroAdicional As String = "")
        If campoCodigo.Text = "" Then
            campoNome.Text = ""

            Provider_Erro(frm_Principal.ErrorProvider, campoCodigo, "", ErrorIconAlignment.MiddleLeft)

        ElseIf campoCodigo.Text.Contains(";") Then
            campoNome.Text = "SELEÇÃO MULTIPLA"
        Else
            Dim result = BuscaNomePesquisaSecundaria(campoCodigo.Text, nomeTabela, campoNome, campoCodigo, campoPesquisaNome, campoPesquisa, filtroAdicional, False, False)

            If (result = False) Then
                Provider_Erro(frm_Principal.ErrorProvider, campoCodigo, textoErrorProvider, ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, campoCodigo, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

#End Region

#Region "Tipo de Armamento"
    ''' <summary>
    ''' Configures the search dialog with a code column and a description column, and allows
    ''' multiple selection. The result is read from codigos_Pesquisados only when
    ''' SelecionouRegistroPesquisa reports a choice. Cancelling leaves the box unchanged.
    ''' </summary>
    Private Sub btnTipoArmamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTipoArmamento.Click

        Try
            Dim p As New ParametrosPesquisa()
            p.tituloFormulario = "Pesquisa de Tipo de Armamento"
            p.AdicionarColunaGrid("Código", "CD_CODIGO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            p.AdicionarColunaGrid("Descrição", "DS_DESCRICAO", False, 1300, True, True, DataGridViewContentAlignment.NotSet)
            p.tabelaPesquisa = "TBL_TIPO_ARMAMENTO"
            p.sqlPesquisa = "SELECT CD_CODIGO, DS_DESCRICAO FROM TBL_TIPO_ARMAMENTO"
            p.habilitaMultSelecao = True

            Dim f As New frmPesquisaPadraoPraticagem(p, 0)
            f.ShowDialog()

            If (Variaveis.SelecionouRegistroPesquisa) Then
                txtTipoArmamento.Text = Variaveis.codigos_Pesquisados

                BuscarNome(txtTipoArmamento, lblTipoArmamento, "TBL_TIPO_ARMAMENTO", "CD_CODIGO", "DS_DESCRICAO", "O Código de Armamento Não é Valido!")
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txtTipoArmamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTipoArmamento.KeyDown
        ' A key whose code equals Cd_Campo_Pesq opens the same search as the button.
        If e.KeyCode = Cd_Campo_Pesq Then btnTipoArmamento_Click(sender, e)
    End Sub

#End Region

#Region "Grupo Mapa"
    ''' <summary>
    ''' Same flow as the armament type search, but against TBL_GRUPO_MAPA_ARMAMENTO.
    ''' </summary>
    Private Sub btnGrupoMapa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrupoMapa.Click

        Try
            Dim p As New ParametrosPesquisa()
            p.tituloFormulario = "Pesquisa de Grupo Mapa"
            p.AdicionarColunaGrid("Código", "CD_CODIGO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            p.AdicionarColunaGrid("Descrição", "DS_DESCRICAO", False, 1300, True, True, DataGridViewContentAlignment.NotSet)
            p.tabelaPesquisa = "TBL_GRUPO_MAPA_ARMAMENTO"
            p.sqlPesquisa = "SELECT CD_CODIGO, DS_DESCRICAO FROM TBL_GRUPO_MAPA_ARMAMENTO"
            p.habilitaMultSelecao = True

            Dim f As New frmPesquisaPadraoPraticagem(p, 0)
            f.ShowDialog()

            If (Variaveis.SelecionouRegistroPesquisa) Then
                txtGrupoMapa.Text = Variaveis.codigos_Pesquisados

                BuscarNome(txtGrupoMapa, lblGrupoMapa, "TBL_GRUPO_MAPA_ARMAMENTO", "CD_CODIGO", "DS_DESCRICAO", "O Código de Grupo Mapa Não é Valido!")
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub
    Private Sub txtGrupoMapa_KeyDown(sender As Object, e As KeyEventArgs) Handles txtGrupoMapa.KeyDown
        ' A key whose code equals Cd_Campo_Pesq opens the map group search.
        If e.KeyCode = Cd_Campo_Pesq Then btnGrupoMapa_Click(sender, e)
    End Sub
#End Region

    ''' <summary>
    ''' Returns a document that is loaded, logged on and fully parameterised. The caller decides
    ''' whether to show or export it. A customised layout under rpt\personalizado is used when that
    ''' file exists; otherwise the standard layout under rpt\grafico is loaded.
    ''' </summary>
    Private Function CriarRelatorioMapa() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim report As New CrystalDecisions.CrystalReports.Engine.ReportDocument

        Dim relatorioAUsar = If(cmb_Relatorio.Text = "Estoque Armamento Mapa - Polícia Federal", "relatorioMapaPoliciaFederal", "relatorioMapaPoliciaFederal")

        If System.IO.File.Exists($"{My.Application.Info.DirectoryPath}\rpt\personalizado\{relatorioAUsar}.lay") Then
            report.Load($"{My.Application.Info.DirectoryPath}\rpt\personalizado\{relatorioAUsar}.lay")
        Else
            report.Load($"{My.Application.Info.DirectoryPath}\rpt\grafico\{relatorioAUsar}.lay")
        End If

        ' Logon details are applied before the parameters are set, so the report's queries run
        ' against the report server and database.
        report.SetDatabaseLogon(User_DB, Senha_DB, Ds_ServerName_Relatorio, Ds_DatabaseName_Relatorio)

        report.SetParameterValue("filtros", ObterFiltrosRelatorio())
        ' The dates are passed as the text shown in the boxes, in whatever form Format_Data left
        ' them.
        report.SetParameterValue("dataInicial", txt_DtInicial.Text)
        report.SetParameterValue("dataFinal", txt_DtFinal.Text)

        ' Header data comes from the current company and branch codes.
        Dim dadosEmpresa = _entidadeRepositorio.ObterDadosCabecalhoRelatorio(Codigo_Empresa, Codigo_Filial)

        ' Each IIf turns a Nothing field into "" so every header parameter gets a string value.
        report.SetParameterValue("razaoSocial", IIf(dadosEmpresa.RazaoSocial Is Nothing, "", dadosEmpresa.RazaoSocial))
        report.SetParameterValue("fantasia", IIf(dadosEmpresa.Fantasia Is Nothing, "", dadosEmpresa.Fantasia))
        report.SetParameterValue("cr", IIf(dadosEmpresa.Cr Is Nothing, "", dadosEmpresa.Cr))
        report.SetParameterValue("cnpj", IIf(dadosEmpresa.Cnpj Is Nothing, "", dadosEmpresa.Cnpj))
        report.SetParameterValue("endereco", IIf(dadosEmpresa.Endereco Is Nothing, "", dadosEmpresa.Endereco))
        report.SetParameterValue("email", IIf(dadosEmpresa.Email Is Nothing, "", dadosEmpresa.Email))
        report.SetParameterValue("fone", IIf(dadosEmpresa.Fone Is Nothing, "", dadosEmpresa.Fone))
        report.SetParameterValue("cep", IIf(dadosEmpresa.Cep Is Nothing, "", dadosEmpresa.Cep))
        report.SetParameterValue("cidade", IIf(dadosEmpresa.Cidade Is Nothing, "", dadosEmpresa.Cidade))
        report.SetParameterValue("uf", IIf(dadosEmpresa.Uf Is Nothing, "", dadosEmpresa.Uf))
        report.SetParameterValue("numero", IIf(dadosEmpresa.Numero Is Nothing, "", dadosEmpresa.Numero))
        report.SetParameterValue("letra", IIf(dadosEmpresa.Letra Is Nothing, "", dadosEmpresa.Letra))
        report.SetParameterValue("bairro", IIf(dadosEmpresa.Bairro Is Nothing, "", dadosEmpresa.Bairro))

        Return report
    End Function

    ''' <summary>
    ''' Builds a SQL condition fragment for the report. Each clause begins with "AND " and ends with
    ''' a space, so the fragment can follow an existing condition. Only boxes that pass IsNumeric
    ''' add a clause; an empty box or a ';' list adds nothing, and with no numeric box the result is
    ''' "". Example: type 3 and branch 2 give "AND CD_TIPO_ARMAMENTO = 3 AND CD_FILIAL = 2 ".
    ''' </summary>
    Private Function ObterFiltrosRelatorio() As String
        Dim sqlFiltros As New StringBuilder


        If (IsNumeric(txtTipoArmamento.Text)) Then
            sqlFiltros.Append($"AND CD_TIPO_ARMAMENTO = {txtTipoArmamento.Text} ")
        End If

        If (IsNumeric(txt_Produto.Text)) Then
            sqlFiltros.Append($"AND CD_MATERIAL = {txt_Produto.Text} ")
        End If

        If (IsNumeric(txtGrupoMapa.Text)) Then
            sqlFiltros.Append($"AND CD_TIPO_ARMAMENTO = {txtGrupoMapa.Text} ")
        End If

        If (IsNumeric(ed_Empresa.Text)) Then
            sqlFiltros.Append($"AND CD_EMPRESA = {ed_Empresa.Text} ")
        End If

        If (IsNumeric(ed_Filial.Text)) Then
            sqlFiltros.Append($"AND CD_FILIAL = {ed_Filial.Text} ")
        End If

        Return sqlFiltros.ToString()
    End Function

    ''' <summary>
    ''' Refreshes the armament type label when focus leaves the box; an invalid code only shows the
    ''' icon.
    ''' </summary>
    Private Sub txtTipoArmamento_Validating(sender As Object, e As CancelEventArgs) Handles txtTipoArmamento.Validating

        BuscarNome(txtTipoArmamento, lblTipoArmamento, "TBL_TIPO_ARMAMENTO", "CD_CODIGO", "DS_DESCRICAO", "O Código de Armamento Não é Valido!")

    End Sub
    ''' <summary>
    ''' Refreshes the map group label when focus leaves the box; an invalid code only shows the
    ''' icon.
    ''' </summary>
    Private Sub txtGrupoMapa_Validating(sender As Object, e As CancelEventArgs) Handles txtGrupoMapa.Validating

        BuscarNome(txtGrupoMapa, lblGrupoMapa, "TBL_GRUPO_MAPA_ARMAMENTO", "CD_CODIGO", "DS_DESCRICAO", "O Código de Grupo Mapa Não é Valido!")

    End Sub

    ''' <summary>
    ''' Same validation for entity codes, against TBL_ENTIDADES.
    ''' </summary>
    Private Sub txtEntidade_Validating(sender As Object, e As CancelEventArgs) Handles txtEntidade.Validating

        BuscarNome(txtEntidade, lblEntidade, "TBL_ENTIDADES", "CD_ENTIDADE", "DS_ENTIDADE", "O Código de Entidade Não é Valido!")

    End Sub

    ''' <summary>
    ''' Entity search with multiple selection. It follows the armament type flow and fills
    ''' txtEntidade and lblEntidade.
    ''' </summary>
    Private Sub btn_Entidade_Click(sender As Object, e As EventArgs) Handles btn_Entidade.Click

        Try
            Dim p As New ParametrosPesquisa()
            p.tituloFormulario = "Pesquisa de Entidade"
            p.AdicionarColunaGrid("Código", "CD_ENTIDADE", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            p.AdicionarColunaGrid("Descrição", "DS_ENTIDADE", False, 1300, True, True, DataGridViewContentAlignment.NotSet)
            p.tabelaPesquisa = "TBL_ENTIDADES"
            p.sqlPesquisa = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM TBL_ENTIDADES"
            p.habilitaMultSelecao = True

            Dim f As New frmPesquisaPadraoPraticagem(p, 0)
            f.ShowDialog()

            If (Variaveis.SelecionouRegistroPesquisa) Then
                txtEntidade.Text = Variaveis.codigos_Pesquisados

                BuscarNome(txtEntidade, lblEntidade, "TBL_ENTIDADES", "CD_ENTIDADE", "DS_ENTIDADE", "O Código de Entidade Não é Valido!")
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same validation for calibre codes, against TBL_CALIBRES_ARMAMENTOS.
    ''' </summary>
    Private Sub txtCalibre_Validating(sender As Object, e As CancelEventArgs) Handles txtCalibre.Validating

        BuscarNome(txtCalibre, lblCalibre, "TBL_CALIBRES_ARMAMENTOS", "CD_CODIGO", "DS_DESCRICAO", "O Código do Calibre Não é Valido!")

    End Sub

    ''' <summary>
    ''' Single-selection calibre search, since multiple selection is not enabled. Codigo_Pesquisado
    ''' is reset to 0 first, so a value above zero afterwards comes from this dialog. The chosen
    ''' code is then looked up, filling the label and box passed in.
    ''' </summary>
    Private Sub PesquisaCalibre(lbl As Control, txt As Control)
        Try
            Variaveis.frm_Nome = Name
            Variaveis.Codigo_Pesquisado = 0

            Dim p As New ParametrosPesquisa()
            p.tituloFormulario = "Pesquisa de Calibre"
            p.AdicionarColunaGrid("Código", "CD_CODIGO", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            p.AdicionarColunaGrid("Descrição", "DS_DESCRICAO", True, 800, True, True, DataGridViewContentAlignment.NotSet)
            p.tabelaPesquisa = "TBL_CALIBRES_ARMAMENTOS"
            p.sqlPesquisa = "SELECT CD_CODIGO, DS_DESCRICAO FROM TBL_CALIBRES_ARMAMENTOS"

            Dim f As New frmPesquisaPadraoPraticagem(p, 0)
            f.ShowDialog()

            If (Variaveis.Codigo_Pesquisado > 0) Then

                BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_CALIBRES_ARMAMENTOS", lbl, txt, "DS_DESCRICAO", "CD_CODIGO", "", True, False)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the calibre search for the calibre box and label.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        PesquisaCalibre(lblCalibre, txtCalibre)
    End Sub
End Class
