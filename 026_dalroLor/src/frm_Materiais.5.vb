' Saves the material being edited on this form into TBL_MATERIAIS through an ADO recordset. Gravar
' first checks the form's fields, marking each problem on the main form's shared ErrorProvider. It
' then stops in one place if any mark remains. It next opens the row for the current code, or an
' empty set for a new code, adds a record when the code does not exist yet, and copies each
' control into its column. Finally it commits with Update and records an MD5 for the row. After
' saving, it either hands the code back to the form named in frm_Detalhamento and closes, or
' reloads the record through Localizar. State shared with the rest of the class includes
' X_Vl_Editado, Ds_Material_Anterior, removeuFoto, frm_Detalhamento and Codigo_Pesquisado.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Estoque.Cadastros
Imports Mivorio.Empresarial.Servico

Partial Public Class frm_Materiais
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' The steps run in a fixed order: validation, loading the target row, duplicate checks for new
   ''' records, price-change history, copying fields, Update, then navigation. Several checks return
   ''' early without raising an error, so a save can stop quietly at any of them. Any exception
   ''' thrown while fields are converted or written goes to the Catch, which discards the pending
   ''' edit.
   ''' </summary>
   Private Sub Gravar(ByVal Comando As Byte)
      ' The recordset is created before the Try so that the Catch and Finally blocks can always
      ' test its State, even when a failure happens before it is opened.
      Dim TbMateriais As New ADODB.Recordset
      Try
         ' Nothing is saved while btn_Salvar is disabled; the method returns without any message
         ' or status change.
         If Not btn_Salvar.Enabled Then
            Exit Sub
         End If
         ' Sending TAB moves focus off the control being edited before its text is read, so that
         ' control's own leave handling runs first.
         SendKeys.Send("{TAB}")
         Formata_Campos()
         My.Forms.frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
         ' DoEvents lets the status bar repaint before the checks below, which can take a moment.
         Application.DoEvents()
         ' A code that is not numeric, for example a blank code on a new record, is replaced by
         ' the value Busca_MaxItem gives for CD_MATERIAL. The checks below then use that new code.
         If Not IsNumeric(txt_Codigo.Text) Then
            txt_Codigo.Text = Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS", "")
         End If
         ' The required-field checks only attach messages to the ErrorProvider and do not stop the
         ' method. All marks are judged together by Verifica_ErrorProvider further down, so the
         ' user sees every failing field at once.
         If Trim(txt_Material.Text) = "" Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Material, "Nome do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
         End If
         If Trim(txt_Material_Venda.Text) = "" Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Material_Venda, "Nome do Material para Venda é Obrigatório.", ErrorIconAlignment.MiddleLeft)
         End If
         If Not IsNumeric(txt_Unidade.Text) Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Unidade, "Código da Unidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
         End If
         If Not IsNumeric(txt_SubGrupo.Text) Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_SubGrupo, "Código do Sub-Grupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
         End If
         If Not IsNumeric(txt_Tipo_Item.Text) Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Tipo_Item, "Código do Tipo de Item é Obrigatório.", ErrorIconAlignment.MiddleLeft)
         End If
         If Not IsNumeric(txt_Genero.Text) Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Genero, "Código do Gênero do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
         End If
         ' For a product marked as controlled (index 1), density and concentration must be
         ' nonzero. Comparing the text with 0 converts it to a number, so text that cannot be
         ' converted throws and ends in the Catch.
         If cmb_Controlado.SelectedIndex = 1 Then
            If txt_NrDensidade.Text = 0 Then
               Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_NrDensidade, "Campo Densidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If txt_NrConcentracao.Text = 0 Then
               Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_NrConcentracao, "Campo Concentração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
         End If
         ' Calibre is required only when the armament control combo is on index 2. Both operands
         ' of And are evaluated, but IsNumeric cannot throw.
         If cmbControleArmamentos.SelectedIndex = 2 And Not IsNumeric(txtCalibre.Text) Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtCalibre, "Código do Calibre é Obrigatório.", ErrorIconAlignment.MiddleLeft)
         End If
         ' The first letter of the ECF tax situation selects the rule. For "T" (taxed), an
         ' in-state ICMS rate of 0 is marked as an error and a rate of 18 clears the mark. Any
         ' other first letter clears it, so a stale mark from an earlier attempt does not block
         ' the save.
         If Mid(cmb_SitTributariaECF.Text, 1, 1) = "T" Then
            If txt_PrICMS_DUF.Text <= 0 Then
               Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_PrICMS_DUF, "Alíquota deve ser Maior que Zero - Produto Tributado.", ErrorIconAlignment.MiddleLeft)
            Else
               Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_PrICMS_DUF, "", ErrorIconAlignment.MiddleLeft)
            End If
         Else
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_PrICMS_DUF, "", ErrorIconAlignment.MiddleLeft)
         End If
         ' When cmb_Ativo is on index 0, Verifica_Se_Inativa_Produto_Com_Estoque_Por_Filial must
         ' return True or the save stops here. This happens before the ErrorProvider gate, so
         ' marks already set stay visible but no summary message is shown.
         If cmb_Ativo.SelectedIndex = 0 AndAlso Not Verifica_Se_Inativa_Produto_Com_Estoque_Por_Filial(txt_Codigo.Text) Then
            Exit Sub
         End If

         ' Only the exact trimmed text "01" requires an NCM code; "1" does not match. Every other
         ' genre clears the NCM mark.
         If Trim(txt_Genero.Text) = "01" Then
            If Trim(txt_NCM.Text) = "" Then
               Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_NCM, "Para o Gênero do Material Informado é Obrigatório Informar o Código do NCM.", ErrorIconAlignment.MiddleLeft)
            Else
               Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_NCM, "", ErrorIconAlignment.MiddleLeft)
            End If
         Else
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_NCM, "", ErrorIconAlignment.MiddleLeft)
         End If

         ' OrElse keeps a blank quantity from reaching CInt. Because the outer operator is And,
         ' the quantity is parsed even when X_Selos_IPI is False, so non-numeric, non-blank text
         ' throws here and ends in the Catch.
         If X_Selos_IPI And ((txt_Quantidade_Selos.Text = "") OrElse (CInt(txt_Quantidade_Selos.Text) < 0)) Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Quantidade_Selos, "Quantidade de Selos Inválida.", ErrorIconAlignment.MiddleLeft)
         Else
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Quantidade_Selos, "", ErrorIconAlignment.MiddleLeft)
         End If

         ' With PIS/COFINS retention on (index 1), both percentages must be numeric. With it off,
         ' both marks are cleared, because the percentages are then saved as 0 and are not read.
         If cmb_RetemPisCofins.SelectedIndex = 1 Then
            If Not IsNumeric(txtPercentualRetencaoPis.Text) Then
               Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtPercentualRetencaoPis, "Campo Percentual de Retenção de Pis é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txtPercentualRetencaoCofins.Text) Then
               Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtPercentualRetencaoCofins, "Campo Percentual de Retenção de Cofins é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
         Else
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtPercentualRetencaoPis, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtPercentualRetencaoCofins, "", ErrorIconAlignment.MiddleLeft)

         End If

         ' Per-product IBS/CBS taxation needs at least one classification flagged IsPadrao for
         ' this material code. Without one, the user gets a message box, the combo is marked, and
         ' the save stops at once instead of waiting for the gate below.
         If cmb_UtilizaTributacaoIbsCbsProduto.SelectedIndex = 1 Then
            Dim classificacaoSelecionada = _materialClassificacaoTributariaIbsCbsRepositorio.ObterPorIdMaterial(txt_Codigo.Text)

            If classificacaoSelecionada.Where(Function(x) x.IsPadrao).FirstOrDefault Is Nothing Then
               MsgBox("Não existem produtos cadastrados na Classificação Tributaria.", vbExclamation, My.Application.Info.Title)

               Provider_Erro(My.Forms.frm_Principal.ErrorProvider, cmb_UtilizaTributacaoIbsCbsProduto, "Não existem produtos cadastrados na Classificação Tributaria", ErrorIconAlignment.MiddleLeft)
               Exit Sub
            Else
               Provider_Erro(My.Forms.frm_Principal.ErrorProvider, cmb_UtilizaTributacaoIbsCbsProduto, "", ErrorIconAlignment.MiddleLeft)

            End If
         Else
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, cmb_UtilizaTributacaoIbsCbsProduto, "", ErrorIconAlignment.MiddleLeft)

         End If

         ' This is the single gate for the validations above. Any control of this form that still
         ' has an ErrorProvider message stops the save, shows the summary message and moves focus
         ' to a control that has an error.
         If Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
            Seta_Foco_Erro(My.Forms.frm_Principal.ErrorProvider, Me)
            Exit Sub
         End If

         Valida_Codigo_Barra()

         ' Stops silently if ValidarConfiguracoesIntegracaoMercos returns False; any message is
         ' left to that method.
         If Not ValidarConfiguracoesIntegracaoMercos() Then Exit Sub

         My.Forms.frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
         Application.DoEvents()
         ' The flag is reset on each attempt, so only a price change detected during this save
         ' marks the record as edited by price.
         X_Vl_Editado = False
         If TbMateriais.State = 1 Then TbMateriais.Close()
         Dim sSQL As String = ""
         ' A positive numeric code opens that row; for example "125" gives WHERE CD_MATERIAL =
         ' 125. Otherwise CD_MATERIAL = 0 is selected, which gives the set that AddNew works on
         ' below. The code goes into the SQL text as typed, after the IsNumeric test.
         If IsNumeric(txt_Codigo.Text) AndAlso txt_Codigo.Text > 0 Then
            sSQL = String.Format("SELECT * FROM DBO.TBL_MATERIAIS WHERE (CD_MATERIAL = {0})", txt_Codigo.Text)
         Else
            sSQL = "SELECT * FROM DBO.TBL_MATERIAIS WHERE (CD_MATERIAL = 0)"
         End If
         TbMateriais.ActiveConnection = CnBanco
         ' A dynamic cursor with pessimistic locking holds the row while fields are assigned. The
         ' assignments stay pending until Update, and Close or CancelUpdate releases them.
         TbMateriais.Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
         sSQL = String.Empty
         ' A label without a valid date is treated as a new record, and only then are duplicates
         ' checked. Single quotes in the name are doubled so it stays a valid SQL literal; for
         ' example O'Neil becomes O''Neil.
         If Not IsDate(lbl_DtCadastro.Text) Then
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Verificando se Produto Existe - Nome."
            Application.DoEvents()
            If Busca_Count("TBL_MATERIAIS", "DS_MATERIAL = '" & Replace(Trim(txt_Material.Text), "'", "''") & "'") > 0 Then
               MsgBox("Já Existe um Produto com o Nome Informado! Impossível Salvar o Registro Atual.", vbExclamation, My.Application.Info.Title)
               ' This exit comes before Loading_Inicia, so there is no loading indicator to end.
               ' Both early exits after Loading_Inicia call Loading_Fim first.
               Exit Sub
            End If
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Verificando se Produto Existe - Código."
            Application.DoEvents()
            ' A code already in use does not stop the save. A new code is taken from
            ' Busca_MaxItem, and the insert-or-update test below uses that new value.
            If Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & txt_Codigo.Text) > 0 Then
               MsgBox("Já Existe um Produto com o Código Informado! O Sistema irá Gerar o Código Automaticamente.", vbExclamation, My.Application.Info.Title)
               txt_Codigo.Text = Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS", "")
            End If
         End If

         Loading_Inicia(False)

         ' A controlled product must have a classification other than index 0. This check comes
         ' after the gate, so it marks the combo and stops the save directly.
         If cmb_Controlado.SelectedIndex = 1 AndAlso cmb_Selecao_Classificacao.SelectedIndex = 0 Then
            Loading_Fim(False)
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, cmb_Selecao_Classificacao, "Informe a classificação do Produto.", ErrorIconAlignment.MiddleLeft)
            Exit Sub
         End If

         ' This only applies when the opened set holds a row. If the price on the form differs
         ' from the stored VL_VENDA, for example a stored 10.00 against a typed 12.50, the record
         ' is flagged and a history entry is written. When X_Atualizar_Valor_Tabela_Preco is set
         ' and the new price is above zero, the price tables are updated and passed the stored
         ' price as the old value.
         If TbMateriais.RecordCount > 0 Then
            If CDbl(txt_VlVenda.Text) <> TbMateriais.Fields("VL_VENDA").Value Then
               X_Vl_Editado = True
               Dim Motivo_Alteracao As String = String.Empty
               If X_Informar_Motivo_Alteracao_Preco_Venda Then
                  ' An empty or all-space reason, which is also what InputBox returns on Cancel,
                  ' aborts the save. Nothing has been written to the material row at that point.
                  Motivo_Alteracao = InputBox("Informe o Motivo da Alteração de Valor: ", "Motivo Alteração Valor", "")
                  If Trim(Motivo_Alteracao) = "" Then
                     MsgBox("Motivo Deve Ser Informado!", vbExclamation, My.Application.Info.Title)
                     Loading_Fim(False)
                     Exit Sub
                  End If
               End If
               Grava_Historico_Alteracao_Valor_Venda_Material(txt_Codigo.Text, txt_VlVenda.Text, Vl_Venda_Aux, Motivo_Alteracao)
               If X_Atualizar_Valor_Tabela_Preco AndAlso txt_VlVenda.Text > 0 Then
                  Atualiza_Tabela_Preco(txt_Codigo.Text, txt_VlVenda.Text, TbMateriais.Fields("VL_VENDA").Value)
               End If
            End If
         End If

         ' Insert or update is decided by counting rows with the current code, not by what the
         ' recordset holds. Only a new record gets the creating user and its code. The updating
         ' user is set in both cases.
         If Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & txt_Codigo.Text) <= 0 Then
            TbMateriais.AddNew()
            TbMateriais.Fields("CD_USUARIO").Value = Codigo_Usuario
            TbMateriais.Fields("CD_MATERIAL").Value = txt_Codigo.Text
         End If
         TbMateriais.Fields("CD_USUARIOAT").Value = Codigo_Usuario


         If cmb_Controlado.SelectedIndex = 1 Then
            ' The classification is written only for controlled products; for any other product
            ' the stored value is left as it was.
            TbMateriais.Fields("NR_SELECAO_CLASSIFICACAO_SIPROQUIM").Value = cmb_Selecao_Classificacao.SelectedIndex
         End If
         ' The sale and invoice descriptions are written together, and only when either one
         ' differs from the values held in Ds_Material_Anterior and Ds_Material_NF_Anterior.
         If txt_Material.Text <> Ds_Material_Anterior Or txt_Material_Venda.Text <> Ds_Material_NF_Anterior Then
            TbMateriais.Fields("DS_MATERIAL").Value = txt_Material.Text
            TbMateriais.Fields("DS_MATERIAL_NF").Value = txt_Material_Venda.Text
         End If
         ' Pattern used for optional codes: numeric text is stored as it is, and anything else
         ' stores NULL. The text columns further down follow the same idea: trimmed blank text
         ' stores NULL.
         If IsNumeric(txt_Classificacao_item.Text) Then
            TbMateriais.Fields("CD_CLASSIFICACAO_ITEM").Value = txt_Classificacao_item.Text
         Else
            TbMateriais.Fields("CD_CLASSIFICACAO_ITEM").Value = DBNull.Value
         End If
         ' Unit, subgroup and item type have no NULL fallback, because the validation gate has
         ' already required them to be numeric.
         TbMateriais.Fields("CD_UNIDADE").Value = txt_Unidade.Text
         TbMateriais.Fields("CD_SUBGRUPO").Value = txt_SubGrupo.Text
         TbMateriais.Fields("CD_TIPO_ITEM").Value = txt_Tipo_Item.Text
         If IsNumeric(txt_CME_DUF.Text) Then
            TbMateriais.Fields("CD_CME_DUF").Value = txt_CME_DUF.Text
         Else
            TbMateriais.Fields("CD_CME_DUF").Value = DBNull.Value
         End If
         If IsNumeric(txt_CME_FUF.Text) Then
            TbMateriais.Fields("CD_CME_FUF").Value = txt_CME_FUF.Text
         Else
            TbMateriais.Fields("CD_CME_FUF").Value = DBNull.Value
         End If
         If IsNumeric(txt_Marca.Text) Then
            TbMateriais.Fields("CD_MARCA").Value = txt_Marca.Text
         Else
            TbMateriais.Fields("CD_MARCA").Value = DBNull.Value
         End If
         If IsNumeric(txt_Classificacao.Text) Then
            TbMateriais.Fields("CD_CLASSIFICACAO").Value = txt_Classificacao.Text
         Else
            TbMateriais.Fields("CD_CLASSIFICACAO").Value = DBNull.Value
         End If
         If IsNumeric(txt_Genero.Text) Then
            TbMateriais.Fields("CD_GENERO").Value = txt_Genero.Text
         Else
            TbMateriais.Fields("CD_GENERO").Value = DBNull.Value
         End If
         If IsNumeric(txt_Conta_Ctb.Text) Then
            TbMateriais.Fields("CD_CONTA_CTB").Value = txt_Conta_Ctb.Text
         Else
            TbMateriais.Fields("CD_CONTA_CTB").Value = DBNull.Value
         End If
         If IsNumeric(txt_Conta_Ctb_APrazo.Text) Then
            TbMateriais.Fields("CD_CONTA_CTB_APRAZO").Value = txt_Conta_Ctb_APrazo.Text
         Else
            TbMateriais.Fields("CD_CONTA_CTB_APRAZO").Value = DBNull.Value
         End If
         If IsNumeric(txt_EX.Text) Then
            TbMateriais.Fields("CD_EX").Value = txt_EX.Text
         Else
            TbMateriais.Fields("CD_EX").Value = DBNull.Value
         End If
         If IsNumeric(txt_Localizacao_Estoque_Cadastro.Text) Then
            TbMateriais.Fields("CD_LOCALIZACAO_ESTOQUE_CADASTRO").Value = txt_Localizacao_Estoque_Cadastro.Text
         Else
            TbMateriais.Fields("CD_LOCALIZACAO_ESTOQUE_CADASTRO").Value = DBNull.Value
         End If
         If IsNumeric(txt_Fornecedor.Text) Then
            TbMateriais.Fields("CD_FORNECEDOR").Value = txt_Fornecedor.Text
         Else
            TbMateriais.Fields("CD_FORNECEDOR").Value = DBNull.Value
         End If
         If IsNumeric(txt_Tipo_Embalagem.Text) Then
            TbMateriais.Fields("CD_TIPO_EMBALAGEM").Value = txt_Tipo_Embalagem.Text
         Else
            TbMateriais.Fields("CD_TIPO_EMBALAGEM").Value = DBNull.Value
         End If
         If IsNumeric(txt_Grade_Tributaria.Text) Then
            TbMateriais.Fields("CD_GRADE_TRIBUTARIA").Value = txt_Grade_Tributaria.Text
         Else
            TbMateriais.Fields("CD_GRADE_TRIBUTARIA").Value = DBNull.Value
         End If
         If IsNumeric(txt_Tipo_Garantia.Text) Then
            TbMateriais.Fields("CD_TIPO_GARANTIA").Value = txt_Tipo_Garantia.Text
         Else
            TbMateriais.Fields("CD_TIPO_GARANTIA").Value = DBNull.Value
         End If
         If IsNumeric(txt_Unidade_Indice.Text) Then
            TbMateriais.Fields("CD_UNIDADE_INDICE").Value = txt_Unidade_Indice.Text
         Else
            TbMateriais.Fields("CD_UNIDADE_INDICE").Value = DBNull.Value
         End If
         ' CD_CODBARRA keeps numeric text or the literal "SEM GTIN"; anything else stores NULL.
         ' DS_CODBARRA is filled by ObterDsCodigoBarras whenever the text is not blank. So a code
         ' such as "ABC123" gives NULL in CD_CODBARRA but a value in DS_CODBARRA.
         If IsNumeric(txt_CodBarras.Text) OrElse txt_CodBarras.Text = "SEM GTIN" Then
            TbMateriais.Fields("CD_CODBARRA").Value = txt_CodBarras.Text
         Else
            TbMateriais.Fields("CD_CODBARRA").Value = DBNull.Value
         End If
         If Trim(txt_CodBarras.Text) <> "" Then
            TbMateriais.Fields("DS_CODBARRA").Value = ObterDsCodigoBarras(txt_CodBarras.Text)
         Else
            TbMateriais.Fields("DS_CODBARRA").Value = DBNull.Value
         End If
         If Trim(txt_CodIdentificacao.Text) <> "" Then
            TbMateriais.Fields("CD_IDENTIFICACAO").Value = txt_CodIdentificacao.Text
         Else
            TbMateriais.Fields("CD_IDENTIFICACAO").Value = DBNull.Value
         End If
         If Trim(txt_NCM.Text) <> "" Then
            TbMateriais.Fields("CD_NCM").Value = txt_NCM.Text
         Else
            TbMateriais.Fields("CD_NCM").Value = DBNull.Value
         End If
         If Trim(txt_Cor.Text) <> "" Then
            TbMateriais.Fields("DS_COR").Value = txt_Cor.Text
         Else
            TbMateriais.Fields("DS_COR").Value = DBNull.Value
         End If
         If Trim(txt_Tamanho.Text) <> "" Then
            TbMateriais.Fields("DS_TAMANHO").Value = txt_Tamanho.Text
         Else
            TbMateriais.Fields("DS_TAMANHO").Value = DBNull.Value
         End If
         ' A blank reference falls back to the material code, so CD_REFERENCIA is never stored as
         ' NULL here.
         If Trim(txt_NrReferencia.Text) <> "" Then
            TbMateriais.Fields("CD_REFERENCIA").Value = txt_NrReferencia.Text
         Else
            TbMateriais.Fields("CD_REFERENCIA").Value = txt_Codigo.Text
         End If
         If IsDate(txt_DtUltima_Venda.Text) Then
            TbMateriais.Fields("DT_ULTIMA_VENDA").Value = txt_DtUltima_Venda.Text
         Else
            TbMateriais.Fields("DT_ULTIMA_VENDA").Value = DBNull.Value
         End If
         If IsDate(txt_DtUltima_Compra.Text) Then
            TbMateriais.Fields("DT_ULTIMA_COMPRA").Value = txt_DtUltima_Compra.Text
         Else
            TbMateriais.Fields("DT_ULTIMA_COMPRA").Value = DBNull.Value
         End If
         ' Combo values are stored as SelectedIndex. The order of items in each combo therefore
         ' decides the stored number, and reordering items changes the meaning of existing data.
         TbMateriais.Fields("NR_TIPO_ASSINATURA").Value = cmb_Tipo_Assinatura.SelectedIndex
         TbMateriais.Fields("NR_TIPO_UTILIZACAO").Value = cmb_Tipo_Utilizacao.SelectedIndex
         If IsNumeric(txtCodigoTPN.Text) Then
            TbMateriais.Fields("CD_TPN").Value = txtCodigoTPN.Text
         Else
            TbMateriais.Fields("CD_TPN").Value = DBNull.Value
         End If
         ' Each numeric field is converted with CDbl, which follows the current culture. Blank or
         ' non-numeric text throws, and the Catch then cancels the pending edit, so nothing from
         ' this save is written to the row.
         TbMateriais.Fields("NR_ESTOQUE_MINIMO").Value = CDbl(txt_NrEstoque_Minimo.Text)
         TbMateriais.Fields("NR_ESTOQUE_MAXIMO").Value = CDbl(txt_NrEstoque_Maximo.Text)
         TbMateriais.Fields("NR_DIAS_REPOSICAO").Value = CDbl(txt_NrDias_Reposicao.Text)
         TbMateriais.Fields("NR_PESO_BRUTO").Value = CDbl(txt_NrPeso_Bruto.Text)
         TbMateriais.Fields("NR_PESO_LIQUIDO").Value = CDbl(txt_NrPeso_Liquido.Text)
         TbMateriais.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value = CDbl(txt_PrMargem_ST.Text)
         TbMateriais.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES").Value = CDbl(txt_PrMargem_ST_Emp_Simples.Text)
         TbMateriais.Fields("NR_PERCENTUAL_RED_ICMS").Value = CDbl(txt_PrRed_ICMS.Text)
         TbMateriais.Fields("NR_LUCRO_ESTIMADO").Value = CDbl(txt_Lucro_Estimado.Text)
         TbMateriais.Fields("NR_LUCRO_MINIMO_ESTIMADO").Value = CDbl(txt_Lucro_Minimo_Estimado.Text)
         TbMateriais.Fields("AL_IPI").Value = CDbl(txt_PrIPI.Text)
         TbMateriais.Fields("AL_ICMS_DENTRO_UF").Value = CDbl(txt_PrICMS_DUF.Text)
         TbMateriais.Fields("AL_FUNRURAL").Value = CDbl(txt_PrFunrural.Text)
         TbMateriais.Fields("VL_FATOR_CONVERSAO_UNIDADE_TRIBUTAVEL").Value = CDbl(txt_FatorConversaoUnidadeTributavel.Text)
         TbMateriais.Fields("VL_CUSTO_REPOSICAO").Value = CDbl(txt_VlReposicao.Text)
         TbMateriais.Fields("VL_VENDA").Value = CDbl(txt_VlVenda.Text)
         TbMateriais.Fields("VL_MINIMO_VENDA").Value = CDbl(txt_VlVenda_Minimo.Text)
         TbMateriais.Fields("NR_PERCENTUAL_COMISSAO").Value = CDbl(txt_PrComissao.Text)
         TbMateriais.Fields("VL_VALOR_PAUTA").Value = CDbl(txt_Valor_Pauta.Text)
         TbMateriais.Fields("VL_VENDA_DOIS").Value = CDbl(txt_VlVenda_Dois.Text)
         TbMateriais.Fields("VL_CUSTO_GERENCIAL").Value = CDbl(txt_VlCusto_Gerencial.Text)
         TbMateriais.Fields("NR_INDICE").Value = CDbl(txt_NrIndice.Text)
         TbMateriais.Fields("NR_INDICE_VOLUME").Value = CDbl(txt_NrIndice_Volume.Text)
         TbMateriais.Fields("PR_II").Value = CDbl(txt_II.Text)
         TbMateriais.Fields("NR_DENSIDADE").Value = CDbl(txt_NrDensidade.Text)
         TbMateriais.Fields("NR_CONCENTRACAO").Value = CDbl(txt_NrConcentracao.Text)
         TbMateriais.Fields("NR_ALTURA_MINIMA").Value = CDbl(txt_NrAltura_Minima.Text)
         TbMateriais.Fields("NR_LARGURA_MINIMA").Value = CDbl(txt_NrLargura_Minima.Text)
         TbMateriais.Fields("NR_EMBALAGEM_VENDA").Value = CDbl(txt_NrEmbalagem_Venda.Text)
         TbMateriais.Fields("NR_METRO_QUADRADO_MINIMO").Value = CDbl(txt_NrMetro_Quadrado_Minimo.Text)
         TbMateriais.Fields("NR_ALTURA").Value = CDbl(txt_NrAltura.Text)
         TbMateriais.Fields("NR_LARGURA").Value = CDbl(txt_NrLargura.Text)
         TbMateriais.Fields("NR_COMPRIMENTO").Value = CDbl(txt_NrComprimento.Text)
         TbMateriais.Fields("NR_ESPESSURA").Value = CDbl(txt_NrEspessura.Text)
         TbMateriais.Fields("NR_CORTE").Value = CDbl(txt_NrCorte.Text)
         TbMateriais.Fields("VL_CUSTO_FINAL").Value = CDbl(txt_VlCusto_Final.Text)
         TbMateriais.Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value = CDbl(txt_NrIndice_CalculoQtde_Peso.Text)
         TbMateriais.Fields("PR_DESPESA_ALOCADA_MARKUP").Value = CDbl(txt_PrDespesa_Alocada_Markup.Text)
         TbMateriais.Fields("PR_CUSTO_ALOCADO_MARKUP").Value = CDbl(txt_PrCusto_Alocado_Markup.Text)
         TbMateriais.Fields("X_ATIVO").Value = cmb_Ativo.SelectedIndex
         TbMateriais.Fields("X_ISENTO_COFINS").Value = cmb_IsentoCofins.SelectedIndex
         TbMateriais.Fields("X_ISENTO_PIS").Value = cmb_IsentoPis.SelectedIndex
         TbMateriais.Fields("X_INCENTIVO_FISCAL").Value = cmb_Incentivo_Fiscal.SelectedIndex
         TbMateriais.Fields("X_AGROTOXICO").Value = cmb_Agrotoxico.SelectedIndex
         TbMateriais.Fields("X_GERA_RECEITUARIO_AGRONOMICO").Value = cmbGeraReceituarioAgronomico.SelectedIndex
         TbMateriais.Fields("X_CONTROLADO").Value = cmb_Controlado.SelectedIndex
         TbMateriais.Fields("X_CONTROLE_EXERCITO").Value = cmbControladoExercito.SelectedIndex
         TbMateriais.Fields("CD_ORIGEM").Value = cmb_Origem.SelectedIndex
         TbMateriais.Fields("X_EXIBIR_PDV").Value = cmb_Exibir_PDV.SelectedIndex
         TbMateriais.Fields("X_CONTROLAR_PAUTA_FORA_UF").Value = cmb_Controlado_Pauta.SelectedIndex
         TbMateriais.Fields("X_CALCULA_METRO_CUBICO").Value = cmb_Calcular_MTCubico.SelectedIndex
         TbMateriais.Fields("X_CALCULA_METRO_QUADRADO").Value = cmb_Calcular_MTQuadrado.SelectedIndex
         TbMateriais.Fields("X_CALCULA_METRO_LINEAR").Value = cmb_Calcular_MTLinear.SelectedIndex
         TbMateriais.Fields("X_CALCULA_QUANTIDADE_PESO").Value = cmb_Calcular_Peso.SelectedIndex
         TbMateriais.Fields("X_INTEGRACAO_PEDIDO_WEB").Value = cmb_Integracao_web.SelectedIndex
         TbMateriais.Fields("X_LEMBRETE_VENDA_OBS").Value = cmb_Lembrete_OBS.SelectedIndex
         TbMateriais.Fields("NR_INDICADOR_PROPRIEDADE").Value = cmb_IndPropriedade.SelectedIndex
         ' Only the first character of the ECF situation text is stored. It is the same character
         ' tested for "T" during validation.
         TbMateriais.Fields("NR_SITTRIBUTARIA_ECF").Value = Mid(cmb_SitTributariaECF.Text, 1, 1)
         TbMateriais.Fields("NR_ALIQUOTA_TRIBUTOS_NF").Value = CDbl(txt_NrAliquota_Tributo_NF.Text)
         TbMateriais.Fields("NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO").Value = CDbl(txt_NrAliquota_Tributo_NF_Importacao.Text)
         TbMateriais.Fields("AL_IPI_QUANTIDADE").Value = CDbl(txt_IPI_Qtde.Text)
         TbMateriais.Fields("AL_COFINS_QUANTIDADE").Value = CDbl(txt_COFINS_Qtde.Text)
         TbMateriais.Fields("AL_PIS_QUANTIDADE").Value = CDbl(txt_PIS_Qtde.Text)
         TbMateriais.Fields("NR_QUANTIDADE_UNITARIA").Value = CDbl(txt_Qtde_Unitario.Text)
         TbMateriais.Fields("X_EXIBIR_RELATORIO_INVENTARIO").Value = cmb_Exibir_Relatorio_Inventario.SelectedIndex
         TbMateriais.Fields("X_CONTROLE_ESTOQUE_LOTE").Value = cmdControleEstoquePorLote.SelectedIndex
         TbMateriais.Fields("X_USAR_CONTROLE_NUMERO_SERIE").Value = cmdControleEstoquePorNumeroSerie.SelectedIndex
         TbMateriais.Fields("X_CALCULA_FCP").Value = cmb_Fundo_Combate_Pobreza.SelectedIndex
         TbMateriais.Fields("X_CALCULA_FCP_ST").Value = cmbFundoCombatePobrezaST.SelectedIndex
         ' Unlike the other combos, the TalroLix product type index is passed through
         ' ControleIndicesTalroLix with True before it is stored.
         TbMateriais.Fields("NR_TIPO_PRODUTO_TALROLIX").Value = ControleIndicesTalroLix(cbxTipoProdutoTalroLix.SelectedIndex, True)
         TbMateriais.Fields("NR_ORIGEM_MERCADORIA_TALROLIX").Value = cmbOrigemMercadoriaTalroLix.SelectedIndex
         TbMateriais.Fields("X_ATIVAR_RASTREABILIDADE").Value = cmbAtivarRastreabilidade.SelectedIndex
         If Trim(txtCodigoAgregacao.Text) <> "" Then
            TbMateriais.Fields("CD_AGREGACAO").Value = txtCodigoAgregacao.Text
         Else
            TbMateriais.Fields("CD_AGREGACAO").Value = DBNull.Value
         End If
         ' IsNullOrEmpty is used here without Trim, so a code made only of spaces is stored as it
         ' is, unlike the trimmed text columns.
         If Not String.IsNullOrEmpty(txtCodigoAnvisa.Text) Then
            TbMateriais.Fields("DS_CODIGO_ANVISA").Value = txtCodigoAnvisa.Text
         Else
            TbMateriais.Fields("DS_CODIGO_ANVISA").Value = DBNull.Value
         End If
         ' A missing or non-numeric ANVISA maximum price stores 0.0 instead of NULL.
         If IsNumeric(txtValorMpcAnvisa.Text) Then
            TbMateriais.Fields("VL_MPC_ANVISA").Value = CDbl(txtValorMpcAnvisa.Text)
         Else
            TbMateriais.Fields("VL_MPC_ANVISA").Value = 0.0
         End If
         If Trim(cmb_Estado_Produto.Text) <> "" Then
            TbMateriais.Fields("DS_ESTADO_PRODUTO").Value = cmb_Estado_Produto.Text
         Else
            TbMateriais.Fields("DS_ESTADO_PRODUTO").Value = DBNull.Value
         End If
         TbMateriais.Fields("CD_CONTROLE_ARMAMENTO").Value = cmbControleArmamentos.SelectedIndex
         If IsNumeric(txtCalibre.Text) Then
            TbMateriais.Fields("CD_CALIBRE").Value = txtCalibre.Text
         Else
            TbMateriais.Fields("CD_CALIBRE").Value = DBNull.Value
         End If
         If IsNumeric(txt_ContaCTB_SPED.Text) Then
            TbMateriais.Fields("CD_CONTA_CONTABIL_SPED").Value = txt_ContaCTB_SPED.Text
         Else
            TbMateriais.Fields("CD_CONTA_CONTABIL_SPED").Value = DBNull.Value
         End If
         If IsNumeric(txt_Material_Fracionado.Text) Then
            TbMateriais.Fields("CD_MATERIAL_FRACIONADO").Value = txt_Material_Fracionado.Text
         Else
            TbMateriais.Fields("CD_MATERIAL_FRACIONADO").Value = DBNull.Value
         End If
         If IsNumeric(txt_Forma.Text) Then
            TbMateriais.Fields("CD_FORMA").Value = txt_Forma.Text
         Else
            TbMateriais.Fields("CD_FORMA").Value = DBNull.Value
         End If
         If IsNumeric(txt_Tipo.Text) Then
            TbMateriais.Fields("CD_TIPO").Value = txt_Tipo.Text
         Else
            TbMateriais.Fields("CD_TIPO").Value = DBNull.Value
         End If
         If IsNumeric(txt_Medida.Text) Then
            TbMateriais.Fields("CD_MEDIDA").Value = txt_Medida.Text
         Else
            TbMateriais.Fields("CD_MEDIDA").Value = DBNull.Value
         End If
         If IsNumeric(txt_Conta_Contabil_Despesa_NFEntrada.Text) Then
            TbMateriais.Fields("CD_CONTA_CONTABIL_DESPESA").Value = txt_Conta_Contabil_Despesa_NFEntrada.Text
         Else
            TbMateriais.Fields("CD_CONTA_CONTABIL_DESPESA").Value = DBNull.Value
         End If
         If IsNumeric(txt_Historico_Despesa_NFEntrada.Text) Then
            TbMateriais.Fields("CD_HISTORICO_DESPESA").Value = txt_Historico_Despesa_NFEntrada.Text
         Else
            TbMateriais.Fields("CD_HISTORICO_DESPESA").Value = DBNull.Value
         End If
         If Trim(txt_Finame.Text) <> "" Then
            TbMateriais.Fields("CD_FINAME").Value = txt_Finame.Text
         Else
            TbMateriais.Fields("CD_FINAME").Value = DBNull.Value
         End If
         If Trim(txt_NrCertificado.Text) <> "" Then
            TbMateriais.Fields("NR_CERTIFICADO").Value = txt_NrCertificado.Text
         Else
            TbMateriais.Fields("NR_CERTIFICADO").Value = DBNull.Value
         End If
         If Trim(txt_UFCertificado.Text) <> "" Then
            TbMateriais.Fields("DS_UF_CERTIFICADO").Value = txt_UFCertificado.Text
         Else
            TbMateriais.Fields("DS_UF_CERTIFICADO").Value = DBNull.Value
         End If
         If Trim(txt_OBS.Text) <> "" Then
            TbMateriais.Fields("DS_OBS").Value = txt_OBS.Text
         Else
            TbMateriais.Fields("DS_OBS").Value = DBNull.Value
         End If
         If Trim(txtCodigoNFCe.Text) <> "" Then
            TbMateriais.Fields("DS_CODIGO_NFCE").Value = txtCodigoNFCe.Text
         Else
            TbMateriais.Fields("DS_CODIGO_NFCE").Value = DBNull.Value
         End If
         If Trim(txt_OBSNF.Text) <> "" Then
            TbMateriais.Fields("DS_OBSNF").Value = txt_OBSNF.Text
         Else
            TbMateriais.Fields("DS_OBSNF").Value = DBNull.Value
         End If
         If Trim(txt_Localizacao_Estoque.Text) <> "" Then
            TbMateriais.Fields("DS_LOCALIZACAO_ESTOQUE").Value = txt_Localizacao_Estoque.Text
         Else
            TbMateriais.Fields("DS_LOCALIZACAO_ESTOQUE").Value = DBNull.Value
         End If
         If Trim(txt_NrCod_Inteligente.Text) <> "" Then
            TbMateriais.Fields("CD_INTELIGENTE").Value = txt_NrCod_Inteligente.Text
         Else
            TbMateriais.Fields("CD_INTELIGENTE").Value = DBNull.Value
         End If
         If Trim(txt_Filiais.Text) <> "" Then
            TbMateriais.Fields("CD_FILIAL_MATERIAL").Value = txt_Filiais.Text
         Else
            TbMateriais.Fields("CD_FILIAL_MATERIAL").Value = DBNull.Value
         End If
         If Trim(txt_Regra_Custo_Final.Text) <> "" Then
            TbMateriais.Fields("DS_REGRA_CUSTO_FINAL").Value = txt_Regra_Custo_Final.Text
         Else
            TbMateriais.Fields("DS_REGRA_CUSTO_FINAL").Value = DBNull.Value
         End If
         If IsNumeric(txt_Entidade_Indicador_Propriedade.Text) Then
            TbMateriais.Fields("CD_ENTIDADE_PROPRIEDADE").Value = txt_Entidade_Indicador_Propriedade.Text
         Else
            TbMateriais.Fields("CD_ENTIDADE_PROPRIEDADE").Value = DBNull.Value
         End If
         ' IIf evaluates both branches and returns Object, which lets the column receive either
         ' the text or DBNull.
         TbMateriais.Fields("CD_CEST").Value = IIf(Trim(txt_Cest.Text) <> "", txt_Cest.Text, DBNull.Value)
         TbMateriais.Fields("X_GERA_DACON").Value = cmb_Dacon.SelectedIndex
         TbMateriais.Fields("AL_PIS_DACON").Value = CDbl(txt_Dacon_AlPis.Text)
         TbMateriais.Fields("AL_COFINS_DACON").Value = CDbl(txt_Dacon_AlCofins.Text)
         TbMateriais.Fields("AL_PIS_DACON_ENTRADA").Value = CDbl(txt_Dacon_AlPISEntrada.Text)
         TbMateriais.Fields("AL_COFINS_DACON_ENTRADA").Value = CDbl(txt_Dacon_AlCofinsEntrada.Text)
         If IsNumeric(txt_Dacon_SitTributaria_PIS_Entrada.Text) Then
            TbMateriais.Fields("CD_SITTRIBUTARIA_PIS_COFINS_ENTRADA").Value = txt_Dacon_SitTributaria_PIS_Entrada.Text
         Else
            TbMateriais.Fields("CD_SITTRIBUTARIA_PIS_COFINS_ENTRADA").Value = DBNull.Value
         End If
         If IsNumeric(txt_Dacon_SitTributaria_PIS_Saida.Text) Then
            TbMateriais.Fields("CD_SITTRIBUTARIA_PIS_COFINS_SAIDA").Value = txt_Dacon_SitTributaria_PIS_Saida.Text
         Else
            TbMateriais.Fields("CD_SITTRIBUTARIA_PIS_COFINS_SAIDA").Value = DBNull.Value
         End If
         If IsNumeric(txt_Dacon_SitTributaria_COFINS_Entrada.Text) Then
            TbMateriais.Fields("CD_SITTRIBUTARIA_COFINS_ENTRADA").Value = txt_Dacon_SitTributaria_COFINS_Entrada.Text
         Else
            TbMateriais.Fields("CD_SITTRIBUTARIA_COFINS_ENTRADA").Value = DBNull.Value
         End If
         If IsNumeric(txt_Dacon_SitTributaria_COFINS_Saida.Text) Then
            TbMateriais.Fields("CD_SITTRIBUTARIA_COFINS_SAIDA").Value = txt_Dacon_SitTributaria_COFINS_Saida.Text
         Else
            TbMateriais.Fields("CD_SITTRIBUTARIA_COFINS_SAIDA").Value = DBNull.Value
         End If
         ' The PIS entry and exit boxes are each written twice: to the combined PIS/COFINS columns
         ' above and to these PIS-only columns, so both pairs always hold the same values.
         If IsNumeric(txt_Dacon_SitTributaria_PIS_Entrada.Text) Then
            TbMateriais.Fields("CD_SITTRIBUTARIA_PIS_ENTRADA").Value = txt_Dacon_SitTributaria_PIS_Entrada.Text
         Else
            TbMateriais.Fields("CD_SITTRIBUTARIA_PIS_ENTRADA").Value = DBNull.Value
         End If
         If IsNumeric(txt_Dacon_SitTributaria_PIS_Saida.Text) Then
            TbMateriais.Fields("CD_SITTRIBUTARIA_PIS_SAIDA").Value = txt_Dacon_SitTributaria_PIS_Saida.Text
         Else
            TbMateriais.Fields("CD_SITTRIBUTARIA_PIS_SAIDA").Value = DBNull.Value
         End If
         ' Index 0 means no assessment type and stores NULL. Any other item stores the first two
         ' characters of its text.
         If cmb_Dacon_Tipo_Apuracao.SelectedIndex > 0 Then
            TbMateriais.Fields("CD_TIPO_APURACAO_DACON").Value = Mid(cmb_Dacon_Tipo_Apuracao.Text, 1, 2)
         Else
            TbMateriais.Fields("CD_TIPO_APURACAO_DACON").Value = DBNull.Value
         End If
         If Trim(txt_Dacon_Tipo_Credito_PisCofins.Text) <> "" Then
            TbMateriais.Fields("CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS").Value = txt_Dacon_Tipo_Credito_PisCofins.Text
         Else
            TbMateriais.Fields("CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS").Value = DBNull.Value
         End If
         If Trim(txt_Dacon_Tipo_Debito_PisCofins.Text) <> "" Then
            TbMateriais.Fields("CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS").Value = txt_Dacon_Tipo_Debito_PisCofins.Text
         Else
            TbMateriais.Fields("CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS").Value = DBNull.Value
         End If
         If Trim(txt_Dacon_Codigo_Produto.Text) <> "" Then
            TbMateriais.Fields("CD_MATERIAL_DACON").Value = txt_Dacon_Codigo_Produto.Text
         Else
            TbMateriais.Fields("CD_MATERIAL_DACON").Value = DBNull.Value
         End If
         ' If() evaluates only the chosen branch and lets the expression carry either the text or
         ' DBNull into the column.
         TbMateriais.Fields("CD_PLANO_CONTA_DESPESA_EFD").Value = If(IsNumeric(txtContaContabilDespesa.Text), txtContaContabilDespesa.Text, DBNull.Value)
         TbMateriais.Fields("CD_PLANO_CONTA_RECEITA_EFD").Value = If(IsNumeric(txtContaContabilReceita.Text), txtContaContabilReceita.Text, DBNull.Value)
         If Trim(txtSitTributariaPISSaida.Text) <> "" Then
            TbMateriais.Fields("CD_SITTRIBUTARIA_PIS_MATERIAL").Value = txtSitTributariaPISSaida.Text
         Else
            TbMateriais.Fields("CD_SITTRIBUTARIA_PIS_MATERIAL").Value = DBNull.Value
         End If
         If Trim(txtSitTributariaCOFINSSaida.Text) <> "" Then
            TbMateriais.Fields("CD_SITTRIBUTARIA_COFINS_MATERIAL").Value = txtSitTributariaCOFINSSaida.Text
         Else
            TbMateriais.Fields("CD_SITTRIBUTARIA_COFINS_MATERIAL").Value = DBNull.Value
         End If

         ' The markup-edited flag is only ever set to True here. A save without a price change
         ' leaves the stored value as it was.
         If X_Vl_Editado Then TbMateriais.Fields("X_VL_VENDA_EDITADO_MARKUP").Value = True

         Dim repositorioMaterialUnidade As New Mivorio.Empresarial.Repositorio.RepositorioBase
         ' Reads the unit's area-total setting, with the unit code interpolated as typed. It was
         ' required to be numeric at validation.
         Dim X_Realizar_Calculo_Pela_Area_Total = repositorioMaterialUnidade.BuscarPorQuery(Of Boolean)($"SELECT X_REALIZAR_CALCULO_PELA_AREA_TOTAL FROM TBL_MATERIAIS_UNIDADE WHERE CD_UNIDADE = {txt_Unidade.Text}")

         TbMateriais.Fields("NR_AREA_ATENDIDA").Value = CDbl(txtAreaAtendida.Text)
         ' When the unit calculates by total area, the area typed on the form is overwritten by
         ' width times length; for example width 2 and length 3 give 6. The texts are converted to
         ' numbers for the multiplication.
         If X_Realizar_Calculo_Pela_Area_Total = True Then
            TbMateriais.Fields("NR_AREA_ATENDIDA").Value = txt_NrLargura.Text * txt_NrComprimento.Text
         End If

         TbMateriais.Fields("NR_PERCENTUAL_IMPOSTO_SELETIVO").Value = CDbl(txt_PrAliquota_Imposto_Seletivo.Text)

         TbMateriais.Fields("X_UTILIZA_TRIBUTACAO_IBS_CBS_PRODUTO").Value = cmb_UtilizaTributacaoIbsCbsProduto.SelectedIndex

         ' Removing the photo clears it first. A non-blank image path below then sets a new
         ' picture, so a chosen path wins over a removal in the same save.
         If removeuFoto Then
            TbMateriais.Fields("IM_FOTO").Value = DBNull.Value
         End If


         If Trim(lbl_CaminhoImagem.Text) <> "" Then

            Dim meuServico As Mivorio.Empresarial.Servico.Material = New Mivorio.Empresarial.Servico.Material(GetConnectionString())
            ' The service resizes the image at the path into a memory stream, and its bytes are
            ' stored in IM_FOTO.
            Dim ms As IO.MemoryStream = meuServico.RedimensionarImagem(lbl_CaminhoImagem.Text)
            TbMateriais.Fields("IM_FOTO").Value = ms.ToArray
         End If

         ' The update timestamp comes from the server through Busca_DataHora_Servidor, not from
         ' the local clock.
         TbMateriais.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
         ' CInt throws on blank or non-numeric text, which sends the save to the Catch.
         TbMateriais.Fields("NR_SELOS_IPI").Value = CInt(txt_Quantidade_Selos.Text)
         ' With retention off (index 0), the flag is False and both percentages are stored as 0
         ' regardless of the text boxes. With it on, the texts are converted with CDec.
         If cmb_RetemPisCofins.SelectedIndex = 0 Then
            TbMateriais.Fields("X_RETEM_PIS_COFINS").Value = False
            TbMateriais.Fields("NR_PERCENTUAL_RET_PIS").Value = 0
            TbMateriais.Fields("NR_PERCENTUAL_RET_COFINS").Value = 0
         Else
            TbMateriais.Fields("X_RETEM_PIS_COFINS").Value = True
            TbMateriais.Fields("NR_PERCENTUAL_RET_PIS").Value = CDec(txtPercentualRetencaoPis.Text)
            TbMateriais.Fields("NR_PERCENTUAL_RET_COFINS").Value = CDec(txtPercentualRetencaoCofins.Text)
         End If

         ' The technical-sheet update receives the replacement cost and material code just
         ' assigned to the pending record. These are the new values, read before Update commits
         ' them.
         AtualizarFichaTecnicaEntradas(TbMateriais.Fields("VL_CUSTO_REPOSICAO").Value, TbMateriais.Fields("CD_MATERIAL").Value)

         ' Update commits every pending field at once and Close releases the lock. The MD5 is then
         ' recorded for the saved row, selected by the same code.
         TbMateriais.Update()
         TbMateriais.Close()
         GravarMD5($"CD_MATERIAL = {txt_Codigo.Text}", "TBL_MATERIAIS", "")
         My.Forms.frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
         ' A non-empty frm_Detalhamento means this form was opened from another screen. The saved
         ' code is written into that screen's product field, then the record is reloaded and this
         ' form closes. A name that matches no Case writes nothing, but the form still closes.
         If frm_Detalhamento <> "" Then
            Select Case frm_Detalhamento
               Case "frm_Notas_Faturamento_Itens" : My.Forms.frm_Notas_Faturamento_Itens.txt_Produto.Text = txt_Codigo.Text
               Case "frm_Notas_Faturamento_Simplificado" : My.Forms.frm_Notas_Faturamento_Simplificado.txt_Produto.Text = txt_Codigo.Text
               Case "frm_Outras_Notas_Itens" : My.Forms.frm_Outras_Notas_Itens.txt_Produto.Text = txt_Codigo.Text
               Case "frm_Pedidos_Itens" : My.Forms.frm_Pedidos_Itens.txt_Produto.Text = txt_Codigo.Text
               Case "frm_Pedidos_Balcao" : My.Forms.frm_Pedidos_Balcao.txt_Produto.Text = txt_Codigo.Text
               Case "frm_Orcamentos_Itens" : My.Forms.frm_Orcamentos_Itens.txt_Produto.Text = txt_Codigo.Text
               Case "frm_Ordem_Servico_Produtos" : My.Forms.frm_Ordem_Servico_Produtos.txt_Produto.Text = txt_Codigo.Text
               Case "frm_Requisicao_Itens" : My.Forms.frm_Requisicao_Itens.txt_Produto.Text = txt_Codigo.Text
               Case "frm_Pre_Venda_Itens" : My.Forms.frm_Pre_Venda_Itens.txt_Produto.Text = txt_Codigo.Text
               Case "frm_Ordem_Producao_Consumo" : My.Forms.frm_Ordem_Producao_Consumo.txt_Produto.Text = txt_Codigo.Text
               Case "frm_Ordem_Producao_Produto_Produzido" : My.Forms.frm_Ordem_Producao_Produto_Produzido.txt_Produto.Text = txt_Codigo.Text
               Case "frm_Compras_Cotacao_Itens" : My.Forms.frm_Compras_Cotacao_Itens.txt_Produto.Text = txt_Codigo.Text
               Case "frm_Compras_Ordem_Compra_Itens" : My.Forms.frm_Compras_Ordem_Compra_Itens.txt_Produto.Text = txt_Codigo.Text
               Case "frm_Compras_Solicitacao_Itens" : My.Forms.frm_Compras_Solicitacao_Itens.txt_Produto.Text = txt_Codigo.Text
               Case "frm_NotaFiscal_Entrada_Itens" : My.Forms.frm_NotaFiscal_Entrada_Itens.txt_Produto.Text = txt_Codigo.Text
               Case "frm_Orcamentos_Balcao" : My.Forms.frm_Orcamentos_Balcao.txt_Produto.Text = txt_Codigo.Text
               Case "frm_Pre_Venda_Simplificado" : My.Forms.frm_Pre_Venda_Simplificado.txt_Produto.Text = txt_Codigo.Text
            End Select
            Codigo_Pesquisado = txt_Codigo.Text
            txt_DescCampo = ""
            Localizar()
            Me.Close()
            Exit Sub
         End If
         ' When opened on its own, the form reloads the record just saved through Localizar, using
         ' Codigo_Pesquisado.
         Codigo_Pesquisado = txt_Codigo.Text
         Localizar()
         My.Forms.frm_Principal.st_Status.Text = "Pronto."
      Catch ex As Exception
         ' CancelUpdate runs only when the recordset is open (State 1) and positioned on a record.
         ' It discards the pending field assignments so nothing partial is written. The error is
         ' then reported along with the method name.
         If TbMateriais.State = 1 AndAlso Not TbMateriais.BOF AndAlso Not TbMateriais.EOF Then TbMateriais.CancelUpdate()
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
      Finally
         ' Closing in Finally releases the locked row on every path, including early exits after
         ' the recordset was opened.
         If TbMateriais.State = 1 Then TbMateriais.Close()
      End Try

   End Sub
End Class
