' For every item of the current launch that the "outras notas" query returns, this code writes one
' row into TBL_RECEITUARIOS_GERADOS with an INSERT … SELECT from
' SEL_GERA_RECEITUARIO_OUTRAS_NOTAS. For each item, Verifica_Cultura_Outras_Notas counts the
' material's culture rows, may have the user pick a culture and an application modality, and then
' chooses one of three insert shapes. ExecutarComParametros runs each statement and binds its
' positional ? markers from its argument list, in order. Many form-level fields (Nr_Cultura,
' Cod_Material, the Desc_* values, cdCultura and the others) are overwritten for each item. A
' failure on any item is handed to Trata_Erros and ends the loop for the items that remain.
Imports System.Text
Imports ADODB

Imports Mivorio.Comuns.utilitarios
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Dominio.Enumerações
Imports Mivorio.Empresarial.DBO
Imports dalroLor_Receituario

Partial Public Class frm_Receituarios

    Private Sub Verifica_Cultura_Outras_Notas()

        Try
            ' DoEvents lets the status text repaint before the loop blocks the UI thread.
            st_Status.Text = "Aguarde... Verificando Itens."
            Application.DoEvents()

            ' rs holds the launch's items, and rd_Cultura is reopened once per item to read the
            ' chosen culture row.
            Dim rs, rd_Cultura As ADODB.Recordset
            rs = New ADODB.Recordset
            rd_Cultura = New ADODB.Recordset

            Dim principio_ativo As String = ""

            With rs
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return a real count, which the code tests
                ' at the next steps; a server-side forward-only cursor can report -1.
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The query is built from the launch number shown in lbl_Lancamento, so that label
                ' must hold a valid launch code before this runs.
                Dim sql As StringBuilder = MontarQueryVerificarAgrotoxicoOutrasNotas(lbl_Lancamento.Text)

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sql.ToString)

                principio_ativo = String.Empty
                ' When there are no items, nothing is inserted and the code goes straight to
                ' closing rs.
                If .RecordCount > 0 Then
                    .MoveFirst()

                    With rd_Cultura
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    While Not rs.EOF

                        ' The count decides the branch: 0 inserts without a registered culture, 1
                        ' uses the only culture row, and more than one asks the user to pick.
                        Nr_Cultura = Busca_Count("TBL_MATERIAIS_AGROTOXICOS_CULTURAS", "CD_MATERIAL = " & .Fields("CD_MATERIAL").Value)

                        Cod_Material = .Fields("CD_MATERIAL").Value

                        Dim cd_item As Integer = rs.Fields("CD_ITEM").Value
                        ' This is reset for every item, so it stays empty unless the culture
                        ' branch fills it from CD_DOSAGEM.
                        Desc_CdDosagem = ""

                        ' The item's dose, capacity and unit are collected here and later passed
                        ' to GerarUnidadeConvertida, which yields the converted consumed quantity
                        ' and unit.
                        Dim quantidadeConsumido As New QuantidadeConsumoConvertidaSiga()
                        quantidadeConsumido.cdMaterial = rs.Fields("CD_MATERIAL").Value
                        quantidadeConsumido.dsMaterial = rs.Fields("DS_MATERIAL").Value
                        quantidadeConsumido.cdUnidadeMedida = rs.Fields("CD_UNIDADE").Value
                        quantidadeConsumido.dsUnidadeMedida = rs.Fields("DS_UNIDADE").Value
                        quantidadeConsumido.nrDose = rs.Fields("NR_DOSAGEM").Value
                        quantidadeConsumido.nrCapacidade = rs.Fields("NR_CAPACIDADE").Value
                        ' This starting area comes from the billing view for the same material,
                        ' launch and item; the culture branch overwrites it with a computed value.
                        quantidadeConsumido.nrAreaTratar = _repositorio.BuscarPorQuery(Of Decimal)($"SELECT NR_AREA_TRATAR FROM SEL_GERA_RECEITUARIO_FATURAMENTO WHERE (CD_MATERIAL = {Cod_Material}) AND (CD_LANCAMENTO = {lbl_Lancamento.Text}) AND (CD_ITEM = {cd_item})")

                        Dim rd_new_cultura As ADODB.Recordset = Nothing
                        Dim modalidadeAplicacao As String

                        If Nr_Cultura > 0 Then

                            ' rd_new_cultura points to the same Recordset object as rd_Cultura, so
                            ' both names read the same current row, and closing one closes the
                            ' other.
                            rd_new_cultura = rd_Cultura

                            If Nr_Cultura = 1 Then
                                principio_ativo = "SELECT * FROM DBO.TBL_MATERIAIS_AGROTOXICOS_CULTURAS WHERE CD_MATERIAL  = " & .Fields("CD_MATERIAL").Value
                                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rd_Cultura, principio_ativo)

                            Else

                                ' frm_Nome and Codigo_Pesquisado must be set before
                                ' Centra_Pesquisa opens the search, because they carry the caller
                                ' and the material into the search form.
                                frm_Nome = Me.Name

                                Codigo_Pesquisado = .Fields("CD_MATERIAL").Value

                                Centra_Pesquisa(frm_PesqMateriais_Agrotoxicos_Cultura, "", False, False)

                                ' After the search, Codigo_Pesquisado is read as the culture's
                                ' CD_ITEM; if the search leaves it unchanged, the material code
                                ' itself is used as the item filter.
                                principio_ativo = "SELECT * FROM DBO.TBL_MATERIAIS_AGROTOXICOS_CULTURAS WHERE CD_MATERIAL  = " & .Fields("CD_MATERIAL").Value & " AND CD_ITEM = " & Codigo_Pesquisado
                                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rd_Cultura, principio_ativo)

                            End If

                            ' The field is cleared first so that text left from a previous item is
                            ' not taken as this item's modality after the modality form closes.
                            txtModalidade.Text = ""
                            ChamarFormularioModalidadeAplicacao()

                            ' An empty or NULL DS_MIP_MEP leaves the field blank, and the blank
                            ' becomes an empty string literal in the insert.
                            If rd_Cultura.RecordCount > 0 AndAlso Not IsDBNull(rd_Cultura.Fields("DS_MIP_MEP").Value) Then
                                txt_mip_mep.Text = rd_Cultura.Fields("DS_MIP_MEP").Value.trim
                            Else
                                txt_mip_mep.Text = ""
                            End If

                            ' The "null" text is never sent, because an empty modality passes
                            ' Nothing to ExecutarComParametros, which binds DBNull instead.
                            modalidadeAplicacao = If(txtModalidade.Text = "", "null", txtModalidade.Text)

                            principio_ativo = String.Empty
                            ' If the culture query returned no row, for example because the
                            ' selected item does not exist, the else branch copies the culture
                            ' texts from the view instead.
                            If rd_new_cultura.RecordCount > 0 Then
                                cdCultura = rd_new_cultura.Fields("CD_ID").Value
                                ' Each NULL column is turned into "", and the later string
                                ' formatting turns "" into the SQL literal NULL for the SIGA
                                ' codes.
                                cdCulturaSiga = CType(IIf(IsDBNull(rd_new_cultura.Fields("CD_CULTURA_SIGA").Value), "", rd_new_cultura.Fields("CD_CULTURA_SIGA").Value), String)
                                cdDiagnosticoSiga = CType(IIf(IsDBNull(rd_new_cultura.Fields("CD_DIAGNOSTICO_SIGA").Value), "", rd_new_cultura.Fields("CD_DIAGNOSTICO_SIGA").Value), String)
                                cdAreaTratarSiga = CType(IIf(IsDBNull(rd_new_cultura.Fields("CD_AREA_TRATAR_SIGA").Value), "", rd_new_cultura.Fields("CD_AREA_TRATAR_SIGA").Value), String)

                                Desc_Cultura = CType(IIf(IsDBNull(rd_new_cultura.Fields("DS_CULTURA").Value), "", rd_new_cultura.Fields("DS_CULTURA").Value), String)
                                Desc_Diagnostico = CType(IIf(IsDBNull(rd_new_cultura.Fields("DS_DIAGNOSTICO").Value), "", rd_new_cultura.Fields("DS_DIAGNOSTICO").Value), String)
                                Desc_DescDosagem = CType(IIf(IsDBNull(rd_new_cultura.Fields("DS_DOSAGEM").Value), "", rd_new_cultura.Fields("DS_DOSAGEM").Value), String)
                                Desc_Epoca = CType(IIf(IsDBNull(rd_new_cultura.Fields("DS_EPOCA_APLICAR").Value), "", rd_new_cultura.Fields("DS_EPOCA_APLICAR").Value), String)
                                Desc_Equipamento = CType(IIf(IsDBNull(rd_new_cultura.Fields("DS_EQUIPAMENTO").Value), "", rd_new_cultura.Fields("DS_EQUIPAMENTO").Value), String)
                                Desc_Fitoxidade = CType(IIf(IsDBNull(rd_new_cultura.Fields("DS_FITOXIDADE").Value), "", rd_new_cultura.Fields("DS_FITOXIDADE").Value), String)
                                Desc_Carencia = CType(IIf(IsDBNull(rd_new_cultura.Fields("DS_CARRENCIA").Value), "", rd_new_cultura.Fields("DS_CARRENCIA").Value), String)
                                ' When the flag is set, area = per-unit area × item quantity; for
                                ' example, 2.5 × 4 gives 10.
                                If rd_new_cultura.Fields("X_GERA_AREA_TRATAR").Value Then
                                    quantidadeConsumido.nrAreaTratar = CDec(rd_Cultura.Fields("NR_AREA_TRATAR").Value * .Fields("NR_QUANTIDADE").Value)
                                Else
                                    ' Otherwise area = quantity × item dose / product dose; for
                                    ' example, 20 × 1.5 / 3 gives 10. A NULL or zero product dose
                                    ' yields 0 instead of dividing.
                                    quantidadeConsumido.nrAreaTratar = CType(If(IsDBNull(rd_Cultura.Fields("NR_DOSAGEM_PRODUTO").Value) OrElse rd_Cultura.Fields("NR_DOSAGEM_PRODUTO").Value = 0, 0, CDec(.Fields("NR_QUANTIDADE").Value * .Fields("NR_DOSAGEM").Value / rd_Cultura.Fields("NR_DOSAGEM_PRODUTO").Value)), Decimal)
                                End If

                                Desc_NrDosagem = CType(IIf(IsDBNull(rd_new_cultura.Fields("NR_DOSAGEM_PRODUTO").Value), "", rd_new_cultura.Fields("NR_DOSAGEM_PRODUTO").Value), String)
                                Desc_Orientacoes_Manejo = CType(IIf(IsDBNull(rd_new_cultura.Fields("DS_ORIENTACOES_MAJEO").Value), "", rd_new_cultura.Fields("DS_ORIENTACOES_MAJEO").Value), String)
                                Desc_Observacoes = PesquisarDadosObservacoes(CInt(lbl_Lancamento.Text), CInt(.Fields("CD_ITEM").Value))

                                ' This defaults to "0", not "", because the insert converts it
                                ' with CDbl, which would fail on an empty string.
                                Nr_Dosagem_Produto = CType(IIf(IsDBNull(rd_new_cultura.Fields("NR_DOSAGEM_PRODUTO").Value), "0", rd_new_cultura.Fields("NR_DOSAGEM_PRODUTO").Value), String)

                                ' "NULL" is a marker checked when the SQL is built: it is inserted
                                ' unquoted as SQL NULL, and any other value is quoted with its
                                ' apostrophes doubled.
                                Ds_Calda_Agua = CType(IIf(IsDBNull(rd_new_cultura.Fields("DS_CALDA_AGUA").Value), "NULL", rd_new_cultura.Fields("DS_CALDA_AGUA").Value), String)

                                Cd_Produto = CType(IIf(IsDBNull(rd_new_cultura.Fields("CD_MATERIAL").Value), "NULL", rd_new_cultura.Fields("CD_MATERIAL").Value), String)

                                ' A blank result is replaced with the "NULL" marker below, so the
                                ' column gets SQL NULL rather than an empty string.
                                Ds_Principio_Ativo = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_PRINCIPIO_ATIVO", "SEL_MATERIAIS_AGROTOXICOS",
                                                                        "CD_MATERIAL = " & .Fields("CD_MATERIAL").Value, "", "")

                                Desc_CdDosagem = CType(IIf(IsDBNull(rd_Cultura.Fields("CD_DOSAGEM").Value), "", rd_Cultura.Fields("CD_DOSAGEM").Value), String)

                                ' The converted quantity and unit are computed only after
                                ' nrAreaTratar has its final value for this item.
                                Dim novaUnidadeConvertida = GerarUnidadeConvertida(quantidadeConsumido)

                                If String.IsNullOrWhiteSpace(Ds_Principio_Ativo) Then
                                    Ds_Principio_Ativo = "NULL"
                                End If

                                ' Culture values are formatted straight into the SQL text with
                                ' apostrophes doubled and decimal commas turned into dots, so 2,5
                                ' is written as 2.5. The three ? markers bind, in order, the
                                ' technical manager, the modality and the note code; in this
                                ' branch the note code comes from txt_Codigo rather than lbl_Cod.
                                ExecutarComParametros("INSERT INTO DBO.TBL_RECEITUARIOS_GERADOS" &
                                                "(CD_LANCAMENTO, CD_CLIENTE,  CD_LANCAMENTO_OUTRAS, CD_ORIGEM, DS_SERIE, NR_RECEITA, NR_ART, DS_CIDADE, DS_UF, DS_ENDERECO, NR_CNPJ,    DT_RECEITUARIO, DS_REQUERENTE, CD_CULTURA,        DS_CULTURA,             DS_DIAGNOSTICO,        DS_PRODUTO,       DS_DOSAGEM,                 DS_EPOCA_APLICAR,     DS_EQUIPAMENTO,             DS_FITOXIDADE,             DS_AREA_TRATAR,                                                              NR_QUANTIDADE, DS_CARRENCIA,      DS_TOXIDADE, DS_UNIDADE,     DS_PRODUTO_NF,  NR_DOCUMENTO, DT_EMISSAO, CD_FILIAL, CD_EMPRESA, CD_RESPTECNICO,                                                            DS_ORIENTACOES_MANEJO,       NR_DOSAGEM_PRODUTO,                            DS_CALDA_AGUA,        CD_MATERIAL,        DS_PRINCIPIO_ATIVO,                                                                         CD_AREA_TRATAR_SIGA,                                           CD_CULTURA_SIGA,                                       CD_DIAGNOSTICO_SIGA,                                           CD_MODALIDADE_APLICACAO,                     DS_MIP_MEP,                                                  CD_DOSAGEM,                                      CD_LOCALIDADE_CIDASC, CD_TIPO_LOGRADOURO_CIDASC, DS_PROPRIEDADE_CIDASC, DS_TIPO_LOGRADOURO_CIDASC, DS_LOCALIDADE_CIDASC, NR_QUANTIDADE_CONSUMIDA,                                                      NR_DOSE,            CD_UNIDADE_MEDIDA_CONVERTIDA,                                                                                       NR_CAPACIDADE, DS_OBSERVACOES)" &
                                                String.Format("SELECT	                               0,             CD_ENTIDADE, CD_NOTA,              1,		    '',       '0',          '',     DS_CIDADE, DS_UF, DS_ENDERECO, NR_CPFCNPJ, GETDATE(),      DS_REQUERENTE, {0},       '{1}',       '{2}',  DS_MATERIAL,      '{3}',       '{4}',       '{5}',       '{6}',       '{7}', NR_QUANTIDADE, '{8}', DS_TOXIDADE, DS_ABREVIATURA, DS_MATERIAL_NF, NR_DOCUMENTO, DT_EMISSAO, CD_FILIAL, CD_EMPRESA, ?, '{9}', {10}, {11},      {12},       {13},          {14},        {15},      {16},      ?,  '{17}', {18}, CD_LOCALIDADE_CIDASC, CD_TIPO_LOGRADOURO_CIDASC, DS_PROPRIEDADE_CIDASC, DS_TIPO_LOGRADOURO_CIDASC, DS_LOCALIDADE_CIDASC, {19},  NR_DOSAGEM_PRODUTO, {20},   NR_DOSAGEM_PRODUTO, '{21}'  FROM DBO.SEL_GERA_RECEITUARIO_OUTRAS_NOTAS WHERE (CD_MATERIAL = {22}) AND (CD_NOTA = ?) AND (CD_ITEM = {23})", cdCultura, Desc_Cultura.Replace("'", "''"), Desc_Diagnostico.Replace("'", "''"), Desc_DescDosagem.Replace("'", "''"), Desc_Epoca.Replace("'", "''"), Desc_Equipamento.Replace("'", "''"), Desc_Fitoxidade.Replace("'", "''"), quantidadeConsumido.nrAreaTratar.ToString.Replace(",", "."), Desc_Carencia.Replace("'", "''"), Desc_Orientacoes_Manejo.Replace("'", "''"), Replace(CDbl(Nr_Dosagem_Produto), ",", "."), If(Ds_Calda_Agua = "NULL", Ds_Calda_Agua, $"'{Ds_Calda_Agua.Replace("'", "''")}'"), Cd_Produto, If(Ds_Principio_Ativo = "NULL", Ds_Principio_Ativo, $"'{Ds_Principio_Ativo.Replace("'", "''")}'"), If(cdAreaTratarSiga = "", "NULL", cdAreaTratarSiga), If(cdCulturaSiga = "", "NULL", cdCulturaSiga), If(cdDiagnosticoSiga = "", "NULL", cdDiagnosticoSiga), If(txt_mip_mep.Text <> "", txt_mip_mep.Text.Replace("'", "''"), ""), If(Desc_CdDosagem <> "", Desc_CdDosagem, "NULL"), novaUnidadeConvertida.nrQuantidadeASerConsumida.ToString.Replace(",", "."), If(novaUnidadeConvertida.cdUnidadeMedidaConvertida = Nothing, "NULL", novaUnidadeConvertida.cdUnidadeMedidaConvertida), Replace(Desc_Observacoes, "'", "''"), Cod_Material, cd_item),
                                                If(txt_RespTecnico.Text <> "", txt_RespTecnico.Text, Nothing), If(txtModalidade.Text = "", Nothing, modalidadeAplicacao), frm_Outras_Notas.txt_Codigo.Text)

                                ' Observations are cleared so the next item does not carry this
                                ' item's text.
                                txt_Observacoes.Text = ""
                                Desc_Observacoes = ""
                            Else
                                ' Here Desc_CdDosagem is still empty from the per-item reset, so
                                ' CD_DOSAGEM is written as SQL NULL; the culture texts and area
                                ' are copied from the view's own columns.
                                Dim novaUnidadeConvertida = GerarUnidadeConvertida(quantidadeConsumido)

                                ExecutarComParametros("INSERT INTO DBO.TBL_RECEITUARIOS_GERADOS" &
                                                "(CD_LANCAMENTO, CD_CLIENTE,  CD_LANCAMENTO_OUTRAS, CD_ORIGEM, DS_SERIE, NR_RECEITA, NR_ART, DS_CIDADE, DS_UF, DS_ENDERECO, NR_CNPJ,    DT_RECEITUARIO, DS_REQUERENTE, DS_CULTURA, DS_DIAGNOSTICO, DS_PRODUTO,  DS_DOSAGEM, DS_EPOCA_APLICAR, DS_EQUIPAMENTO, DS_FITOXIDADE, DS_AREA_TRATAR, NR_QUANTIDADE, DS_CARRENCIA, DS_TOXIDADE, DS_UNIDADE,     DS_PRODUTO_NF,  NR_DOCUMENTO, DT_EMISSAO, CD_FILIAL, CD_EMPRESA, CD_RESPTECNICO,                                                            DS_ORIENTACOES_MANEJO, CD_AREA_TRATAR_SIGA, CD_CULTURA_SIGA, CD_DIAGNOSTICO_SIGA, CD_MODALIDADE_APLICACAO,                               CD_LOCALIDADE_CIDASC, CD_TIPO_LOGRADOURO_CIDASC, DS_PROPRIEDADE_CIDASC, DS_TIPO_LOGRADOURO_CIDASC, DS_LOCALIDADE_CIDASC, CD_DOSAGEM,                                          NR_QUANTIDADE_CONSUMIDA,                                                   NR_DOSE,            CD_UNIDADE_MEDIDA_CONVERTIDA,                                                                                     NR_CAPACIDADE)" &
                                                String.Format("SELECT	                               0,             CD_ENTIDADE, CD_NOTA,              1,		    '',       '0',          '',     DS_CIDADE, DS_UF, DS_ENDERECO, NR_CPFCNPJ, GETDATE(),      DS_REQUERENTE, DS_CULTURA, DS_DIAGNOSTICO, DS_MATERIAL, DS_DOSAGEM, DS_EPOCA_APLICAR, DS_EQUIPAMENTO, DS_FITOXIDADE, NR_AREA_TRATAR, NR_QUANTIDADE, DS_CARRENCIA, DS_TOXIDADE, DS_ABREVIATURA, DS_MATERIAL_NF, NR_DOCUMENTO, DT_EMISSAO, CD_FILIAL, CD_EMPRESA, ?, DS_ORIENTACOES_MANEJO, CD_AREA_TRATAR_SIGA, CD_CULTURA_SIGA, CD_DIAGNOSTICO_SIGA, ?,            CD_LOCALIDADE_CIDASC, CD_TIPO_LOGRADOURO_CIDASC, DS_PROPRIEDADE_CIDASC, DS_TIPO_LOGRADOURO_CIDASC, DS_LOCALIDADE_CIDASC, {0}, {1}, NR_DOSAGEM_PRODUTO, {2}, NR_DOSAGEM_PRODUTO FROM DBO.SEL_GERA_RECEITUARIO_OUTRAS_NOTAS WHERE (CD_MATERIAL = {3}) AND (CD_NOTA = ?) AND (CD_ITEM = {4})", If(Desc_CdDosagem <> "", Desc_CdDosagem, "NULL"), Replace(Convert.ToDouble(novaUnidadeConvertida.nrQuantidadeASerConsumida), ",", "."), If(novaUnidadeConvertida.cdUnidadeMedidaConvertida = Nothing, "NULL", novaUnidadeConvertida.cdUnidadeMedidaConvertida), Cod_Material, cd_item),
                                                If(txt_RespTecnico.Text <> "", txt_RespTecnico.Text, Nothing), If(txtModalidade.Text = "", Nothing, modalidadeAplicacao), frm_Outras_Notas.lbl_Cod.Text)
                            End If
                            ' This closes the shared culture recordset; Abrir_RecordSet opens it
                            ' again for the next item that has cultures.
                            rd_new_cultura.Close()
                            rd_new_cultura = Nothing
                        Else
                            ' With no registered culture, every descriptive column is copied from
                            ' the view, including the registration number and active ingredient.
                            Dim novaUnidadeConvertida = GerarUnidadeConvertida(quantidadeConsumido)

                            ' As above, the "NULL" text is not sent, because an empty modality
                            ' binds DBNull through Nothing.
                            modalidadeAplicacao = If(txtModalidade.Text = "", "NULL", txtModalidade.Text)

                            ' Desc_CdDosagem is always empty in this branch, so the quoted '{0}'
                            ' puts an empty string, not NULL, into CD_DOSAGEM.
                            ExecutarComParametros("INSERT INTO DBO.TBL_RECEITUARIOS_GERADOS" &
                                "(CD_LANCAMENTO, CD_CLIENTE,  CD_LANCAMENTO_OUTRAS, CD_ORIGEM, DS_SERIE, NR_RECEITA, NR_ART, DS_CIDADE, DS_UF, DS_ENDERECO, NR_CNPJ,    DT_RECEITUARIO, DS_UNIDADE,     NR_REGISTRO_MIN_AGRICULTURA, DS_PRINCIPIO_ATIVO, DS_REQUERENTE, DS_CULTURA, DS_DIAGNOSTICO, DS_PRODUTO,  DS_DOSAGEM, DS_EPOCA_APLICAR, DS_EQUIPAMENTO, DS_FITOXIDADE, DS_AREA_TRATAR, NR_QUANTIDADE, DS_CARRENCIA, DS_TOXIDADE, DS_PRODUTO_NF,  NR_DOCUMENTO, DT_EMISSAO, CD_FILIAL, CD_EMPRESA, CD_RESPTECNICO,                  DS_ORIENTACOES_MANEJO, CD_AREA_TRATAR_SIGA, CD_CULTURA_SIGA, CD_DIAGNOSTICO_SIGA, CD_MODALIDADE_APLICACAO,                              CD_LOCALIDADE_CIDASC, CD_TIPO_LOGRADOURO_CIDASC, DS_PROPRIEDADE_CIDASC, DS_TIPO_LOGRADOURO_CIDASC, DS_LOCALIDADE_CIDASC, CD_DOSAGEM,                                          NR_QUANTIDADE_CONSUMIDA,                                                   NR_DOSE,               CD_UNIDADE_MEDIDA_CONVERTIDA,                                                                                       NR_CAPACIDADE)" &
                                String.Format("SELECT	                               0,             CD_ENTIDADE, CD_NOTA,              1,		   '',       '0',          '',     DS_CIDADE, DS_UF, DS_ENDERECO, NR_CPFCNPJ, GETDATE(),      DS_ABREVIATURA, NR_REGISTRO_MIN_AGRICULTURA, DS_PRINCIPIO_ATIVO, DS_REQUERENTE, DS_CULTURA, DS_DIAGNOSTICO, DS_MATERIAL, DS_DOSAGEM, DS_EPOCA_APLICAR, DS_EQUIPAMENTO, DS_FITOXIDADE, NR_AREA_TRATAR, NR_QUANTIDADE, DS_CARRENCIA, DS_TOXIDADE, DS_MATERIAL_NF, NR_DOCUMENTO, DT_EMISSAO, CD_FILIAL, CD_EMPRESA, ?,       DS_ORIENTACOES_MANEJO, CD_AREA_TRATAR_SIGA, CD_CULTURA_SIGA, CD_DIAGNOSTICO_SIGA, ?,            CD_LOCALIDADE_CIDASC, CD_TIPO_LOGRADOURO_CIDASC, DS_PROPRIEDADE_CIDASC, DS_TIPO_LOGRADOURO_CIDASC, DS_LOCALIDADE_CIDASC, '{0}', {1}, NR_DOSAGEM_PRODUTO,    {2},   NR_DOSAGEM_PRODUTO FROM DBO.SEL_GERA_RECEITUARIO_OUTRAS_NOTAS WHERE (CD_MATERIAL = {3}) AND (CD_NOTA = ?) AND (CD_ITEM = {4})", If(Desc_CdDosagem <> "", Desc_CdDosagem, ""), Replace(Convert.ToDouble(novaUnidadeConvertida.nrQuantidadeASerConsumida), ",", "."), If(novaUnidadeConvertida.cdUnidadeMedidaConvertida = Nothing, "NULL", novaUnidadeConvertida.cdUnidadeMedidaConvertida), Cod_Material, cd_item),
                                If(txt_RespTecnico.Text <> "", txt_RespTecnico.Text, Nothing), If(txtModalidade.Text = "", Nothing, modalidadeAplicacao), frm_Outras_Notas.lbl_Cod.Text)
                        End If
                        ' The loop advances only after the item's insert runs, so a failed insert
                        ' skips every later item through the Catch.
                        .MoveNext()
                    End While

                End If
                ' The status returns to "Pronto." only on success; after an exception it keeps the
                ' "Aguarde..." text.
                .Close()
            End With

            rs = Nothing
            rd_Cultura = Nothing
            st_Status.Text = "Pronto."

        Catch ex As Exception

            ' The method name is added to the message so Trata_Erros can report which step failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Runs a text command whose ? markers are filled from valores in the given order, so the
    ''' caller's argument order must match the order of the markers in the SQL. Each value binds as
    ''' an adVarWChar input. Nothing binds as DBNull, and the size is at least 1 so that an empty
    ''' string still gets a positive length. No rows are returned to the caller.
    ''' </summary>
    Private Sub ExecutarComParametros(ByVal sql As String, ByVal ParamArray valores() As String)
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = CnBanco
        cmd.CommandType = CommandTypeEnum.adCmdText
        cmd.CommandText = sql
        For Each valor As String In valores
            If valor Is Nothing Then
                cmd.Parameters.Append(cmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 1, DBNull.Value))
            Else
                cmd.Parameters.Append(cmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(valor.Length, 1), valor))
            End If
        Next
        cmd.Execute()
    End Sub

End Class
