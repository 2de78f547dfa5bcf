' Handles the state, tax-grid and pricing controls of a sale-simulation form. The origin-state,
' destination-state and tax-grid boxes each check a numeric code against a database table when
' validating, show the matching description in a label and report problems through the main form's
' ErrorProvider. A destination state, whether validated or picked through its lookup button, feeds
' Get_Impostos, which fills the ICMS, ST, PIS and COFINS rate boxes from the tax grid or the
' loaded product, and then from the company's tax regime. btn_Executar_Click writes the suggested
' price either to the material row or, when price-table codes are typed, to each listed table
' through InserirAtualizarTabelaPreco. Lookup buttons set the shared frm_Nome to a suffix naming
' the target field before opening a search form.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial

Partial Public Class frm_Simulador_Venda
    Inherits System.Windows.Forms.Form

    Private Sub txt_UF_Validating(sender As Object, e As CancelEventArgs) Handles txt_UF.Validating
        Dim sSql$

        Try

            ' An empty code shows the required-field error but does not cancel validation, so
            ' focus can still leave the box; the label is cleared so no stale state name remains.
            If txt_UF.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Código do Estado é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_UF.Text = ""
                Exit Sub
            End If

            ' When the box holds the txt_DescCampo value, the handler returns without a lookup,
            ' leaving the label and error icon as they were.
            If txt_UF.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text is not reported as an error; the Else branch clears the label and
            ' any error icon instead.
            If IsNumeric(txt_UF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                ' DoEvents lets the status text repaint before the blocking query runs.
                Application.DoEvents()

                Dim Rst_Rod As New ADODB.Recordset
                With Rst_Rod
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count rather than
                    ' -1, which the zero test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    sSql = "SELECT DS_ESTADO " & _
                           "FROM   DBO.TBL_ENDERECO_ESTADOS " & _
                           "WHERE  CD_ESTADO = " & txt_UF.Text
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Rod, sSql$)
                    sSql = vbNullString

                    ' With no matching row, Validating is cancelled, so focus stays in the box
                    ' until a valid code is entered or the box is emptied.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_UF.Text = .Fields.Item("DS_ESTADO").Value
                        ' Passing an empty message removes any earlier error icon from the box.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst_Rod = Nothing
                End With
            Else
                lbl_UF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_UF_Click(sender As Object, e As EventArgs) Handles btn_UF.Click
        Try
            ' The "_Estados_Origem" suffix separates this request from the destination lookup,
            ' which uses "_Estados_Destino" with the same search form.
            frm_Nome = Me.Name & "_Estados_Origem"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados",
                                 False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_UF_Destino_GotFocus(sender As Object, e As EventArgs) Handles txt_UF_Destino.GotFocus
        Call ComFocus(Me, txt_UF_Destino, "Código do Estado/UF de Destino.", 1)
    End Sub

    Private Sub txt_UF_Destino_LostFocus(sender As Object, e As EventArgs) Handles txt_UF_Destino.LostFocus
        Call SemFocus(Me, txt_UF_Destino, 1)
    End Sub

    Private Sub txt_UF_Destino_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_UF_Destino.KeyDown
        Try
            ' The key held in Cd_Campo_Pesq opens the same lookup as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_UF_Destino_Click(sender, e)
                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_UF_Destino_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UF_Destino.KeyPress
        ' Each typed character is replaced by the character whose code Funcoes.Numeros returns for
        ' it.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_UF_Destino_Validating(sender As Object, e As CancelEventArgs) Handles txt_UF_Destino.Validating
        Dim sSql$

        Try

            ' Same empty-code rule as the origin box: the error is shown but validation is not
            ' cancelled.
            If txt_UF_Destino.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF_Destino, "Código do Estado é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_UF_Destino.Text = ""
                Exit Sub
            End If

            If txt_UF_Destino.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text clears the label and error without running Get_Impostos, so the tax
            ' boxes keep their last values.
            If IsNumeric(txt_UF_Destino.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado de Destino."
                Application.DoEvents()

                Dim Rst_Rod As New ADODB.Recordset
                With Rst_Rod
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' DS_UF is also read here because Get_Impostos takes the state's letters from
                    ' the end of the label.
                    sSql = "SELECT DS_ESTADO, DS_UF " & _
                           "FROM   DBO.TBL_ENDERECO_ESTADOS " & _
                           "WHERE  CD_ESTADO = " & txt_UF_Destino.Text
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Rod, sSql$)
                    sSql = vbNullString

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF_Destino, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label becomes "name-UF". For example, "Minas Gerais" and "MG" give
                        ' "Minas Gerais-MG", and Right(label, 2) in Get_Impostos then yields "MG",
                        ' provided DS_UF holds a two-letter code.
                        lbl_UF_Destino.Text = .Fields.Item("DS_ESTADO").Value & "-" & .Fields.Item("DS_UF").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF_Destino, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        ' Taxes are refreshed only after a successful lookup, using whatever
                        ' product code is currently typed.
                        Call Get_Impostos(txt_Produto.Text)
                    End If
                    .Close()
                    Rst_Rod = Nothing
                End With
            Else
                lbl_UF_Destino.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF_Destino, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_UF_Destino_Click(sender As Object, e As EventArgs) Handles btn_UF_Destino.Click
        Try
            frm_Nome = Me.Name & "_Estados_Destino"
            ' The search form uses three columns, unlike the tax-grid lookup, which uses
            ' frm_PesqPadrao.
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados",
                                 False, False)

            ' Get_Impostos runs after Centra_Pesquisa returns and reads the destination box and
            ' label as they stand at that moment.
            Call Get_Impostos(txt_Produto.Text)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Get_Impostos(ByVal Cod_Produto As String)
        Try
            ' Without a numeric product code nothing is changed, including PIS and COFINS.
            If Not IsNumeric(Cod_Produto) Then Exit Sub
            If IsNumeric(txt_UF_Destino.Text) Then
                ' The grid is searched by product and by the last two characters of the
                ' destination label, so it depends on that label having been filled by the
                ' destination Validating handler.
                Dim Ds_Rod As DataSet = Get_Grade_Tributaria(Me, "", 0, Cod_Produto, Microsoft.VisualBasic.Right(lbl_UF_Destino.Text, 2), False, 0, 0)
                If Ds_Rod.Tables.Count > 0 Then
                    ' An empty result leaves every tax box unchanged on this branch.
                    If Ds_Rod.Tables(0).Rows.Count > 0 Then
                        txt_CME_Saidas_FUF.Text = Ds_Rod.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString
                        lbl_CME_Saidas_FUF.Text = Ds_Rod.Tables(0).Rows(0).Item("DS_CME_SAIDA").ToString
                        txt_PrIcms.Text = Ds_Rod.Tables(0).Rows(0).Item("AL_ICMS").ToString
                        ' A positive reduction from the grid is used as it is. A null value or 0
                        ' falls to Funcoes.Validar_Reducao, which receives the current box text.
                        If Not IsDBNull(Ds_Rod.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS")) AndAlso Ds_Rod.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString > 0 Then
                            txt_PrReducao.Text = Ds_Rod.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString
                        Else
                            txt_PrReducao.Text = Funcoes.Validar_Reducao(Me, Cod_Produto, txt_PrReducao.Text)
                        End If
                        txt_PrIcmsST.Text = Ds_Rod.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString
                        txt_PrMargem_ST.Text = Ds_Rod.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                        txt_PrReducaoST.Text = Ds_Rod.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMSST").ToString
                    End If
                End If
            Else
                ' Without a numeric destination, the loaded product's in-state rates are used.
                ' This branch also sets IPI, which the grid branch does not.
                If _produto IsNot Nothing Then
                    txt_PrIcms.Text = _produto.AliquotaIcmsDentroUf
                    txt_PrReducao.Text = _produto.NumeroPercentualRedIcms
                    txt_PrMargem_ST.Text = _produto.NumeroMargemSituacaoTributaria
                    txt_PrReducaoST.Text = _produto.PorcentagemReducaoSt
                    txt_PrIPI.Text = _produto.AliquotaIpi
                Else
                    ' A missing product only flags the product box; the PIS/COFINS lookup below
                    ' still runs.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Produto não encontrado.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tributação Empresa."
            Application.DoEvents()

            ' The company's tax record is loaded by the current company code, independent of
            ' product and destination.
            Dim _exEmpresa = DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of Entities.Impostos.Imposto)($"CD_EMPRESA = {Variaveis.Codigo_Empresa}")

            If _exEmpresa IsNot Nothing Then
                ' Regime codes other than 1 or 2 leave the PIS and COFINS boxes as they were.
                Select Case _exEmpresa.CodigoTributacao
                    Case 1 ' Lucro Real
                        txt_PrPis.Text = _exEmpresa.PercentualPisLucroReal
                        txt_PrCofins.Text = _exEmpresa.PercentualCofinsLucroReal

                    Case 2 ' Lucro Presumido
                        txt_PrPis.Text = _exEmpresa.PercentualPisPresumido.ToString
                        txt_PrCofins.Text = _exEmpresa.PercentualCofinsPresumido.ToString

                End Select
            End If

            ' Formatting is applied once, after all boxes have been filled.
            Call Formata_Campos(True)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grade_Tributaria_GotFocus(sender As Object, e As EventArgs) Handles txt_Grade_Tributaria.GotFocus
        Call ComFocus(Me, txt_Grade_Tributaria, "Código da Grade Tributária.", 0)
    End Sub

    Private Sub txt_Grade_Tributaria_LostFocus(sender As Object, e As EventArgs) Handles txt_Grade_Tributaria.LostFocus
        Call SemFocus(Me, txt_Grade_Tributaria, 1)
    End Sub

    Private Sub txt_Grade_Tributaria_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Grade_Tributaria.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Grade_Tributaria_Click(sender, e)
                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grade_Tributaria_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grade_Tributaria.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Grade_Tributaria_Validating(sender As Object, e As CancelEventArgs) Handles txt_Grade_Tributaria.Validating
        Dim sSql$

        Try

            ' Same txt_DescCampo skip as the state boxes.
            If txt_Grade_Tributaria.Text = txt_DescCampo Then Exit Sub

            ' Unlike the state boxes, an empty code is not required here: it fails IsNumeric and
            ' only clears the label and error.
            If IsNumeric(txt_Grade_Tributaria.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grade Tributária."
                Application.DoEvents()

                Dim Rst_Rod As New ADODB.Recordset
                With Rst_Rod
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    sSql = "SELECT DS_GRADE " & _
                           "FROM   DBO.TBL_GRADE_TRIBUTARIA " & _
                           "WHERE  CD_GRADE = " & txt_Grade_Tributaria.Text
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Rod, sSql$)
                    sSql = vbNullString

                    ' A missing grade cancels validation and keeps focus in the box.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Grade_Tributaria.Text = .Fields.Item("DS_GRADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst_Rod = Nothing
                End With
            Else
                lbl_Grade_Tributaria.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grade_Tributaria_Click(sender As Object, e As EventArgs) Handles btn_Grade_Tributaria.Click
        Try
            ' The "_Grade_Tributaria" suffix marks this lookup; it uses the single-description
            ' search form rather than the three-column one.
            frm_Nome = Me.Name & "_Grade_Tributaria"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Grade_Tributaria",
                                 False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Try

            ' Fields are formatted before their values are read by CDbl below.
            Call Formata_Campos(True)

            ' Without a numeric product code the button does nothing and shows no message.
            If IsNumeric(txt_Produto.Text) Then

                ' A zero or negative price stops the update. Non-numeric text makes CDbl throw,
                ' which the Catch reports through Trata_Erros.
                If CDbl(txt_PrPreco_Sugerido.Text) <= CDbl(0) Then
                    MsgBox("Valor do Preço Sugerido Inválido!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' DefaultButton2 makes No the default, so pressing Enter does not confirm the
                ' update.
                If MsgBox("Confirma Atualizar Valor de Venda do Produto?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                ' The history entry is written before either update path runs.
                Call Grava_Historico_Alteracao_Valor_Venda_Material(txt_Produto.Text, txt_PrPreco_Sugerido.Text, "0", "")

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor de Venda do Produto."
                ' With no price-table codes, the material row itself is updated. Otherwise, only
                ' the listed price tables receive the price and VL_VENDA is not touched.
                If String.IsNullOrEmpty(txtTabelaPreco.Text) Then
                    Application.DoEvents()

                    ' CDbl followed by string conversion follows the current culture, so "12,50"
                    ' becomes 12.5, is rendered as "12,5", and Replace turns it into the SQL
                    ' literal 12.5.
                    CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET VL_VENDA = " & Replace(CDbl(txt_PrPreco_Sugerido.Text), ",", ".") & " WHERE CD_MATERIAL = " & txt_Produto.Text)

                    ' The minimum price is written only when it is positive; 0 leaves the stored
                    ' minimum unchanged.
                    If CDbl(txt_PrPreco_Minimo_Sugerido.Text) > CDbl(0) Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor Mínimo de Venda do Produto."
                        Application.DoEvents()

                        CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET VL_MINIMO_VENDA = " & Replace(CDbl(txt_PrPreco_Minimo_Sugerido.Text), ",", ".") & " WHERE CD_MATERIAL = " & txt_Produto.Text)
                    End If

                    ' The MD5 is recorded after both updates, filtered to this material's row.
                    GravarMD5($"CD_MATERIAL = {txt_Produto.Text}", "TBL_MATERIAIS", "")
                Else
                    InserirAtualizarTabelaPreco()
                End If

                ' The success message is shown for both the material path and the price-table
                ' path.
                MsgBox("Valor de Venda Atualizado Com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub InserirAtualizarTabelaPreco()
        ' Codes are separated by ";". For example, "3; 7;x;" splits into "3", " 7", "x" and "".
        ' The pieces "x" and "" fail TryParse and are skipped, while 3 and 7 are processed.
        Dim _codigosTabelaPreco() As String = Me.txtTabelaPreco.Text.Split(";")

        For Each _codigoTabelaPreco As String In _codigosTabelaPreco
            Dim _numeroTabelaPreco As Long
            ' Only the parsed number goes into the Busca_MaxItem filter; the raw, untrimmed piece
            ' is what is passed to ObterTabelaPrecoItem and stored in CodigoTabelaPreco.
            If Not Long.TryParse(_codigoTabelaPreco.Trim(), _numeroTabelaPreco) Then Continue For

            Dim _tabelaPrecoItem = _tabelaPrecoServico.ObterTabelaPrecoItem(_codigoTabelaPreco, Me.txt_Produto.Text)

            ' The average cost for the current branch is fetched again on each pass through the
            ' loop, once per table code.
            Dim _valorCusto As Decimal = Funcoes.Busca_CustoMedio(Me.txt_Produto.Text, Variaveis.Codigo_Filial)

            ' For an existing item, only the unit price and cost are replaced; its other values
            ' are kept.
            If _tabelaPrecoItem IsNot Nothing Then
                _tabelaPrecoItem.ValorUnitario = CDec(Me.txt_PrPreco_Sugerido.Text)
                _tabelaPrecoItem.ValorCusto = _valorCusto

                _tabelaPrecoServico.AtualizarTabelaPrecoItem(_tabelaPrecoItem)
            Else
                _tabelaPrecoItem = New Mivorio.Empresarial.Entities.Estoque.TabelaPreco.TabelaPrecoItem

                _tabelaPrecoItem.CodigoTabelaPreco = _codigoTabelaPreco
                ' The new item's code comes from Busca_MaxItem over the items of this table only.
                _tabelaPrecoItem.CodigoItem = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_TABELA_PRECOS_ITENS", $"CD_TABELA_PRECO = {_numeroTabelaPreco}")
                _tabelaPrecoItem.CodigoUsuario = Variaveis.Codigo_Usuario
                _tabelaPrecoItem.CodigoUsuarioAtualizou = Variaveis.Codigo_Usuario
                _tabelaPrecoItem.CodigoMaterial = Me.txt_Produto.Text
                _tabelaPrecoItem.DescricaoMaterial = Me.lbl_Produto.Text
                ' The unit description comes from the form field _descricaoUnidadeMedida, which is
                ' not set in this method.
                _tabelaPrecoItem.DescricaoUnidadeMedida = _descricaoUnidadeMedida
                _tabelaPrecoItem.DataCadastro = Now
                _tabelaPrecoItem.DataAtualizacao = Now
                _tabelaPrecoItem.ValorUnitario = CDec(Me.txt_PrPreco_Sugerido.Text)
                _tabelaPrecoItem.ValorCusto = _valorCusto
                ' Margin, commission, base, minimum and estimated-profit values start at zero for
                ' a newly inserted item.
                _tabelaPrecoItem.ValorMargem = 0
                _tabelaPrecoItem.PercentualComissao = 0
                _tabelaPrecoItem.ValorBaseTabela = 0
                _tabelaPrecoItem.ValorMinimo = 0
                _tabelaPrecoItem.PercentualLucroEstimado = 0
                _tabelaPrecoItem.PercentualLucroMinimoEstimado = 0
                _tabelaPrecoServico.InserirTabelaPrecoItem(_tabelaPrecoItem)
            End If
        Next


    End Sub


End Class
