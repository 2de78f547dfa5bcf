' Fills and checks the material registration fields on this form. A barcode lookup against the
' product catalog stores its first record in the shared field _produtoEan. It links that record's
' brand, classification, session and unit to local codes through the service classes, writes the
' results into the text boxes, then calls the same Validating handlers a user would trigger so the
' dependent lookups run. The other handlers toggle the caliber and PIS/COFINS panels, open search
' or detail forms, and run key filtering and formatting on numeric boxes.
Imports System.ComponentModel
Imports System.Reflection
Imports Mivorio.CatalogoProdutoEan
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
Imports Mivorio.Empresarial.Negocios.Estoque.Cadastro
Imports nMivorio.Tools
Partial Public Class frm_Materiais
    Inherits System.Windows.Forms.Form

#Region "METODOS"

    ''' <summary>
    ''' Takes the first catalog record for the barcode and, when one exists, maps its names to local
    ''' codes before filling the form; if the barcode yields nothing, the error icon goes on
    ''' txt_CodBarras rather than on the textBox argument, which is only used to clear the previous
    ''' error.
    ''' </summary>
    Private Sub BuscarProdutoApiCatalogo(ByVal sender As Object, _
                                         ByVal textBox As TextBox, _
                                         ByVal codigoBarra As String, _
                                         ByVal descricao As String)
        Try
            Provider_Erro(frm_Principal.ErrorProvider, textBox, "", ErrorIconAlignment.MiddleLeft)
            ' When codigoBarra is empty, _produtoEan is not reassigned, so whatever an earlier
            ' lookup stored is used below; the null-conditional chain yields Nothing when any
            ' level or the record list is missing, which leads to the not-found branch.
            If Not String.IsNullOrEmpty(codigoBarra) Then _produtoEan = CatalogoProdutoEan(Of DadosCatalogoProdutoEan).ExecutarRequisicao(codigoBarra, Nothing)?.Results?.Registros?.FirstOrDefault

            If _produtoEan IsNot Nothing Then

                ' All services share the form's _contexto; three of them also receive
                ' Codigo_Usuario.
                Dim materialServico As New MaterialServico(_contexto)
                Dim classificacaoServico As New ClassificacaoServico(_contexto, Codigo_Usuario)
                Dim tipoServico As New TipoServico(_contexto, Codigo_Usuario)
                Dim unidadeServico As New UnidadeServico(_contexto, Codigo_Usuario)

                'vincular a marca no banco do cliente
                If _produtoEan.Brands IsNot Nothing Then _produtoEan.Brands.CodigoMarca = materialServico.VincularMarcaCatalogoProduto(_produtoEan.Brands.NomeMarca)


                'Classificação do produto / vincular a classificação no banco do cliente
                If _produtoEan.Classifications IsNot Nothing Then _produtoEan.Classifications.CodigoClassificacao = classificacaoServico.VincularClassificacaoCatalogoProduto(_produtoEan.Classifications.NomeClassificacao)

                'Sessao / vincular a sessão no banco do cliente
                If _produtoEan.Classifications IsNot Nothing AndAlso
                   _produtoEan.Classifications.Sessions IsNot Nothing Then _produtoEan.Classifications.Sessions.CodigoSessao = tipoServico.VincularTipoCatalogoProduto(_produtoEan.Classifications.Sessions.NomeSessao)

                'Medidas de unidade / vincular a unidade de medida ou criar uma nova
                If _produtoEan.Grammages Is Nothing Then _produtoEan.Grammages = New GrammageDto

                ' Grammages is non-null here after the line above, so CodigoUnidade is always
                ' assigned, even when MeasurementUnits itself is Nothing.
                _produtoEan.Grammages.CodigoUnidade = unidadeServico.VincularUnidadeCatalogoProduto(_produtoEan.Grammages?.MeasurementUnits)

                If _produtoEan IsNot Nothing Then

                    txt_Material.Text = _produtoEan.NomeMaterial
                    txt_Material_Venda.Text = _produtoEan.NomeMaterial

                    Dim subGrupoServico As New SubGrupoServico(_contexto)

                    ' The catalog record carries no subgroup or item type, so the first registered
                    ' ones are used; if either call returns Nothing, the property access throws
                    ' and the Catch below reports it, leaving the fields set so far filled.
                    txt_SubGrupo.Text = subGrupoServico.BuscarPrimeiroSubGrupoCadastrado.Codigo
                    txt_Tipo_Item.Text = tipoServico.BuscarPrimeiroTipoItemCadastrado.CodigoTipoitem
                    txt_Unidade.Text = _produtoEan.Grammages.CodigoUnidade

                    If _produtoEan.Brands IsNot Nothing Then txt_Marca.Text = _produtoEan.Brands.CodigoMarca

                    If _produtoEan.Classifications IsNot Nothing Then txt_Classificacao.Text = _produtoEan.Classifications.CodigoClassificacao

                    If _produtoEan.Classifications IsNot Nothing AndAlso
                       _produtoEan.Classifications.Sessions IsNot Nothing Then txt_Tipo.Text = _produtoEan.Classifications.Sessions.CodigoSessao

                    ' Dots are removed from the NCM, e.g. "2202.10.00" becomes "22021000".
                    If _produtoEan.NumeroNcm IsNot Nothing Then txt_NCM.Text = _produtoEan.NumeroNcm.Replace(".", "")

                    If _produtoEan.NumeroCest IsNot Nothing Then txt_Cest.Text = _produtoEan.NumeroCest

                    ' Assigning Text in code does not raise Validating, so each handler is called
                    ' directly with a new CancelEventArgs whose Cancel value is then ignored; only
                    ' non-empty fields are checked, in this fixed order.
                    If Not String.IsNullOrEmpty(txt_Marca.Text) Then txt_Marca_Validating(sender, New CancelEventArgs)

                    If Not String.IsNullOrEmpty(txt_NCM.Text) Then txt_NCM_Validating(sender, New CancelEventArgs)

                    If Not String.IsNullOrEmpty(txt_Unidade.Text) Then txt_Unidade_Validating(sender, New CancelEventArgs)

                    If Not String.IsNullOrEmpty(txt_Classificacao.Text) Then txt_Classificacao_Validating(sender, New CancelEventArgs)

                    If Not String.IsNullOrEmpty(txt_Tipo_Item.Text) Then txt_Tipo_Item_Validating(sender, New CancelEventArgs)

                    If Not String.IsNullOrEmpty(txt_SubGrupo.Text) Then txt_SubGrupo_Validating(sender, New CancelEventArgs)

                    If Not String.IsNullOrEmpty(txt_Tipo.Text) Then txt_Tipo_Validating(sender, New CancelEventArgs)

                    If Not String.IsNullOrEmpty(txt_Cest.Text) Then txt_Cest_Validating(sender, New CancelEventArgs)

                End If
            Else

                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_CodBarras,
                              "Produto não encontrado.",
                              ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            ' The message sent to Trata_Erros names the failing method through reflection, so the
            ' text stays correct if this handler is renamed.
            Trata_Erros($"{ex.Message}{ControlChars.NewLine}Natureza do Evento: {MethodInfo.GetCurrentMethod().Name}",
                        Me.Name,
                        Nothing)
        End Try
    End Sub

#End Region

#Region "CADASTROS_DE_CALIBRE"

    ''' <summary>
    ''' ComFocus receives this form, the control, a hint text and 0; LostFocus below pairs it with
    ''' SemFocus and 1.
    ''' </summary>
    Private Sub txtCalibre_GotFocus(sender As Object, e As EventArgs) Handles txtCalibre.GotFocus

        ComFocus(Me,
                 txtCalibre,
                 "Quantidade de Selos.",
                 0)

    End Sub

    Private Sub txtCalibre_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCalibre.KeyPress

        ' The typed character is replaced with whatever Numeros returns for its character code, so
        ' filtering is decided entirely there.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtCalibre_LostFocus(sender As Object, e As EventArgs) Handles txtCalibre.LostFocus

        SemFocus(Me,
                 txtCalibre,
                 1)

    End Sub

    ''' <summary>
    ''' Every time the field loses focus, the code is looked up again so the description label
    ''' follows the typed value.
    ''' </summary>
    Private Sub txtCalibre_Validating(sender As Object, e As CancelEventArgs) Handles txtCalibre.Validating

        PesquisaCalibre(txtCalibre.Text)

    End Sub

    ''' <summary>
    ''' Searches TBL_CALIBRES_ARMAMENTOS by CD_CODIGO and shows DS_DESCRICAO in lblDescricaoCalibre.
    ''' </summary>
    Private Sub PesquisaCalibre(ByVal codigoPesquisa As String)

        BuscaNomePesquisaSecundaria(codigoPesquisa,
                                    "TBL_CALIBRES_ARMAMENTOS",
                                    lblDescricaoCalibre,
                                    txtCalibre,
                                    "DS_DESCRICAO",
                                    "CD_CODIGO",
                                    "",
                                    True,
                                    False)

    End Sub

    ''' <summary>
    ''' The chosen code comes back through the shared Codigo_Pesquisado, which is reset to 0 before
    ''' the modal dialog opens, so closing without a choice leaves txtCalibre unchanged.
    ''' </summary>
    Private Sub btnCalibre_Click(sender As Object, e As EventArgs) Handles btnCalibre.Click

        Dim parametros As New ParametrosPesquisa

        parametros.tituloFormulario = "Pesquisa de Calibres"

        parametros.AdicionarColunaGrid("Código", "CD_CODIGO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Descrição", "DS_DESCRICAO", True, 400, True, True, DataGridViewContentAlignment.NotSet)

        parametros.tabelaPesquisa = "TBL_CALIBRES_ARMAMENTOS"
        parametros.sqlPesquisa = "SELECT * from TBL_CALIBRES_ARMAMENTOS"

        Dim pesquisa As New frmPesquisaPadraoPraticagem(parametros,
                                                        0)

        ' frm_Nome is set to this form's name before the search dialog is shown.
        frm_Nome = Name
        Codigo_Pesquisado = 0
        pesquisa.ShowDialog()

        If Codigo_Pesquisado > 0 Then

            ' Setting Text does not raise Validating, so the description is refreshed explicitly.
            txtCalibre.Text = Codigo_Pesquisado
            PesquisaCalibre(Codigo_Pesquisado)

        End If

    End Sub

    Private Sub cmbControleArmamentos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbControleArmamentos.SelectedIndexChanged

        VisibilidadeCalibre()

    End Sub

    Private Sub VisibilidadeCalibre()

        ' The panel is visible only when the third item (index 2) is selected.
        PanelCalibre.Visible = cmbControleArmamentos.SelectedIndex = 2

        ' Clearing the error when hiding keeps an icon from staying beside a field the user can no
        ' longer see.
        If PanelCalibre.Visible = False Then

            Provider_Erro(frm_Principal.ErrorProvider,
                          txtCalibre,
                          String.Empty,
                          ErrorIconAlignment.MiddleLeft)

        End If

    End Sub

    Private Sub CalibresVinculadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CalibresVinculadosToolStripMenuItem.Click

        ' Reads CD_CONTROLE_ARMAMENTO from the saved TBL_MATERIAIS row for this material, not from
        ' the combo, so unsaved combo changes do not count here.
        Dim controleArmamento = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name,
                                                   Me.Name,
                                                   "CD_CONTROLE_ARMAMENTO",
                                                   "TBL_MATERIAIS",
                                                   $"CD_MATERIAL = {txt_Codigo.Text.ToInt}",
                                                   "",
                                                   "")

        ' The linked-calibers form opens only when the stored value is 1 or 2; any other value
        ' does nothing.
        If controleArmamento = 2 OrElse
           controleArmamento = 1 Then

            Centra_Detalhamento(New FrmMateriaisCalibresVinculados(txt_Codigo.Text, txt_Material.Text, txtCalibre.Text), 3)

        End If

    End Sub

    Private Sub btnDetalhamentoClassificacaoTributariaIbsCbs_Click(sender As Object, e As EventArgs) Handles btnDetalhamentoClassificacaoTributariaIbsCbs.Click

        ' Opens only when txt_Codigo converts to a number greater than 0.
        If txt_Codigo.Text.ToInt > 0 Then Centra_Detalhamento(New frm_Materiais_ClassificacaoTributaria_IBS_CBS(), 3)

    End Sub

#End Region

#Region "CADASTROS_DE_RETENCAO_PISCOFINS"

    Private Sub cmb_RetemPisCofins_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_RetemPisCofins.SelectedIndexChanged

        ' Index 0 hides the panel and resets both percentages to "0,00", so values typed earlier
        ' are not kept once the panel is hidden.
        If cmb_RetemPisCofins.SelectedIndex = 0 Then

            'MUDA A VISIBILIDADE DO PAINEL PARA INVISÍVEL
            pnlRetencaoPisCofins.Visible = False

            txtPercentualRetencaoPis.Text = "0,00"
            txtPercentualRetencaoCofins.Text = "0,00"

        Else

            pnlRetencaoPisCofins.Visible = True

        End If

    End Sub

    Private Sub txtPercentualRetencaoPis_Validating(sender As Object, e As CancelEventArgs) Handles txtPercentualRetencaoPis.Validating

        Try

            ' Formatting is skipped when the text equals txt_DescCampo; the other Validating
            ' handlers in this file follow the same pattern.
            If txtPercentualRetencaoPis.Text = txt_DescCampo Then Return

            Formata_Campos()

        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name,
                        Me.Name,
                        Nothing)

        End Try

    End Sub

    Private Sub txtPercentualRetencaoCofins_Validating(sender As Object, e As CancelEventArgs) Handles txtPercentualRetencaoCofins.Validating

        Try

            If txtPercentualRetencaoCofins.Text = txt_DescCampo Then Return

            Formata_Campos()

        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name,
                        Me.Name,
                        Nothing)

        End Try

    End Sub

    Private Sub txtPercentualRetencaoPis_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPercentualRetencaoPis.KeyPress

        ' NumerosD receives the key code plus ActiveControl.Text, which during this KeyPress is
        ' the text of this focused box before the new character is added.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar),
                                            ActiveControl.Text))

    End Sub

    Private Sub txtPercentualRetencaoCofins_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPercentualRetencaoCofins.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar),
                                            ActiveControl.Text))

    End Sub

#End Region

#Region "CADASTROS_DE_AGROTOXICOS"

    ''' <summary>
    ''' SelectionChangeCommitted fires only when the user commits a choice, unlike the
    ''' SelectedIndexChanged used for cmbControleArmamentos, so setting the index in code does not
    ''' run this handler.
    ''' </summary>
    Private Sub cmb_Agrotoxico_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmb_Agrotoxico.SelectionChangeCommitted

        VisibilidadeGeraReceituarioAgrotoxico()

    End Sub

#End Region

#Region "CADASTROS_TEXTIL"

    ''' <summary>
    ''' Same early return and Formata_Campos call as the retention percentage fields.
    ''' </summary>
    Private Sub txt_NrCorte_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrCorte.Validating

        Try

            If txt_NrCorte.Text = txt_DescCampo Then Return

            Formata_Campos()

        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name,
                        Me.Name,
                        Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Uses the same NumerosD filter as the percentage fields, passing the focused control's
    ''' current text.
    ''' </summary>
    Private Sub txt_NrCorte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrCorte.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar),
                                            ActiveControl.Text))

    End Sub

    ''' <summary>
    ''' The sales packaging number uses the same NumerosD key filter.
    ''' </summary>
    Private Sub txt_NrEmbalagem_Venda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrEmbalagem_Venda.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar),
                                            ActiveControl.Text))

    End Sub

    ''' <summary>
    ''' Skips formatting when the text equals txt_DescCampo, otherwise calls Formata_Campos.
    ''' </summary>
    Private Sub txt_NrEmbalagem_Venda_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrEmbalagem_Venda.Validating

        Try

            If txt_NrEmbalagem_Venda.Text = txt_DescCampo Then Return

            Formata_Campos()

        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name,
                        Me.Name,
                        Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Selective tax rate validation follows the same skip-or-format rule, and errors go to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub txt_PrAliquota_Imposto_Seletivo_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrAliquota_Imposto_Seletivo.Validating

        Try

            If txt_PrAliquota_Imposto_Seletivo.Text = txt_DescCampo Then Return

            Formata_Campos()

        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name,
                        Me.Name,
                        Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The rate box accepts keys through NumerosD, the same filter as the other decimal fields.
    ''' </summary>
    Private Sub txt_PrAliquota_Imposto_Seletivo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrAliquota_Imposto_Seletivo.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar),
                                            ActiveControl.Text))

    End Sub

#End Region

End Class
