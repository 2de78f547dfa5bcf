' Loads, clears and checks a single item of the note open in frm_Outras_Notas. Localizar reads the
' item row by note code and item code and copies its columns into controls through the Campos_Item
' map, then refreshes the header and totals. Novo clears the screen for a new item, can save the
' current one first, and keeps the salesperson. The Validating handlers look up the descriptions
' for the salesperson and CFOP codes and cancel leaving the field when a code is not found. The
' helpers run one query per call through Busca_Valor_Parametros to check stock movement, the lot,
' taxes from the tax grid and subgroup sale rules.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Outras_Notas_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' As colunas de TBL_NOTAS_EMITIDAS_ITENS que Gravar grava a partir de um campo da tela, com o
    ''' campo que as mostra.
    ''' </summary>
    Private Function Campos_Item() As Dictionary(Of String, Control)
        ' Each key must be a column name of TBL_NOTAS_EMITIDAS_ITENS as it stands, because
        ' Localizar reads TbItem.Fields(key). A name the recordset lacks raises an ADO error,
        ' which lands in Localizar's Catch. Labels are included, so loading also writes to them.
        Return New Dictionary(Of String, Control) From {
            {"CD_ID", lbl_ID}, {"CD_NOTA", ed_Nota}, {"CD_ITEM", ed_Item}, {"CD_MATERIAL", txt_Produto}, {"DS_MATERIAL", lbl_Produto},
            {"DS_UNIDADE", lbl_Unidade}, {"CD_CME", txt_CME}, {"DS_CME", lbl_CME}, {"CD_VENDEDOR", txt_Vendedor},
            {"CD_ALMOXARIFADO", txt_Almoxarifado}, {"CD_ALMOFARIDAO_DESTINO", txt_Almoxarifado_Destino}, {"CD_LOTE", txt_Lote},
            {"CD_FINALIDADE_SAIDA", txt_Finalidade_Saida}, {"CD_OBRA", txt_Obra}, {"CD_TABELA_CONTABIL", txt_TabelaContabil},
            {"CD_TECNICO", txt_Tecnico}, {"CD_TIPO_ACESSO", txt_Tipo_Acesso}, {"CD_UNIDADE_CONVERSAO", txt_Unidade_Conversao},
            {"DS_INFO_ADICIONAL_NFE", txt_OBS}, {"DS_MOTIVO_VL_UNITARIO", txt_Motivo_VlUnitario}, {"NR_PROTOCOLO_ISP", txt_Protocolo_ISP},
            {"NR_QUANTIDADE", txt_NrQuantidade}, {"NR_QUANTIDADE_CONVERTIDA", lbl_NrQuantidade_Convertida}, {"NR_QUANTIDADE_REAL", txtQuantidadeReal},
            {"VL_UNITARIO", txt_VlUnitario}, {"VL_UNITARIO_CONVERTIDO", lbl_VlUnitario_Convertido}, {"VL_TOTAL", ed_VlTotal},
            {"PR_DESCONTO", txt_PrDesconto}, {"VL_DESCONTO_ITEM", txt_VlDesconto}, {"PR_REDUCAO", txt_PrReducao}, {"PR_REDUCAO_ST", txt_PrReducaoST},
            {"AL_ICMS", txt_Aliquota_ICMS}, {"AL_ICMS_SUBST", txt_AliquotaICMS_ST}, {"AL_MARGEM_SUBST", txt_PrMargem_ST}, {"AL_IPI", txt_AliquotaIPI},
            {"AL_FUNRURAL", txt_AliquotaFunrural}, {"AL_SENAR", txtAliquotaSenar}, {"AL_ICMS_ST_RETIDO", txtAliquotaICMSStRetido},
            {"VL_BASE_ICMS_SUBST_RETIDO", txtValorBaseICMSSubstRetido}, {"VL_ICMS_SUBST_RETIDO", txtValorICMSSubstRetido},
            {"VL_ADUANEIRO", txt_VlAduaneiro}, {"VL_IOF", txt_IOF}, {"VL_CUSTO_COMPLEMENTAR", txtVlCustoComplementar},
            {"VL_CUSTO_UNITARIO_PRE_CALCULO", lbl_VlCusto_Unitario_PreCalculo}, {"VL_AJUSTE_IBS", txtValorAjusteIBS}, {"VL_AJUSTE_CBS", txtValorAjusteCBS},
            {"VL_TRANSFERENCIA_IBS", txtValorTransferenciaIBS}, {"VL_TRANSFERENCIA_CBS", txtValorTransferenciaCBS},
            {"VL_ESTORNO_IBS", txtEstornoIbs}, {"VL_ESTORNO_CBS", txtEstornoCbs}}
    End Function

    ''' <summary>
    ''' Carrega o item de código Codigo_Pesquisado da nota aberta em frm_Outras_Notas. Sem item,
    ''' só o cabeçalho e os totais são atualizados.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Zero means no search is pending, so nothing is queried or cleared.
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Called before any value is written, as in Novo, so the values loaded below are
            ' applied after it.
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' Lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)

            ' The note code comes from frm_Outras_Notas.lbl_Cod. A non-numeric label makes CLng
            ' throw, which goes to the Catch.
            Dim TbItem As ADODB.Recordset = Executar_Consulta("SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = ? AND CD_ITEM = ?",
                                                              CLng(frm_Outras_Notas.lbl_Cod.Text), CLng(Codigo_Pesquisado))
            ' Cleared as soon as the query returns, whether or not a row came back.
            Codigo_Pesquisado = 0

            ' With no row, the buttons go to state 4 and the header and totals are still
            ' refreshed, so the screen matches the note even without the item.
            If Not TbItem.RecordCount > 0 Then
                TbItem.Close()
                Controla_Botoes(4)
                Carrega_Dados_Cabecalho()
                Carrega_Totais_Itens()
                Loading_Fim(False)
                Exit Sub
            End If

            ' Only a numeric material code updates X_Unidade_Inteira; otherwise it keeps its
            ' previous value.
            If IsNumeric(TbItem.Fields("CD_MATERIAL").Value) Then
                X_Unidade_Inteira = Get_Unidade_Inteira(TbItem.Fields("CD_MATERIAL").Value)
            End If

            ' Null columns are skipped, so those controls keep whatever they held before. CStr
            ' uses the current culture, and Formata_Campos later reformats the text.
            For Each Campo In Campos_Item()
                Dim Valor As Object = TbItem.Fields(Campo.Key).Value
                If Valor IsNot Nothing AndAlso Not IsDBNull(Valor) Then Campo.Value.Text = CStr(Valor)
            Next

            ' The stored number is used directly as the combo index, e.g. 1 selects the second
            ' entry. A value outside the item range makes SelectedIndex throw, which goes to the
            ' Catch.
            If IsNumeric(TbItem.Fields("X_INDICADOR_DOACAO").Value) Then
                cmbIndicadorDoacao.SelectedIndex = CInt(TbItem.Fields("X_INDICADOR_DOACAO").Value)
            End If

            ' Closed before the further lookups below, which open their own queries.
            TbItem.Close()

            ' The name comes from a plain TBL_ENTIDADES lookup, not the branch-filtered query in
            ' txt_Vendedor_Validating. A loaded item therefore shows its salesperson even if
            ' validation would reject that code now.
            If IsNumeric(txt_Vendedor.Text) Then
                lbl_Vendedor.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & CLng(txt_Vendedor.Text), "", "")
            End If

            Formata_Campos()

            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()

            ' Stores the text of the focused control as it stands after loading.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            Controla_Botoes(4)

            Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' The loading overlay is closed on error too. The status bar keeps its "Aguarde..."
            ' text.
            Loading_Fim(False)
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Limpa a tela para um novo item. Comando 0 (tecla/botão Novo) oferece salvar o item em
    ''' edição; o vendedor do item anterior continua no novo.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Only command 0 runs these checks: it stops when Novo is disabled, and offers to save
            ' when Editar is disabled. Any other command value skips straight to clearing.
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            ' Clears Codigo_Item_Pesquisado, which is a separate variable from the
            ' Codigo_Pesquisado that Localizar uses.
            Codigo_Item_Pesquisado = 0

            ' Captured before Type_Cast and Formata_Campos so the value can be put back
            ' afterwards.
            Dim Cd_Vendedor As String = txt_Vendedor.Text

            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)

            ' Restoring the code and re-running validation refills lbl_Vendedor. If the code is no
            ' longer valid the error icon appears, but the Cancel set on this new args object is
            ' ignored, so Novo carries on.
            If IsNumeric(Cd_Vendedor) Then
                txt_Vendedor.Text = Cd_Vendedor
                txt_Vendedor_Validating(Me, New CancelEventArgs())
            End If

            Carrega_Dados_Cabecalho()

            txt_DescCampo = ""
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>O vendedor do item: um vendedor (X_VENDEDOR) com acesso à filial.</summary>
    Private Sub txt_Vendedor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            ' A blank code is accepted: the name and error icon are cleared and focus may leave.
            If Trim(txt_Vendedor.Text) = "" Then
                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            Dim Nome As Object = Nothing
            ' Non-numeric text leaves Nome as Nothing, which takes the "not found" path.
            If IsNumeric(txt_Vendedor.Text) Then
                ' Only rows with X_VENDEDOR = 1 qualify. DS_FILIAIS_ACESSO is read as a semicolon
                ' list, where null means all branches. For branch 3 the four tests match "3",
                ' "1;3;5", "3;7" and "2;3", but not "13;4".
                Nome = Busca_Valor_Parametros("SELECT DS_ENTIDADE FROM DBO.SEL_VENDEDORES_PESQUISA_SIMPLIFICADA WHERE CD_ENTIDADE = ? AND X_VENDEDOR = 1 AND " &
                                              "(DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = ? OR DS_FILIAIS_ACESSO LIKE ? OR DS_FILIAIS_ACESSO LIKE ? OR DS_FILIAIS_ACESSO LIKE ?)",
                                              CLng(txt_Vendedor.Text), CStr(Codigo_Filial), "%;" & Codigo_Filial & ";%", Codigo_Filial & ";%", "%;" & Codigo_Filial)
            End If

            ' Cancelling keeps focus in the field until a valid code or a blank is entered.
            If Nome Is Nothing Then
                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                lbl_Vendedor.Text = CStr(Nome)
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>A CFOP (CME) do item, obrigatória.</summary>
    Private Sub txt_CME_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME.Validating
        Try
            ' A blank or non-numeric value shows the required-field error but does not cancel, so
            ' focus can still leave.
            If Not IsNumeric(txt_CME.Text) Then
                lbl_CME.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código do CFOP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = ?", CLng(txt_CME.Text))
            ' A numeric code that is not in TBL_CME cancels and keeps focus here.
            If Descricao Is Nothing Then
                lbl_CME.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                lbl_CME.Text = CStr(Descricao)
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A CFOP movimenta estoque (TBL_CME.X_ESTOQUE). Sem CFOP numérica não movimenta.
    ''' </summary>
    Private Function ValidaMovimentacaoEstoque(ByVal codigoCme As Object) As Boolean
        ' Non-numeric input returns False without querying.
        If Not IsNumeric(codigoCme) Then Return False
        Dim Estoque As Object = Busca_Valor_Parametros("SELECT X_ESTOQUE FROM DBO.TBL_CME WHERE CD_CME = ?", CLng(codigoCme))
        ' A CFOP that is not found means no stock movement. Otherwise the column value goes
        ' through CBool, so a bit or nonzero number gives True.
        Return Estoque IsNot Nothing AndAlso CBool(Estoque)
    End Function

    ''' <summary>A nota aberta em frm_Outras_Notas é de saída.</summary>
    Private Function VerificarNotaSaida() As Boolean
        ' Compares the exact label text, so any other text, including different casing, counts as
        ' not outgoing.
        Return frm_Outras_Notas.lbl_Operacao.Text = "SAÍDA"
    End Function

    ''' <summary>
    ''' Confere o lote do item (saldo e validade pelo serviço de lotes); os itens gravados pela
    ''' própria distribuição de lotes passam sem nova conferência.
    ''' </summary>
    Private Function ValidarLote(ByVal gravacaoAutomaticaLote As Boolean) As Boolean
        ' Passes without checking when the lots were written automatically, when the lot field is
        ' disabled, or when it is blank.
        If gravacaoAutomaticaLote OrElse Not txt_Lote.Enabled OrElse Trim(txt_Lote.Text) = "" Then Return True

        Dim msg As String = String.Empty
        ' CInt on the note and CFOP text throws on non-numeric input, and this function has no
        ' handler for it. On failure, msg is shown both as the error icon and in a message box,
        ' and the item is rejected.
        If Not _loteServico.VerificarLote(CInt(frm_Outras_Notas.txt_Codigo.Text), txt_Produto.Text, txt_Lote.Text, msg, CInt(txt_CME.Text)) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, msg, ErrorIconAlignment.MiddleLeft)
            MsgBox(msg, MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        End If
        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
        Return True
    End Function

    ''' <summary>
    ''' Habilita o lote para produto com controle de lote e sugere o lote com saldo em aberto da
    ''' entidade; sem controle, desabilita e limpa a marca de erro.
    ''' </summary>
    Private Sub DefinirCodigoLoteValidacaoProduto(ByVal sender As Object)
        ' Lot lookups use the code returned by VerificarCodigoBarras, not the raw typed text.
        Dim CodigoProduto As Integer = VerificarCodigoBarras(txt_Produto.Text)
        If _loteServico.UsaControleLote(CodigoProduto) Then
            txt_Lote.Enabled = True
            btn_Lote.Enabled = True
            ' Val turns a non-numeric entity into 0. The suggestion only fills an empty lot field,
            ' so a lot the user typed is kept.
            Dim qtdLoteAberto As Integer = _loteServico.ObterIndicacaoCodigoLote(CodigoProduto, CInt(Val(ed_Entidade.Text)), Nothing, False)
            If Trim(txt_Lote.Text) = "" AndAlso qtdLoteAberto > 0 Then txt_Lote.Text = CStr(qtdLoteAberto)
        Else
            ' Disabling the field also makes ValidarLote skip its check. Any text already in the
            ' field stays.
            txt_Lote.Enabled = False
            btn_Lote.Enabled = False
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' Impostos do produto pela grade tributária da entidade (primeira linha): CFOP de saída (a
    ''' menos que já escolhida), redução, margem e alíquotas de ICMS/ST, PIS e COFINS, e a
    ''' observação da grade no item. Sem grade, a redução e a alíquota de ICMS do cadastro.
    ''' </summary>
    Private Sub Get_Impostos(ByVal X_Buscou_CME As Boolean)
        Try
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            ' Reset first, so a grid without positive PIS/COFINS rates leaves them at "0" instead
            ' of the previous product's rates.
            AliquotaPIS = "0"
            AliquotaCOFINS = "0"

            ' The flag passed is the inverse of VerificarNotaSaida, so it is True for any note
            ' that is not outgoing.
            Dim Ds_Grade_Tributaria As DataSet = Get_Grade_Tributaria(Me, "", ed_Entidade.Text, txt_Produto.Text, Ds_UF_Entidade, Not VerificarNotaSaida(), 0, 0)

            If Ds_Grade_Tributaria.Tables.Count > 0 AndAlso Ds_Grade_Tributaria.Tables(0).Rows.Count > 0 Then
                Dim Ds_OBS_Grade As String
                With Ds_Grade_Tributaria.Tables(0).Rows(0)
                    ' When X_Buscou_CME is True, the CFOP the user already chose is kept.
                    If Not X_Buscou_CME AndAlso IsNumeric(.Item("CD_CME_SAIDA").ToString) Then
                        txt_CME.Text = .Item("CD_CME_SAIDA").ToString
                        lbl_CME.Text = .Item("DS_CME_SAIDA").ToString
                    End If

                    ' The grid's reduction is used only when positive. Otherwise Validar_Reducao
                    ' works from the current field value.
                    If Val(.Item("NR_PERCENTUAL_RED_ICMS").ToString) > 0 Then
                        txt_PrReducao.Text = .Item("NR_PERCENTUAL_RED_ICMS").ToString
                    Else
                        txt_PrReducao.Text = Validar_Reducao(Me, txt_Produto.Text, txt_PrReducao.Text)
                    End If

                    ' These three fields are always overwritten by the grid, even with empty
                    ' values.
                    txt_PrMargem_ST.Text = .Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                    txt_Aliquota_ICMS.Text = .Item("AL_ICMS").ToString
                    txt_AliquotaICMS_ST.Text = .Item("AL_ICMS_SUBST").ToString

                    ' Only positive rates replace the "0" set above.
                    If Val(.Item("AL_PIS").ToString) > 0 Then AliquotaPIS = .Item("AL_PIS").ToString
                    If Val(.Item("AL_COFINS").ToString) > 0 Then AliquotaCOFINS = .Item("AL_COFINS").ToString

                    Ds_OBS_Grade = Trim(.Item("DS_OBSERVACOES").ToString)
                End With

                ' The grid note is appended only once. For example, OBS "A" with grid note "B"
                ' becomes "A, B", and calling again leaves it unchanged.
                If Ds_OBS_Grade <> "" AndAlso Not txt_OBS.Text.Contains(Ds_OBS_Grade) Then
                    txt_OBS.Text = If(Trim(txt_OBS.Text) = "", Ds_OBS_Grade, txt_OBS.Text & ", " & Ds_OBS_Grade)
                End If
            Else
                ' Without a grid row, the reduction and ICMS rate come from the product's own data
                ' instead.
                txt_PrReducao.Text = Validar_Reducao(Me, txt_Produto.Text, txt_PrReducao.Text)
                Call Get_Aliquota_ICMS()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Regra de venda do subgrupo: com a CFOP marcada (X_REGRA_VENDA_SUBGRUPO), o produto não
    ''' pode ir na mesma nota que um item de subgrupo com regra contra o dele (em qualquer ordem).
    ''' </summary>
    Private Function Verifica_Regra_Venda(ByVal Cod_Material As Integer, ByVal Cod_CME As Integer) As Boolean
        Try
            ' With no items in the grid there is nothing to conflict with, so the product is
            ' allowed.
            If dgv_Detalhamento.RowCount = 0 Then Return True

            st_Status.Text = "Aguarde... Verificando se Natureza usa Regra de Venda."
            Application.DoEvents()

            Dim Regra As Object = Busca_Valor_Parametros("SELECT X_REGRA_VENDA_SUBGRUPO FROM DBO.TBL_CME WHERE CD_CME = ?", CLng(Cod_CME))
            ' A CFOP that is missing or has the flag off allows the product.
            If Regra Is Nothing OrElse Not CBool(Regra) Then Return True

            Dim CD_Subgrupo As Object = Busca_Valor_Parametros("SELECT CD_SUBGRUPO FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = ?", CLng(Cod_Material))
            If CD_Subgrupo Is Nothing Then Return True

            ' Runs one query per grid row. Rows with a non-numeric material, such as an empty new
            ' row, are skipped.
            For Each Linha As DataGridViewRow In dgv_Detalhamento.Rows
                If Not IsNumeric(Linha.Cells("CD_MATERIAL").Value) Then Continue For
                Dim CD_Subgrupo_Item As Object = Busca_Valor_Parametros("SELECT CD_SUBGRUPO FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = ?", CLng(Linha.Cells("CD_MATERIAL").Value))
                If CD_Subgrupo_Item Is Nothing Then Continue For

                ' Both directions are checked. For current subgroup 5 and row subgroup 8, a rule
                ' stored as (5,8) or as (8,5) blocks the product.
                If Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO.TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA WHERE (CD_SUBGRUPO_ITEM = ? AND CD_SUBGRUPO = ?) OR (CD_SUBGRUPO_ITEM = ? AND CD_SUBGRUPO = ?)",
                                          CLng(CD_Subgrupo), CLng(CD_Subgrupo_Item), CLng(CD_Subgrupo_Item), CLng(CD_Subgrupo)) > 0 Then
                    MsgBox("O Material Atual não pode ser Vendido/Transportado de Acordo com a Regra de Venda do SubGrupo do Material.", MsgBoxStyle.Critical, My.Application.Info.Title)
                    Return False
                End If
            Next

            ' Only this success path resets the status. The early returns leave "Aguarde..."
            ' showing.
            st_Status.Text = "Pronto."
            Return True
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name(), Name, Nothing)
        End Try
        ' Reached only after an exception, so an error also blocks the product.
        Return False
    End Function

End Class
