' Part of the frm_Outras_Notas form with two routines: one reloads an invoice's totals into the
' form, the other fills in default commercial data for the entity typed in txt_Entidade.
' Carrega_Totais_NF runs one grouped query that joins the header in TBL_NOTAS_EMITIDAS with its
' items. It copies header totals into edit boxes and form-level variables, takes SENAR and FCP-ST
' as item sums, and gets the PIS/COFINS bases from two separate item queries.
' Get_Dados_Padrao_Cliente first applies values from SEL_CLIENTES, then lets the entity's default
' configuration override them, then applies the authorization lookups and the delivery address.
' Both routines send failures to Trata_Erros.
Imports System.ComponentModel
Imports System.Text
Imports ADODB
Imports Bibliotecas.Constantes.Menu.Cadastro
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresaria.DBO
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Outras_Notas
    Inherits Form

    ''' <summary>
    ''' Reads the note whose CD_NOTA is in lbl_Cod.Text. That text goes straight into the SQL, so it
    ''' must hold a numeric code. If no row comes back, reading the fields throws and the Catch
    ''' block handles it.
    ''' </summary>
    Private Sub Carrega_Totais_NF()
        Dim Sql As New StringBuilder

        Try
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' A State of 1 means the recordset is open. ADO will not open an already-open
            ' recordset with new SQL, so it is closed first.
            If TbNotaEmitida_Total.State = 1 Then TbNotaEmitida_Total.Close()

            ' ISNULL makes a missing item count show as 0 instead of NULL.
            Sql.AppendLine("SELECT ISNULL(TBL_NOTAS_EMITIDAS.NR_ITENS, 0) AS NR_ITENS, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_ICMS_TOTAL_NF, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_OUTRAS_ADICAO, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_PIS_TOTAL_NF, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_COFINS_TOTAL_NF, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_II_TOTAL_NF, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_DESCONTO_ITENS, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_PRE_EMPREGO, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_ROYALTIE, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_II, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_PRODUTOS, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_FUNRURAL, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_BASE_ICMS, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_BASE_ICMS_SUBST, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_ICMS, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_IPI, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_ICMS_SUBST, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_PIS, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_COFINS, ")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_TOTAL, ")
            ' The item columns are summed per note. The LEFT JOIN keeps the header row even for a
            ' note with no items, and ISNULL turns that empty sum into 0. For example, two items
            ' with VL_SENAR 1.50 and 2.00 give 3.50.
            Sql.AppendLine("       ISNULL(SUM(ITENS.VL_SENAR),0) AS VL_SENAR,")
            Sql.AppendLine("       ISNULL(SUM(ITENS.VL_FCP_ST),0) AS VL_FCP_ST,")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_BASE_CBS,")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_IBS_MUNICIPAL,")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_IBS_ESTADUAL,")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_CBS,")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_BASE_IMPOSTO_SELETIVO,")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_IMPOSTO_SELETIVO,")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_FUST,")
            Sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_FUNTTEL")
            Sql.AppendLine("  FROM TBL_NOTAS_EMITIDAS ")
            ' The join repeats the header once per item, so the GROUP BY below collapses those
            ' rows back into one: header values appear once and only the item columns are
            ' aggregated.
            Sql.AppendLine("LEFT JOIN TBL_NOTAS_EMITIDAS_ITENS ITENS")
            Sql.AppendLine("ON ITENS.CD_NOTA = TBL_NOTAS_EMITIDAS.CD_NOTA")
            Sql.AppendLine($"WHERE TBL_NOTAS_EMITIDAS.CD_NOTA = {lbl_Cod.Text}")
            ' Every non-aggregated column in the SELECT must also be listed here. Adding a header
            ' column above therefore means adding it to this GROUP BY too.
            Sql.AppendLine("GROUP BY TBL_NOTAS_EMITIDAS.NR_ITENS, TBL_NOTAS_EMITIDAS.VL_ICMS_TOTAL_NF, TBL_NOTAS_EMITIDAS.VL_OUTRAS_ADICAO, TBL_NOTAS_EMITIDAS.VL_PIS_TOTAL_NF, TBL_NOTAS_EMITIDAS.VL_COFINS_TOTAL_NF,")
            Sql.AppendLine("TBL_NOTAS_EMITIDAS.VL_II_TOTAL_NF, TBL_NOTAS_EMITIDAS.VL_DESCONTO_ITENS, TBL_NOTAS_EMITIDAS.VL_PRE_EMPREGO, TBL_NOTAS_EMITIDAS.VL_ROYALTIE, TBL_NOTAS_EMITIDAS.VL_II, ")
            Sql.AppendLine("TBL_NOTAS_EMITIDAS.VL_PRODUTOS, TBL_NOTAS_EMITIDAS.VL_FUNRURAL, TBL_NOTAS_EMITIDAS.VL_BASE_ICMS, TBL_NOTAS_EMITIDAS.VL_BASE_ICMS_SUBST, TBL_NOTAS_EMITIDAS.VL_ICMS,")
            Sql.AppendLine("TBL_NOTAS_EMITIDAS.VL_IPI, TBL_NOTAS_EMITIDAS.VL_ICMS_SUBST, TBL_NOTAS_EMITIDAS.VL_PIS, TBL_NOTAS_EMITIDAS.VL_COFINS, TBL_NOTAS_EMITIDAS.VL_SENAR, TBL_NOTAS_EMITIDAS.VL_TOTAL,")
            Sql.AppendLine("TBL_NOTAS_EMITIDAS.VL_BASE_CBS, TBL_NOTAS_EMITIDAS.VL_IBS_MUNICIPAL, TBL_NOTAS_EMITIDAS.VL_IBS_ESTADUAL, TBL_NOTAS_EMITIDAS.VL_CBS, TBL_NOTAS_EMITIDAS.VL_BASE_IMPOSTO_SELETIVO, TBL_NOTAS_EMITIDAS.VL_IMPOSTO_SELETIVO, ")
            Sql.AppendLine("TBL_NOTAS_EMITIDAS.VL_FUST, TBL_NOTAS_EMITIDAS.VL_FUNTTEL ")

            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbNotaEmitida_Total, Sql.ToString)

            ' Runs the query again before the fields are read.
            TbNotaEmitida_Total.Requery()

            ' Apart from NR_ITENS, the header columns are not wrapped in ISNULL, so a NULL here
            ' raises an exception that lands in the Catch block.
            ed_VlBase_ICMS.Text = TbNotaEmitida_Total!VL_BASE_ICMS.Value
            ed_VlBase_ICMS_Subst.Text = TbNotaEmitida_Total!VL_BASE_ICMS_SUBST.Value
            ed_VlICMS.Text = TbNotaEmitida_Total!Vl_ICMS.Value
            ed_VlICMS_Subst.Text = TbNotaEmitida_Total!Vl_ICMS_SUBST.Value
            ed_VlIPI.Text = TbNotaEmitida_Total!Vl_IPI.Value
            ed_VlTotalFUST.Text = TbNotaEmitida_Total!VL_FUST.Value
            ed_VlTotalFunttel.Text = TbNotaEmitida_Total!VL_FUNTTEL.Value
            ed_VlProdutos.Text = TbNotaEmitida_Total!VL_PRODUTOS.Value
            ed_VlTotalNF.Text = TbNotaEmitida_Total!VL_TOTAL.Value
            ed_NrItens.Text = TbNotaEmitida_Total!NR_ITENS.Value
            ed_VlFunrural.Text = TbNotaEmitida_Total!VL_FUNRURAL.Value
            ed_VlRoyaltie.Text = TbNotaEmitida_Total!VL_ROYALTIE.Value
            ' The displayed discount is the header's item discount plus the note-level discount
            ' typed in txt_VlDesconto, with 0 passed as the fallback. For example, 10.00 in
            ' VL_DESCONTO_ITENS plus 5.50 typed gives 15.5.
            ed_VlTotal_Descontos.Text = CStr(CDbl(TbNotaEmitida_Total!VL_DESCONTO_ITENS.Value) + ToDouble(txt_VlDesconto.Text, 0))
            ed_VlII.Text = TbNotaEmitida_Total!VL_II.Value

            ' The base counts only items that actually carry PIS. For example, items with base 100
            ' (PIS 1.65) and base 50 (PIS 0) give a base of 100. The COFINS base below follows the
            ' same rule. A 0 is passed as the default for the query.
            ed_ValorBasePIS.Text = CStr(retornarValorConsulta(Of Double)($"SELECT SUM(VL_BASE_PIS) FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = {lbl_Cod.Text} AND VL_PIS > 0", 0, False))
            ed_ValorPIS.Text = TbNotaEmitida_Total!VL_PIS.Value
            ed_ValorBaseCOFINS.Text = CStr(retornarValorConsulta(Of Double)($"SELECT SUM(VL_BASE_COFINS) FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = {lbl_Cod.Text} AND VL_COFINS > 0", 0, False))
            ed_ValorCOFINS.Text = TbNotaEmitida_Total!VL_COFINS.Value

            ' These values are not shown on screen. They are kept in form-level variables for
            ' other code in the form.
            Vl_Pre_Emprego = TbNotaEmitida_Total!VL_PRE_EMPREGO.Value
            Vl_ICMS_Total_NF = TbNotaEmitida_Total!VL_ICMS_TOTAL_NF.Value
            Vl_II_Total_NF = TbNotaEmitida_Total!VL_II_TOTAL_NF.Value
            Vl_Pis_Total_NF = TbNotaEmitida_Total!VL_PIS_TOTAL_NF.Value
            Vl_Cofins_Total_NF = TbNotaEmitida_Total!VL_COFINS_TOTAL_NF.Value
            Vl_Outras_Adicoes = TbNotaEmitida_Total!VL_OUTRAS_ADICAO.Value

            ' FCP-ST and SENAR come from the item sums, not from header columns.
            txtVlFcpSt.Text = TbNotaEmitida_Total!VL_FCP_ST.Value

            ed_txtValorSenar.Text = TbNotaEmitida_Total!VL_SENAR.Value
            ed_ValorBaseImpostoSeletivo.Text = TbNotaEmitida_Total!VL_BASE_IMPOSTO_SELETIVO.Value
            ed_ValorImpostoSeletivo.Text = TbNotaEmitida_Total!VL_IMPOSTO_SELETIVO.Value
            ed_ValorBaseIbsCbs.Text = TbNotaEmitida_Total!VL_BASE_CBS.Value
            ed_ValorIbsMunicipal.Text = TbNotaEmitida_Total!VL_IBS_MUNICIPAL.Value
            ed_ValorIbsEstadual.Text = TbNotaEmitida_Total!VL_IBS_ESTADUAL.Value
            ed_ValorCbs.Text = TbNotaEmitida_Total!VL_CBS.Value

            ' Formata_Campos runs only after every field has been filled, so it must stay after
            ' the assignments.
            Call Formata_Campos()

            Call Loading_Fim(False)

        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento:    {Reflection.MethodBase.GetCurrentMethod.Name}", Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills defaults for the entity code in txt_Entidade and exits silently when that text is not
    ''' numeric. Fields are written in layers: first the SEL_CLIENTES row, then the entity
    ''' configuration, then the authorization functions decide the final wallet and payment labels.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Cliente()
        Dim Db_Aux As Recordset, Tb_Auxiliar As Recordset
        Dim Sql As String, dtsRetorno As DataSet

        Dim cancelEventArgs As CancelEventArgs

        Try
            If Not IsNumeric(txt_Entidade.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            Application.DoEvents()

            Db_Aux = New Recordset
            With Db_Aux
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The entity code is concatenated into the SQL, which relies on the IsNumeric check
            ' above.
            Sql = "SELECT CD_FRETE, CD_CARTEIRA, DS_CARTEIRA, DS_OBS_NF, DS_OBS, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, " &
                  "CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO, DS_OBS, X_ATIVO FROM DBO.SEL_CLIENTES " &
                  "WHERE CD_ENTIDADE  = " & txt_Entidade.Text


            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Db_Aux, Sql)

            Sql = String.Empty
            ' When the client row is missing, this block is skipped, but the default
            ' configuration, authorization and address steps below still run.
            If Db_Aux.RecordCount > 0 Then
                If Not IsDBNull(Db_Aux!DS_OBS_NF.Value) Then
                    txt_OBS.Text = Db_Aux!DS_OBS_NF.Value
                End If
                ' The client's DS_OBS pops up as an information box each time defaults are loaded.
                If Not IsDBNull(Db_Aux!DS_OBS.Value) Then
                    MsgBox(Db_Aux!DS_OBS.Value, MsgBoxStyle.Information, My.Application.Info.Title)
                End If

                ' The wallet is copied only when X_Buscar_Carteira is set and
                ' Funcoes.ValidarCarteira returns a positive value. Calling Provider_Erro with an
                ' empty message clears any earlier error icon on the field.
                If X_Buscar_Carteira AndAlso
                    IsNumeric(Db_Aux!CD_CARTEIRA.Value) AndAlso
                    Funcoes.ValidarCarteira(CInt(Db_Aux!CD_CARTEIRA.Value)) > 0 Then

                    txt_Carteira.Text = Db_Aux!CD_CARTEIRA.Value
                    lbl_Carteira.Text = Db_Aux!DS_CARTEIRA.Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, String.Empty, ErrorIconAlignment.MiddleLeft)
                End If

                ' Same rule as the wallet, this time for payment form, gated by
                ' X_Buscar_Forma_Pagamento and ValidarFormaDePagamento.
                If X_Buscar_Forma_Pagamento AndAlso
                    IsNumeric(Db_Aux!CD_FORMA_PAGAMENTO.Value) AndAlso
                    Funcoes.ValidarFormaDePagamento(CInt(Db_Aux!CD_FORMA_PAGAMENTO.Value)) > 0 Then

                    txt_FrPagto.Text = Db_Aux!CD_FORMA_PAGAMENTO.Value
                    lbl_FrPagto.Text = Db_Aux!DS_FORMA_PAGAMENTO.Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, String.Empty, ErrorIconAlignment.MiddleLeft)
                End If

                ' A non-numeric transporter code clears the box, which also makes the name lookup
                ' below take the blank-label branch.
                If IsNumeric(Db_Aux!CD_TRANSPORTADOR.Value) Then
                    txt_Transportador.Text = Db_Aux!CD_TRANSPORTADOR.Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, String.Empty, ErrorIconAlignment.MiddleLeft)
                Else
                    txt_Transportador.Text = ""
                End If

                ' When the client has no freight code, freight defaults to 1.
                If IsNumeric(Db_Aux!CD_FRETE.Value) Then
                    txt_Frete.Text = Db_Aux!CD_FRETE.Value
                Else
                    txt_Frete.Text = CStr(1)
                End If

                ' CBool on X_ATIVO throws if the column is NULL.
                ClienteAtivo = CBool(Db_Aux!X_ATIVO.Value)

                txt_DescCampo = ""

                frm_Principal.st_Status.Text = "Definindo Tipo de Frete."

                ' The freight validator is called directly with a fresh CancelEventArgs, so a code
                ' set by code goes through the same handling as one typed by the user. Whatever
                ' the handler sets in Cancel is not read here.
                cancelEventArgs = New CancelEventArgs()

                Call txt_Frete_Validating(Me, cancelEventArgs)

                If IsNumeric(txt_Transportador.Text) Then
                    Tb_Auxiliar = New Recordset
                    With Tb_Auxiliar
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' The name is filled only when the entity is flagged X_TRANSPORTADOR = 1.
                    ' Otherwise EOF leaves the label blank.
                    Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & Db_Aux!CD_TRANSPORTADOR.Value & ") AND (X_TRANSPORTADOR = 1)"
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Tb_Auxiliar, Sql)

                    Sql = String.Empty
                    If Not Tb_Auxiliar.EOF AndAlso Not IsDBNull(Tb_Auxiliar!DS_ENTIDADE.Value) Then
                        lbl_Transportador.Text = Tb_Auxiliar!DS_ENTIDADE.Value
                    Else
                        lbl_Transportador.Text = ""
                    End If
                    ' The auxiliary recordset is closed and released so that the same variable can
                    ' be reused for the redespacho lookup.
                    Tb_Auxiliar.Close()
                    Tb_Auxiliar = Nothing
                Else
                    lbl_Transportador.Text = ""
                End If

                If IsNumeric(Db_Aux!CD_TRANSPORTADOR_REDESPACHO.Value) Then
                    txt_Transportador_Redespacho.Text = Db_Aux!CD_TRANSPORTADOR_REDESPACHO.Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, String.Empty, ErrorIconAlignment.MiddleLeft)
                Else
                    txt_Transportador_Redespacho.Text = ""
                End If

                If IsNumeric(txt_Transportador_Redespacho.Text) Then
                    Tb_Auxiliar = New Recordset
                    With Tb_Auxiliar
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' Same lookup as above, this time for the redespacho transporter code.
                    Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & Db_Aux!CD_TRANSPORTADOR_REDESPACHO.Value & ") AND (X_TRANSPORTADOR = 1)"
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Tb_Auxiliar, Sql)

                    Sql = String.Empty
                    If Not Tb_Auxiliar.EOF AndAlso Not IsDBNull(Tb_Auxiliar!DS_ENTIDADE.Value) Then
                        lbl_Transportador_Redespacho.Text = Tb_Auxiliar!DS_ENTIDADE.Value
                    Else
                        lbl_Transportador_Redespacho.Text = ""
                    End If
                    Tb_Auxiliar.Close()
                    Tb_Auxiliar = Nothing
                Else
                    lbl_Transportador_Redespacho.Text = ""
                End If

            End If
            ' Db_Aux is closed whether or not a client row was found.
            Db_Aux.Close()
            Db_Aux = Nothing

            dtsRetorno = New DataSet
            ' The entity configuration overrides the client values written above, field by field,
            ' whenever its code is numeric. For example, a client CD_FRETE of 1 with a configured
            ' CD_FRETE of 2 leaves 2 in txt_Frete. This step also sets lbl_Frete and the
            ' transporter label.
            dtsRetorno = Funcoes.Get_Configuracoes_Padrao_Entidade(txt_Entidade.Text)

            ' Guards against an empty result so that Rows(0) is only read when a row exists.
            If dtsRetorno.Tables.Count > 0 AndAlso dtsRetorno.Tables(0).Rows.Count > 0 Then
                If IsNumeric(dtsRetorno.Tables(0).Rows(0)("CD_CARTEIRA").ToString) Then
                    txt_Carteira.Text = dtsRetorno.Tables(0).Rows(0)("CD_CARTEIRA").ToString
                    lbl_Carteira.Text = dtsRetorno.Tables(0).Rows(0)("DS_CARTEIRA").ToString
                End If

                If IsNumeric(dtsRetorno.Tables(0).Rows(0)("CD_FORMA_PAGAMENTO").ToString) Then
                    txt_FrPagto.Text = dtsRetorno.Tables(0).Rows(0)("CD_FORMA_PAGAMENTO").ToString
                    lbl_FrPagto.Text = dtsRetorno.Tables(0).Rows(0)("DS_FORMA_PAGAMENTO").ToString
                End If

                If IsNumeric(dtsRetorno.Tables(0).Rows(0)("CD_FRETE").ToString) Then
                    txt_Frete.Text = dtsRetorno.Tables(0).Rows(0)("CD_FRETE").ToString
                    lbl_Frete.Text = dtsRetorno.Tables(0).Rows(0)("DS_FRETE").ToString
                End If

                If IsNumeric(dtsRetorno.Tables(0).Rows(0)("CD_TRANSPORTADOR").ToString) Then
                    txt_Transportador.Text = dtsRetorno.Tables(0).Rows(0)("CD_TRANSPORTADOR").ToString
                    lbl_Transportador.Text = dtsRetorno.Tables(0).Rows(0)("DS_TRANSPORTADOR").ToString
                End If
            End If
            dtsRetorno = Nothing

            ' Each authorization call receives the code box and the current label, and its result
            ' replaces the label. This runs after both layers of defaults, so it sees their final
            ' values.
            lbl_FrPagto.Text = Funcoes.Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Entidade.Text)
            lbl_Carteira.Text = Funcoes.Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Entidade.Text)

            ' Codigo_Pesquisado is read right after Get_Endereco_Entrega runs, so these steps must
            ' stay in this order.
            Call Get_Endereco_Entrega(txt_Entidade.Text, Me)

            lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.ObterDescricaoEnderecoEntrega(Codigo_Pesquisado, CInt(txt_Entidade.Text))
            txtEnderecoEntrega.Text = CStr(Codigo_Pesquisado)
        Catch ex As Exception
            ' Any failure above, including conversions of NULL database values, is reported
            ' through Trata_Erros with the routine name.
            Call Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod.Name}", Name, ex)
        End Try
    End Sub
End Class
