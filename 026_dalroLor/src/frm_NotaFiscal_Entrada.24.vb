' Computes suggested sale prices (markup) for the items of a purchase-invoice entry and passes
' them to a reprocessing screen. Gera_Markup loads the branch's markup configuration once. For
' each item it then picks a cost base, gathers tax rates and profit percentages, and either
' evaluates a configured formula in SQL or applies a divisor formula. Each result is packed into a
' ';'-separated text record, and the records go to the batch or the single reprocessing form,
' after which ReprocessarMarkup runs when ListaMarkup has entries. Errors cancel the open
' transaction and are reported through Trata_Erros.
Imports linq2db
Imports ADODB
Imports System.Math
Imports Microsoft.VisualBasic.Logging
Imports Microsoft.Win32
Imports Mivorio.Drawing.Controls
Imports System.Reflection
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.MivorioDFe
Imports Mivorio.Empresarial.Entities.Shared
Imports nMivorio.Empresarial.Integracoes.Dfe
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entities.Shared.Enumeracoes
Imports Mivorio.Empresarial.TalsaRo.Notas_Fiscais.Contribuinte.Entrada
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.BD.Consultas
Imports FastReport.Design
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Negocios
Imports FastReport.Table
Imports Mivorio.Empresarial.Entities.GNRE
Imports Mivorio.Drawing
Imports Mivorio.Empresarial.BD
Imports nMivorio.Framework.Empresarial.UI.Extensions.FastReport
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entities.Shared.Extensions.Integer

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region "Combinar Notas Pedido de Compra e Código BD"
    ''' <summary>
    ''' Only the key fields of each listaGeraMarkup item are read; the item row itself is fetched
    ''' again from the context further down. autorizaMarkupEmLote decides whether every computed
    ''' record or only the first reaches the reprocessing form.
    ''' </summary>
    Private Sub Gera_Markup(ByVal listaGeraMarkup As IList(Of NotaCompraItens), ByVal Numero_Documento As String, ByVal Entidade As String, autorizaMarkupEmLote As Boolean)
        Try
            ' DoEvents lets the status bar repaint before the loop's queries start.
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Markup"
            Application.DoEvents()

            Dim listaEntradaCalculoMarkup = New List(Of String)

            ' The configuration is keyed by company and branch (the Filial field) and is read once
            ' for all items.
            Dim ConfiguracoesMarkup = _notaCompraRepositorio.ObterEntidade(Of Mivorio.Empresarial.Entities.Empresa.ConfiguracoesMarkup)($"CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {CLng(txt_Filial.Text)}")

            For Each item In listaGeraMarkup
                Dim parInternoCodigoEntrada = item.CodigoEntrada
                Dim parInternoCodigoItem = item.Codigo
                Dim parInternoCodigoMaterial = item.CodigoMaterial
                Dim parInternoCodigoCme = item.CodigoCme

                'Se Material estiver marcado Não Calcula Markup, não Recalcula
                If _contextoIoc.BuscarTodosRegistros(Of NaturezaMaterial)(Function(x) x.Codigo = parInternoCodigoCme).FirstOrDefault().CalcularPrecoVendaMarkup = False Then
                    Continue For
                End If

                ' This check runs only after an item passes the filter above, so a list whose
                ' items are all skipped never shows this message.
                If ConfiguracoesMarkup Is Nothing Then
                    MsgBox("A Filial Atual não possui Configuração para Calculo do Markup." & vbCrLf & "Entre no Menu Abaixo para Configurar:" & vbCrLf & "[Gerenciador Empresa / Configuração Markup].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                Dim Regra_Markup = If(ConfiguracoesMarkup.RegraMarkup, "")
                Dim Regra_Markup_Minimo = If(ConfiguracoesMarkup.RegraMarkupMinimo, "")

                ' The supplier's UF is read from the Fornecedor field and handed to
                ' Get_Regra_Markup_UF together with both rule texts, so the rules used below are
                ' whatever they hold after that call.
                Dim estado As String = _repositorio.BuscarPorQuery(Of String)($"SELECT DS_UF FROM SEL_ENTIDADES WHERE CD_ENTIDADE={CLng(txt_Fornecedor.Text)}")
                Get_Regra_Markup_UF(ConfiguracoesMarkup.Codigo, estado, Regra_Markup_Minimo, Regra_Markup)

                Dim VL_CUSTO_FINAL_MEDIO As Double = 0
                Dim Descricao_Item = ""

                Dim ItemNota As NotaCompraItens = _contextoIoc.BuscarTodosRegistros(Of NotaCompraItens)(Function(x) x.CodigoEntrada = parInternoCodigoEntrada AndAlso x.Codigo = parInternoCodigoItem).FirstOrDefault()

                ' Kardex cost row for this entry and material with CodigoOrigem 1; the
                ' null-conditional below yields 0 when no such row exists.
                Dim Valor_Custo_Medio = _contextoIoc.BuscarTodosRegistros(Of MaterialKardexCusto)(Function(x) x.CodigoLancamento = parInternoCodigoEntrada AndAlso
                                                                                                           x.CodigoMaterial = parInternoCodigoMaterial AndAlso
                                                                                                           x.CodigoOrigem = 1).FirstOrDefault()

                ' Picks the cost base. Case Else falls back to the operation cost, the same as
                ' Base_Operacao_Item. A zero average cost only warns and the calculation continues
                ' with 0.
                Select Case ConfiguracoesMarkup.FormaCalculo
                    Case Mivorio.Empresarial.Entities.Empresa.Enum.FormaCalculoMarkup.Base_Operacao_Item
                        VL_CUSTO_FINAL_MEDIO = ItemNota.ValorCustoOperacao
                    Case Mivorio.Empresarial.Entities.Empresa.Enum.FormaCalculoMarkup.Custo_Medio_Atual_Entrada
                        VL_CUSTO_FINAL_MEDIO = If(Valor_Custo_Medio?.ValorCustoMedio, 0)

                        If VL_CUSTO_FINAL_MEDIO <= 0 Then
                            Dim msgAviso As String = $"ATENÇÃO!!!{vbCrLf}{vbCrLf}Valor do Custo para Cálculo do Markup Igual a 0 [Zero]!"

                            MsgBox(msgAviso, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        End If
                    Case Mivorio.Empresarial.Entities.Empresa.Enum.FormaCalculoMarkup.Valor_Unitario_Item
                        VL_CUSTO_FINAL_MEDIO = ItemNota.ValorUnitario
                    Case Else
                        VL_CUSTO_FINAL_MEDIO = ItemNota.ValorCustoOperacao
                End Select

                Dim listaMaterial = _repositorio.BuscarTodosPorQuery(Of Object)($"SELECT CD_MATERIAL, VL_UNITARIO, DS_MATERIAL, AL_PIS, AL_COFINS, ISNULL(DS_UNIDADE, 'UN') AS DS_UNIDADE, NR_INDICE FROM SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE (CD_ENTRADA = {parInternoCodigoEntrada}) AND (CD_ITEM = {parInternoCodigoItem})")
                Dim Cd_Material As String = ""
                Dim Ds_UnidadeMaterial As String = ""
                Dim Nr_Indice As Integer = 0
                Dim Vl_Unitario_Anterior As Decimal = 0
                Dim Al_Ipi As Decimal = Nothing
                Dim Al_Complementar As Decimal = Nothing

                If listaMaterial.Count > 0 Then
                    ' ';' and '&' are stripped from the description because it is embedded later
                    ' in the ';'-separated record, where a stray ';' would add a field.
                    Cd_Material = RemoverCaracteresEspeciais(listaMaterial(0).DS_MATERIAL, {";"c, "&"c})
                    Ds_UnidadeMaterial = listaMaterial(0).DS_UNIDADE
                    ' PIS and COFINS rates count only when UtilizaPisCofins is set; otherwise both
                    ' are 0 and drop out of the divisor formula.
                    Al_Ipi = If(ConfiguracoesMarkup.UtilizaPisCofins, listaMaterial(0).AL_PIS, 0)
                    Al_Complementar = If(ConfiguracoesMarkup.UtilizaPisCofins, listaMaterial(0).AL_COFINS, 0)
                    Nr_Indice = listaMaterial(0).NR_INDICE

                    ' Previous unit price comes from the newest other entry (highest CD_ENTRADA)
                    ' of the same material with CD_STATUS 2, or 0 when there is none.
                    Vl_Unitario_Anterior = If(_repositorio.BuscarPorQuery(Of Decimal?)($"SELECT TOP 1 VL_UNITARIO FROM SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE (CD_ENTRADA <> {parInternoCodigoEntrada}) AND (CD_MATERIAL = {listaMaterial(0).CD_MATERIAL}) AND (CD_STATUS = 2) ORDER BY CD_ENTRADA DESC"), 0)
                End If

                Dim Material As Mivorio.Empresarial.BD.Tabelas.Material = _contextoIoc.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Material)(Function(x) x.Codigo = parInternoCodigoMaterial).FirstOrDefault()
                ' ICMS counts only when UtilizaIcms is set and the material is found.
                Dim Al_Icms As Decimal = If(ConfiguracoesMarkup.UtilizaIcms, If(Material?.AliquotaIcmsDentroUf, 0), 0)

                If Al_Icms > 0 Then
                    If If(Material?.PercentualReducaoIcms, 0) > 0 Then
                        ' The reduction is a percentage of the rate. For example, 18 with a 33.33
                        ' reduction gives 18 - 6.0 = 12.
                        Al_Icms = Al_Icms - (Al_Icms * (Material.PercentualReducaoIcms / 100))
                    End If
                End If

                Dim Lucro_Venda As Decimal = 0
                Dim LucroMinimoEstimado As Decimal = 0

                ' Profit percentages are resolved in three levels: the material's own value if
                ' above 0, then the subgroup's from SEL_MATERIAIS, then the configuration's.
                If Material?.LucroEstimado > 0 Then
                    Lucro_Venda = Material.LucroEstimado
                    LucroMinimoEstimado = Material.LucroMinimoEstimado
                Else
                    Dim queryValoresLucroDoMaterial = _repositorio.BuscarTodosPorQuery(Of Object)($"SELECT NR_LUCRO_ESTIMADO_SUBGRUPO, NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = {parInternoCodigoMaterial})")

                    If queryValoresLucroDoMaterial(0)?.NR_LUCRO_ESTIMADO_SUBGRUPO > 0 Then
                        Lucro_Venda = queryValoresLucroDoMaterial(0).NR_LUCRO_ESTIMADO_SUBGRUPO
                        LucroMinimoEstimado = queryValoresLucroDoMaterial(0).NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO
                    Else
                        Lucro_Venda = If(ConfiguracoesMarkup?.LucroEstimado, 0)
                        LucroMinimoEstimado = If(ConfiguracoesMarkup?.LucroMinimoEstimado, 0)
                    End If
                End If

                Dim Vl_Venda = If(Material?.ValorVenda, 0)

                Dim Perc_Despesas_Fixas = If(ConfiguracoesMarkup?.PercentualDespesasFixas, 0)

                Dim Vl_Markup = 0.0
                Dim Vl_Markup_Minimo = 0.0
                Dim Rst_Exe = New RecordsetClass
                Rst_Exe.ActiveConnection = ConexaoBd.CnBanco
                Rst_Exe.CursorLocation = CursorLocationEnum.adUseClient

                ' A non-blank rule is evaluated by SQL Server as an expression; a blank rule uses
                ' the divisor formula in the Else branch.
                If Trim(Regra_Markup) <> "" Then
                    Dim Vl_Custo_Medio_Kardex = If(_contextoIoc.BuscarTodosRegistros(Of MaterialKardexCusto)(Function(x) x.CodigoLancamento = parInternoCodigoEntrada AndAlso
                                                                                                                   x.CodigoMaterial = parInternoCodigoMaterial AndAlso
                                                                                                                   x.CodigoOrigem = 1).OrderByDescending(Function(x) x.CodigoContador).FirstOrDefault()?.ValorCustoMedio, 0)

                    'Valor de Custo de Estoque
                    Regra_Markup = Replace(Replace(Regra_Markup, Chr(64) & "VL_CUSTO_MEDIO_KARDEX", Vl_Custo_Medio_Kardex), ",", ".")

                    'Valor de Custo do Produto
                    Regra_Markup = Replace(Replace(Regra_Markup, Chr(64) & "VL_CUSTO_FINAL_MEDIO", Vl_Custo_Medio_Kardex), ",", ".")

                    'Valor de Custo medio
                    Regra_Markup = Replace(Replace(Regra_Markup, Chr(64) & "VL_CUSTO_MEDIO", VL_CUSTO_FINAL_MEDIO), ",", ".")

                    If Trim(Regra_Markup_Minimo) <> "" Then
                        Regra_Markup_Minimo = Replace(Replace(Regra_Markup_Minimo, Chr(64) & "VL_CUSTO_MEDIO_KARDEX", Vl_Custo_Medio_Kardex), ",", ".")

                        Regra_Markup_Minimo = Replace(Replace(Regra_Markup_Minimo, Chr(64) & "VL_CUSTO_MEDIO", VL_CUSTO_FINAL_MEDIO), ",", ".")
                    Else
                        ' With no minimum rule, "0" keeps the SELECT valid and sends the minimum
                        ' to the profit-based fallback below.
                        Regra_Markup_Minimo = "0"
                    End If

                    ' Once '@' is removed, any placeholder not substituted above becomes a bare
                    ' identifier resolved against the columns of
                    ' SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_MARKUP, such as VL_VENDA.
                    Dim listaRegraMarkup = _repositorio.BuscarTodosPorQuery(Of Object)($"SELECT {Replace(Regra_Markup, "@", "")} AS VL_REGRA, {Replace(Regra_Markup_Minimo, "@", "")} AS VL_REGRA_MINIMO , VL_MINIMO_VENDA, VL_VENDA FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_MARKUP WHERE (CD_ENTRADA = {parInternoCodigoEntrada}) AND (CD_ITEM = {parInternoCodigoItem})")

                    If listaRegraMarkup.Count > 0 Then
                        Vl_Markup = listaRegraMarkup(0).VL_REGRA

                        If CDbl(listaRegraMarkup(0).VL_REGRA_MINIMO) > 0 Then
                            Vl_Markup_Minimo = listaRegraMarkup(0).VL_REGRA_MINIMO
                        Else
                            'APLICA MARGEM DE LUCRO SOBRE O PREÇO DE VENDA, CALCULANDO MARKUP MINIMO
                            If LucroMinimoEstimado > 0 Then
                                ' Minimum as a share of the markup. For example, a markup of 50
                                ' with LucroMinimoEstimado 10 gives 5.
                                Vl_Markup_Minimo = Vl_Markup * (LucroMinimoEstimado / 100.0)
                            End If
                        End If
                    Else
                        'CONSIDERA APENAS FORMULA DO MARKUP, DEIXANDO O MARKUP MINIMO EM ZERO
                        Vl_Markup = 0
                        Vl_Markup_Minimo = 0
                    End If

                    ' Both values are rounded with the configured ArredondamentoMarkup, whichever
                    ' way they were obtained.
                    Vl_Markup = Arredonda_Valor(Vl_Markup, ConfiguracoesMarkup.ArredondamentoMarkup)
                    Vl_Markup_Minimo = Arredonda_Valor(Vl_Markup_Minimo, ConfiguracoesMarkup.ArredondamentoMarkup)

                    Dim Descricao_Markup = ""

                    Descricao_Markup = Descricao_Markup & "Produto:                     " & vbTab & vbTab & vbTab & parInternoCodigoMaterial & "-" & Cd_Material & vbCr
                    Descricao_Markup = Descricao_Markup & "Valor de Venda Produto       " & vbTab & vbTab & vbTab & Format(Vl_Venda, "STANDARD") & vbCr
                    Descricao_Markup = Descricao_Markup & "Valor de Cálculo Markup      " & vbTab & vbTab & vbTab & Format(Vl_Markup, "STANDARD") & vbCr

                    Descricao_Item = Descricao_Markup
                Else
                    ' Cost divided by the fraction left after taxes, fixed costs and profit. For
                    ' example, a cost of 100 with ICMS 18, PIS+COFINS 9.25, fixed costs 10 and
                    ' profit 20 gives a sum of 57.25, so 100 / 0.4275 ≈ 233.92 before rounding. A
                    ' sum of 100 or more leaves a zero or negative divisor.
                    Vl_Markup = Arredonda_Valor((VL_CUSTO_FINAL_MEDIO / ((100 - (Al_Icms + Al_Ipi + Al_Complementar + Perc_Despesas_Fixas + Lucro_Venda)) / 100)), ConfiguracoesMarkup.ArredondamentoMarkup)
                    ' Same formula with the minimum profit in place of the estimated profit, so it
                    ' yields a lower price whenever LucroMinimoEstimado is below Lucro_Venda.
                    Vl_Markup_Minimo = Arredonda_Valor((VL_CUSTO_FINAL_MEDIO / ((100 - (Al_Icms + Al_Ipi + Al_Complementar + Perc_Despesas_Fixas + LucroMinimoEstimado)) / 100)), ConfiguracoesMarkup.ArredondamentoMarkup)

                    Dim Descricao_Markup = ""

                    Descricao_Markup = Descricao_Markup & "Produto:                     " & vbTab & vbTab & vbTab & parInternoCodigoMaterial & "-" & Cd_Material & vbCr
                    Descricao_Markup = Descricao_Markup & "Aliquota ICMS Produto Venda  " & vbTab & vbTab & vbTab & Format(Al_Icms, "STANDARD") & vbCr
                    Descricao_Markup = Descricao_Markup & "Aliquota PIS / Cofins        " & vbTab & vbTab & vbTab & Format(Al_Ipi + Al_Complementar, "STANDARD") & vbCr
                    Descricao_Markup = Descricao_Markup & "Valor de Venda Produto       " & vbTab & vbTab & vbTab & Format(Vl_Venda, "STANDARD") & vbCr
                    Descricao_Markup = Descricao_Markup & "Valor Custo Médio            " & vbTab & vbTab & vbTab & Format(VL_CUSTO_FINAL_MEDIO, "STANDARD") & vbCr
                    Descricao_Markup = Descricao_Markup & "% Despesas Fixas             " & vbTab & vbTab & vbTab & Format(Perc_Despesas_Fixas, "STANDARD") & vbCr
                    Descricao_Markup = Descricao_Markup & "% Lucro Estimado             " & vbTab & vbTab & vbTab & Format(Lucro_Venda, "STANDARD") & vbCr
                    Descricao_Markup = Descricao_Markup & "Valor de Cálculo Markup      " & vbTab & vbTab & vbTab & Format(Vl_Markup, "STANDARD") & vbCr
                    Descricao_Markup = Descricao_Markup & "Valor de Cálculo Mínimo      " & vbTab & vbTab & vbTab & Format(Vl_Markup_Minimo, "STANDARD") & vbCr

                    Descricao_Item = Descricao_Markup
                End If

                ' An 18-field ';'-separated record, with fields in a fixed order starting with
                ' sale value, markup and minimum. Entidade is cut to its first 100 characters.
                ' Regra_Markup goes in already substituted, or blank when no rule exists.
                Variaveis.txt_DescCampo = $"{Vl_Venda};{Vl_Markup};{Vl_Markup_Minimo};{Vl_Unitario_Anterior};{Lucro_Venda};{Perc_Despesas_Fixas};{VL_CUSTO_FINAL_MEDIO};{Al_Icms};{CDbl(Al_Ipi + Al_Complementar)};{Numero_Documento};{Mid(Entidade, 1, 100)};{parInternoCodigoMaterial} - {Cd_Material};{Ds_UnidadeMaterial};{Regra_Markup};{Nr_Indice};{If(ItemNota?.ValorCustoOperacao, 0)};{parInternoCodigoEntrada};{parInternoCodigoItem}"

                listaEntradaCalculoMarkup.Add(Variaveis.txt_DescCampo)

                Loading_Fim(False)
            Next

            ' With every item skipped there is nothing to show or reprocess.
            If listaEntradaCalculoMarkup.Count = 0 Then Exit Sub

            Variaveis.frm_Nome = Me.Name

            ' In batch mode every record goes to the batch screen; otherwise only the first record
            ' is used, even if several items were computed.
            If autorizaMarkupEmLote Then
                frmReprocessarMarkupEmMassa.ListaMarkup = listaEntradaCalculoMarkup

                Centra_Pesquisa_Sem_Maximizar(frmReprocessarMarkupEmMassa)
            Else
                frm_Reprocessar_Markup.Markup = listaEntradaCalculoMarkup.FirstOrDefault()

                Centra_Pesquisa_Sem_Maximizar(frm_Reprocessar_Markup)
            End If

            ' ReprocessarMarkup runs only if ListaMarkup has entries after the screen call, and
            ' the status returns to "Pronto." only on that path.
            If ListaMarkup.Any() Then
                ReprocessarMarkup(ConfiguracoesMarkup, autorizaMarkupEmLote)

                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Try
                ' The cancel is wrapped in its own empty Try so that a failure there cannot stop
                ' the original error from being reported.
                Transacao_Cancelar(Me)
            Catch : End Try

            ' The report adds the current method's name, taken through reflection, to the
            ' exception message.
            Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
