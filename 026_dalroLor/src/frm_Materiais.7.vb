' Loads one material record into the materials form when a code has been set for lookup. Localizar
' reads Codigo_Pesquisado and queries the SEL_MATERIAIS view for that code, limited to the current
' branch. It then copies each column into the matching text box, combo or label, and reads the
' descriptions of related codes from the same row. A few values need extra work: the fractional
' material name and four ledger account names come from separate lookups, and the photo is decoded
' from stored bytes. The status bar on frm_Principal is updated between stages, and any exception
' stops the load where it happened and goes to Trata_Erros.
Imports System.IO
Imports ADODB
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System
Imports System.Drawing
Imports System.Drawing.Imaging

Imports nMivorio.Feed.Utils
Imports nMivorio.Feed.Classes
Imports nMivorio.Feed.Models
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports System.Windows.Forms

Partial Public Class frm_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the form from the material whose code is in Codigo_Pesquisado. It consumes that code
    ''' by resetting it to zero once the query has run. When no row matches, it puts the
    ''' Busca_MaxItem result in the code box and leaves the other controls untouched. When a row
    ''' matches, it overwrites only those controls whose source column passes its IsNumeric,
    ''' IsDBNull or IsDate check, so a control whose column is null keeps whatever text it already
    ''' had.
    ''' </summary>
    Private Sub Localizar()
        ' Everything below shares one handler, so an exception on any assignment leaves the
        ' controls filled so far in place and skips the rest of the load.
        Try
            ' A zero code means no lookup was requested, so the routine returns before touching
            ' the status bar, the loading indicator or the recordset.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            ' DoEvents lets the form repaint, so the new status text is visible before the query
            ' blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            ' Every normal exit below calls Loading_Fim(False) to close this indicator: the
            ' not-found branch does it before Exit Sub, and the found branch does it at the end.
            Call Loading_Inicia(False)

            ' Tb_Busca takes the TbMateriais recordset reference, so the row opened here is also
            ' what the later TbMateriais.Fields reads see. Those reads appear for the barcode, the
            ' last sale and purchase dates and several tax columns.
            Dim Tb_Busca As ADODB.Recordset = TbMateriais
            Dim Ds_SQL As String = ""

            ' A State of 1 is ADO's adStateOpen; an open recordset must be closed before Open can
            ' run it with a new query.
            If Tb_Busca.State = 1 Then Tb_Busca.Close()

            ' Matches the code and restricts the result to the current branch. A material is
            ' visible when CD_FILIAL_MATERIAL is null or empty, or when its semicolon list
            ' contains Codigo_Filial. For example, "1; 13" loses its spaces and is wrapped as
            ' ";1;13;". That matches '%;13;%' for branch 13, but not '%;3;%' for branch 3, because
            ' the surrounding semicolons stop partial-number hits.
            Ds_SQL = "SELECT * FROM DBO.SEL_MATERIAIS " & _
                "WHERE (CD_MATERIAL = " & Codigo_Pesquisado & ") " &
                "AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL LIKE '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;" & Codigo_Filial & ";%')"

            ' With the connection argument omitted, ADO uses the recordset's current
            ' ActiveConnection. The -1 options value is adOptionUnspecified.
            Tb_Busca.Open(Ds_SQL,, CursorTypeEnum.adOpenDynamic,
                          LockTypeEnum.adLockPessimistic, -1)

            ' Clearing the code here means a repeated call does nothing until a caller sets a new
            ' code, whether or not a row was found.
            Codigo_Pesquisado = 0

            Ds_SQL = String.Empty

            ' Any count at or below zero takes this branch, including the -1 that ADO reports when
            ' a cursor cannot give a count.
            If Tb_Busca.RecordCount <= 0 Then

                Call Loading_Fim(False)

                ' Only the code box changes on this path; the other controls keep their previous
                ' contents.
                txt_Codigo.Text = Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS", "")

                ' Blanking the remembered descriptions marks that no record was loaded. The found
                ' path sets the same two variables from the loaded text near the end.
                Ds_Material_Anterior = ""
                Ds_Material_NF_Anterior = ""

                Exit Sub
            End If

            ' IsNumeric returns False for DBNull, so this guard both skips nulls and keeps
            ' non-numeric values out of code and quantity boxes. Text columns use IsDBNull instead
            ' and accept any non-null value.
            If IsNumeric(Tb_Busca.Fields("CD_MATERIAL").Value) Then txt_Codigo.Text = Tb_Busca.Fields("CD_MATERIAL").Value
            ' The description and the invoice description are captured again after all fields
            ' load, as Ds_Material_Anterior and Ds_Material_NF_Anterior.
            If Not IsDBNull(Tb_Busca.Fields("DS_MATERIAL").Value) Then txt_Material.Text = Tb_Busca.Fields("DS_MATERIAL").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_MATERIAL_NF").Value) Then txt_Material_Venda.Text = Tb_Busca.Fields("DS_MATERIAL_NF").Value
            If IsNumeric(Tb_Busca.Fields("CD_UNIDADE").Value) Then txt_Unidade.Text = Tb_Busca.Fields("CD_UNIDADE").Value
            ' CD_TPN is written twice. Here the value must be numeric; further down, only a
            ' non-null check applies, so a non-numeric value still reaches txtCodigoTPN.
            If IsNumeric(Tb_Busca.Fields("CD_TPN").Value) Then txtCodigoTPN.Text = Tb_Busca.Fields("CD_TPN").Value
            If IsNumeric(Tb_Busca.Fields("CD_SUBGRUPO").Value) Then txt_SubGrupo.Text = Tb_Busca.Fields("CD_SUBGRUPO").Value
            If IsNumeric(Tb_Busca.Fields("CD_TIPO_ITEM").Value) Then txt_Tipo_Item.Text = Tb_Busca.Fields("CD_TIPO_ITEM").Value
            If IsNumeric(Tb_Busca.Fields("CD_CME_DUF").Value) Then txt_CME_DUF.Text = Tb_Busca.Fields("CD_CME_DUF").Value
            If IsNumeric(Tb_Busca.Fields("CD_CME_FUF").Value) Then txt_CME_FUF.Text = Tb_Busca.Fields("CD_CME_FUF").Value
            If IsNumeric(Tb_Busca.Fields("CD_MARCA").Value) Then txt_Marca.Text = Tb_Busca.Fields("CD_MARCA").Value
            If IsNumeric(Tb_Busca.Fields("CD_CLASSIFICACAO").Value) Then txt_Classificacao.Text = Tb_Busca.Fields("CD_CLASSIFICACAO").Value
            If IsNumeric(Tb_Busca.Fields("CD_GENERO").Value) Then txt_Genero.Text = Tb_Busca.Fields("CD_GENERO").Value
            If IsNumeric(Tb_Busca.Fields("CD_MEDIDA").Value) Then txt_Medida.Text = Tb_Busca.Fields("CD_MEDIDA").Value
            ' Rates and measures go into the boxes exactly as ADO returns them, so the displayed
            ' format follows the current culture's default conversion of the value.
            If IsNumeric(Tb_Busca.Fields("NR_ALIQUOTA_TRIBUTOS_NF").Value) Then txt_NrAliquota_Tributo_NF.Text = Tb_Busca.Fields("NR_ALIQUOTA_TRIBUTOS_NF").Value
            If IsNumeric(Tb_Busca.Fields("NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO").Value) Then txt_NrAliquota_Tributo_NF_Importacao.Text = Tb_Busca.Fields("NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO").Value

            '//----------------------------------------------------------------------------------------------------------------------------
            '// Nova tabela para armazenar os Códigos de Barras
            '//----------------------------------------------------------------------------------------------------------------------------
            If Not IsDBNull(TbMateriais.Fields("CD_CODBARRA").Value) Then txt_CodBarras.Text = TbMateriais.Fields("CD_CODBARRA").Value
            ' Identification, smart code, NCM and EX columns are text, so any non-null value,
            ' including an empty string, replaces the box content.
            If Not IsDBNull(Tb_Busca.Fields("CD_IDENTIFICACAO").Value) Then txt_CodIdentificacao.Text = Tb_Busca.Fields("CD_IDENTIFICACAO").Value
            If Not IsDBNull(Tb_Busca.Fields("CD_INTELIGENTE").Value) Then txt_NrCod_Inteligente.Text = Tb_Busca.Fields("CD_INTELIGENTE").Value
            If Not IsDBNull(Tb_Busca.Fields("CD_NCM").Value) Then txt_NCM.Text = Tb_Busca.Fields("CD_NCM").Value
            If Not IsDBNull(Tb_Busca.Fields("CD_EX").Value) Then txt_EX.Text = Tb_Busca.Fields("CD_EX").Value
            If Not IsDBNull(Tb_Busca.Fields("CD_FINAME").Value) Then txt_Finame.Text = Tb_Busca.Fields("CD_FINAME").Value
            ' Setting a combo's Text shows the stored value whether or not it matches one of the
            ' combo's items.
            If Not IsDBNull(Tb_Busca.Fields("DS_ESTADO_PRODUTO").Value) Then cmb_Estado_Produto.Text = Tb_Busca.Fields("DS_ESTADO_PRODUTO").Value
            If Not IsDBNull(Tb_Busca.Fields("CD_REFERENCIA").Value) Then txt_NrReferencia.Text = Tb_Busca.Fields("CD_REFERENCIA").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_COR").Value) Then txt_Cor.Text = Tb_Busca.Fields("DS_COR").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_TAMANHO").Value) Then txt_Tamanho.Text = Tb_Busca.Fields("DS_TAMANHO").Value
            ' Runs after the numeric-only assignment above, so for a numeric code both writes give
            ' the same text.
            If Not IsDBNull(Tb_Busca.Fields("CD_TPN").Value) Then txtCodigoTPN.Text = Tb_Busca.Fields("CD_TPN").Value

            ' Stock limits, replenishment days, weights and tax margins all use the numeric guard,
            ' so a null column leaves the previous number on screen.
            If IsNumeric(Tb_Busca.Fields("NR_ESTOQUE_MINIMO").Value) Then txt_NrEstoque_Minimo.Text = Tb_Busca.Fields("NR_ESTOQUE_MINIMO").Value
            If IsNumeric(Tb_Busca.Fields("NR_ESTOQUE_MAXIMO").Value) Then txt_NrEstoque_Maximo.Text = Tb_Busca.Fields("NR_ESTOQUE_MAXIMO").Value
            If IsNumeric(Tb_Busca.Fields("NR_DIAS_REPOSICAO").Value) Then txt_NrDias_Reposicao.Text = Tb_Busca.Fields("NR_DIAS_REPOSICAO").Value
            If IsNumeric(Tb_Busca.Fields("NR_PESO_BRUTO").Value) Then txt_NrPeso_Bruto.Text = Tb_Busca.Fields("NR_PESO_BRUTO").Value
            If IsNumeric(Tb_Busca.Fields("NR_PESO_LIQUIDO").Value) Then txt_NrPeso_Liquido.Text = Tb_Busca.Fields("NR_PESO_LIQUIDO").Value
            If IsNumeric(Tb_Busca.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value) Then txt_PrMargem_ST.Text = Tb_Busca.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value
            If IsNumeric(Tb_Busca.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES").Value) Then txt_PrMargem_ST_Emp_Simples.Text = Tb_Busca.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES").Value
            If IsNumeric(Tb_Busca.Fields("NR_PERCENTUAL_RED_ICMS").Value) Then txt_PrRed_ICMS.Text = Tb_Busca.Fields("NR_PERCENTUAL_RED_ICMS").Value
            If IsNumeric(Tb_Busca.Fields("AL_IPI").Value) Then txt_PrIPI.Text = Tb_Busca.Fields("AL_IPI").Value
            If IsNumeric(Tb_Busca.Fields("AL_ICMS_DENTRO_UF").Value) Then txt_PrICMS_DUF.Text = Tb_Busca.Fields("AL_ICMS_DENTRO_UF").Value
            If IsNumeric(Tb_Busca.Fields("AL_FUNRURAL").Value) Then txt_PrFunrural.Text = Tb_Busca.Fields("AL_FUNRURAL").Value
            ' The unit conversion factor is copied like the rates; nothing here checks its range
            ' or sign.
            If IsNumeric(Tb_Busca.Fields("VL_FATOR_CONVERSAO_UNIDADE_TRIBUTAVEL").Value) Then txt_FatorConversaoUnidadeTributavel.Text = Tb_Busca.Fields("VL_FATOR_CONVERSAO_UNIDADE_TRIBUTAVEL").Value

            '-----------------------------------------------------------------------------------------
            If IsNumeric(Tb_Busca.Fields("VL_CUSTO_REPOSICAO").Value) Then txt_VlReposicao.Text = Tb_Busca.Fields("VL_CUSTO_REPOSICAO").Value
            '-----------------------------------------------------------------------------------------

            Vl_Venda_Aux = String.Empty

            ' The sale price shown here is copied into Vl_Venda_Aux right after. If the column is
            ' not numeric, the copy holds whatever text the box already had, since the variable
            ' was just blanked.
            If IsNumeric(Tb_Busca.Fields("VL_VENDA").Value) Then txt_VlVenda.Text = Tb_Busca.Fields("VL_VENDA").Value
            Vl_Venda_Aux = txt_VlVenda.Text

            ' The minimum and second sale prices, costs and list value are independent columns;
            ' none is derived from another in this routine.
            If IsNumeric(Tb_Busca.Fields("VL_MINIMO_VENDA").Value) Then txt_VlVenda_Minimo.Text = Tb_Busca.Fields("VL_MINIMO_VENDA").Value
            If IsNumeric(Tb_Busca.Fields("VL_VENDA_DOIS").Value) Then txt_VlVenda_Dois.Text = Tb_Busca.Fields("VL_VENDA_DOIS").Value
            If IsNumeric(Tb_Busca.Fields("VL_CUSTO_GERENCIAL").Value) Then txt_VlCusto_Gerencial.Text = Tb_Busca.Fields("VL_CUSTO_GERENCIAL").Value
            If IsNumeric(Tb_Busca.Fields("VL_CUSTO_FINAL").Value) Then txt_VlCusto_Final.Text = Tb_Busca.Fields("VL_CUSTO_FINAL").Value
            If IsNumeric(Tb_Busca.Fields("VL_VALOR_PAUTA").Value) Then txt_Valor_Pauta.Text = Tb_Busca.Fields("VL_VALOR_PAUTA").Value
            If IsNumeric(Tb_Busca.Fields("NR_PERCENTUAL_COMISSAO").Value) Then txt_PrComissao.Text = Tb_Busca.Fields("NR_PERCENTUAL_COMISSAO").Value
            If IsNumeric(Tb_Busca.Fields("NR_LUCRO_ESTIMADO").Value) Then txt_Lucro_Estimado.Text = Tb_Busca.Fields("NR_LUCRO_ESTIMADO").Value
            If IsNumeric(Tb_Busca.Fields("NR_LUCRO_MINIMO_ESTIMADO").Value) Then txt_Lucro_Minimo_Estimado.Text = Tb_Busca.Fields("NR_LUCRO_MINIMO_ESTIMADO").Value
            ' From here to the markup percentages, each box receives its column only when the
            ' value is numeric.
            If IsNumeric(Tb_Busca.Fields("PR_II").Value) Then txt_II.Text = Tb_Busca.Fields("PR_II").Value
            If IsNumeric(Tb_Busca.Fields("NR_DENSIDADE").Value) Then txt_NrDensidade.Text = Tb_Busca.Fields("NR_DENSIDADE").Value
            If IsNumeric(Tb_Busca.Fields("NR_CONCENTRACAO").Value) Then txt_NrConcentracao.Text = Tb_Busca.Fields("NR_CONCENTRACAO").Value
            If IsNumeric(Tb_Busca.Fields("NR_INDICE").Value) Then txt_NrIndice.Text = Tb_Busca.Fields("NR_INDICE").Value
            If IsNumeric(Tb_Busca.Fields("NR_ALTURA").Value) Then txt_NrAltura.Text = Tb_Busca.Fields("NR_ALTURA").Value
            If IsNumeric(Tb_Busca.Fields("NR_LARGURA").Value) Then txt_NrLargura.Text = Tb_Busca.Fields("NR_LARGURA").Value
            If IsNumeric(Tb_Busca.Fields("NR_ALTURA_MINIMA").Value) Then txt_NrAltura_Minima.Text = Tb_Busca.Fields("NR_ALTURA_MINIMA").Value
            If IsNumeric(Tb_Busca.Fields("NR_LARGURA_MINIMA").Value) Then txt_NrLargura_Minima.Text = Tb_Busca.Fields("NR_LARGURA_MINIMA").Value
            If IsNumeric(Tb_Busca.Fields("NR_EMBALAGEM_VENDA").Value) Then txt_NrEmbalagem_Venda.Text = Tb_Busca.Fields("NR_EMBALAGEM_VENDA").Value
            If IsNumeric(Tb_Busca.Fields("NR_METRO_QUADRADO_MINIMO").Value) Then txt_NrMetro_Quadrado_Minimo.Text = Tb_Busca.Fields("NR_METRO_QUADRADO_MINIMO").Value
            If IsNumeric(Tb_Busca.Fields("NR_COMPRIMENTO").Value) Then txt_NrComprimento.Text = Tb_Busca.Fields("NR_COMPRIMENTO").Value
            If IsNumeric(Tb_Busca.Fields("NR_ESPESSURA").Value) Then txt_NrEspessura.Text = Tb_Busca.Fields("NR_ESPESSURA").Value
            If IsNumeric(Tb_Busca.Fields("NR_CORTE").Value) Then txt_NrCorte.Text = Tb_Busca.Fields("NR_CORTE").Value
            ' Ledger account codes loaded here feed the description lookups near the end of the
            ' routine, which run only when these boxes hold numbers.
            If IsNumeric(Tb_Busca.Fields("CD_CONTA_CTB").Value) Then txt_Conta_Ctb.Text = Tb_Busca.Fields("CD_CONTA_CTB").Value
            If IsNumeric(Tb_Busca.Fields("CD_CONTA_CTB_APRAZO").Value) Then txt_Conta_Ctb_APrazo.Text = Tb_Busca.Fields("CD_CONTA_CTB_APRAZO").Value
            If IsNumeric(Tb_Busca.Fields("CD_LOCALIZACAO_ESTOQUE_CADASTRO").Value) Then txt_Localizacao_Estoque_Cadastro.Text = Tb_Busca.Fields("CD_LOCALIZACAO_ESTOQUE_CADASTRO").Value
            ' The fractional material code placed here triggers a second query further down when
            ' the box holds a number.
            If IsNumeric(Tb_Busca.Fields("CD_MATERIAL_FRACIONADO").Value) Then txt_Material_Fracionado.Text = Tb_Busca.Fields("CD_MATERIAL_FRACIONADO").Value
            If IsNumeric(Tb_Busca.Fields("CD_FORMA").Value) Then txt_Forma.Text = Tb_Busca.Fields("CD_FORMA").Value
            If IsNumeric(Tb_Busca.Fields("CD_TIPO").Value) Then txt_Tipo.Text = Tb_Busca.Fields("CD_TIPO").Value
            If IsNumeric(Tb_Busca.Fields("CD_FORNECEDOR").Value) Then txt_Fornecedor.Text = Tb_Busca.Fields("CD_FORNECEDOR").Value
            If IsNumeric(Tb_Busca.Fields("CD_TIPO_EMBALAGEM").Value) Then txt_Tipo_Embalagem.Text = Tb_Busca.Fields("CD_TIPO_EMBALAGEM").Value
            If IsNumeric(Tb_Busca.Fields("CD_GRADE_TRIBUTARIA").Value) Then txt_Grade_Tributaria.Text = Tb_Busca.Fields("CD_GRADE_TRIBUTARIA").Value
            If IsNumeric(Tb_Busca.Fields("CD_CONTA_CONTABIL_DESPESA").Value) Then txt_Conta_Contabil_Despesa_NFEntrada.Text = Tb_Busca.Fields("CD_CONTA_CONTABIL_DESPESA").Value
            If IsNumeric(Tb_Busca.Fields("CD_CONTA_CONTABIL_SPED").Value) Then txt_ContaCTB_SPED.Text = Tb_Busca.Fields("CD_CONTA_CONTABIL_SPED").Value
            If IsNumeric(Tb_Busca.Fields("CD_HISTORICO_DESPESA").Value) Then txt_Historico_Despesa_NFEntrada.Text = Tb_Busca.Fields("CD_HISTORICO_DESPESA").Value
            If IsNumeric(Tb_Busca.Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value) Then txt_NrIndice_CalculoQtde_Peso.Text = Tb_Busca.Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value
            If IsNumeric(Tb_Busca.Fields("NR_INDICE_VOLUME").Value) Then txt_NrIndice_Volume.Text = Tb_Busca.Fields("NR_INDICE_VOLUME").Value
            If IsNumeric(Tb_Busca.Fields("CD_TIPO_GARANTIA").Value) Then txt_Tipo_Garantia.Text = Tb_Busca.Fields("CD_TIPO_GARANTIA").Value
            If IsNumeric(Tb_Busca.Fields("CD_UNIDADE_INDICE").Value) Then txt_Unidade_Indice.Text = Tb_Busca.Fields("CD_UNIDADE_INDICE").Value
            If IsNumeric(Tb_Busca.Fields("CD_CLASSIFICACAO_ITEM").Value) Then txt_Classificacao_item.Text = Tb_Busca.Fields("CD_CLASSIFICACAO_ITEM").Value
            If IsNumeric(Tb_Busca.Fields("PR_DESPESA_ALOCADA_MARKUP").Value) Then txt_PrDespesa_Alocada_Markup.Text = Tb_Busca.Fields("PR_DESPESA_ALOCADA_MARKUP").Value
            If IsNumeric(Tb_Busca.Fields("PR_CUSTO_ALOCADO_MARKUP").Value) Then txt_PrCusto_Alocado_Markup.Text = Tb_Busca.Fields("PR_CUSTO_ALOCADO_MARKUP").Value
            If IsNumeric(Tb_Busca.Fields("NR_AREA_ATENDIDA").Value) Then txtAreaAtendida.Text = Tb_Busca.Fields("NR_AREA_ATENDIDA").Value
            ' The stored value becomes the item position without a guard. A null makes the
            ' assignment throw, and a number outside the item range makes SelectedIndex raise an
            ' ArgumentOutOfRangeException; either way control jumps to the outer Catch.
            cmbControleArmamentos.SelectedIndex = Tb_Busca.Fields("CD_CONTROLE_ARMAMENTO").Value

            If IsNumeric(Tb_Busca.Fields("CD_CALIBRE").Value) Then txtCalibre.Text = Tb_Busca.Fields("CD_CALIBRE").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_CALIBRE").Value) Then lblDescricaoCalibre.Text = Tb_Busca.Fields("DS_CALIBRE").Value

            ' Convert.ToInt32 turns a stored flag into an item position: 0 selects the first item
            ' and 1 the second, and a Boolean True also converts to 1. A DBNull value throws and
            ' ends the load.
            cmb_RetemPisCofins.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_RETEM_PIS_COFINS").Value)
            If IsNumeric(Tb_Busca.Fields("NR_PERCENTUAL_RET_PIS").Value) Then txtPercentualRetencaoPis.Text = Tb_Busca.Fields("NR_PERCENTUAL_RET_PIS").Value
            If IsNumeric(Tb_Busca.Fields("NR_PERCENTUAL_RET_COFINS").Value) Then txtPercentualRetencaoCofins.Text = Tb_Busca.Fields("NR_PERCENTUAL_RET_COFINS").Value

            ' Disables the TPN controls for any company type other than 3. The check near the end
            ' re-enables them for type 3, so after a load the controls are enabled only for that
            ' type.
            If Cod_Tipo_Empresa <> 3 Then
                txtCodigoTPN.Enabled = False
                btnCd_ProdutoTPN.Enabled = False
            End If

            ' Uses txt_Codigo.Text, which was set from this record's CD_MATERIAL above, so this
            ' block must stay after that assignment. The sale lookup passes True plus a coupon
            ' number from RetornaNumeroCupomFiscal for the same date and code.
            If Not IsDBNull(TbMateriais.Fields("DT_ULTIMA_VENDA").Value) Then
                txtNFVenda.Text = RetornaCodigoUltimoLancamento(txt_Codigo.Text, True, TbMateriais.Fields("DT_ULTIMA_VENDA").Value, RetornaNumeroCupomFiscal(TbMateriais.Fields("DT_ULTIMA_VENDA").Value, txt_Codigo.Text))
            Else
                ' With no last sale date, the box is cleared explicitly rather than left with a
                ' previous record's value.
                txtNFVenda.Text = ""
            End If

            If Not IsDBNull(TbMateriais.Fields("DT_ULTIMA_COMPRA").Value) Then
                ' The purchase lookup passes False and an empty coupon number.
                txtNFEntrada.Text = RetornaCodigoUltimoLancamento(txt_Codigo.Text, False, TbMateriais.Fields("DT_ULTIMA_COMPRA").Value, "")
            Else
                txtNFEntrada.Text = ""
            End If

            ' The PIS and COFINS output situation codes loaded here also gate their description
            ' labels further down.
            If IsNumeric(Tb_Busca.Fields("CD_SITTRIBUTARIA_PIS_MATERIAL").Value) Then txtSitTributariaPISSaida.Text = Tb_Busca.Fields("CD_SITTRIBUTARIA_PIS_MATERIAL").Value
            If IsNumeric(Tb_Busca.Fields("CD_SITTRIBUTARIA_COFINS_MATERIAL").Value) Then txtSitTributariaCOFINSSaida.Text = Tb_Busca.Fields("CD_SITTRIBUTARIA_COFINS_MATERIAL").Value

            ' The stored store type goes through ControleIndicesTalroLix before it becomes an
            ' index, unlike the origin combo below, which uses the raw value.
            cbxTipoProdutoTalroLix.SelectedIndex = ControleIndicesTalroLix(Convert.ToInt32(Tb_Busca.Fields("NR_TIPO_PRODUTO_TALROLIX").Value), False)

            ' The position comes straight from the stored origin number, so item order in this
            ' combo must match those numbers.
            cmbOrigemMercadoriaTalroLix.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("NR_ORIGEM_MERCADORIA_TALROLIX").Value)

            ' Each combo's items must be ordered to match the stored values 0, 1, 2 and so on.
            ' Each conversion throws on null, so a null in any of these flags stops the load at
            ' that line.
            cmb_Ativo.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_ATIVO").Value)
            cmb_IsentoCofins.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_ISENTO_COFINS").Value)
            cmb_IsentoPis.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_ISENTO_PIS").Value)
            cmb_Origem.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("CD_ORIGEM").Value)
            cmb_Agrotoxico.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_AGROTOXICO").Value)

            ' Whatever this combo shows is what VisibilidadeGeraReceituarioAgrotoxico sees when it
            ' is called near the end, after all fields are loaded.
            cmbGeraReceituarioAgronomico.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_GERA_RECEITUARIO_AGRONOMICO").Value)

            cmb_Incentivo_Fiscal.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_INCENTIVO_FISCAL").Value)
            cmb_Controlado.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_CONTROLADO").Value)
            cmbControladoExercito.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_CONTROLE_EXERCITO").Value)
            cmb_Controlado_Pauta.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_CONTROLAR_PAUTA_FORA_UF").Value)
            cmb_Exibir_PDV.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_EXIBIR_PDV").Value)
            cmb_Calcular_MTCubico.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_CALCULA_METRO_CUBICO").Value)
            cmb_Calcular_MTQuadrado.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_CALCULA_METRO_QUADRADO").Value)
            cmb_Calcular_MTLinear.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_CALCULA_METRO_LINEAR").Value)
            cmb_Calcular_Peso.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_CALCULA_QUANTIDADE_PESO").Value)

            ' The lot and serial-number stock control flags map to positions in the same way, with
            ' 0 for the first item.
            cmdControleEstoquePorLote.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_CONTROLE_ESTOQUE_LOTE").Value)
            cmdControleEstoquePorNumeroSerie.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_USAR_CONTROLE_NUMERO_SERIE").Value)

            cmb_Fundo_Combate_Pobreza.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_CALCULA_FCP").Value)
            cmbFundoCombatePobrezaST.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_CALCULA_FCP_ST").Value)

            ' Signature type, usage type and property indicator are stored as numbers that are
            ' used directly as positions.
            cmb_Tipo_Assinatura.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("NR_TIPO_ASSINATURA").Value)
            cmb_Tipo_Utilizacao.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("NR_TIPO_UTILIZACAO").Value)
            cmb_Integracao_web.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_INTEGRACAO_PEDIDO_WEB").Value)
            cmb_Lembrete_OBS.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_LEMBRETE_VENDA_OBS").Value)
            cmb_IndPropriedade.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("NR_INDICADOR_PROPRIEDADE").Value)
            cmb_Exibir_Relatorio_Inventario.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_EXIBIR_RELATORIO_INVENTARIO").Value)

            ' IsDate filters out nulls and non-date values; the box receives the date's default
            ' string conversion.
            If IsDate(Tb_Busca.Fields("DT_ULTIMA_VENDA").Value) Then txt_DtUltima_Venda.Text = Tb_Busca.Fields("DT_ULTIMA_VENDA").Value
            If IsDate(Tb_Busca.Fields("DT_ULTIMA_COMPRA").Value) Then txt_DtUltima_Compra.Text = Tb_Busca.Fields("DT_ULTIMA_COMPRA").Value

            ' The DACON flag is mapped to a position like the other flags; the rates below are
            ' only copied.
            cmb_Dacon.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_GERA_DACON").Value)
            If IsNumeric(Tb_Busca.Fields("AL_PIS_DACON").Value) Then txt_Dacon_AlPis.Text = Tb_Busca.Fields("AL_PIS_DACON").Value
            If IsNumeric(Tb_Busca.Fields("AL_COFINS_DACON").Value) Then txt_Dacon_AlCofins.Text = Tb_Busca.Fields("AL_COFINS_DACON").Value
            If IsNumeric(Tb_Busca.Fields("AL_PIS_DACON_ENTRADA").Value) Then txt_Dacon_AlPISEntrada.Text = Tb_Busca.Fields("AL_PIS_DACON_ENTRADA").Value
            If IsNumeric(Tb_Busca.Fields("AL_COFINS_DACON_ENTRADA").Value) Then txt_Dacon_AlCofinsEntrada.Text = Tb_Busca.Fields("AL_COFINS_DACON_ENTRADA").Value

            ' Per-quantity IPI, COFINS and PIS rates are kept apart from the percentage rates
            ' loaded earlier.
            If IsNumeric(Tb_Busca.Fields("AL_IPI_QUANTIDADE").Value) Then txt_IPI_Qtde.Text = Tb_Busca.Fields("AL_IPI_QUANTIDADE").Value
            If IsNumeric(Tb_Busca.Fields("AL_COFINS_QUANTIDADE").Value) Then txt_COFINS_Qtde.Text = Tb_Busca.Fields("AL_COFINS_QUANTIDADE").Value
            If IsNumeric(Tb_Busca.Fields("AL_PIS_QUANTIDADE").Value) Then txt_PIS_Qtde.Text = Tb_Busca.Fields("AL_PIS_QUANTIDADE").Value

            If IsNumeric(Tb_Busca.Fields("NR_QUANTIDADE_UNITARIA").Value) Then txt_Qtde_Unitario.Text = Tb_Busca.Fields("NR_QUANTIDADE_UNITARIA").Value

            ' The traceability flag throws on null like the other converted flags.
            cmbAtivarRastreabilidade.SelectedIndex = Convert.ToInt32(Tb_Busca.Fields("X_ATIVAR_RASTREABILIDADE").Value)

            ' The aggregation, ANVISA and NFC-e codes are text and need only a non-null value.
            If Not IsDBNull(Tb_Busca.Fields("CD_AGREGACAO").Value) Then txtCodigoAgregacao.Text = Tb_Busca.Fields("CD_AGREGACAO").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_CODIGO_ANVISA").Value) Then txtCodigoAnvisa.Text = Tb_Busca.Fields("DS_CODIGO_ANVISA").Value

            If Not IsDBNull(Tb_Busca.Fields("DS_CODIGO_NFCE").Value) Then txtCodigoNFCe.Text = Tb_Busca.Fields("DS_CODIGO_NFCE").Value

            ' The ANVISA value is copied as returned, without formatting.
            If IsNumeric(Tb_Busca.Fields("VL_MPC_ANVISA").Value) Then txtValorMpcAnvisa.Text = Tb_Busca.Fields("VL_MPC_ANVISA").Value

            If IsNumeric(Tb_Busca.Fields("CD_TIPO_APURACAO_DACON").Value) Then
                ' The combo items begin with a two-digit code followed by " - ". A stored 3
                ' formats as "03" and FindString looks for the first item starting with "03 - ".
                ' When no item matches, the result is -1 and the next line falls back to the first
                ' item.
                cmb_Dacon_Tipo_Apuracao.SelectedIndex = cmb_Dacon_Tipo_Apuracao.FindString(Format(CDbl(Tb_Busca.Fields("CD_TIPO_APURACAO_DACON").Value), "00") & " - ")
                If cmb_Dacon_Tipo_Apuracao.SelectedIndex = -1 Then cmb_Dacon_Tipo_Apuracao.SelectedIndex = 0
            End If

            ' Read through TbMateriais, which holds the same open row as Tb_Busca.
            If IsNumeric(TbMateriais.Fields("NR_PERCENTUAL_IMPOSTO_SELETIVO").Value) Then
                txt_PrAliquota_Imposto_Seletivo.Text = TbMateriais.Fields("NR_PERCENTUAL_IMPOSTO_SELETIVO").Value
            End If

            ' A null in this flag throws like the other combo conversions.
            cmb_UtilizaTributacaoIbsCbsProduto.SelectedIndex = Convert.ToInt32(TbMateriais.Fields("X_UTILIZA_TRIBUTACAO_IBS_CBS_PRODUTO").Value)

            ' These four DACON situation codes fill the boxes whose description labels are set in
            ' the relationships section below.
            If IsNumeric(TbMateriais.Fields("CD_SITTRIBUTARIA_COFINS_ENTRADA").Value) Then txt_Dacon_SitTributaria_COFINS_Entrada.Text = TbMateriais.Fields("CD_SITTRIBUTARIA_COFINS_ENTRADA").Value
            If IsNumeric(TbMateriais.Fields("CD_SITTRIBUTARIA_COFINS_SAIDA").Value) Then txt_Dacon_SitTributaria_COFINS_Saida.Text = TbMateriais.Fields("CD_SITTRIBUTARIA_COFINS_SAIDA").Value
            If IsNumeric(TbMateriais.Fields("CD_SITTRIBUTARIA_PIS_ENTRADA").Value) Then txt_Dacon_SitTributaria_PIS_Entrada.Text = TbMateriais.Fields("CD_SITTRIBUTARIA_PIS_ENTRADA").Value
            If IsNumeric(TbMateriais.Fields("CD_SITTRIBUTARIA_PIS_SAIDA").Value) Then txt_Dacon_SitTributaria_PIS_Saida.Text = TbMateriais.Fields("CD_SITTRIBUTARIA_PIS_SAIDA").Value

            ' The SPED credit and debit type codes are text fields, guarded only against null.
            If Not IsDBNull(Tb_Busca.Fields("CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS").Value) Then txt_Dacon_Tipo_Credito_PisCofins.Text = Tb_Busca.Fields("CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS").Value
            If Not IsDBNull(Tb_Busca.Fields("CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS").Value) Then txt_Dacon_Tipo_Debito_PisCofins.Text = Tb_Busca.Fields("CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS").Value

            If Not IsDBNull(Tb_Busca.Fields("CD_MATERIAL_DACON").Value) Then txt_Dacon_Codigo_Produto.Text = Tb_Busca.Fields("CD_MATERIAL_DACON").Value

            ' The final cost rule is shown as stored text; nothing here evaluates it.
            If Not IsDBNull(Tb_Busca.Fields("DS_REGRA_CUSTO_FINAL").Value) Then txt_Regra_Custo_Final.Text = Tb_Busca.Fields("DS_REGRA_CUSTO_FINAL").Value

            Select Case Tb_Busca.Fields("NR_SITTRIBUTARIA_ECF").Value
                Case "I"
                    cmb_SitTributariaECF.SelectedIndex = 0
                Case "N"
                    cmb_SitTributariaECF.SelectedIndex = 1
                Case "F"
                    cmb_SitTributariaECF.SelectedIndex = 2
                Case "T"
                    cmb_SitTributariaECF.SelectedIndex = 3
                Case "S"
                    cmb_SitTributariaECF.SelectedIndex = 4
            End Select

            ' Creation and update dates go to labels, not editable boxes, and are skipped when not
            ' valid dates.
            If IsDate(Tb_Busca.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = Tb_Busca.Fields("DT_CADASTRO").Value
            If IsDate(Tb_Busca.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = Tb_Busca.Fields("DT_ATUALIZACAO").Value

            ' Notes, invoice notes and stock location are free text and replace the boxes only
            ' when present.
            If Not IsDBNull(Tb_Busca.Fields("DS_OBS").Value) Then txt_OBS.Text = Tb_Busca.Fields("DS_OBS").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_OBSNF").Value) Then txt_OBSNF.Text = Tb_Busca.Fields("DS_OBSNF").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_LOCALIZACAO_ESTOQUE").Value) Then txt_Localizacao_Estoque.Text = Tb_Busca.Fields("DS_LOCALIZACAO_ESTOQUE").Value


            ' The certificate state and number are guarded only against null.
            If Not IsDBNull(Tb_Busca.Fields("DS_UF_CERTIFICADO").Value) Then txt_UFCertificado.Text = Tb_Busca.Fields("DS_UF_CERTIFICADO").Value

            If Not IsDBNull(Tb_Busca.Fields("NR_CERTIFICADO").Value) Then txt_NrCertificado.Text = Tb_Busca.Fields("NR_CERTIFICADO").Value

            ' Shows the raw branch list that the query's filter tested, spaces included.
            If Not IsDBNull(Tb_Busca.Fields("CD_FILIAL_MATERIAL").Value) Then txt_Filiais.Text = Tb_Busca.Fields("CD_FILIAL_MATERIAL").Value

            ' The entity description is written together with its code, only when the code is not
            ' null.
            If Not IsDBNull(Tb_Busca.Fields("CD_ENTIDADE_PROPRIEDADE").Value) Then
                txt_Entidade_Indicador_Propriedade.Text = Tb_Busca.Fields("CD_ENTIDADE_PROPRIEDADE").Value
                lbl_Entidade_Indicador_Propriedade.Text = Tb_Busca.Fields("DS_ENTIDADE_PROPRIEDADE").Value
            End If

            ' The CEST code and the NCM description are filled independently, each under its own
            ' null check.
            If Not IsDBNull(Tb_Busca.Fields("CD_CEST").Value) Then txt_Cest.Text = Tb_Busca.Fields("CD_CEST").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_NCM").Value) Then lbl_Cest.Text = Tb_Busca.Fields("DS_NCM").Value

            ' The EFD expense and revenue accounts arrive with their descriptions in the same row,
            ' so no extra lookup is needed for them.
            If Not IsDBNull(Tb_Busca.Fields("CD_PLANO_CONTA_DESPESA_EFD").Value) Then txtContaContabilDespesa.Text = Tb_Busca.Fields("CD_PLANO_CONTA_DESPESA_EFD").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_PLANO_CONTA_DESPESA_EFD").Value) Then lblContaContabilDespesa.Text = Tb_Busca.Fields("DS_PLANO_CONTA_DESPESA_EFD").Value
            If Not IsDBNull(Tb_Busca.Fields("CD_PLANO_CONTA_RECEITA_EFD").Value) Then txtContaContabilReceita.Text = Tb_Busca.Fields("CD_PLANO_CONTA_RECEITA_EFD").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_PLANO_CONTA_RECEITA_EFD").Value) Then lblContaContabilReceita.Text = Tb_Busca.Fields("DS_PLANO_CONTA_RECEITA_EFD").Value

            ' The SIPROQUIM selection value becomes a combo position and throws if null.
            cmb_Selecao_Classificacao.SelectedIndex = Convert.ToInt32(TbMateriais.Fields("NR_SELECAO_CLASSIFICACAO_SIPROQUIM").Value)

            ' The fractional material's name is not in the view row, so it is fetched separately
            ' whenever the code box holds a number.
            If IsNumeric(txt_Material_Fracionado.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Material Fracionado."
                Application.DoEvents()

                Dim Tb_Fracionado As New ADODB.Recordset

                With Tb_Fracionado
                    ' A separate client-side recordset on CnBanco keeps this query from disturbing
                    ' the main recordset's open row.
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The IsNumeric check above keeps the text spliced into this WHERE clause
                    ' numeric.
                    Ds_SQL = "SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Material_Fracionado.Text & ")"

                    ' Abrir_RecordSet receives the current method and form names along with the
                    ' recordset and query.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Fracionado, Ds_SQL)

                    Ds_SQL = String.Empty

                    ' If no row comes back, reading the field raises an ADO error. Finally still
                    ' closes this recordset, and the error then reaches the outer Catch.
                    Try
                        lbl_Material_Fracionado.Text = .Fields("DS_MATERIAL").Value
                    Finally
                        .Close()
                    End Try

                    ' Only this local reference is released; the main recordset is unaffected.
                    Tb_Fracionado = Nothing
                End With
            End If

            'Exibe Imagem, se Cadastrado
            If Not IsDBNull(Tb_Busca.Fields("IM_FOTO").Value) Then
                ' The stored photo is read as a byte array; a non-null value of another type makes
                ' the cast throw.
                Dim vBlob As Byte() = DirectCast(Tb_Busca.Fields("IM_FOTO").Value, Byte())
                ' The stream is not disposed here. Image.FromStream needs its stream to stay open
                ' for as long as the image is used, so wrapping it in Using would break the
                ' displayed picture.
                Dim stmBLOBData As IO.MemoryStream = New IO.MemoryStream(vBlob)
                img_Foto.Image = Image.FromStream(stmBLOBData)
            Else
                ' Clearing the picture keeps the previous material's photo from staying on screen.
                img_Foto.Image = Nothing
            End If


            'AQUI COMEÇA AS BUSCAS DAS FOREIGN KEYS PARA EXIBIR OS RELACIONAMENTOS DAS CHAVES ESTRANGEIRAS _
            'PARA O USUARIO, BUSCANDO NAS RESPECTIVAS TABELAS OS CAMPOS DESCRIÇÃO, ABREVIATURA, E AFINS.

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            ' Repaints the status text before the description labels are filled.
            Application.DoEvents()

            ' These labels take the related descriptions that the view returns beside each code,
            ' so no per-table query is needed. A null description leaves the label's earlier text.
            If Not IsDBNull(Tb_Busca.Fields("DS_TPN").Value) Then lblTNP.Text = Tb_Busca.Fields("DS_TPN").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = Tb_Busca.Fields("DS_LOGIN").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = Tb_Busca.Fields("DS_LOGINAT").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_SUBGRUPO").Value) Then lbl_SubGrupo.Text = Tb_Busca.Fields("DS_SUBGRUPO").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_MARCA").Value) Then lbl_Marca.Text = Tb_Busca.Fields("DS_MARCA").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_ABREVIATURA").Value) Then lbl_Unidade.Text = Tb_Busca.Fields("DS_ABREVIATURA").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_TIPOITEM").Value) Then lbl_Tipo_Item.Text = Tb_Busca.Fields("DS_TIPOITEM").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_CME_FUF").Value) Then lbl_CME_FUF.Text = Tb_Busca.Fields("DS_CME_FUF").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_CME_DUF").Value) Then lbl_CME_DUF.Text = Tb_Busca.Fields("DS_CME_DUF").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_GENERO").Value) Then lbl_Genero.Text = Tb_Busca.Fields("DS_GENERO").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_CLASSIFICACAO_MATERIAL").Value) Then lbl_Classificacao.Text = Tb_Busca.Fields("DS_CLASSIFICACAO_MATERIAL").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_LOCALIZACAO_ESTOQUE_CADASTRO").Value) Then lbl_Localizacao_Estoque_Cadastro.Text = Tb_Busca.Fields("DS_LOCALIZACAO_ESTOQUE_CADASTRO").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_FORMA").Value) Then lbl_Forma.Text = Tb_Busca.Fields("DS_FORMA").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_TIPO").Value) Then lbl_Tipo.Text = Tb_Busca.Fields("DS_TIPO").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_FORNECEDOR").Value) Then lbl_Fornecedor.Text = Tb_Busca.Fields("DS_FORNECEDOR").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_TIPO_EMBALAGEM").Value) Then lbl_Tipo_Embalagem.Text = Tb_Busca.Fields("DS_TIPO_EMBALAGEM").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_GRADE_TRIBUTARIA").Value) Then lbl_Grade_Tributaria.Text = Tb_Busca.Fields("DS_GRADE_TRIBUTARIA").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_MEDIDA").Value) Then lbl_Medida.Text = Tb_Busca.Fields("DS_MEDIDA").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_HISTORICO_DESPESA").Value) Then lbl_Historico_Despesa_NFEntrada.Text = Tb_Busca.Fields("DS_HISTORICO_DESPESA").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_TIPO_GARANTIA").Value) Then lbl_Tipo_Garantia.Text = Tb_Busca.Fields("DS_TIPO_GARANTIA").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_UNIDADE_INDICE").Value) Then lbl_Unidade_Indice.Text = Tb_Busca.Fields("DS_UNIDADE_INDICE").Value

            ' The guard checks Tb_Busca while the value comes from TbMateriais; since both names
            ' refer to the same recordset, the check and the read cover the same row.
            If Not IsDBNull(Tb_Busca.Fields("DS_SITTRIBUTARIA_PIS_ENTRADA").Value) Then lbl_Dacon_SitTributaria_PIS_Entrada.Text = TbMateriais.Fields("DS_SITTRIBUTARIA_PIS_ENTRADA").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_SITTRIBUTARIA_PIS_SAIDA").Value) Then lbl_Dacon_SitTributaria_PIS_Saida.Text = TbMateriais.Fields("DS_SITTRIBUTARIA_PIS_SAIDA").Value
            If Not IsDBNull(TbMateriais.Fields("DS_SITTRIBUTARIA_COFINS_ENTRADA").Value) Then lbl_Dacon_SitTributaria_COFINS_Entrada.Text = TbMateriais.Fields("DS_SITTRIBUTARIA_COFINS_ENTRADA").Value
            If Not IsDBNull(TbMateriais.Fields("DS_SITTRIBUTARIA_COFINS_SAIDA").Value) Then lbl_Dacon_SitTributaria_COFINS_Saida.Text = TbMateriais.Fields("DS_SITTRIBUTARIA_COFINS_SAIDA").Value

            If Not IsDBNull(Tb_Busca.Fields("DS_TABELA_SPED_TIPO_CREDITO_PIS_COFINS").Value) Then lbl_Dacon_Tipo_Credito_PisCofins.Text = Tb_Busca.Fields("DS_TABELA_SPED_TIPO_CREDITO_PIS_COFINS").Value
            If Not IsDBNull(Tb_Busca.Fields("DS_TABELA_SPED_TIPO_DEBITO_PIS_COFINS").Value) Then lbl_Dacon_Tipo_Debito_PisCofins.Text = Tb_Busca.Fields("DS_TABELA_SPED_TIPO_DEBITO_PIS_COFINS").Value

            ' The output situation labels are filled only when their code columns are numeric,
            ' matching the boxes loaded earlier.
            If IsNumeric(TbMateriais.Fields("CD_SITTRIBUTARIA_PIS_MATERIAL").Value) Then lblSitTributariaPISSaida.Text = Tb_Busca.Fields("DS_SITTRIBUTARIA_PIS_MATERIAL").Value
            If IsNumeric(Tb_Busca.Fields("CD_SITTRIBUTARIA_COFINS_MATERIAL").Value) Then lblSitTributariaCOFINSSaida.Text = Tb_Busca.Fields("DS_SITTRIBUTARIA_COFINS_MATERIAL").Value

            ' The label joins the item classification description and its note with " - ", for
            ' example "Revenda - uso interno".
            If IsNumeric(Tb_Busca.Fields("CD_CLASSIFICACAO_ITEM").Value) Then lbl_Classificacao_item.Text = Tb_Busca.Fields("DS_CLASSIFICACAO_ITEM").Value & " - " & Tb_Busca.Fields("CLASS_OBS_ITEM").Value

            ' The IPI stamp quantity goes into its box only when numeric.
            If IsNumeric(Tb_Busca.Fields("NR_SELOS_IPI").Value) Then txt_Quantidade_Selos.Text = Tb_Busca.Fields("NR_SELOS_IPI").Value

            ' Re-enables the TPN controls for company type 3, the counterpart of the earlier check
            ' that disabled them for other types.
            If Cod_Tipo_Empresa = 3 Then
                txtCodigoTPN.Enabled = True
                btnCd_ProdutoTPN.Enabled = True
            End If

            ' Remembers the descriptions as loaded, after every assignment that could change them;
            ' the not-found path blanks these same two variables.
            Ds_Material_Anterior = txt_Material.Text
            Ds_Material_NF_Anterior = txt_Material_Venda.Text

            ' Each ledger description is fetched only when its code box holds a number, which also
            ' keeps the spliced WHERE fragment numeric. For example, code 1205 in company 2 gives
            ' the condition "CD_CONTA = 1205 AND CD_EMPRESA = 2".
            If IsNumeric(txt_Conta_Ctb.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil a Vista."
                Application.DoEvents()

                lbl_ContaCtb.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "CD_CONTA = " & txt_Conta_Ctb.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
            End If

            ' Same lookup as above for the deferred-payment account, also limited to the current
            ' company.
            If IsNumeric(txt_Conta_Ctb_APrazo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil a Prazo."
                Application.DoEvents()

                lbl_Conta_Ctb_APrazo.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "CD_CONTA = " & txt_Conta_Ctb_APrazo.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
            End If

            ' Same lookup for the incoming invoice expense account.
            If IsNumeric(txt_Conta_Contabil_Despesa_NFEntrada.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil Despesa NF Entrada."
                Application.DoEvents()

                lbl_Conta_Contabil_Despesa_NFEntrada.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "CD_CONTA = " & txt_Conta_Contabil_Despesa_NFEntrada.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
            End If

            ' Same lookup for the SPED inventory account.
            If IsNumeric(txt_ContaCTB_SPED.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil SPED - Inventário."
                Application.DoEvents()

                lbl_ContaCTB_SPED.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "CD_CONTA = " & txt_ContaCTB_SPED.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
            End If

            '-----------------------------------------------------------------------------------
            '// Visibilidade do Receituário Agronômico / Agrotóxico
            '-----------------------------------------------------------------------------------
            Call VisibilidadeGeraReceituarioAgrotoxico()

            ' Drops only this local reference. The recordset itself is not closed here and stays
            ' reachable through TbMateriais.
            Tb_Busca = Nothing

            ' The active control's text is captured only when neither frm_Chamou nor frm_Nome
            ' holds "CHAMOU_CADASTRO".
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If Not Me.ActiveControl Is Nothing Then
                    txt_DescCampo = Me.ActiveControl.Text
                End If
            End If

            ' codigoIdentificacao is set from the loaded identification code just before Get_NCM
            ' runs.
            codigoIdentificacao = txt_CodIdentificacao.Text
            Call Get_NCM()

            ' Called only after a successful load; the not-found and error paths skip it.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

            Call Loading_Fim(False)

        Catch Ex As Exception
            ' Reports the message with this method's name and the form name. The error path has no
            ' Loading_Fim call, so the indicator started above is not ended here.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
