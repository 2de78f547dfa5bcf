Imports Mivorio.Empresarial.Dominio.Entidades
Imports System.Text

Partial Public Class frm_Receituarios
    Inherits Form

#Region "Metodos"

    ''' <summary>
    ''' Works on the whole launch in one call and gives nothing back except through side effects:
    ''' the inserted rows, the status bar, txtModalidade, txt_mip_mep, txt_Observacoes, and
    ''' form-level members such as Nr_Cultura, Cod_Material, Codigo_Pesquisado, frm_Nome, cdCultura
    ''' and the Desc_ fields, which keep the values of the last item processed once it returns.
    ''' Because it reads and writes controls and calls Application.DoEvents, it has to run on the
    ''' form's UI thread.
    ''' </summary>
    Private Sub Verifica_Cultura_Faturamento()

        ' A single Try covers the whole loop and every INSERT, and no transaction is opened here.
        ' If the third of five items fails, the rows already inserted for the first two stay in
        ' TBL_RECEITUARIOS_GERADOS, the last three get none, and control jumps straight to the
        ' Catch, skipping the recordset closing and the status reset at the end.
        Try

            ' The status text is set before any query runs so the user sees that work has started;
            ' on success it is replaced by "Pronto." at the end, and on failure it stays as it is
            ' because the Catch does not touch it.
            st_Status.Text = "Aguarde... Verificando Itens."
            ' DoEvents pumps pending window messages so the new status text is painted before the
            ' database calls below block the UI thread; any other queued input on the form is also
            ' handled at this point.
            Application.DoEvents()

            ' Holds the invoice items of the launch; it is walked once from first to last row, and
            ' each row runs exactly one INSERT statement, which may add as many rows as the view
            ' returns for that item.
            Dim RsMaterial    As New ADODB.Recordset
            ' Reused for every item to read the chosen culture row; it is opened only on the path
            ' where the material has culture rows and is closed again at the end of that path so
            ' the next item can open it afresh.
            Dim RsCultura     As New ADODB.Recordset
            ' Holds the culture query text for the current item; it is rebuilt before each use, so
            ' no query text carries over between items.
            Dim Sql           As String = ""
            ' Builds the items query piece by piece; AppendLine adds a line break after each
            ' piece, which SQL treats as whitespace, so the fragments stay separated even where
            ' they lack a trailing space.
            Dim SqlMaterial   As New StringBuilder


            ' A client-side cursor makes ADO fetch the whole result, which gives a real
            ' RecordCount for the check below; with a server-side forward-only cursor RecordCount
            ' can come back as -1 and the check would skip every item.
            With RsMaterial
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Reads one row per invoice item of the launch: the material code and name, the item
            ' number, the invoiced quantity, and from the unit table the dosage, unit description
            ' and capacity that feed the quantity conversion. Both joins are inner joins, so an
            ' item whose material is missing from TBL_MATERIAIS, or whose material's CD_UNIDADE
            ' has no row in TBL_MATERIAIS_UNIDADE, is left out and gets no prescription.
            SqlMaterial.AppendLine("SELECT dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL")
            SqlMaterial.AppendLine("	 , TBL_MATERIAIS.DS_MATERIAL")
            SqlMaterial.AppendLine("	 , dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_ITEM")
            SqlMaterial.AppendLine("	 , dbo.TBL_NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE")
            SqlMaterial.AppendLine("	 , dbo.TBL_MATERIAIS_UNIDADE.NR_DOSAGEM")
            SqlMaterial.AppendLine("	 , TBL_MATERIAIS.CD_UNIDADE")
            SqlMaterial.AppendLine("	 , TBL_MATERIAIS_UNIDADE.DS_UNIDADE")
            SqlMaterial.AppendLine("	 , TBL_MATERIAIS_UNIDADE.NR_CAPACIDADE")
            SqlMaterial.AppendLine("FROM dbo.TBL_NOTAS_FATURAMENTO_ITENS ")
            SqlMaterial.AppendLine("INNER JOIN dbo.TBL_MATERIAIS ")
            SqlMaterial.AppendLine("	ON dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL = dbo.TBL_MATERIAIS.CD_MATERIAL")
            SqlMaterial.AppendLine("INNER JOIN dbo.TBL_MATERIAIS_UNIDADE ")
            SqlMaterial.AppendLine("	ON dbo.TBL_MATERIAIS.CD_UNIDADE = dbo.TBL_MATERIAIS_UNIDADE.CD_UNIDADE ")
            ' Only materials with both flags equal to 1 qualify; a material with either flag set
            ' to 0 or NULL is dropped by this condition.
            SqlMaterial.AppendLine("WHERE (dbo.TBL_MATERIAIS.X_AGROTOXICO = 1 AND dbo.TBL_MATERIAIS.X_GERA_RECEITUARIO_AGRONOMICO = 1)  ")
            ' The launch code is placed unquoted into the SQL, so the label has to hold a numeric
            ' code; an empty label produces "CD_LANCAMENTO = )", which is not valid SQL.
            SqlMaterial.AppendLine(String.Format("	AND (dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = {0})", lbl_Lancamento.Text))

            ' Opens RsMaterial with the built text, passing this method's name, the form's name
            ' and 0 along with the recordset; the culture queries further down use the same call
            ' pattern.
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsMaterial, SqlMaterial.ToString())

            ' The query text has already been handed over as a string, so emptying the builder
            ' does not affect the open recordset.
            SqlMaterial.Clear()

            ' When the launch has no qualifying items the whole loop is skipped and nothing is
            ' inserted, but RsMaterial is still closed after the If.
            If RsMaterial.RecordCount > 0 Then

                ' Makes the loop start from the first item regardless of where opening the
                ' recordset left the cursor.
                RsMaterial.MoveFirst()

                ' Configured once outside the loop with the same connection and a client-side
                ' cursor, so each Abrir_RecordSet call in the loop only has to supply new SQL; the
                ' RecordCount checks on this recordset rely on that cursor setting.
                With RsCultura
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Each pass handles one invoice item and ends with MoveNext; the culture count
                ' decides which of the three INSERT statements the pass runs.
                While Not RsMaterial.EOF

                    ' Busca_Count is given the culture table and a filter on the material code,
                    ' and its result picks the path: 0 goes to the insert that takes every culture
                    ' column from the view, 1 reads that culture row directly, and more than 1
                    ' goes through the culture search form. For example, a material with three
                    ' registered cultures goes through the search form below.
                    Nr_Cultura = Busca_Count("TBL_MATERIAIS_AGROTOXICOS_CULTURAS", "CD_MATERIAL = " & RsMaterial.Fields("CD_MATERIAL").Value)
                    ' Cod_Material is a form-level field and is the material code used in the
                    ' WHERE clause of whichever INSERT runs for this item.
                    Cod_Material = CLng(RsMaterial.Fields("CD_MATERIAL").Value)
                    ' The item number keeps two lines of the same material apart: if the invoice
                    ' lists one material as items 1 and 2, the CD_ITEM filter in each INSERT makes
                    ' every line copy only its own view rows, and the area lookup below reads only
                    ' that line's value.
                    Dim cdItem = CInt(RsMaterial.Fields("CD_ITEM").Value)

                    ' Collects the inputs for GerarUnidadeConvertida from the current item row.
                    ' CInt, CStr and CDec throw on a NULL field, so a NULL in any of these columns
                    ' raises an exception that stops the loop at this item. nrAreaTratar starts as
                    ' the view's NR_AREA_TRATAR for this material, launch and item; the path that
                    ' finds a culture row replaces it with a value derived from that row, while
                    ' the other two paths keep this one.
                    Dim quantidadeConsumoMaterial = New QuantidadeConsumoConvertidaSiga() With {
                        .cdMaterial = CInt(RsMaterial.Fields("CD_MATERIAL").Value),
                        .dsMaterial = CStr(RsMaterial.Fields("DS_MATERIAL").Value),
                        .cdUnidadeMedida = CInt(RsMaterial.Fields("CD_UNIDADE").Value),
                        .dsUnidadeMedida = CStr(RsMaterial.Fields("DS_UNIDADE").Value),
                        .nrDose = CDec(RsMaterial.Fields("NR_DOSAGEM").Value),
                        .nrCapacidade = CDec(RsMaterial.Fields("NR_CAPACIDADE").Value),
                        .nrAreaTratar = _repositorio.BuscarPorQuery(Of Decimal)(
                            String.Format("SELECT NR_AREA_TRATAR FROM SEL_GERA_RECEITUARIO_FATURAMENTO " & _
                                          "WHERE (CD_MATERIAL = {0}) AND (CD_LANCAMENTO = {1}) AND (CD_ITEM = {2})", Cod_Material, lbl_Lancamento.Text, cdItem)
                        )
                    }

                    ' A positive count means culture data exists for the material, whether or not
                    ' a specific row is found below; a count of 0 or less goes to the Else at the
                    ' end of the loop body.
                    If Nr_Cultura > 0 Then

                        If Nr_Cultura = 1 Then
                            ' With exactly one culture registered there is nothing to choose, so
                            ' the culture rows of the material are read without going through the
                            ' search form.
                            Sql = String.Format("SELECT * FROM DBO.TBL_MATERIAIS_AGROTOXICOS_CULTURAS WHERE CD_MATERIAL  = {0}", RsMaterial.Fields("CD_MATERIAL").Value)
                            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsCultura, Sql)
                        Else

                            ' The search form's context is set through shared fields: frm_Nome
                            ' gets this form's name and Codigo_Pesquisado is seeded with the
                            ' material code, so both assignments have to come before
                            ' Centra_Pesquisa.
                            frm_Nome = Me.Name
                            Codigo_Pesquisado = CLng(RsMaterial.Fields("CD_MATERIAL").Value)
                            ' Centra_Pesquisa receives the culture search form, an empty string
                            ' and two False flags; the method then continues with whatever
                            ' Codigo_Pesquisado holds once this call returns.
                            Centra_Pesquisa(frm_PesqMateriais_Agrotoxicos_Cultura, "", False, False)

                            ' Codigo_Pesquisado is now read as the culture's CD_ITEM within the
                            ' material. If it still holds the material code, or no culture has
                            ' that item number, the query returns no row and the RecordCount
                            ' checks below route this item to the insert that takes culture
                            ' columns from the view.
                            Sql = String.Format("SELECT * FROM DBO.TBL_MATERIAIS_AGROTOXICOS_CULTURAS WHERE CD_MATERIAL  = {0} AND CD_ITEM = {1}", RsMaterial.Fields("CD_MATERIAL").Value, Codigo_Pesquisado)
                            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsCultura, Sql)

                        End If

                        ' AndAlso evaluates left to right and stops early: RecordCount is tested
                        ' first because reading Fields on an empty recordset raises an ADO error,
                        ' and IsDBNull is tested before the comparison so a NULL code never
                        ' reaches "> 0". A row with a positive code fills the modality from the
                        ' lookup table; anything else clears the box and calls
                        ' ChamarFormularioModalidadeAplicacao.
                        If RsCultura.RecordCount > 0 AndAlso Not IsDBNull(RsCultura.Fields("CD_MODALIDADE_APLICACAO").Value) AndAlso RsCultura.Fields("CD_MODALIDADE_APLICACAO").Value > 0 Then
                            ' BuscaNomePesquisaSecundaria is given the code as text,
                            ' TBL_MODALIDADE_APLICACAO, the description label, txtModalidade and
                            ' the DS_MODALIDADE and CD_ID field names; the text left in
                            ' txtModalidade afterwards is what the INSERT stores as
                            ' CD_MODALIDADE_APLICACAO.
                            FuncoesPraticagem.BuscaNomePesquisaSecundaria(CStr(RsCultura.Fields("CD_MODALIDADE_APLICACAO").Value), "TBL_MODALIDADE_APLICACAO", lbDescricaoModalidadeAplicacao, txtModalidade, "DS_MODALIDADE", "CD_ID", "", True, False)
                        Else
                            ' Clearing the box first means that, if
                            ' ChamarFormularioModalidadeAplicacao leaves it empty, the modality is
                            ' stored as NULL instead of reusing the previous item's value.
                            txtModalidade.Text = ""
                            ChamarFormularioModalidadeAplicacao()
                        End If

                        ' DS_MIP_MEP is read only when a culture row exists and the field is not
                        ' NULL; otherwise the box is emptied so a value from an earlier item is
                        ' not carried into this one. The box is read back only by the INSERT that
                        ' uses the culture row.
                        If RsCultura.RecordCount > 0 AndAlso Not IsDBNull(RsCultura.Fields("DS_MIP_MEP").Value) Then
                            txt_mip_mep.Text = RsCultura.Fields("DS_MIP_MEP").Value
                        Else
                            txt_mip_mep.Text = ""
                        End If

                        Dim cdModalidadeAplicacao = String.Empty
                        ' Turns the box text into a SQL literal: empty text becomes the unquoted
                        ' word null, anything else is wrapped in single quotes with inner quotes
                        ' doubled, so a text of A'B becomes 'A''B'. The result goes unquoted into
                        ' CD_MODALIDADE_APLICACAO in both INSERTs of this branch.
                        cdModalidadeAplicacao = If(txtModalidade.Text = "", "null", "'" & Replace(txtModalidade.Text, "'", "''") & "'")

                        Sql = String.Empty
                        ' A found culture row supplies the culture, dosage and area data from
                        ' TBL_MATERIAIS_AGROTOXICOS_CULTURAS; without one, the Else copies the
                        ' same columns straight from SEL_GERA_RECEITUARIO_FATURAMENTO.
                        If RsCultura.RecordCount > 0 Then

                            ' CD_ID is converted with CInt and later placed unquoted into
                            ' CD_CULTURA, so a NULL here raises an exception; the value stays in
                            ' the form-level cdCultura after the method ends.
                            cdCultura = CInt(RsCultura.Fields("CD_ID").Value)
                            ' The three code fields default to an empty string when NULL; the
                            ' INSERT wraps them in quotes, so a missing code is stored as an empty
                            ' string, not as NULL.
                            cdCulturaSiga = IIf(IsDBNull(RsCultura.Fields("CD_CULTURA_SIGA").Value), "", RsCultura.Fields("CD_CULTURA_SIGA").Value)
                            cdDiagnosticoSiga = IIf(IsDBNull(RsCultura.Fields("CD_DIAGNOSTICO_SIGA").Value), "", RsCultura.Fields("CD_DIAGNOSTICO_SIGA").Value)
                            cdAreaTratarSiga = IIf(IsDBNull(RsCultura.Fields("CD_AREA_TRATAR_SIGA").Value), "", RsCultura.Fields("CD_AREA_TRATAR_SIGA").Value)

                            ' Every Desc_ text defaults to an empty string when NULL, and the
                            ' INSERT quotes each one with apostrophes doubled, so these columns
                            ' receive an empty string rather than NULL when the culture row leaves
                            ' them empty.
                            Desc_Cultura = IIf(IsDBNull(RsCultura.Fields("DS_CULTURA").Value), "", RsCultura.Fields("DS_CULTURA").Value)
                            Desc_Diagnostico = IIf(IsDBNull(RsCultura.Fields("DS_DIAGNOSTICO").Value), "", RsCultura.Fields("DS_DIAGNOSTICO").Value)

                            ' IIf evaluates the test and both branch values before choosing; here
                            ' each branch is a plain field read, so reading the value when it is
                            ' NULL does no harm.
                            Desc_DescDosagem = IIf(IsDBNull(RsCultura.Fields("DS_DOSAGEM").Value), "", RsCultura.Fields("DS_DOSAGEM").Value)
                            Desc_Epoca = IIf(IsDBNull(RsCultura.Fields("DS_EPOCA_APLICAR").Value), "", RsCultura.Fields("DS_EPOCA_APLICAR").Value)
                            Desc_Equipamento = IIf(IsDBNull(RsCultura.Fields("DS_EQUIPAMENTO").Value), "", RsCultura.Fields("DS_EQUIPAMENTO").Value)
                            Desc_Fitoxidade = IIf(IsDBNull(RsCultura.Fields("DS_FITOXIDADE").Value), "", RsCultura.Fields("DS_FITOXIDADE").Value)
                            Desc_Carencia = IIf(IsDBNull(RsCultura.Fields("DS_CARRENCIA").Value), "", RsCultura.Fields("DS_CARRENCIA").Value)

                            ' Chooses how the area to treat is derived. When X_GERA_AREA_TRATAR is
                            ' set, the culture's area per unit is multiplied by the invoiced
                            ' quantity: NR_AREA_TRATAR 2 with NR_QUANTIDADE 10 gives 20. CBool
                            ' throws on a NULL flag, which stops the loop.
                            If CBool(RsCultura.Fields("X_GERA_AREA_TRATAR").Value) Then
                                ' The area is later written with ToString and a comma-to-dot
                                ' replacement; Decimal.ToString adds no thousands separators, so
                                ' in a decimal-comma culture 1234,5 becomes 1234.5 and only the
                                ' decimal mark changes.
                                quantidadeConsumoMaterial.nrAreaTratar = (RsCultura.Fields("NR_AREA_TRATAR").Value * RsMaterial.Fields("NR_QUANTIDADE").Value)
                            Else
                                ' Otherwise the invoiced dose is divided by the product's dose:
                                ' quantity 10 times unit dosage 5 divided by NR_DOSAGEM_PRODUTO 2
                                ' gives 25. A NULL or zero product dosage yields 0 instead; If and
                                ' OrElse short-circuit, so neither the division by zero nor a
                                ' comparison with NULL is evaluated.
                                quantidadeConsumoMaterial.nrAreaTratar = If(IsDBNull(RsCultura.Fields("NR_DOSAGEM_PRODUTO").Value) OrElse RsCultura.Fields("NR_DOSAGEM_PRODUTO").Value = 0, 0, (RsMaterial.Fields("NR_QUANTIDADE").Value * RsMaterial.Fields("NR_DOSAGEM").Value) / RsCultura.Fields("NR_DOSAGEM_PRODUTO").Value)
                            End If

                            Desc_NrDosagem = IIf(IsDBNull(RsCultura.Fields("NR_DOSAGEM_PRODUTO").Value), "", RsCultura.Fields("NR_DOSAGEM_PRODUTO").Value)
                            Desc_Orientacoes_Manejo = IIf(IsDBNull(RsCultura.Fields("DS_ORIENTACOES_MAJEO").Value), "", RsCultura.Fields("DS_ORIENTACOES_MAJEO").Value)

                            ' Observation text for this launch and item comes from
                            ' PesquisarDadosObservacoes; CInt on the label text means a
                            ' non-numeric launch code fails here as well. The value is stored only
                            ' by the INSERT on this path and is reset right after it.
                            Desc_Observacoes = PesquisarDadosObservacoes(CInt(lbl_Lancamento.Text), CInt(RsMaterial.Fields("CD_ITEM").Value))

                            ' Defaults to the text "0" so that the CDbl in the INSERT has a number
                            ' to parse even when the column is NULL. CDbl and the implicit
                            ' conversion back to text follow the current culture, which is why the
                            ' comma is then replaced by a dot: in a decimal-comma culture 1.5
                            ' prints as "1,5" and is written as 1.5 in the SQL.
                            Nr_Dosagem_Produto = IIf(IsDBNull(RsCultura.Fields("NR_DOSAGEM_PRODUTO").Value), "0", RsCultura.Fields("NR_DOSAGEM_PRODUTO").Value)
                            ' The text NULL serves as a marker for a missing value: at insert time
                            ' this marker becomes the SQL keyword NULL, while any other text is
                            ' quoted with apostrophes doubled.
                            Ds_Calda_Agua = IIf(IsDBNull(RsCultura.Fields("DS_CALDA_AGUA").Value), "NULL", RsCultura.Fields("DS_CALDA_AGUA").Value)
                            ' Cd_Produto goes into the SQL unquoted, so it is either the numeric
                            ' material code or the marker NULL, which SQL reads as the NULL
                            ' keyword.
                            Cd_Produto = IIf(IsDBNull(RsCultura.Fields("CD_MATERIAL").Value), "NULL", RsCultura.Fields("CD_MATERIAL").Value)

                            ' Busca_Campo_Tabela fetches DS_PRINCIPIO_ATIVO from
                            ' SEL_MATERIAIS_AGROTOXICOS for this material, given this method's
                            ' name, the form's name and two empty trailing arguments; the result
                            ' is checked for blanks below.
                            Ds_Principio_Ativo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_PRINCIPIO_ATIVO", "SEL_MATERIAIS_AGROTOXICOS", "CD_MATERIAL = " & RsMaterial.Fields("CD_MATERIAL").Value, "", "")
                            ' CD_DOSAGEM is kept as text and inserted quoted; a NULL becomes an
                            ' empty string.
                            Desc_CdDosagem = IIf(IsDBNull(RsCultura.Fields("CD_DOSAGEM").Value), "", RsCultura.Fields("CD_DOSAGEM").Value)

                            ' Called only after nrAreaTratar has reached its final value above, so
                            ' the conversion works from the culture-derived area; moving this call
                            ' above the area step would convert using the view's area instead. Its
                            ' nrQuantidadeASerConsumida and cdUnidadeMedidaConvertida feed
                            ' NR_QUANTIDADE_CONSUMIDA and CD_UNIDADE_MEDIDA_CONVERTIDA.
                            Dim QtdeUnidadeConvertida = GerarUnidadeConvertida(quantidadeConsumoMaterial)

                            ' A null, empty or whitespace-only value is turned into the NULL
                            ' marker, so the INSERT writes SQL NULL rather than a blank string for
                            ' the active ingredient.
                            If String.IsNullOrWhiteSpace(Ds_Principio_Ativo) Then
                                Ds_Principio_Ativo = "NULL"
                            End If

                            ' Joins two String.Format results with +: the column list, whose {0}
                            ' adds CD_RESPTECNICO only when txt_RespTecnico has text, and the
                            ' SELECT, whose {9} adds the matching quoted value; both must change
                            ' together or column and value counts stop matching. CD_ORIGEM gets 1,
                            ' DS_SERIE and NR_ART get '', NR_RECEITA gets '0' and DT_RECEITUARIO
                            ' gets GETDATE(); the staged culture fields fill the culture columns,
                            ' the computed area goes quoted into DS_AREA_TRATAR, and the rest
                            ' comes from the view row filtered by material, launch and item.
                            ConexaoBd.CnBanco.Execute((String.Format("INSERT INTO DBO.TBL_RECEITUARIOS_GERADOS(" & _
                                                            "CD_LANCAMENTO, " & _
                                                            "CD_CLIENTE, " & _
                                                            "CD_ORIGEM, " & _
                                                            "DS_SERIE, " & _
                                                            "NR_RECEITA, " & _
                                                            "NR_ART, " & _
                                                            "DS_CIDADE, " & _
                                                            "DS_UF, " & _
                                                            "DS_ENDERECO, " & _
                                                            "NR_CNPJ, " & _
                                                            "DT_RECEITUARIO, " & _
                                                            "DS_REQUERENTE, " & _
                                                            "CD_CULTURA, " & _
                                                            "DS_CULTURA, " & _
                                                            "DS_DIAGNOSTICO, " & _
                                                            "DS_PRODUTO, " & _
                                                            "DS_DOSAGEM, " & _
                                                            "DS_EPOCA_APLICAR, " & _
                                                            "DS_EQUIPAMENTO, " & _
                                                            "DS_FITOXIDADE, " & _
                                                            "DS_AREA_TRATAR, " & _
                                                            "NR_QUANTIDADE, " & _
                                                            "DS_CARRENCIA, " & _
                                                            "DS_TOXIDADE, " & _
                                                            "DS_PRODUTO_NF, " & _
                                                            "DS_UNIDADE, " & _
                                                            "NR_DOCUMENTO, " & _
                                                            "DT_EMISSAO, " & _
                                                            "CD_FILIAL, " & _
                                                            "CD_EMPRESA, " &
                                                            "{0}" &
                                                            "DS_ORIENTACOES_MANEJO, " & _
                                                            "NR_DOSAGEM_PRODUTO, " & _
                                                            "DS_CALDA_AGUA, " & _
                                                            "CD_MATERIAL, " & _
                                                            "DS_PRINCIPIO_ATIVO, " & _
                                                            "CD_AREA_TRATAR_SIGA, " & _
                                                            "CD_CULTURA_SIGA, " & _
                                                            "CD_DIAGNOSTICO_SIGA, " & _
                                                            "CD_MODALIDADE_APLICACAO, " & _
                                                            "DS_MIP_MEP, " & _
                                                            "CD_DOSAGEM, " & _
                                                            "CD_LOCALIDADE_CIDASC, " & _
                                                            "CD_TIPO_LOGRADOURO_CIDASC, " & _
                                                            "DS_PROPRIEDADE_CIDASC, " & _
                                                            "DS_TIPO_LOGRADOURO_CIDASC, " & _
                                                            "DS_LOCALIDADE_CIDASC, " & _
                                                            "NR_QUANTIDADE_CONSUMIDA, " & _
                                                            "NR_DOSE, " & _
                                                            "CD_UNIDADE_MEDIDA_CONVERTIDA, " &
                                                            "NR_CAPACIDADE, " &
                                                            "DS_OBSERVACOES)",
                                                            If(txt_RespTecnico.Text <> "", "CD_RESPTECNICO, ",
                                                               "")) + String.Format("SELECT	" &
                                                                                                    "CD_LANCAMENTO, " & _
                                                                                                    "CD_CLIENTE, " & _
                                                                                                    "1, " & _
                                                                                                    "'', " & _
                                                                                                    "'0', " & _
                                                                                                    "'', " & _
                                                                                                    "DS_CIDADE, " & _
                                                                                                    "DS_UF, " & _
                                                                                                    "DS_ENDERECO, " & _
                                                                                                    "NR_CPFCNPJ, " & _
                                                                                                    "GETDATE(), " & _
                                                                                                    "DS_REQUERENTE, " & _
                                                                                                    "{0}, " & _
                                                                                                    "'{1}', " & _
                                                                                                    "'{2}', " & _
                                                                                                    "DS_MATERIAL, " & _
                                                                                                    "'{3}', " & _
                                                                                                    "'{4}', " & _
                                                                                                    "'{5}', " & _
                                                                                                    "'{6}', " & _
                                                                                                    "'{7}', " & _
                                                                                                    " NR_QUANTIDADE, " & _
                                                                                                     "'{8}', " & _
                                                                                                    "DS_TOXIDADE, " & _
                                                                                                    "DS_MATERIAL_NF, " & _
                                                                                                    "DS_ABREVIATURA, " & _
                                                                                                    "NR_DOCUMENTO, " & _
                                                                                                    "DT_EMISSAO, " & _
                                                                                                    "CD_FILIAL, " & _
                                                                                                    "CD_EMPRESA, " &
                                                                                                    "{9}" &
                                                                                                    "'{10}', " & _
                                                                                                    "{11}, " & _
                                                                                                    "{12}, " & _
                                                                                                    "{13}, " & _
                                                                                                    "{14}, " & _
                                                                                                    "'{15}', " & _
                                                                                                    "'{16}', " & _
                                                                                                    "'{17}', " & _
                                                                                                    "{18}, " & _
                                                                                                    "'{19}', " & _
                                                                                                    "'{20}', " & _
                                                                                                    "CD_LOCALIDADE_CIDASC, " & _
                                                                                                    "CD_TIPO_LOGRADOURO_CIDASC, " & _
                                                                                                    "DS_PROPRIEDADE_CIDASC, " & _
                                                                                                    "DS_TIPO_LOGRADOURO_CIDASC, " & _
                                                                                                    "DS_LOCALIDADE_CIDASC, " & _
                                                                                                    "{21}, " & _
                                                                                                    "NR_DOSAGEM_PRODUTO, " & _
                                                                                                    "{22}, " & _
                                                                                                   "NR_DOSAGEM_PRODUTO, " &
                                                                                                    "'{23}'  " & _
                                                                                                    "From DBO.SEL_GERA_RECEITUARIO_FATURAMENTO " & _
                                                                                                    "Where (CD_MATERIAL = {24}) And (CD_LANCAMENTO = {25})" & _
                                                                                                    " And (CD_ITEM = {26})",
                                                                                                    cdCultura,
                                                                            Replace(Desc_Cultura, "'", "''"),
                                                                            Replace(Desc_Diagnostico, "'", "''"),
                                                                            Replace(Desc_DescDosagem, "'", "''"),
                                                                            Replace(Desc_Epoca, "'", "''"),
                                                                            Replace(Desc_Equipamento, "'", "''"),
                                                                            Replace(Desc_Fitoxidade, "'", "''"),
                                                                            quantidadeConsumoMaterial.nrAreaTratar.ToString().Replace(",", "."),
                                                                            Replace(Desc_Carencia, "'", "''"),
                                                                            If(txt_RespTecnico.Text <> "", "'" & Replace(txt_RespTecnico.Text, "'", "''") & "',",
                                                                               ""),
                                                                            Replace(Desc_Orientacoes_Manejo, "'", "''"),
                                                                            Replace(CDbl(Nr_Dosagem_Produto), ",", "."),
                                                                            If(Ds_Calda_Agua = "NULL", "NULL", "'" & Replace(Ds_Calda_Agua, "'", "''") & "'"),
                                                                            Cd_Produto,
                                                                            If(Ds_Principio_Ativo = "NULL", "NULL", "'" & Replace(Ds_Principio_Ativo, "'", "''") & "'"),
                                                                            Replace(cdAreaTratarSiga, "'", "''"),
                                                                            Replace(cdCulturaSiga, "'", "''"),
                                                                            Replace(cdDiagnosticoSiga, "'", "''"),
                                                                            cdModalidadeAplicacao,
                                                                                Replace(If(txt_mip_mep.Text <> "", txt_mip_mep.Text, ""), "'", "''"),
                                                                                Replace(If(Desc_CdDosagem <> "", Desc_CdDosagem, ""), "'", "''"),
                                                                                QtdeUnidadeConvertida.nrQuantidadeASerConsumida.
                                                                                 ToString().Replace(",", "."),
                                                                            If(QtdeUnidadeConvertida.cdUnidadeMedidaConvertida = 0,
                                                                               "NULL", QtdeUnidadeConvertida.cdUnidadeMedidaConvertida),
                                                                            Replace(Desc_Observacoes, "'", "''"),
                                                                            Cod_Material,
                                                                            lbl_Lancamento.Text,
                                                                            cdItem)))
                            ' Clears the observation box and field after the insert so the next
                            ' item does not start with this item's observation text.
                            txt_Observacoes.Text = ""
                            Desc_Observacoes = ""
                        Else

                            ' On this path the culture count was positive but no culture row was
                            ' found, so the conversion uses the area taken from the view when
                            ' quantidadeConsumoMaterial was built.
                            Dim QtdeUnidadeConvertida = GerarUnidadeConvertida(quantidadeConsumoMaterial)

                            ConexaoBd.CnBanco.Execute((String.Format("INSERT INTO DBO.TBL_RECEITUARIOS_GERADOS(" &
                                                                                "CD_LANCAMENTO, " &
                                                                                "CD_CLIENTE, " &
                                                                                "CD_ORIGEM, " &
                                                                                "DS_SERIE, " &
                                                                                "NR_RECEITA, " &
                                                                                "NR_ART, " &
                                                                                "DS_CIDADE, " &
                                                                                "DS_UF, " &
                                                                                "DS_ENDERECO, " &
                                                                                "NR_CNPJ, " &
                                                                                "DT_RECEITUARIO, " &
                                                                                "DS_REQUERENTE, " &
                                                                                "DS_CULTURA, " &
                                                                                "DS_DIAGNOSTICO, " &
                                                                                "DS_PRODUTO, " &
                                                                                "DS_DOSAGEM, " &
                                                                                "DS_EPOCA_APLICAR, " &
                                                                                "DS_EQUIPAMENTO, " &
                                                                                "DS_FITOXIDADE, " &
                                                                                "DS_AREA_TRATAR, " &
                                                                                "NR_QUANTIDADE, " &
                                                                                "DS_CARRENCIA, " &
                                                                                "DS_TOXIDADE, " &
                                                                                "DS_PRODUTO_NF, " &
                                                                                "DS_UNIDADE, " &
                                                                                "NR_DOCUMENTO, " &
                                                                                "DT_EMISSAO, " &
                                                                                "CD_FILIAL, " &
                                                                                "CD_EMPRESA, " &
                                                                                "{0}" &
                                                                                "DS_ORIENTACOES_MANEJO, " &
                                                                                "NR_DOSAGEM_PRODUTO, " &
                                                                                "DS_CALDA_AGUA," &
                                                                                "CD_MATERIAL, " &
                                                                                "DS_PRINCIPIO_ATIVO, " &
                                                                                "CD_AREA_TRATAR_SIGA, " &
                                                                                "CD_CULTURA_SIGA, " &
                                                                                "CD_DIAGNOSTICO_SIGA, " &
                                                                                "CD_MODALIDADE_APLICACAO, " &
                                                                                "CD_LOCALIDADE_CIDASC, " &
                                                                                "CD_TIPO_LOGRADOURO_CIDASC, " &
                                                                                "DS_PROPRIEDADE_CIDASC, " &
                                                                                "DS_TIPO_LOGRADOURO_CIDASC, " &
                                                                                "DS_LOCALIDADE_CIDASC, " &
                                                                                "CD_DOSAGEM, " &
                                                                                "NR_QUANTIDADE_CONSUMIDA, " &
                                                                                "NR_DOSE, " &
                                                                                "CD_UNIDADE_MEDIDA_CONVERTIDA, " &
                                                                                "NR_CAPACIDADE)",
                                                                            If(txt_RespTecnico.Text <> "", "CD_RESPTECNICO, ",
                                                                               "")) + String.Format("SELECT" &
                                                                                     "	" &
                                                                                                    "CD_LANCAMENTO, " & _
                                                                                                    "CD_CLIENTE, " & _
                                                                                                    "1," &
                                                                                                    "	" &
                                                                                                    "'', " & _
                                                                                                    "'0', " & _
                                                                                                    "'', " & _
                                                                                                    "DS_CIDADE, " & _
                                                                                                    "DS_UF, " & _
                                                                                                    "DS_ENDERECO, " & _
                                                                                                    "NR_CPFCNPJ, " & _
                                                                                                    "GETDATE(), " & _
                                                                                                    "DS_REQUERENTE, " & _
                                                                                                    "DS_CULTURA, " & _
                                                                                                    "DS_DIAGNOSTICO, " & _
                                                                                                    "DS_MATERIAL, " & _
                                                                                                    "DS_DOSAGEM, " & _
                                                                                                    "DS_EPOCA_APLICAR, " & _
                                                                                                    "DS_EQUIPAMENTO, " & _
                                                                                                    "DS_FITOXIDADE, " & _
                                                                                                    "NR_AREA_TRATAR, " & _
                                                                                                    "NR_QUANTIDADE, " & _
                                                                                                    "DS_CARRENCIA, " & _
                                                                                                    "DS_TOXIDADE, " & _
                                                                                                    "DS_MATERIAL_NF, " & _
                                                                                                    "DS_ABREVIATURA, " & _
                                                                                                    "NR_DOCUMENTO, " & _
                                                                                                    "DT_EMISSAO, " & _
                                                                                                    "CD_FILIAL, " & _
                                                                                                    "CD_EMPRESA, " &
                                                                                                    "{0}" &
                                                                                                    "DS_ORIENTACOES_MANEJO, " & _
                                                                                                    "NR_DOSAGEM_PRODUTO, " & _
                                                                                                    "DS_CALDA_AGUA," & _
                                                                                                    "CD_MATERIAL, " &
                                                                                                    "DS_PRINCIPIO_ATIVO, " & _
                                                                                                    "CD_AREA_TRATAR_SIGA, " & _
                                                                                                    "CD_CULTURA_SIGA, " & _
                                                                                                    "CD_DIAGNOSTICO_SIGA, " & _
                                                                                                    "{1}, " &
                                                                                                    "CD_LOCALIDADE_CIDASC, " & _
                                                                                                    "CD_TIPO_LOGRADOURO_CIDASC, " & _
                                                                                                    "DS_PROPRIEDADE_CIDASC, " & _
                                                                                                    "DS_TIPO_LOGRADOURO_CIDASC, " & _
                                                                                                    "DS_LOCALIDADE_CIDASC, " & _
                                                                                                    "CD_DOSAGEM, " & _
                                                                                                    "{2}, " & _
                                                                                                    "NR_DOSAGEM_PRODUTO, " & _
                                                                                                   "{3}," &
                                                                                                    "NR_DOSAGEM_PRODUTO " & _
                                                                                                     "FROM DBO.SEL_GERA_RECEITUARIO_FATURAMENTO " & _
                                                                                                                "WHERE (CD_MATERIAL = {4}) AND (CD_LANCAMENTO = {5}) AND (CD_ITEM = {6})",
                                                                            If(txt_RespTecnico.Text <> "", "'" & Replace(txt_RespTecnico.Text, "'", "''") & "',",
                                                                               ""),
                                                                            cdModalidadeAplicacao,
                                                                            Replace(
                                                                                CStr(Convert.ToDouble(
                                                                                    QtdeUnidadeConvertida.nrQuantidadeASerConsumida)),
                                                                                ",",
                                                                                "."),
                                                                            If(QtdeUnidadeConvertida.cdUnidadeMedidaConvertida =
                                                                               0,
                                                                               "NULL", QtdeUnidadeConvertida.cdUnidadeMedidaConvertida),
                                                                            Cod_Material,
                                                                            lbl_Lancamento.Text,
                                                                            cdItem)))
                        End If

                        ' Closing here, inside the positive-count branch, matches the open done
                        ' above; the zero-count path never opens RsCultura, and closing an ADO
                        ' recordset that is not open raises an error, so this call must stay
                        ' inside the branch.
                        RsCultura.Close()

                    Else
                        ' On this path txtModalidade is neither looked up nor cleared, so the
                        ' modality stored is whatever the box already holds, typed by the user or
                        ' left by the previous item.
                        Dim cdModalidadeAplicacao = If(txtModalidade.Text = "", "null", "'" & Replace(txtModalidade.Text, "'", "''") & "'")

                        ' With no culture registered, the conversion works from the view's area
                        ' set when quantidadeConsumoMaterial was built.
                        Dim QtdeUnidadeConvertida = GerarUnidadeConvertida(quantidadeConsumoMaterial)

                        ' Same shape as the previous fallback insert, with two additions near the
                        ' top: DS_UNIDADE takes the view's DS_ABREVIATURA and
                        ' NR_REGISTRO_MIN_AGRICULTURA is copied from the view. Placeholders {0} to
                        ' {6} are filled exactly as in that insert, so the three INSERT statements
                        ' have to be kept in step when a column is added.
                        ConexaoBd.CnBanco.Execute((String.Format("INSERT INTO DBO.TBL_RECEITUARIOS_GERADOS(" &
                                                                                    "CD_LANCAMENTO, " &
                                                                                    "CD_CLIENTE, " &
                                                                                    "CD_ORIGEM, " &
                                                                                    "DS_SERIE, " &
                                                                                    "NR_RECEITA, " &
                                                                                    "NR_ART, " &
                                                                                    "DS_CIDADE, " &
                                                                                    "DS_UF, " &
                                                                                    "DS_ENDERECO, " &
                                                                                    "NR_CNPJ, " &
                                                                                    "DT_RECEITUARIO, " &
                                                                                    "DS_UNIDADE, " &
                                                                                    "NR_REGISTRO_MIN_AGRICULTURA, " &
                                                                                    "DS_REQUERENTE, " &
                                                                                    "DS_CULTURA, " &
                                                                                    "DS_DIAGNOSTICO, " &
                                                                                    "DS_PRODUTO, " &
                                                                                    "DS_DOSAGEM, " &
                                                                                    "DS_EPOCA_APLICAR, " &
                                                                                    "DS_EQUIPAMENTO, " &
                                                                                    "DS_FITOXIDADE, " &
                                                                                    "DS_AREA_TRATAR, " &
                                                                                    "NR_QUANTIDADE, " &
                                                                                    "DS_CARRENCIA, " &
                                                                                    "DS_TOXIDADE, " &
                                                                                    "DS_PRODUTO_NF, " &
                                                                                    "NR_DOCUMENTO, " &
                                                                                    "DT_EMISSAO, " &
                                                                                    "CD_FILIAL, " &
                                                                                    "CD_EMPRESA, " &
                                                                                    "{0}" &
                                                                                    "DS_ORIENTACOES_MANEJO, " &
                                                                                    "NR_DOSAGEM_PRODUTO, " &
                                                                                    "DS_CALDA_AGUA," &
                                                                                    "CD_MATERIAL, " &
                                                                                    "DS_PRINCIPIO_ATIVO, " &
                                                                                    "CD_AREA_TRATAR_SIGA, " &
                                                                                    "CD_CULTURA_SIGA, " &
                                                                                    "CD_DIAGNOSTICO_SIGA, " &
                                                                                    "CD_MODALIDADE_APLICACAO, " &
                                                                                    "CD_LOCALIDADE_CIDASC, " &
                                                                                    "CD_TIPO_LOGRADOURO_CIDASC, " &
                                                                                    "DS_PROPRIEDADE_CIDASC, " &
                                                                                    "DS_TIPO_LOGRADOURO_CIDASC, " &
                                                                                    "DS_LOCALIDADE_CIDASC, " &
                                                                                    "CD_DOSAGEM, " & _
                                                                                    "NR_QUANTIDADE_CONSUMIDA, " & _
                                                                                    "NR_DOSE, " & _
                                                                                    "CD_UNIDADE_MEDIDA_CONVERTIDA, " &
                                                                                    "NR_CAPACIDADE)",
                                                                            If(txt_RespTecnico.Text <> "", "CD_RESPTECNICO, ",
                                                                               "")) + String.Format("SELECT" &
                                                                                         "	" &
                                                                                                    "CD_LANCAMENTO, " &
                                                                                                    "CD_CLIENTE, " &
                                                                                                    "1," &
                                                                                                    "	" &
                                                                                                    "'', " &
                                                                                                    "'0', " &
                                                                                                    "'', " &
                                                                                                    "DS_CIDADE, " &
                                                                                                    "DS_UF, " &
                                                                                                    "DS_ENDERECO, " &
                                                                                                    "NR_CPFCNPJ, " &
                                                                                                    "GETDATE(), " &
                                                                                                    "DS_ABREVIATURA, " &
                                                                                                    "NR_REGISTRO_MIN_AGRICULTURA, " &
                                                                                                    "DS_REQUERENTE, " &
                                                                                                    "DS_CULTURA, " &
                                                                                                    "DS_DIAGNOSTICO, " &
                                                                                                    "DS_MATERIAL, " &
                                                                                                    "DS_DOSAGEM, " &
                                                                                                    "DS_EPOCA_APLICAR, " &
                                                                                                    "DS_EQUIPAMENTO, " &
                                                                                                    "DS_FITOXIDADE, " &
                                                                                                    "NR_AREA_TRATAR, " &
                                                                                                    "NR_QUANTIDADE, " &
                                                                                                    "DS_CARRENCIA, " &
                                                                                                    "DS_TOXIDADE, " &
                                                                                                    "DS_MATERIAL_NF, " &
                                                                                                    "NR_DOCUMENTO, " &
                                                                                                    "DT_EMISSAO, " &
                                                                                                    "CD_FILIAL, " &
                                                                                                    "CD_EMPRESA, " &
                                                                                                    "{0}" &
                                                                                                    "DS_ORIENTACOES_MANEJO, " &
                                                                                                    "NR_DOSAGEM_PRODUTO, " &
                                                                                                    "DS_CALDA_AGUA," &
                                                                                                    "CD_MATERIAL, " &
                                                                                                    "DS_PRINCIPIO_ATIVO, " &
                                                                                                    "CD_AREA_TRATAR_SIGA, " &
                                                                                                    "CD_CULTURA_SIGA, " &
                                                                                                    "CD_DIAGNOSTICO_SIGA, " &
                                                                                                    "{1}, " &
                                                                                                    "CD_LOCALIDADE_CIDASC, " &
                                                                                                    "CD_TIPO_LOGRADOURO_CIDASC, " &
                                                                                                    "DS_PROPRIEDADE_CIDASC, " &
                                                                                                    "DS_TIPO_LOGRADOURO_CIDASC, " &
                                                                                                    "DS_LOCALIDADE_CIDASC, " &
                                                                                                    "CD_DOSAGEM, " & _
                                                                                                    "{2}, " & _
                                                                                                    "NR_DOSAGEM_PRODUTO, " & _
                                                                                                   "{3}," &
                                                                                                    "NR_DOSAGEM_PRODUTO " &
                                                                                                    "FROM DBO.SEL_GERA_RECEITUARIO_FATURAMENTO " &
                                                                                                    "WHERE (CD_MATERIAL = {4}) AND (CD_LANCAMENTO = {5}) AND (CD_ITEM = {6})",
                                                                            If(txt_RespTecnico.Text <> "", "'" & Replace(txt_RespTecnico.Text, "'", "''") & "',",
                                                                               ""),
                                                                            cdModalidadeAplicacao,
                                                                            Replace(CStr(Convert.ToDouble(QtdeUnidadeConvertida.nrQuantidadeASerConsumida)),
                                                                                    ",",
                                                                                    "."),
                                                                            If(QtdeUnidadeConvertida.cdUnidadeMedidaConvertida =
                                                                               0,
                                                                               "NULL", QtdeUnidadeConvertida.cdUnidadeMedidaConvertida),
                                                                            Cod_Material,
                                                                            lbl_Lancamento.Text,
                                                                            cdItem)))
                    End If

                    ' Advancing is the last step of each pass; without it the loop would handle
                    ' the same item again and again, inserting rows for it each time.
                    RsMaterial.MoveNext()

                End While

            End If

            ' Runs whether or not any item matched, because the recordset was opened in both
            ' cases; it is skipped when an exception jumps to the Catch.
            RsMaterial.Close()

            ' Dropping the references lets the COM recordset objects be released; RsCultura is not
            ' closed here because the positive-count branch already closed it after each use.
            RsMaterial = Nothing
            RsCultura = Nothing
            SqlMaterial = Nothing

            ' Reached only when every item was processed without an exception.
            st_Status.Text = "Pronto."

        Catch eEx As Exception

            ' Any failure, such as a NULL field hitting a conversion or a failed INSERT, lands
            ' here; the message is combined with a Natureza do Evento line naming this method and
            ' passed to Trata_Erros with the form's name and Nothing.
            Trata_Erros(eEx.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
