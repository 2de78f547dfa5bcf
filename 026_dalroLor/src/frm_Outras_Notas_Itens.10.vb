' Loads and edits the items of a note on this form, reading through ADODB client-side recordsets
' on the shared connection `ConexaoBd.CnBanco` and writing with commands on
' `RepositorioBaseEmpresarial`. Codes typed by the user pass through `Valor_Codigo` before being
' placed in SQL text, except the unit code and the document type in `Busca_Natureza`, which are
' only checked with IsNumeric. Lookup methods fill text boxes and labels. `Conversao_Unidade` also
' sets the form-level `Nr_Fator_Conversao`. Each method catches its own exceptions and hands them
' to `Trata_Erros` with the method name, so a failed lookup leaves the form partly updated rather
' than throwing.
Imports System.Globalization
Imports System.Reflection
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.DBO
Partial Public Class frm_Outras_Notas_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Normalises a typed code to a plain integer string using the invariant culture: " +0042 "
    ''' becomes "42" and "-7" stays "-7". Empty text, letters, decimals or a value beyond the Long
    ''' range throw, and the calling method's Catch reports that error.
    ''' </summary>
    Private Shared Function Valor_Codigo(ByVal Texto As String) As String
        Return Long.Parse(Texto, NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Looks up the conversion unit typed in `txt_Unidade_Conversao`, stores its factor in
    ''' `Nr_Fator_Conversao` and shows the item's quantity and unit price converted by that factor.
    ''' When the code is not numeric or matches no unit, the labels are cleared and hidden and the
    ''' factor is reset to 0.
    ''' </summary>
    Private Sub Conversao_Unidade()
        Try
            ' Non-numeric or empty input exits before any query, and the status text is not
            ' changed on this path.
            If Not IsNumeric(txt_Unidade_Conversao.Text) Then
                lbl_Unidade_Conversao.Text = ""
                lbl_NrQuantidade_Convertida.Text = 0
                lbl_VlUnitario_Convertido.Text = 0
                lbl_NrQuantidade_Convertida.Visible = False
                lbl_VlUnitario_Convertido.Visible = False
                Nr_Fator_Conversao = 0
                Exit Sub
            End If
            st_Status.Text = "Aguarde... Verificando Unidade de Conversão."
            Application.DoEvents()
            Dim rConv As New ADODB.Recordset
            With rConv
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim Sql As String = "SELECT NR_FATOR_CONVERSAO, DS_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE (CD_UNIDADE = " & txt_Unidade_Conversao.Text & ")"
            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rConv, Sql)
            Sql = String.Empty
            If rConv.RecordCount > 0 Then
                ' The factor becomes shared form state. Later steps of this method divide by it,
                ' so it matters that only a positive value reaches that step.
                Nr_Fator_Conversao = rConv.Fields("NR_FATOR_CONVERSAO").Value
                lbl_Unidade_Conversao.Text = rConv.Fields("DS_UNIDADE").Value & "  (Fator de Conversão: " & Nr_Fator_Conversao & ")"
            Else
                lbl_Unidade_Conversao.Text = ""
                lbl_NrQuantidade_Convertida.Text = 0
                lbl_VlUnitario_Convertido.Text = 0
                lbl_NrQuantidade_Convertida.Visible = False
                lbl_VlUnitario_Convertido.Visible = False
                Nr_Fator_Conversao = 0
                ' On this early exit the recordset is closed but the method returns before the
                ' normal cleanup below.
                rConv.Close()
                st_Status.Text = "Pronto."
                Exit Sub
            End If
            rConv.Close()
            rConv = Nothing
            st_Status.Text = "Aguarde... Pesquisando Valor de Conversão."
            Application.DoEvents()
            ' The factor check guards the division. With quantity 10, unit price 60 and factor 12,
            ' the labels get 10 * 12 = 120 and 60 / 12 = 5. A factor of 0 or less leaves the
            ' labels at their previous values.
            If IsNumeric(txt_Unidade_Conversao.Text) And Nr_Fator_Conversao > 0 Then
                ' The text boxes are multiplied and divided directly, so Visual Basic converts
                ' their text to numbers with the current culture. Non-numeric text throws and is
                ' reported by the Catch.
                lbl_NrQuantidade_Convertida.Text = txt_NrQuantidade.Text * Nr_Fator_Conversao
                lbl_VlUnitario_Convertido.Text = txt_VlUnitario.Text / Nr_Fator_Conversao
            End If
            ' Formatting runs before the summary is appended, so the appended quantity and value
            ' are the formatted label texts.
            Call Formata_Campos()
            lbl_Unidade_Conversao.Text = lbl_Unidade_Conversao.Text & " Qtde Convert.: " & lbl_NrQuantidade_Convertida.Text & "  Vl. Convert.: " & lbl_VlUnitario_Convertido.Text & "  "
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the seller code and name from the entity in `ed_Entidade`, joining the entity table to
    ''' itself through CD_VENDEDOR. If no row qualifies, the seller fields keep whatever they held.
    ''' </summary>
    Private Sub Get_Vendedor_Cliente()
        Try
            Dim rDados As New ADODB.Recordset
            With rDados
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' The seller must be usable in the current branch. Its DS_FILIAIS_ACESSO is either
            ' null, equal to `Codigo_Filial`, or holds it as a semicolon-separated entry. With
            ' `Codigo_Filial` "3", the values "3", "1;3;5", "3;7" and "5;3" match, while "13" and
            ' "1;13" do not.
            Dim Sql As String = "SELECT DBO.TBL_ENTIDADES.CD_ENTIDADE, DBO.TBL_ENTIDADES.CD_VENDEDOR, TBL_ENTIDADES_1.DS_ENTIDADE FROM DBO.TBL_ENTIDADES INNER JOIN DBO.TBL_ENTIDADES AS TBL_ENTIDADES_1 ON DBO.TBL_ENTIDADES.CD_VENDEDOR = TBL_ENTIDADES_1.CD_ENTIDADE WHERE (DBO.TBL_ENTIDADES.CD_ENTIDADE = " & Valor_Codigo(ed_Entidade.Text) & ") AND (TBL_ENTIDADES_1.DS_FILIAIS_ACESSO IS NULL OR TBL_ENTIDADES_1.DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR TBL_ENTIDADES_1.DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR TBL_ENTIDADES_1.DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR TBL_ENTIDADES_1.DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')"
            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rDados, Sql)
            Sql = String.Empty
            If rDados.RecordCount > 0 Then
                txt_Vendedor.Text = rDados.Fields("CD_VENDEDOR").Value
                lbl_Vendedor.Text = rDados.Fields("DS_ENTIDADE").Value
            End If
            rDados.Close()
            rDados = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the item grid for the current note and restores the previous selection and scroll
    ''' position from `Linha_Atual` and `iTopRow`.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim dsDados As New DataSet
            Dim bsDados As New BindingSource
            Dim Pesquisa = GerarSqlPesquisaItens()
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)
            ' The data is loaded into a DataSet table named "SEL_NOTAS_EMITIDAS_ITENS". The same
            ' name is used below as the BindingSource DataMember, so the two strings must match.
            Call Set_Data_Pesquisa(Pesquisa.ToString, dsDados, "SEL_NOTAS_EMITIDAS_ITENS", 0)

            With bsDados
                .DataSource = dsDados
                .DataMember = dsDados.Tables("SEL_NOTAS_EMITIDAS_ITENS").TableName
            End With

            dgv_Detalhamento.DataSource = bsDados
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
                ' An empty result resets the remembered row so a later reload starts at the top.
                Linha_Atual = 0
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                ' Clamps the remembered row when the item list shrank. With `Linha_Atual` 7 and 5
                ' rows, row 4 is selected.
                If Linha_Atual >= dgv_Detalhamento.RowCount Then Linha_Atual = dgv_Detalhamento.RowCount - 1
                If Linha_Atual >= 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                    ' Scrolling is restored only if the old top row still exists. Otherwise
                    ' setting FirstDisplayedScrollingRowIndex would throw.
                    If iTopRow < dgv_Detalhamento.RowCount Then dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If
            End If
            Call Loading_Fim(False)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the SELECT that feeds the item grid, one column per line, for the note in `ed_Nota`,
    ''' ordered by CD_ITEM so grid rows follow item numbering.
    ''' </summary>
    Private Function GerarSqlPesquisaItens()

        Dim sql As New StringBuilder
        sql.AppendLine("SELECT CD_ID,")
        sql.AppendLine("       CD_NOTA,")
        sql.AppendLine("       CD_ITEM,")
        sql.AppendLine("       CD_MATERIAL,")
        sql.AppendLine("       CD_IDENTIFICACAO,")
        sql.AppendLine("       CD_CME,")
        sql.AppendLine("       CD_VENDEDOR,")
        sql.AppendLine("       CD_USUARIO,")
        sql.AppendLine("       CD_USUARIOAT,")
        sql.AppendLine("       DS_MATERIAL,")
        sql.AppendLine("       DS_UNIDADE,")
        sql.AppendLine("       DS_CME,")
        sql.AppendLine("       DS_SITTRIBUTARIA,")
        sql.AppendLine("       DS_NATUREZA,")
        sql.AppendLine("       DS_CFOP,")
        sql.AppendLine("       NR_QUANTIDADE,")
        sql.AppendLine("       VL_UNITARIO,")
        ' The grid's VL_TOTAL is the item total plus ICMS substitution, FCP ST and IPI. The stored
        ' item total is still exposed as VL_PRODUTO on the next line.
        sql.AppendLine(vbTab & "   VL_TOTAL + VL_ICMS_SUBST + VL_FCP_ST + Vl_IPI AS VL_TOTAL,")
        sql.AppendLine("       VL_TOTAL AS VL_PRODUTO,")
        sql.AppendLine("       AL_ICMS,")
        sql.AppendLine("       AL_ICMS_SUBST,")
        sql.AppendLine("       AL_ICMS_ZONA,")
        sql.AppendLine("       AL_MARGEM_SUBST,")
        sql.AppendLine("       AL_IPI,")
        sql.AppendLine("       PR_REDUCAO,")
        sql.AppendLine("       PR_COMISSAO,")
        sql.AppendLine("       PR_DESCONTO,")
        sql.AppendLine("       VL_BASE_ICMS,")
        sql.AppendLine("       VL_BASE_ICMS_SUBST,")
        sql.AppendLine("       VL_BASE_ICMS_ZONA,")
        sql.AppendLine("       VL_ICMS,")
        sql.AppendLine("       VL_ICMS_SUBST,")
        sql.AppendLine("       VL_ICMS_ZONA,")
        sql.AppendLine("       VL_IPI,")
        sql.AppendLine("       VL_PIS,")
        sql.AppendLine("       VL_COFINS,")
        sql.AppendLine("       VL_COMISSAO,")
        sql.AppendLine("       VL_DESCONTO_ITEM,")
        sql.AppendLine("       VL_FRETE,")
        sql.AppendLine("       VL_SEGURO,")
        sql.AppendLine("       VL_OUTRAS,")
        sql.AppendLine("       VL_DESCONTO_RATEADO,")
        sql.AppendLine("       CD_ID,")
        sql.AppendLine("       DT_CADASTRO,")
        sql.AppendLine("       DT_ATUALIZACAO,")
        sql.AppendLine("       DS_LOGIN,")
        sql.AppendLine("       DS_LOGINAT,")
        sql.AppendLine("       DS_VENDEDOR,")
        sql.AppendLine("       VL_ADUANEIRO,")
        sql.AppendLine("       VL_IOF,")
        sql.AppendLine("       CD_LOTE,")
        sql.AppendLine("       DS_LOTE,")
        sql.AppendLine("       DS_INFO_ADICIONAL_NFE,")
        sql.AppendLine("       VL_ROYALTIE,")
        sql.AppendLine("       DS_MOTIVO_VL_UNITARIO,")
        sql.AppendLine("       AL_FUNRURAL,")
        sql.AppendLine("       AL_SENAR,")
        sql.AppendLine("       VL_BASE_COFINS,")
        sql.AppendLine("       VL_BASE_PIS,")
        sql.AppendLine("       CD_UNIDADE_CONVERSAO,")
        sql.AppendLine("       NR_QUANTIDADE_CONVERTIDA,")
        sql.AppendLine("       VL_UNITARIO_CONVERTIDO,")
        sql.AppendLine("       DS_UNIDADE_CONVERSAO,")
        sql.AppendLine("       NR_FATOR_CONVERSAO,")
        sql.AppendLine("       VL_CUSTO_UNITARIO_PRE_CALCULO,")
        sql.AppendLine("       X_PROMOCAO,")
        sql.AppendLine("       VL_ISENTAS_ICMS,")
        sql.AppendLine("       VL_OUTRAS_ICMS,")
        sql.AppendLine("       CD_CONTA_GERENCIAL_SAIDA,")
        sql.AppendLine("       CD_CONTA_GERENCIAL_ENTRADA,")
        sql.AppendLine("       CD_CENTRO_CUSTO_VENDA,")
        sql.AppendLine("       CD_CENTRO_CUSTO_COMPRA,")
        sql.AppendLine("       DT_EMISSAO,")
        sql.AppendLine("       CD_OPERACAO,")
        sql.AppendLine("       VL_TOTAL_NF,")
        sql.AppendLine("       VL_PRODUTOS,")
        sql.AppendLine("       VL_SERVICOS,")
        sql.AppendLine("       NR_MARGEM_ST_MATERIAL,")
        sql.AppendLine("       AL_ICMS_DENTRO_UF_MATERIAL,")
        sql.AppendLine("       CD_NCM,")
        sql.AppendLine("       AL_PIS,")
        sql.AppendLine("       AL_COFINS,")
        ' Picks the accounting extension by payment type: CD_TIPO_PAGAMENTO 0 uses
        ' DS_EXTENSAO_CONTABIL_AVISTA, any other value uses DS_EXTENSAO_CONTABIL. Both are
        ' returned under the one column name the grid expects.
        sql.AppendLine("       CASE")
        sql.AppendLine("           WHEN CD_TIPO_PAGAMENTO = 0 THEN DS_EXTENSAO_CONTABIL_AVISTA")
        sql.AppendLine("           ELSE DS_EXTENSAO_CONTABIL")
        sql.AppendLine("       END AS DS_EXTENSAO_CONTABIL")
        sql.AppendLine("FROM DBO.SEL_NOTAS_EMITIDAS_ITENS")
        ' Valor_Codigo makes sure only an integer literal reaches the WHERE clause. Non-numeric
        ' note text throws here, in the caller's Try.
        sql.AppendLine($"WHERE (CD_NOTA = {Valor_Codigo(ed_Nota.Text)})")
        sql.AppendLine("ORDER BY CD_ITEM")

        Return sql.ToString

    End Function

    ''' <summary>
    ''' Renumbers the note's items to 1, 2, 3… in their current CD_ITEM order. It rewrites the
    ''' matching CD_ITEM_NF in both import declaration tables so their rows stay attached to the
    ''' same item.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim rDados As New ADODB.Recordset
            With rDados
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim Cd_Nota As String = Valor_Codigo(ed_Nota.Text)
            ' Ascending order is what keeps renumbering free of collisions. Items 1, 3, 4 become
            ' 1, 2, 3: each new number is no larger than the old one, and it has already been
            ' vacated by an earlier row. Descending order could clash with an existing item
            ' number.
            Dim Sql As String = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_ITENS WHERE (CD_NOTA = " & Cd_Nota & ") ORDER BY CD_ITEM"
            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rDados, Sql)
            Sql = String.Empty
            If rDados.RecordCount > 0 Then
                Dim Nr_Item As Integer = 1
                rDados.MoveFirst()
                While Not rDados.EOF
                    ' The old number comes from the client-side recordset fetched before the loop,
                    ' so the updates issued here do not change the value used in the following
                    ' WHERE clauses.
                    RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando($"UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS SET CD_ITEM = {Nr_Item} WHERE (CD_NOTA = {Cd_Nota}) AND (CD_ITEM = {rDados.Fields("CD_ITEM").Value})")
                    RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando($"UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO SET CD_ITEM_NF = {Nr_Item}  WHERE (CD_NOTA = {Cd_Nota}) AND (CD_ITEM_NF = {rDados.Fields("CD_ITEM").Value})")
                    RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando($"UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES SET CD_ITEM_NF = {Nr_Item}  WHERE (CD_NOTA = {Cd_Nota}) AND (CD_ITEM_NF = {rDados.Fields("CD_ITEM").Value})")
                    Nr_Item = Nr_Item + 1
                    rDados.MoveNext()
                End While
                ' Called once after all items are renumbered, with the note filter and table name,
                ' so it sees the final numbering.
                Call GravarMD5($"CD_NOTA = {Cd_Nota}", "TBL_NOTAS_EMITIDAS_ITENS", "")
            End If
            rDados.Close()
            rDados = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets header alignment for the named grid columns: text columns left or centre, numeric ones
    ''' right. It needs those columns to exist already. A missing name throws and the headers after
    ''' it are left unaligned.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_CFOP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_EXTENSAO_CONTABIL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_SITTRIBUTARIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_CME").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_CME").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("CD_NCM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("AL_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("AL_ICMS_SUBST").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("AL_IPI").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("AL_PIS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("AL_COFINS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_OUTRAS_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_ISENTAS_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_ADUANEIRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Turning off column generation stops later DataSource assignments, such as the one in
            ' Carrega_Grid_Itens, from adding columns for every selected field.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the CME code and description from the document type typed on `frm_Outras_Notas`.
    ''' Progress is reported on `frm_Principal`'s status bar rather than this form's.
    ''' </summary>
    Private Sub Busca_Natureza_Tipo_Documento()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza de Estoque - Tipo Documento."
            Application.DoEvents()
            Dim rDados As New ADODB.Recordset
            With rDados
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim Sql As String = "SELECT CD_CME, DS_CME FROM DBO.SEL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = " & Valor_Codigo(frm_Outras_Notas.txt_TipoDoc.Text)
            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rDados, Sql)
            Sql = String.Empty
            If rDados.RecordCount > 0 Then
                ' Null columns are skipped so the existing text is kept instead of assigning
                ' DBNull to the controls.
                If Not IsDBNull(rDados.Fields("CD_CME").Value) Then
                    txt_CME.Text = rDados.Fields("CD_CME").Value
                End If
                If Not IsDBNull(rDados.Fields("DS_CME").Value) Then
                    lbl_CME.Text = rDados.Fields("DS_CME").Value
                End If
            End If
            rDados.Close()
            rDados = Nothing
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the CME configured for the document type and enables or disables the customs value
    ''' and IOF inputs according to its X_II flag. Non-numeric document type text skips the query
    ''' entirely and leaves all fields unchanged.
    ''' </summary>
    Private Sub Busca_Natureza()

        Try
            st_Status.Text = "Aguarde... Buscando CME - Conforme Configurações."
            Application.DoEvents()
            Dim Sql As String = ""
            Dim Local_Cod_Tipo As String = frm_Outras_Notas.txt_TipoDoc.Text
            If IsNumeric(Local_Cod_Tipo) Then
                Dim rDados As New ADODB.Recordset
                With rDados
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                Sql = "SELECT DBO.TBL_CME.DS_CME, DBO.TBL_CME.X_II, DBO.TBL_TIPO_DOCUMENTOS.CD_CME FROM DBO.TBL_CME INNER JOIN DBO.TBL_TIPO_DOCUMENTOS ON DBO.TBL_CME.CD_CME = DBO.TBL_TIPO_DOCUMENTOS.CD_CME WHERE (DBO.TBL_TIPO_DOCUMENTOS.CD_TIPODOCUMENTO = " & Local_Cod_Tipo & ")"
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rDados, Sql)
                Sql = String.Empty
                If rDados.RecordCount > 0 Then
                    txt_CME.Text = rDados.Fields("CD_CME").Value
                    lbl_CME.Text = rDados.Fields("DS_CME").Value
                    ' X_II True enables the customs value and IOF inputs. Any other value disables
                    ' them, so the inputs follow the CME of the current document type.
                    If rDados.Fields("X_II").Value = True Then
                        lab_VlAduaneiro.Enabled = True
                        txt_VlAduaneiro.Enabled = True
                        lab_VlIOF.Enabled = True
                        txt_IOF.Enabled = True
                    Else
                        lab_VlAduaneiro.Enabled = False
                        txt_VlAduaneiro.Enabled = False
                        lab_VlIOF.Enabled = False
                        txt_IOF.Enabled = False
                    End If
                End If
                rDados.Close()
                rDados = Nothing
            End If
            st_Status.Text = "Pronto."
            Application.DoEvents()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
