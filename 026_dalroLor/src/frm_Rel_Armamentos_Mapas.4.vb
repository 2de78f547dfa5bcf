' Builds an armament map report: the user picks company, branch, period and layout, and the chosen
' settings are copied to frm_Principal and Variaveis before Centra_Relatorio opens the layout
' file. Company and branch codes are checked against their tables while typing, and the search
' buttons fill them from lookup forms. GerarValorInicialMunicaoRetroativo adds up stock movements
' dated before the start date for each calibre and map group. It writes each total into the
' matching TMP_MAPA rows, so those rows must already exist, and the form's Load must already have
' set _repositorioBase. The Executar and Sair buttons send the configured function keys through
' SendKeys rather than acting directly.
Imports System.Text

Partial Public Class frm_Rel_Armamentos_Mapas
    Inherits System.Windows.Forms.Form

#Region "Filtro Personalizado"

    ''' <summary>
    ''' filtroCalibre is appended as raw SQL right after the last AND condition, so it must be a
    ''' whole condition that starts with its own connective. dataInicial must be parseable by
    ''' Convert.ToDateTime under the current culture.
    ''' </summary>
    Private Sub GerarValorInicialMunicaoRetroativo(filtroCalibre As String, dataInicial As String)
        ' Dropping the time moves the cut-off to midnight of the start day, so with the strict
        ' less-than below, no movement dated on the start day counts toward the opening balance.
        Dim DtInicioRetroativo As DateTime = Convert.ToDateTime(dataInicial).Date

        Dim Sql = New StringBuilder()

        Sql.AppendLine($"DECLARE @CD_EMPRESA INT = {Variaveis.Codigo_Empresa}")
        Sql.AppendLine($"DECLARE @CD_FILIAL INT = {Variaveis.Codigo_Filial}")
        ' The unseparated yyyyMMdd literal, built with the invariant culture, is read the same way
        ' by SQL Server whatever its language or date-format setting.
        Sql.AppendLine($"DECLARE @DT_HORA_LCTO_INICIO DATETIME = '{DtInicioRetroativo.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)}'")
        Sql.AppendLine("")
        Sql.AppendLine("")
        Sql.AppendLine("SELECT")
        Sql.AppendLine(vbTab & "CALIBRE.CD_CODIGO,")
        Sql.AppendLine(vbTab & "GRUPO.DS_DESCRICAO,")
        ' Each kardex row contributes entry minus exit, with a missing side taken as zero, so
        ' entry-only rows still count. For example, rows (10, null) and (null, 3) give 10 + (-3) =
        ' 7.
        Sql.AppendLine("SUM(ISNULL(KARDEX.NR_ENTRADA, 0) - ISNULL(KARDEX.NR_SAIDA, 0)) AS NR_SALDO_INICIAL")
        Sql.AppendLine("FROM TBL_MATERIAIS_KARDEX_ESTOQUE AS KARDEX")
        Sql.AppendLine("INNER JOIN TBL_ARMAMENTO AS ARMAMENTO ON KARDEX.CD_MATERIAL = ARMAMENTO.CD_PRODUTO")
        Sql.AppendLine("INNER JOIN TBL_MATERIAIS AS MATERIAL ON ARMAMENTO.CD_PRODUTO = MATERIAL.CD_MATERIAL")
        ' LEFT JOINs keep armaments that have no calibre or no map group; their movements are
        ' grouped under a null code or description.
        Sql.AppendLine("LEFT JOIN TBL_CALIBRES_ARMAMENTOS AS CALIBRE ON ARMAMENTO.CD_CALIBRE = CALIBRE.CD_CODIGO")
        Sql.AppendLine("LEFT JOIN TBL_GRUPO_MAPA_ARMAMENTO AS GRUPO ON ARMAMENTO.CD_GRUPO_MAPA_ARMAMENTO = GRUPO.CD_CODIGO")
        Sql.AppendLine("LEFT JOIN TBL_TIPO_ARMAMENTO AS TIPO ON ARMAMENTO.CD_TIPO_ARMAMENTO = TIPO.CD_CODIGO")
        Sql.AppendLine("WHERE KARDEX.DT_HORA_LCTO < @DT_HORA_LCTO_INICIO")
        Sql.AppendLine("AND KARDEX.CD_EMPRESA = @CD_EMPRESA AND KARDEX.CD_FILIAL = @CD_FILIAL")
        Sql.AppendLine("AND MATERIAL.CD_CONTROLE_ARMAMENTO = 2")

        If (Not String.IsNullOrEmpty(filtroCalibre)) Then
            ' The caller's filter names CD_CALIBRE, so every occurrence is rewritten to the
            ' CALIBRE alias this query exposes.
            filtroCalibre = filtroCalibre.Replace("CD_CALIBRE", "CALIBRE.CD_CODIGO")
            Sql.AppendLine(filtroCalibre)
        End If

        Sql.AppendLine("GROUP BY")
        Sql.AppendLine("CALIBRE.CD_CODIGO,")
        Sql.AppendLine("GRUPO.DS_DESCRICAO")

        ' Rows are read late-bound by the column names of the SELECT above, so renaming a column
        ' alias breaks the loop below.
        Dim SaldoInicialPorCalibre = _repositorioBase.BuscarTodosPorQuery(Sql.ToString())

        ' Each tuple holds the calibre code, the group description and the summed opening balance.
        Dim ListaSaldoInicialPorCalibre = New List(Of Tuple(Of Integer, String, Integer))

        If SaldoInicialPorCalibre IsNot Nothing Then
            For Each dwf In SaldoInicialPorCalibre
                ' GROUP BY already returns one row per calibre and group pair. If a pair does
                ' repeat, its balances are added by replacing the tuple, because tuples are
                ' immutable: (5,"A",7) then (5,"A",3) becomes (5,"A",10).
                Dim itemExistente = ListaSaldoInicialPorCalibre.FirstOrDefault(Function(x) x.Item1 = dwf.CD_CODIGO AndAlso x.Item2 = dwf.DS_DESCRICAO)

                If itemExistente IsNot Nothing Then
                    Dim itemIndex = ListaSaldoInicialPorCalibre.IndexOf(itemExistente)
                    ListaSaldoInicialPorCalibre(itemIndex) = Tuple.Create(Of Integer, String, Integer)(itemExistente.Item1, itemExistente.Item2, itemExistente.Item3 + dwf.NR_SALDO_INICIAL)
                Else
                    ListaSaldoInicialPorCalibre.Add(Tuple.Create(Of Integer, String, Integer)(dwf.CD_CODIGO, dwf.DS_DESCRICAO, dwf.NR_SALDO_INICIAL))
                End If
            Next

            ' One builder is reused and cleared after each execution, so every UPDATE is sent and
            ' run on its own.
            Dim sqlUpdate = New StringBuilder()

            For Each linha As Tuple(Of Integer, String, Integer) In ListaSaldoInicialPorCalibre
                ' Every TMP_MAPA row with this calibre and group gets the same opening balance;
                ' rows with other calibres or groups keep their current value.
                sqlUpdate.AppendLine($"UPDATE TMP_MAPA SET VL_SALDO_INICIAL_RETROATIVO_MUNICAO = {linha.Item3}")
                ' The subquery applies the same CD_CONTROLE_ARMAMENTO filter as the balance query,
                ' so only the same class of material receives the value. Single quotes in the
                ' group description are doubled so they cannot end the string literal.
                sqlUpdate.AppendLine($"WHERE CD_ID IN (SELECT CD_ID FROM TMP_MAPA AS TMP INNER JOIN TBL_MATERIAIS AS MATERIAL ON TMP.CD_MATERIAL = MATERIAL.CD_MATERIAL WHERE MATERIAL.CD_CONTROLE_ARMAMENTO = 2 AND TMP.CD_CALIBRE = {linha.Item1} AND TMP.DS_GRUPO_MAPA_ARMAMENTO = '{Replace(linha.Item2, "'", "''")}')")
                _repositorioBase.ExecutarComando(sqlUpdate.ToString())
                sqlUpdate.Clear()
            Next
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Copies the form's selections into shared state and opens one of three layouts chosen by the
    ''' exact text of cmb_Layout. Any other text, including an empty one, opens the Polícia Federal
    ''' map layout.
    ''' </summary>
    Private Sub Relatorio(Optional filtro As String = "")
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            ' Ds_Nome_Relatorio comes from Get_Relatorio_Personalizado_Geral during Load; a blank
            ' value is passed on as an empty name.
            If Trim(Ds_Nome_Relatorio) <> "" Then
                frm_Principal.Ds_Nome_Relatorio = Ds_Nome_Relatorio
            Else
                frm_Principal.Ds_Nome_Relatorio = ""
            End If
            frm_Principal.Dt_Inicial_Relatorios = txt_DtInicial.Text
            frm_Principal.Dt_Final_Relatorios = txt_DtFinal.Text
            frm_Principal.X_Sintetico_Relatorios = cmb_Modelo.SelectedIndex

            ' The selected index is passed as text, so having no selection sends "-1".
            frm_Principal.cd_Classificacao_Filtro = CType(cmbControleArmamento.SelectedIndex, String)

            ' Only the exact text "Gráfico" selects style 1; every other text, including an empty
            ' one, selects style 2.
            If cmb_Modo_Impressao.Text = "Gráfico" Then
                Variaveis.Imp_Estilo = 1
            Else
                Variaveis.Imp_Estilo = 2
            End If

            ' Cleared so a formula left by an earlier report is not applied to this one.
            Variaveis.Ds_Formula_Relatorio = Nothing

            Select Case cmb_Layout.Text
                Case "Mapa Entradas"

                    ' Both caller names get the same identifier for the entries map; the default
                    ' branch below uses the form's own name for both instead.
                    Variaveis.frm_Chamou_Relatorio = "frmRelatorioMateriaisEstoqueMovimentacaoArmamentoMapaEntrada"
                    Variaveis.frm_Chamou = "frmRelatorioMateriaisEstoqueMovimentacaoArmamentoMapaEntrada"
                    Centra_Relatorio("rel_Mapa_Entradas_Armamento.lay", Me.Text, "Relatório de Armamento - Mapa Entradas", Nothing, "", 0)

                Case "Mapa Saídas"

                    Variaveis.frm_Chamou_Relatorio = "frmRelatorioMateriaisEstoqueMovimentacaoArmamentoMapaSaida"
                    Variaveis.frm_Chamou = "frmRelatorioMateriaisEstoqueMovimentacaoArmamentoMapaSaida"
                    Centra_Relatorio("rel_Mapa_Saidas_Armamento.lay", Me.Text, "Relatório de Armamento - Mapa Saidas", Nothing, "", 0)

                Case Else

                    Variaveis.frm_Chamou = Me.Name
                    Variaveis.frm_Chamou_Relatorio = Me.Name
                    Centra_Relatorio("rel_Armamento_Mapa_PF.lay", Me.Text, "Relatório de Armamento Mapa - Polícia Federal.", Nothing, "", 0)

            End Select

            ' Reset after the report opens so later code does not see this form as the caller.
            Variaveis.frm_Chamou = ""

        Catch ex As Exception
            ' Every handler in this form reports errors the same way: the exception message plus
            ' the running method's name, through Trata_Erros.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Rel_Materiais_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key pressed on the form.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Rel_Materiais_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Try
            ' The repository must be set here first, because GerarValorInicialMunicaoRetroativo
            ' runs its queries through it.
            _repositorioBase = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia

            Get_Permissao_Usuario(TbPermissoes, Me)
            Carrega_Imagens()
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Configuracoes_Formulario(Me)

            Ds_Nome_Relatorio = Get_Relatorio_Personalizado_Geral(Me)

            ' Both dates are cut from the main form's period text. The first ten characters are
            ' the start date; the end date starts at character 14, which leaves three characters
            ' between the two dates.
            txt_DtInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)
            txt_DtFinal.Text = Mid(frm_Principal.st_Periodo.Text, 14, 24)

            ' A tipoRelatorio set by the caller takes precedence over the combo text. For
            ' "Inventário" the start date is made equal to the end date, which narrows the period
            ' to a single day.
            Select Case If(tipoRelatorio <> "", tipoRelatorio, cmb_Relatorio.Text)
                Case "Inventário"
                    txt_DtInicial.Text = txt_DtFinal.Text
            End Select

            ' Defaults to the session's company and branch. The branch name is looked up only when
            ' both codes are numeric, because its filter needs the company code as well.
            ed_Empresa.Text = Codigo_Empresa
            ed_Filial.Text = Codigo_Filial

            If IsNumeric(ed_Empresa.Text) = True Then
                lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & ed_Empresa.Text, "", "")
                If IsNumeric(ed_Filial.Text) = True Then
                    lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & ed_Filial.Text & " And CD_EMPRESA = " & ed_Empresa.Text, "", "")
                End If
            End If

            validarFiliaisCarteiraPagamento = Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' Both combos are locked. Their values come from the layout and tipoRelatorio fields
            ' and stay unchanged when those are empty.
            cmb_Layout.Enabled = False
            cmb_Relatorio.Enabled = False

            If layout <> "" Then
                cmb_Layout.Text = layout
            End If

            If tipoRelatorio <> "" Then
                cmb_Relatorio.Text = tipoRelatorio
            End If

            ' Every origin item starts checked.
            For i = 0 To ckd_Origem.Items.Count - 1
                ckd_Origem.SetItemChecked(i, True)
            Next

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Sending the exit key runs the same key handling as when the user presses it, instead
            ' of closing the form here.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Empresa_GotFocus(sender As System.Object, e As System.EventArgs) Handles ed_Empresa.GotFocus
        ComFocus(Me, ed_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub ed_Empresa_LostFocus(sender As Object, e As System.EventArgs) Handles ed_Empresa.LostFocus
        SemFocus(Me, ed_Empresa, 1)
    End Sub

    Private Sub ed_Empresa_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Empresa.KeyPress
        ' The typed character is replaced by the character NumerosP returns for its code.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Empresa_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles ed_Empresa.KeyDown

        Try
            ' The search key opens the same lookup as the company search button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Empresa_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub ed_Empresa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Empresa.Validating

        Try

            ' Text equal to txt_DescCampo is left unvalidated.
            If ed_Empresa.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text, including an empty field, clears the label and the error icon
            ' without cancelling, so the field may be left blank.
            If IsNumeric(ed_Empresa.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim Tb1 As New ADODB.Recordset
                With Tb1
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count; a
                    ' server-side forward-only cursor reports -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Dim SQL As String

                SQL = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & ed_Empresa.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb1, SQL)
                SQL = String.Empty

                If Tb1.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus on the field until the user enters a code that
                    ' exists.
                    e.Cancel = True
                Else
                    lbl_Empresa.Text = Tb1.Fields("DS_EMPRESA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
                End If

                Tb1.Close()
                Tb1 = Nothing
            Else
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(sender As System.Object, e As System.EventArgs) Handles btn_Empresa.Click

        Try

            ' frm_Nome is set to the first 17 characters of this form's name before the search
            ' form opens.
            frm_Nome = Mid(Me.Name, 1, 17)
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
            ' The search result is copied only when it is positive. BuscarNome refreshes the label
            ' in either case, so a cancelled search still updates the label for the code already
            ' in the field.
            If Codigo_Pesquisado > 0 Then
                ed_Empresa.Text = CType(Codigo_Pesquisado, String)
            End If

            BuscarNome(ed_Empresa, lbl_Empresa, "TBL_EMPRESAS", "CD_EMPRESA", "DS_EMPRESA", "", "")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Filial_GotFocus(sender As Object, e As System.EventArgs) Handles ed_Filial.GotFocus
        ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(sender As Object, e As System.EventArgs) Handles ed_Filial.LostFocus
        SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Filial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ed_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try

            ' Same rule as the company field: text equal to txt_DescCampo skips validation.
            If ed_Filial.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(ed_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim Tb1 As New ADODB.Recordset

                With Tb1
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Dim SQL As String

                ' The branch is looked up under the typed company when it is numeric, otherwise
                ' under the session company. A branch code that belongs only to another company is
                ' therefore rejected.
                SQL = $"SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {ed_Filial.Text} And CD_EMPRESA = {If(IsNumeric(ed_Empresa.Text), ed_Empresa.Text, Variaveis.Codigo_Empresa)}"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb1, SQL)
                SQL = String.Empty

                If Tb1.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Filial.Text = Tb1.Fields("DS_FILIAL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If

                Tb1.Close()

                Tb1 = Nothing
            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As System.Object, e As System.EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Mid(Me.Name, 1, 17)
            ' The company field text is handed to the branch search form before it opens.
            frm_PesqFilial.campoEmpresa = ed_Empresa.Text
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

            ' The branch label is refreshed after the search, whatever code the field now holds.
            BuscarNome(ed_Filial, lbl_Filial, "TBL_EMPRESAS_FILIAIS", "CD_FILIAL", "DS_FILIAL", "", "")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btn_Executar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Executar.Click
        Try
            ' Sending the print key runs the same report path as pressing the key itself.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The search key triggers the product search button's handler.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Produto_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' The typed character is replaced by the result of Letras, called with False, converted to
        ' Char.
        e.KeyChar = CType(Letras(e.KeyChar, False), Char)
    End Sub

End Class
