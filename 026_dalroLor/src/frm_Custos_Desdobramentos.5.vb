' Looks up and edits one cost-breakdown entry on this form. The helper functions read a document's
' total from the sales-invoice, purchase-invoice or purchase-order views, or the summed production
' consumption cost, and find the next item number for a launch. Localizar loads the record whose
' CD_ID is in Codigo_Pesquisado into the shared recordset TbDesdobramento, copies its fields into
' the controls, then refreshes the header, grid, totals, buttons and formatting. Novo clears the
' form for a new entry, may first offer to save the current one, and pre-fills branch, vehicle and
' site from values already held by the form.
Imports System.Text

Partial Public Class frm_Custos_Desdobramentos
    Inherits System.Windows.Forms.Form

    Private Function ObterValorTotalNotaFiscalVenda(codigoLancamento As String) As Decimal
        ' The launch code is passed through Funcoes.ToLong with 0L before it is formatted into the
        ' query, so the converted number is what reaches the SQL text; the two entry and order
        ' lookups below follow the same pattern.
        Return Funcoes.retornarValorConsulta(Of Decimal)(String.Format("SELECT VL_TOTAL FROM SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {0}", Funcoes.ToLong(codigoLancamento, 0L)), 0D, False)
    End Function

    Private Function ObterValorTotalNotaFiscalEntrada(codigoLancamento As String) As Decimal
        Return Funcoes.retornarValorConsulta(Of Decimal)(String.Format("SELECT VL_TOTAL FROM SEL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = {0}", Funcoes.ToLong(codigoLancamento, 0L)), 0D, False)
    End Function

    Private Function ObterValorTotalOrdemCompra(codigoOrdemCompra As String) As Decimal
        Return Funcoes.retornarValorConsulta(Of Decimal)(String.Format("SELECT VL_TOTAL FROM SEL_COMPRAS_ORDEM_COMPRA WHERE CD_ORDEM_COMPRA = {0}", Funcoes.ToLong(codigoOrdemCompra, 0L)), 0D, False)
    End Function

    Private Function EhDesdobramentoCapaOrdemProducao() As Boolean
        ' Both sides are upper-cased, so the caller name matches in any letter case; AndAlso stops
        ' on Nothing, giving False.
        Return Me.frm_Chamou_Custo IsNot Nothing AndAlso Me.frm_Chamou_Custo.ToUpper() = "frm_Ordem_Producao".ToUpper()
    End Function

    Private Function ObterValorTotalCustoApontadoOrdemProducao(codigoLancamento As String) As Decimal
        ' ISNULL around SUM makes the query return 0 instead of NULL when the entry has no
        ' consumption rows.
        Return Funcoes.retornarValorConsulta(Of Decimal)(String.Format("SELECT ISNULL(SUM(VL_CUSTO_TOTAL_QUANTIDADE_APONTADA), 0) FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = {0}", Funcoes.ToLong(codigoLancamento, 0L)), 0D, False)
    End Function

    Private Function ObterProximoCodigoItemDesdobramento(codigoLancamento As String) As Long
        ' Item numbers are scoped to one launch and one origin, with the form's Tag written into
        ' the filter as the origin code.
        Return Funcoes.Busca_MaxItem("CD_ITEM", "DBO.TBL_CUSTOS_DESDOBRADOS", String.Format("CD_LANCAMENTO = {0} AND CD_ORIGEM = {1}", Funcoes.ToLong(codigoLancamento, 0L), Me.Tag))
    End Function

    Private Sub Localizar()
        Try
            ' Codigo_Pesquisado of 0 means no record was chosen, so nothing is loaded.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Type_Cast(Me)

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)

            Dim Sql As New StringBuilder

            With TbDesdobramento
                ' With ADODB, a State of 1 means the recordset is open, and it must be closed
                ' before Open can run again.
                If .State = 1 Then .Close()

                Sql.Append(String.Format("SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE (CD_ID = {0} ) ",
                                         Codigo_Pesquisado))

                .Open(Sql.ToString, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' Clearing the searched code means each later lookup needs a fresh code set first.
                Codigo_Pesquisado = 0
                Call Sql.Clear()

                ' When no row matches, only the buttons change, and the controls keep what
                ' Type_Cast left.
                If TbDesdobramento.RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Exit Sub
                End If

                If IsNumeric(TbDesdobramento.Fields("CD_ID").Value) Then _
                    lbl_ID.Text = TbDesdobramento.Fields("CD_ID").Value

                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value

                If IsNumeric(.Fields("CD_CENTRO_CUSTO").Value) Then txt_Centro_Custo.Text = .Fields("CD_CENTRO_CUSTO").Value

                If IsNumeric(.Fields("CD_CONTA_GERENCIAL").Value) Then txt_Conta_Gerencial.Text = .Fields("CD_CONTA_GERENCIAL").Value

                If IsNumeric(.Fields("CD_VEICULO").Value) Then txt_Veiculo.Text = .Fields("CD_VEICULO").Value

                ' The percentage is recomputed from VL_CUSTO against whatever ed_VlTotal holds
                ' now, not read from NR_PERCENTUAL: a cost of 250 over a total of 1000 shows 25.
                If IsNumeric(.Fields("NR_PERCENTUAL").Value) Then txt_NrPercentual.Text = (.Fields("VL_CUSTO").Value / ToDecimal(ed_VlTotal.Text, 0D)) * 100D

                If IsNumeric(.Fields("VL_CUSTO").Value) Then txt_VlCusto.Text = .Fields("VL_CUSTO").Value

                If IsNumeric(.Fields("CD_OBRA").Value) Then Me.txt_Obra.Text = .Fields("CD_OBRA").Value
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then Me.txt_Colaborador.Text = .Fields("CD_ENTIDADE").Value

                ' Competence is shown as month and year only, e.g. 03/2024.
                If Not IsDBNull(.Fields("DT_COMPETENCIA").Value) Then txt_DtCompetencia.Text = Format(CDate(.Fields("DT_COMPETENCIA").Value), "MM/yyyy")

                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                If IsDate(.Fields("DT_LANCAMENTO").Value) Then txt_DtLancamento.Text = CDate(.Fields("DT_LANCAMENTO").Value).ToShortDateString()
                If IsDate(.Fields("DT_PAGAMENTO").Value) Then txt_DtPagamento.Text = .Fields("DT_PAGAMENTO").Value

                Me.txt_Filial.Text = .Fields("CD_FILIAL").Value.ToString()

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_CENTRO_CUSTO").Value) Then Me.lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                If Not IsDBNull(.Fields("DS_CONTA_GERENCIAL").Value) Then Me.lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
                If Not IsDBNull(.Fields("DS_VEICULO").Value) Then Me.lbl_Veiculo.Text = .Fields("DS_VEICULO").Value
                If Not IsDBNull(.Fields("DS_OBRA").Value) Then Me.lbl_Obra.Text = .Fields("DS_OBRA").Value
                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then Me.lbl_Colaborador.Text = .Fields("DS_ENTIDADE").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then Me.lbl_Filial.Text = .Fields("DS_FILIAL").Value

                ' X_OPERACAO is used directly as the combo index, so stored values must follow the
                ' order of the combo items.
                Me.cmb_Operacao.SelectedIndex = Convert.ToInt32(.Fields("X_OPERACAO").Value)

            End With

            ' These refreshes run only after every field is filled, so they see the loaded
            ' record's values.
            Call Carrega_Dados_Cabecalho()
            Call Pesquisa()
            Call Carrega_Totais_Itens()
            Call Controla_Botoes(4)
            Call Formata_Campos()

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The error text is sent with the failing method's name and the form name.
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Novo(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            ' Comando 0 is the path that prompts: it stops when Novo is disabled, and offers to
            ' save when Editar is disabled.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' Comando 2 closes the recordset so the new entry does not keep the previous
                ' record open.
                If TbDesdobramento.State = 1 Then TbDesdobramento.Close()
            End If

            Type_Cast(Me)
            Call Controla_Botoes(1)

            ' A blank CodigoFilial takes Codigo_Filial, and the result is stored back, so later
            ' calls reuse it.
            CodigoFilial = If(String.IsNullOrWhiteSpace(CodigoFilial), Codigo_Filial, CodigoFilial)
            txt_Filial.Text = CodigoFilial

            If Not String.IsNullOrWhiteSpace(CodigoFilial) Then
                ' The branch description is fetched only when a branch code exists, with Nothing
                ' passed as the fallback value.
                lbl_Filial.Text = Funcoes.retornarValorConsulta(Of String)(String.Format(
                    "SELECT DS_FILIAL FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {0}", Funcoes.ToLong(CodigoFilial, 0L)), Nothing, False)
            End If

            ' Vehicle and site are pre-filled only when the held code is numeric and its
            ' description is not blank.
            If IsNumeric(Cod_Veiculo) Then txt_Veiculo.Text = Cod_Veiculo
            If Trim(Desc_Veiculo) <> "" Then lbl_Veiculo.Text = Desc_Veiculo

            If IsNumeric(Cod_Obra) Then txt_Obra.Text = Cod_Obra
            If Trim(Desc_Obra) <> "" Then lbl_Obra.Text = Desc_Obra

            Call Formata_Campos()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try

    End Sub

End Class
