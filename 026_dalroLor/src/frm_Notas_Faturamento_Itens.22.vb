' Fills the ST unit value fields for an invoice item and handles lookups for an accounting table
' code and an armament registration. The ST steps combine FCP values from _fcpServico with the
' ValorUnitarioSt helper. AtualizarValorUnitarioSt reads tax-grid rates that the Obter* setters
' must already have stored in CamposCalculoInterno. The accounting table code is checked with a
' direct ADODB query. The armament search builds a calibre filter from the current product and
' opens a modal search form. Selections pass between forms through shared globals (frm_Nome,
' frm_Chamou, Codigo_Pesquisado) that are set before each form opens.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports ADODB
Imports LinqToDB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Estoque
Imports Mivorio.Empresarial.BD.Tabelas.Armamento
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports ADODB.CursorLocationEnum

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

#Region "Variaveis"
#End Region

#Region "Funções"
    Private Sub ObterTextoValorUnitarioSt()
        ' CInt on these textboxes throws if any is empty or non-numeric, and there is no Try here,
        ' so the exception reaches the caller.
        Dim aValorFcpSt = _fcpServico.CalcularFcpSt(CInt(ed_Lancamento.Text),
                                                    CInt(ed_Item.Text),
                                                    CInt(txt_Produto.Text),
                                                    txt_CME.Text.ToInteger(),
                                                    CInt(ed_Cliente.Text))
        ' The helper gets the ST textbox, the unit value textbox and the computed FCP ST value,
        ' then writes the label text using the typed quantity.
        Dim aValorUnitarioSt As New ValorUnitarioSt(txt_ValorUnitarioSt, txt_VlUnitario, aValorFcpSt.ValorFcpSt)
        aValorUnitarioSt.callObterTextoValorUnitarioSt(lbl_valorUnitarioSt, txt_NrQuantidade.Text.ToDecimal())
    End Sub

    Private Function ObterValorUnitarioSt(Optional cdProduto As Integer = 0) As Decimal
        Dim aValorUnitarioSt As New ValorUnitarioSt()
        ' A cdProduto of 0 (the default) means the product textbox is used: ObterValorUnitarioSt()
        ' reads txt_Produto, while ObterValorUnitarioSt(15) uses product 15.
        Return aValorUnitarioSt.callObterValorUnitarioStNotaFaturamento(CInt(ed_Lancamento.Text), If(cdProduto = 0, CInt(txt_Produto.Text), cdProduto))
    End Function

    Private Sub AtualizarValorUnitarioSt()
        ' The recalculation is skipped while CME is empty, because the later CInt(txt_CME.Text)
        ' calls would fail on empty text.
        If txt_CME.Text <> "" Then
            Dim aCamposCalculoStInterno As New CamposCalculoValorUnitarioSt
            ' Each rate takes the textbox value when it differs from the grid value stored by the
            ' Obter* setters, and the grid value otherwise. For example, a grid margin of 40 with
            ' 35 typed gives 35.
            aCamposCalculoStInterno.ed_PrMargem_ST = IIf(CamposCalculoInterno.aliquotaMargemStGradeTributaria <> txt_PrMargem_ST.Text.ToDecimal(), txt_PrMargem_ST.Text.ToDecimal(), CamposCalculoInterno.aliquotaMargemStGradeTributaria)
            aCamposCalculoStInterno.ed_AliquotaICMS_ST = IIf(CamposCalculoInterno.aliquotaIcmsStGradeTributaria <> txt_AliquotaICMS_ST.Text.ToDecimal(), txt_AliquotaICMS_ST.Text.ToDecimal(), CamposCalculoInterno.aliquotaIcmsStGradeTributaria)
            aCamposCalculoStInterno.txt_PrReducaoST = IIf(CamposCalculoInterno.reducaoIcmsStGradeTributaria <> txt_PrReducaoST.Text.ToDecimal(), txt_PrReducaoST.Text.ToDecimal(), CamposCalculoInterno.reducaoIcmsStGradeTributaria)
            aCamposCalculoStInterno.txt_PrReducao = IIf(CamposCalculoInterno.reducaoIcmsGradeTributaria <> txt_PrReducao.Text.ToDecimal(), txt_PrReducao.Text.ToDecimal(), CamposCalculoInterno.reducaoIcmsGradeTributaria)
            aCamposCalculoStInterno.txt_Aliquota_ICMS = IIf(CamposCalculoInterno.aliquotaIcmsGradeTributaria <> txt_Aliquota_ICMS.Text.ToDecimal(), txt_Aliquota_ICMS.Text.ToDecimal(), CamposCalculoInterno.aliquotaIcmsGradeTributaria)
            ' The current unit value is sent as the previous value, and the IPI rate comes
            ' straight from its textbox with no grid comparison.
            aCamposCalculoStInterno.valorUnitarioAnterior = txt_VlUnitario.Text.ToDecimal()
            aCamposCalculoStInterno.aliquotaIpi = txt_AliquotaIPI.Text.ToDecimal()

            Dim aValorUnitarioSt As New ValorUnitarioSt(OrigemPagamento.Faturamento, ed_Lancamento.Text)
            ' Two separate percentages are computed from the same product, CME and client codes:
            ' the ST one and the entity one. Both are handed to the helper.
            Dim aPercentualFcp = _fcpServico.CalcularPercentualFcpSt(CInt(txt_Produto.Text), CInt(txt_CME.Text), CInt(ed_Cliente.Text))
            Dim aPercentualFcpEntidade = _fcpServico.CalcularPercentualFcp(CInt(txt_Produto.Text), CInt(txt_CME.Text), CInt(ed_Cliente.Text))
            ' The form's VlUnitarioValidating handler is passed as a delegate, together with the
            ' textboxes and label the helper updates.
            aValorUnitarioSt.callAtualizarValorUnitarioSt(aCamposCalculoStInterno, txt_VlUnitario, lbl_valorUnitarioSt, AddressOf VlUnitarioValidating, txt_ValorUnitarioSt, aPercentualFcp, aPercentualFcpEntidade, CInt(txt_CME.Text), CInt(txt_Produto.Text))
        End If
    End Sub

    ''' <summary>
    ''' This setter and the four below only store a grid rate in CamposCalculoInterno, and calling
    ''' one with no argument resets its rate to 0. They must run before AtualizarValorUnitarioSt,
    ''' which compares against these values.
    ''' </summary>
    Private Sub ObterAliquotaIcmsStInterno(Optional aliquotaIcmsSt As Decimal = 0)
        CamposCalculoInterno.aliquotaIcmsStGradeTributaria = aliquotaIcmsSt
    End Sub

    Private Sub ObterAliquotaMargemStInterno(Optional aliquotaMargemSt As Decimal = 0)
        CamposCalculoInterno.aliquotaMargemStGradeTributaria = aliquotaMargemSt
    End Sub

    Private Sub ObterReducaoIcms(Optional reducaoIcms As Decimal = 0)
        CamposCalculoInterno.reducaoIcmsGradeTributaria = reducaoIcms
    End Sub

    Private Sub ObterReducaoIcmsSt(Optional reducaoIcmsSt As Decimal = 0)
        CamposCalculoInterno.reducaoIcmsStGradeTributaria = reducaoIcmsSt
    End Sub

    Private Sub ObterAliquotaIcms(Optional aliquotaIcms As Decimal = 0)
        CamposCalculoInterno.aliquotaIcmsGradeTributaria = aliquotaIcms
    End Sub
#End Region

    Private Sub btn_TabelaContabil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TabelaContabil.Click
        Try
            ' The shared frm_Nome is set to this form's name plus a suffix before the accounting
            ' table search opens.
            frm_Nome = Me.Name & "_Tabela_Contabil"
            Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Notas_Faturamento", False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_TabelaContabil_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_TabelaContabil.Validating
        Dim _Resultado As Recordset = Nothing
        Try
            Dim _Comando As String
            Dim _Recordset As Recordset

            ' Nothing is looked up when the text equals the shared txt_DescCampo value.
            If txt_TabelaContabil.Text = txt_DescCampo Then Exit Sub

            ' Only numeric text reaches the concatenated SQL. Anything else clears the description
            ' and the error mark without querying.
            If IsNumeric(txt_TabelaContabil.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                _Resultado = New RecordsetClass

                With _Resultado
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO RecordCount return the real row count, which
                    ' the empty check below relies on.
                    .CursorLocation = adUseClient
                End With

                _Comando = "SELECT " & _
                           "DS_TABELA_CONTABIL " & _
                           "FROM DBO.TBL_CONTABIL_TABELA_CONTABIL " & _
                           "WHERE CD_TABELA_CONTABIL = " & txt_TabelaContabil.Text

                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, _Resultado, _Comando)

                _Comando = ""

                ' When no row matches, the error provider marks the field and e.Cancel keeps focus
                ' in the textbox.
                If _Resultado.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "Nenhum Registro com este Código.")

                    e.Cancel = True
                Else

                    lbl_TabelaContabil.Text = _Resultado("DS_TABELA_CONTABIL").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil)

                End If

                _Resultado.Close()

                _Resultado = Nothing
                _Recordset = Nothing

            Else
                lbl_TabelaContabil.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil)
            End If
        Catch ex As Exception
            ' The recordset is closed only when the adStateOpen bit is set in State, because
            ' closing one that never opened would throw again inside the handler.
            If _Resultado IsNot Nothing AndAlso (_Resultado.State And CInt(ObjectStateEnum.adStateOpen)) <> 0 Then _Resultado.Close()
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_TabelaContabil_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_TabelaContabil.KeyDown
        Try
            ' Pressing the shared search key opens the same search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_TabelaContabil_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_TabelaContabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TabelaContabil.KeyPress
        ' Each typed character's code passes through Numeros, and the result is converted back to
        ' the character the textbox receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_TabelaContabil_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TabelaContabil.LostFocus
        SemFocus(Me, txt_TabelaContabil)
    End Sub

    Private Sub txt_TabelaContabil_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TabelaContabil.GotFocus
        ComFocus(Me, txt_TabelaContabil, "Tabela Contábil.")
    End Sub

    Private Sub btnCustos_Click(sender As Object, e As EventArgs) Handles btnCustos.Click
        ' The cost breakdown opens only when the product code is numeric, and frm_Chamou records
        ' this form as the caller.
        If IsNumeric(txt_Produto.Text) Then

            frm_Chamou = Me.Name
            Centra_Detalhamento(frm_Custos_Desdobramentos)

        End If
    End Sub

    Private Sub txtArmamento_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtArmamento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btnArmamento_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txtArmamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtArmamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btnArmamento_Click(sender As Object, e As EventArgs) Handles btnArmamento.Click
        PesquisaArmamento()
    End Sub

    Private Sub txtArmamento_Validating(sender As Object, e As CancelEventArgs) Handles txtArmamento.Validating
        ' Cancel is never set here, so focus always leaves the field whether or not the code
        ' exists.
        CarrregarDescricaoArmamento(txtArmamento.Text)
    End Sub

    Private Sub CarrregarDescricaoArmamento(codigoArmamento As String)
        ' A numeric code loads the material description restricted to the current client. Empty or
        ' non-numeric text clears both the code and the label.
        If Not String.IsNullOrEmpty(codigoArmamento) AndAlso IsNumeric(codigoArmamento) Then
            BuscaNomePesquisaSecundaria(codigoArmamento,
                                        "TBL_REGISTRO_ARMAMENTO JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = TBL_REGISTRO_ARMAMENTO.CD_MATERIAL",
                                        lblArmamento, txtArmamento, "DS_MATERIAL", "TBL_REGISTRO_ARMAMENTO.CD_MATERIAL", $"CD_CLIENTE = {ed_Cliente.Text.ToInteger()}")
        Else
            txtArmamento.Clear()
            lblArmamento.Text = ""
        End If
    End Sub

    Private Sub PesquisaArmamento()
        Try
            Dim valoresDnd As List(Of Integer)

            frm_Nome = Me.Name
            ' The shared result is reset to 0 so that closing the dialog without a choice fails
            ' the later positive check.
            Codigo_Pesquisado = 0

            Dim parametros As ParametrosPesquisa = New ParametrosPesquisa
            parametros.tituloFormulario = "Pesquisa de Produto"

            parametros.AdicionarColunaGrid("ID", "CD_CODIGO", False, 150, False, False, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Código", "CD_MATERIAL", False, 150, True, False, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Produto", "DS_MATERIAL", True, 500, True, True, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Série", "NR_SERIE", False, 150, True, True, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Registro", "DS_REGISTRO", False, 200, True, True, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Vencimento Registro", "DT_VALIDADE_REGISTRO", False, 150, True, True, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Cód. Cliente", "CD_CLIENTE", False, 100, True, False, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Cliente", "DS_ENTIDADE", True, 400, True, False, DataGridViewContentAlignment.NotSet)

            parametros.tabelaPesquisa = "TBL_REGISTRO_ARMAMENTO"
            parametros.sqlPesquisa = ObterSqlPesquisaArmamentoTodosClientes()
            parametros.groupBy = "ARMAMENTO.CD_CODIGO, ARMAMENTO.CD_MATERIAL, MATERIAL.DS_MATERIAL, NR_SERIE, DS_REGISTRO, DT_VALIDADE_REGISTRO, CD_CLIENTE, DS_ENTIDADE"

            valoresDnd = New List(Of Integer)()
            ' The null-conditional operator means an unknown product gives no calibre rather than
            ' an exception.
            Dim codigoCalibre = _materialRepositorio.BuscarMaterial(txt_Produto.Text)?.CodigoCalibre
            If codigoCalibre.HasValue Then valoresDnd.Add(codigoCalibre)

            ' Calibres linked to the product are added to the list, possibly repeating the
            ' product's own calibre, which is harmless inside an IN list.
            _bancoContexto.
                BuscarTodosRegistros(Of MaterialCalibreVinculado)(Function(x) x.CodigoMaterial = CInt(txt_Produto.Text)).
                ToList().
                ForEach(Sub(mcv) _
                            valoresDnd.Add(mcv.CodigoCalibre))

            ' Rows are limited to the current client and to a calibre matching either the linked
            ' table or the weapon's own calibre. An empty list becomes "IN (0)" so the SQL stays
            ' valid. With calibres 3 and 7 the clause reads "IN (3, 7)".
            parametros.filtroSqlPesquisa =
                $"ARMAMENTO.CD_CLIENTE = {ed_Cliente.Text.ToInteger()} AND (" &
                $"VINCULOS.CD_CALIBRE IN ({IIf(valoresDnd.Count > 0, String.Join(", ", valoresDnd), "0")})" &
                $" OR ARMA.CD_CALIBRE IN ({IIf(valoresDnd.Count > 0, String.Join(", ", valoresDnd), "0")})" &
                $")"

            Dim tela As frmPesquisaPadraoPraticagem = New frmPesquisaPadraoPraticagem(parametros)
            ' The search runs modally, and the form is disposed right after it closes.
            tela.ShowDialog()
            tela.Dispose()

            If Codigo_Pesquisado > 0 Then
                With _bancoContexto
                    Dim registroArmamento As RegistroArmamento

                    ' The chosen registration is reloaded with its Materiais so the description
                    ' can be read without a second query.
                    registroArmamento = _bancoContexto.
                        BuscarTodosRegistros(Of RegistroArmamento)(Function(x) x.Codigo = Codigo_Pesquisado).
                        LoadWith(Function(x) x.Materiais).
                        FirstOrDefault()

                    If registroArmamento Is Nothing Then
                        txtArmamento.Text = String.Empty
                        lblArmamento.Text = String.Empty
                    Else
                        ' The textbox shows the material code, while the registration's own code
                        ' is kept in CodigoRegistroArmamento for the link handler.
                        txtArmamento.Text = registroArmamento.CodigoMaterial
                        lblArmamento.Text = registroArmamento.Materiais.Descricao
                        CodigoRegistroArmamento = Codigo_Pesquisado
                    End If
                End With
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The SQL has no WHERE clause, because the filter and grouping are supplied separately through
    ''' parametros. If building it throws, the error is logged and the function returns Nothing.
    ''' </summary>
    Private Function ObterSqlPesquisaArmamentoTodosClientes() As String
        Try
            Dim sql As New StringBuilder

            sql.AppendLine("SELECT")
            sql.AppendLine(vbTab & "ARMAMENTO.CD_CODIGO,")
            sql.AppendLine(vbTab & "ARMAMENTO.CD_MATERIAL,")
            sql.AppendLine(vbTab & "MATERIAL.DS_MATERIAL,")
            sql.AppendLine(vbTab & "NR_SERIE,")
            sql.AppendLine(vbTab & "DS_REGISTRO,")
            sql.AppendLine(vbTab & "DT_VALIDADE_REGISTRO,")
            sql.AppendLine(vbTab & "CD_CLIENTE,")
            sql.AppendLine(vbTab & "DS_ENTIDADE")
            sql.AppendLine("FROM TBL_REGISTRO_ARMAMENTO AS ARMAMENTO")
            sql.AppendLine("INNER JOIN TBL_ENTIDADES AS ENTIDADE ON ENTIDADE.CD_ENTIDADE = ARMAMENTO.CD_CLIENTE")
            sql.AppendLine("INNER JOIN TBL_MATERIAIS AS MATERIAL ON MATERIAL.CD_MATERIAL = ARMAMENTO.CD_MATERIAL")
            sql.AppendLine("LEFT JOIN TBL_ARMAMENTO_CALIBRES_VINCULADOS AS VINCULOS ON MATERIAL.CD_MATERIAL = VINCULOS.CD_MATERIAL")
            ' Both LEFT JOINs can repeat a registration once per matching calibre row. The groupBy
            ' in PesquisaArmamento lists the same columns to collapse those repeats.
            sql.AppendLine("LEFT JOIN TBL_ARMAMENTO AS ARMA ON MATERIAL.CD_MATERIAL = ARMA.CD_PRODUTO")

            ObterSqlPesquisaArmamentoTodosClientes = sql.ToString()
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Function

    Private Sub lkbArmamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkbArmamento.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        frm_Chamou = Me.Name

        If (IsNumeric(txtArmamento.Text)) Then
            ' The registration id matching the material, the client and the last chosen
            ' registration code is stored in Codigo_Pesquisado before the registration form opens.
            Codigo_Pesquisado = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT CD_CODIGO FROM TBL_REGISTRO_ARMAMENTO JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = TBL_REGISTRO_ARMAMENTO.CD_MATERIAL WHERE TBL_MATERIAIS.CD_MATERIAL = {txtArmamento.Text} AND CD_CLIENTE = {ed_Cliente.Text.ToInteger()} AND TBL_REGISTRO_ARMAMENTO.CD_CODIGO = {CodigoRegistroArmamento}")
        End If

        ' The current error text is saved before the modal form opens so it can be restored if the
        ' field still shows the placeholder afterwards.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txtArmamento))

        Call CentraMDIFilho_Modal(frmRegistroArmamento)

        If txtArmamento.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txtArmamento, txt_Provider)
        Else
            If (IsNumeric(txtArmamento.Text)) Then
                ' Validation is rerun to refresh the description after the registration form
                ' closes, then focus returns to the field.
                txtArmamento_Validating(Me, New CancelEventArgs)
                txtArmamento.Focus()
            End If
        End If
    End Sub

End Class
