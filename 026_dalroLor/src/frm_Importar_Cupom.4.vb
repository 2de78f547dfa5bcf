' Loads point-of-sale receipts and their items into grids, per logged-in user, so they can be
' referenced by issued notes and their remaining quantities returned. Get_Cupom checks the client
' field and builds a WHERE clause from the filter boxes. It then rebuilds the user's rows in
' TMP_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS from SEL_PDV and refreshes the receipt grid, the grid of
' already-referenced receipts and, when receipts exist, the item grid. The item loaders follow one
' pattern: clear the user's temporary rows, refill them with INSERT ... SELECT, then read them
' back through an OleDbDataAdapter into a fresh DataSet bound via a BindingSource. Each item
' loader reads the current row of the grid above it, so that grid must be filled first.
Imports System.Data.OleDb
Imports ADODB
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Partial Public Class frm_Importar_Cupom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills dgv_Cupom_Item with the items of the receipt selected in dgv_Cupom, together with the
    ''' quantity still available to return for each item.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Dim StrSQL As String = ""
            Dim FiltroGrid As String = ""

            ' A new DataSet and BindingSource are made on every call, so rows from the previously
            ' selected receipt never mix into the grid.
            Ds_Pesquisa_Itens = New DataSet
            Bs_Pesquisa_Itens = New BindingSource

            ' With no receipt row the filter becomes CD_PDV = (0), so the queries run and the item
            ' grid comes back empty instead of failing on a missing CurrentRow.
            If dgv_Cupom.RowCount <= 0 Then
                StrSQL = "(0)"
            Else
                StrSQL = "(" & dgv_Cupom.CurrentRow.Cells("CD_PDV").Value & ")"
            End If

            ' Temporary rows are keyed by CD_USUARIO, so deleting only this user's rows leaves
            ' other users' work in the shared table untouched.
            ConexaoBd.CnBanco.Execute(" DELETE FROM dbo.TMP_DEVOLUCAO_ITENS_CUPOM WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            ' DoEvents lets the status bar text paint before the long-running queries block the UI
            ' thread.
            Application.DoEvents()

            ' Net item value is total minus item discount plus item surcharge, e.g. 100 - 10 + 2 =
            ' 92. The quantity to return subtracts already returned units only for notes with
            ' CD_STATUS = 2: sold 5 with 2 returned on such a note gives 3, while any other status
            ' or no note at all gives the full 5. The NOT IN subquery drops items referenced on a
            ' status 2 note whose referenced quantity differs from the sold quantity.
            ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TMP_DEVOLUCAO_ITENS_CUPOM (CD_ID_ITEM_PDV,	         CD_ITEM,					  CD_MATERIAL,						   DS_MATERIAL,							 NR_QUANTIDADE,							  VL_UNITARIO,						   VL_TOTAL,					   VL_TOTAL_LIQUIDO_ITEM," +
                                      "																				NR_QUANTIDADE_DEVOLVER," +
                                      "																																																																																																												       CD_USUARIO ) SELECT							            PDVITENS.CD_ID AS CD_ID, PDVITENS.CD_ITEM AS CD_ITEM, PDVITENS.CD_MATERIAL AS CD_MATERIAL, PDVITENS.DS_MATERIAL AS DS_MATERIAL, " +
                                      " PDVITENS.NR_QUANTIDADE AS NR_QUANTIDADE, " +
                                      "PDVITENS.VL_UNITARIO AS VL_UNITARIO, " +
                                      "PDVITENS.VL_TOTAL AS VL_TOTAL, " +
                                      "PDVITENS.VL_TOTAL - PDVITENS.VL_DESCONTO_ITEM + PDVITENS.VL_ACRESCIMO_ITEM AS VL_TOTAL_LIQUIDO_ITEM, " +
                                      "CASE WHEN SUM(ITENS.NR_QUANTIDADE_DEVOLVIDA) IS NOT NULL THEN " +
                                      " CASE WHEN EMIT.CD_STATUS = 2 THEN " +
                                      " PDVITENS.NR_QUANTIDADE - SUM(ITENS.NR_QUANTIDADE_DEVOLVIDA) " +
                                      " ELSE " +
                                      " PDVITENS.NR_QUANTIDADE " +
                                      " END " +
                                      " ELSE " +
                                      " PDVITENS.NR_QUANTIDADE " +
                                      " END " +
                                      " AS NR_QUANTIDADE_DEVOLVER, " & Variaveis.Codigo_Usuario & " FROM DBO.TBL_PDV_ITENS PDVITENS " +
                                      " LEFT OUTER JOIN " +
                                      " dbo.TBL_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS_ITENS ITENS " +
                                      " ON PDVITENS.CD_PDV = ITENS.CD_PDV and PDVITENS.CD_ID = ITENS.CD_ID_ITEM_PDV	" +
                                      " LEFT OUTER JOIN TBL_NOTAS_EMITIDAS EMIT " +
                                      " ON EMIT.CD_NOTA = ITENS.CD_NOTA " +
                                      " WHERE ((PDVITENS.CD_PDV = " + StrSQL + " AND PDVITENS.X_CANCELADO = 0 ) " +
                                      " AND " +
                                      " PDVITENS.CD_ID NOT IN " +
                                      " ( SELECT ITENS.CD_ID_ITEM_PDV FROM DBO.TBL_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS_ITENS ITENS " +
                                      " INNER JOIN TBL_NOTAS_EMITIDAS NFO " +
                                      " ON ITENS.CD_NOTA = NFO.CD_NOTA " +
                                      " LEFT OUTER JOIN " +
                                      " TBL_PDV_ITENS PDV_I " +
                                      " ON ITENS.CD_PDV = PDV_I.CD_PDV AND ITENS.CD_ITEM_PDV = PDV_I.CD_ITEM " +
                                      " WHERE (NFO.CD_STATUS = 2) AND (ITENS.CD_PDV =  " + StrSQL + ") AND ITENS.NR_QUANTIDADE <> PDV_I.NR_QUANTIDADE  ) " +
                                      " ) " +
                                      " GROUP BY " +
                                      " PDVITENS.CD_ID, PDVITENS.CD_ITEM, PDVITENS.CD_MATERIAL, PDVITENS.DS_MATERIAL, PDVITENS.NR_QUANTIDADE, PDVITENS.VL_UNITARIO, PDVITENS.VL_TOTAL, " +
                                      " PDVITENS.VL_DESCONTO_ITEM, PDVITENS.VL_ACRESCIMO_ITEM, EMIT.CD_STATUS " +
                                      " ORDER BY PDVITENS.CD_ITEM ")


            ' Removes items with nothing left to return, e.g. sold 5 and returned 5 gives 0, so
            ' fully returned items never reach the grid.
            ConexaoBd.CnBanco.Execute("DELETE FROM TMP_DEVOLUCAO_ITENS_CUPOM WHERE NR_QUANTIDADE_DEVOLVER <= 0 AND CD_USUARIO = " & Variaveis.Codigo_Usuario)


            ' The constant 1 AS X_IMPORTAR marks every loaded item as selected for import by
            ' default; the rows are filtered to the current user only.
            FiltroGrid = "SELECT CD_ID, CD_ITEM, CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_TOTAL_LIQUIDO_ITEM, NR_QUANTIDADE_DEVOLVER, CD_USUARIO, 1 AS X_IMPORTAR FROM SRE_TMP_DEVOLUCAO_ITENS_CUPOM WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario

            ' The adapter opens its own connection from CnBanco's connection string, separate from
            ' the ADODB connection that ran the INSERT above.
            Dt_Adapter_Itens = New OleDbDataAdapter(FiltroGrid, CnBanco.ConnectionString)
            Dt_Adapter_Itens.Fill(Ds_Pesquisa_Itens, "PDVITENS")


            Bs_Pesquisa_Itens.DataSource = Ds_Pesquisa_Itens
            Bs_Pesquisa_Itens.DataMember = Ds_Pesquisa_Itens.Tables("PDVITENS").TableName

            dgv_Cupom_Item.DataSource = Bs_Pesquisa_Itens

            StrSQL = String.Empty
            FiltroGrid = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Any failure in the sequence ends the method here with the message and the method
            ' name, so the grid may keep its old binding or be left half-loaded.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Shows, in dgv_Cupom_Item_Devolvido, the items already recorded on the note and receipt pair
    ''' selected in dgv_Cupom_Importado; unlike Carrega_Grid_Itens it reads the referenced-items
    ''' table directly, with no temporary table.
    ''' </summary>
    Private Sub Carrega_Grid_Itens_Importados()

        Try

            Dim StrSQL As String = ""
            Dim FiltroGrid As String = ""

            Ds_Pesquisa_Itens_Devolucao = New DataSet
            Bs_Pesquisa_Itens_Devolucao = New BindingSource


            ' The filter needs both CD_PDV and CD_NOTA, because one receipt can be referenced by
            ' several notes; with no selection, CD_PDV = 0 yields an empty result.
            If dgv_Cupom_Importado.RowCount <= 0 Then
                StrSQL = "(CD_PDV = 0)"
            Else
                StrSQL = "(CD_PDV = " & dgv_Cupom_Importado.CurrentRow.Cells("CD_PDV_IMPORTADO").Value & ") AND (CD_NOTA = " & dgv_Cupom_Importado.CurrentRow.Cells("CD_NOTA_IMPORTADA").Value & ")"
            End If

            FiltroGrid = "SELECT CD_ID_ITEM_PDV, CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE_DEVOLVIDA, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL FROM DBO.TBL_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS_ITENS WHERE (" + StrSQL + ") ORDER BY CD_ID_ITEM_PDV"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Dt_Adapter_Itens_Devolucao = New OleDbDataAdapter(FiltroGrid, CnBanco.ConnectionString)
            Dt_Adapter_Itens_Devolucao.Fill(Ds_Pesquisa_Itens_Devolucao, "TBL_PDV_ITENS")


            Bs_Pesquisa_Itens_Devolucao.DataSource = Ds_Pesquisa_Itens_Devolucao
            Bs_Pesquisa_Itens_Devolucao.DataMember = Ds_Pesquisa_Itens_Devolucao.Tables("TBL_PDV_ITENS").TableName

            dgv_Cupom_Item_Devolvido.DataSource = Bs_Pesquisa_Itens_Devolucao

            StrSQL = String.Empty
            FiltroGrid = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Lists receipts already referenced by notes with status 1 or 2 in dgv_Cupom_Importado,
    ''' reusing the same filter boxes as Get_Cupom except the printer and the exclusion option.
    ''' </summary>
    Public Sub Get_Cupom_Importado()

        Try

            Dim FiltroGrid As String = ""

            ' Unlike Get_Cupom, this filter accepts both status 1 and status 2, so receipts on
            ' notes in either state appear.
            FiltroGrid = "(CD_STATUS = 2 OR CD_STATUS = 1) AND (VL_TOTAL_CUPOM > 0)"

            ' The date range is added only when the final date parses; the initial date is then
            ' converted with CDate as well and formatted yyyy-MM-dd for CONVERT style 102.
            If IsDate(txt_DtFinal.Text) Then
                FiltroGrid = FiltroGrid + " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" + Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") + "', 102) AND CONVERT(DATETIME, '" + Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") + "', 102))"
            End If

            ' CDbl turns the text into a number, and its string form follows the current culture,
            ' so Replace swaps a decimal comma for a dot: "12,50" becomes 12.5, then "12,5", then
            ' "12.5" in the SQL.
            If CDbl(txt_VlFinal.Text) > 0 Then
                FiltroGrid = FiltroGrid + " AND (VL_TOTAL_CUPOM BETWEEN " + Replace(CDbl(txt_VlInicial.Text), ",", ".") + " AND " + Replace(CDbl(txt_VlFinal.Text), ",", ".") + ")"
            End If

            ' Val reads leading digits and yields 0 for non-numeric text, so a blank initial
            ' number with a final of 50 filters 0 to 50.
            If Trim(txt_NrDocumento_Final.Text) <> "" Then
                FiltroGrid = FiltroGrid & " AND (NR_CUPOM_FISCAL BETWEEN " & Val(txt_NrDocumento_Inicial.Text) & " AND " & Val(txt_NrDocumento_Final.Text) & ")"
            End If

            ' Branch and client are appended as raw text, and only when IsNumeric accepts them;
            ' otherwise no condition is added for them.
            If IsNumeric(txt_Filial.Text) Then
                FiltroGrid = FiltroGrid + " AND (CD_FILIAL =" + txt_Filial.Text + ")"
            End If

            If IsNumeric(txt_Entidade.Text) Then
                FiltroGrid = FiltroGrid + " AND (CD_CLIENTE =" + txt_Entidade.Text + ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Carregando Cupons."
            Application.DoEvents()


            Dim strSQL As String = ""

            Loading_Inicia(False)

            Dim Ds_Cupom_Importado As New DataSet
            Dim Bs_Cupom_Importado As New BindingSource

            Ds_Cupom_Importado.Clear()

            strSQL = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS" +
            " WHERE " + FiltroGrid +
            " ORDER BY NR_CUPOM_FISCAL DESC"

            Dim Dt_Adapter_Cupom_Importado As New OleDbDataAdapter(strSQL, CnBanco.ConnectionString)

            ' The table is named after the view, and the same name must be used as DataMember just
            ' below for the binding to find it.
            Dt_Adapter_Cupom_Importado.Fill(Ds_Cupom_Importado, "DBO.SEL_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS")
            Bs_Cupom_Importado.DataSource = Ds_Cupom_Importado
            Bs_Cupom_Importado.DataMember = Ds_Cupom_Importado.Tables("DBO.SEL_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS").TableName

            dgv_Cupom_Importado.DataSource = Bs_Cupom_Importado

            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Entry point of the search: validates input, rebuilds the user's temporary receipt rows from
    ''' SEL_PDV and refreshes every grid on the form in dependency order.
    ''' </summary>
    Public Sub Get_Cupom()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
            Application.DoEvents()

            ' Calling Provider_Erro with an empty message on the payment fields clears earlier
            ' markers there, so only the client check below can block this search.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, String.Empty, ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, String.Empty, ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(txt_Entidade.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "O Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' When any control still carries an error marker, the user is warned, focus moves to
            ' the field and nothing is queried.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim FiltroGrid As String = ""

            ' Only status 2 receipts with a positive total are candidates, so zero-value receipts
            ' are never offered.
            FiltroGrid = "(CD_STATUS = 2) AND (VL_TOTAL_CUPOM > 0)"

            Dim DataFinal As Date
            Dim FinalMaisUmDia As Date


            ' The end of the range is moved to the last second of the final day, i.e. final day
            ' plus one day minus one second, giving 23:59:59, so receipts issued during that day
            ' fall inside BETWEEN.
            If IsDate(txt_DtFinal.Text) Then
                DataFinal = Convert.ToDateTime(txt_DtFinal.Text)
                FinalMaisUmDia = DataFinal.AddDays(1)

                DataFinal = FinalMaisUmDia.AddSeconds(-1)

                FiltroGrid += $" AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '{Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")}', 102) AND CONVERT(DATETIME, '{DataFinal.ToString("yyyy-MM-dd HH:mm:ss")}', 102))"
            End If

            ' Same culture handling as in Get_Cupom_Importado: the numeric text is converted, then
            ' any decimal comma becomes a dot for SQL.
            If CDbl(txt_VlFinal.Text) > 0 Then
                FiltroGrid = FiltroGrid + " AND (VL_TOTAL_CUPOM BETWEEN " + Replace(CDbl(txt_VlInicial.Text), ",", ".") + " AND " + Replace(CDbl(txt_VlFinal.Text), ",", ".") + ")"
            End If

            If Trim(txt_NrDocumento_Final.Text) <> "" Then
                FiltroGrid = FiltroGrid & " AND (NR_CUPOM_FISCAL BETWEEN " & Val(txt_NrDocumento_Inicial.Text) & " AND " & Val(txt_NrDocumento_Final.Text) & ")"
            End If

            If IsNumeric(txt_Filial.Text) Then
                FiltroGrid = FiltroGrid + " AND (CD_FILIAL = " + txt_Filial.Text + ")"
            End If

            If IsNumeric(txt_Entidade.Text) Then
                FiltroGrid = FiltroGrid + " AND (CD_CLIENTE = " + txt_Entidade.Text + ")"
            End If

            If IsNumeric(txt_Impressora.Text) Then
                FiltroGrid = FiltroGrid + " AND (CD_IMPRESSORA = " + txt_Impressora.Text + ")"
            End If

            ' When the combo reads "Não", receipts already referenced by notes with status 1 or 2
            ' are left out, so only unreferenced receipts are listed.
            If cmb_Exibr_Cupom_Importado.Text = "Não" Then
                FiltroGrid += " AND CD_PDV NOT IN (SELECT CD_PDV FROM DBO.SEL_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS WHERE CD_STATUS = 1 OR CD_STATUS = 2)"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            Loading_Inicia(False)

            ' Clearing first keeps the INSERT below from stacking duplicates on top of rows from
            ' an earlier search by the same user.
            CnBanco.Execute("DELETE FROM DBO.TMP_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS WHERE CD_USUARIO  = " & Variaveis.Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Títulos."
            Application.DoEvents()

            ' SEL_PDV's CD_CLIENTE is stored as CD_ENTIDADE, and the net total is derived as total
            ' minus discount plus surcharge, e.g. 200 - 20 + 5 = 185.
            CnBanco.Execute("INSERT INTO DBO.TMP_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS (CD_PDV, CD_EMPRESA, CD_FILIAL, CD_IMPRESSORA, DS_IMPRESSORA, NR_SERIE, CD_FORMA_PAGAMENTO, CD_ENTIDADE, DS_ENTIDADE, CD_CARTEIRA, DS_FORMA_PAGAMENTO, DS_CARTEIRA, " +
             "    CD_USUARIO,         DT_LANCAMENTO, NR_CUPOM_FISCAL, VL_DESCONTO, VL_ACRESCIMO, VL_TOTAL_CUPOM, VL_TOTAL_LIQUIDO)" +
             "SELECT " +
             "                                                  CD_PDV, CD_EMPRESA, CD_FILIAL, CD_IMPRESSORA, DS_IMPRESSORA, NR_SERIE, CD_FORMA_PAGAMENTO, CD_CLIENTE,  DS_ENTIDADE, CD_CARTEIRA, DS_FORMA_PAGAMENTO, DS_CARTEIRA, " +
             "" & Variaveis.Codigo_Usuario & ", DT_LANCAMENTO, NR_CUPOM_FISCAL, VL_DESCONTO, VL_ACRESCIMO, VL_TOTAL_CUPOM, VL_TOTAL_CUPOM - VL_DESCONTO + VL_ACRESCIMO AS VL_TOTAL_LIQUIDO FROM DBO.SEL_PDV " +
             "WHERE " +
                         "" + FiltroGrid)

            Loading_Fim(False)

            ' Carrega_Grid must run before Carrega_Grid_Itens, because the items are read from the
            ' current row of dgv_Cupom.
            Carrega_Grid()

            Get_Cupom_Importado()

            ' Items are loaded only when at least one receipt was found; otherwise the item grid
            ' keeps its previous contents.
            If dgv_Cupom.RowCount > 0 Then
                Carrega_Grid_Itens()
            End If

            ' The totals labels are reset because the grids were rebuilt and no selection has been
            ' totalled yet.
            lbl_VlGerar.Text = "0,00"
            lbl_NrDocumentos.Text = "0,00"

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Resolves a payment-method code through a chain of fallbacks and returns an empty string if
    ''' none yields a value. On an exception it still returns whatever was resolved before the
    ''' failure. As a side effect it sets X_Busca_Forma_Pagamento_Entidade from the document type.
    ''' </summary>
    Private Function Get_Forma_Pagamento() As String

        Dim Codigo_Forma As String = ""

        Dim StrSQL As String = ""

        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            Application.DoEvents()

            Dim Rst_Padrao As New Recordset
            With Rst_Padrao

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()

                ' The document type comes from txt_TipoDoc on frm_Outras_Notas, so that form's
                ' field must already hold a value; Val turns blank text into 0.
                StrSQL = "SELECT   X_BUSCAR_FORMA_PAGAMENTO_ENTIDADE, CD_FORMA_PAGAMENTO" +
" FROM DBO.SEL_TIPO_DOCUMENTOS" +
" WHERE (CD_TIPODOCUMENTO = " & Val(frm_Outras_Notas.txt_TipoDoc.Text) & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Padrao, StrSQL)

                StrSQL = String.Empty

                If .RecordCount > 0 Then

                    ' The document type's flag decides the first source: false takes the document
                    ' type's own code, true looks up the client's code.
                    X_Busca_Forma_Pagamento_Entidade = .Fields("X_BUSCAR_FORMA_PAGAMENTO_ENTIDADE").Value
                    If Not X_Busca_Forma_Pagamento_Entidade Then

                        If Not IsDBNull(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                            If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then Codigo_Forma = .Fields("CD_FORMA_PAGAMENTO").Value
                        End If

                    Else

                        ' The client lookup uses Val on txt_Entidade, so a blank field searches
                        ' code 0 and usually finds nothing, leaving the code empty for the next
                        ' fallback.
                        Dim Rst_Entidades As New Recordset()

                        With Rst_Entidades

                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient

                            StrSQL = "SELECT  CD_FORMA_PAGAMENTO" +
                                     " FROM DBO.SEL_CLIENTES" +
                                     " WHERE CD_ENTIDADE  = " & Val(txt_Entidade.Text)

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Entidades, StrSQL)

                            StrSQL = String.Empty

                            If .RecordCount > 0 Then
                                If Not IsDBNull(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                                    If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then Codigo_Forma = .Fields("CD_FORMA_PAGAMENTO").Value
                                End If
                            End If

                            .Close()

                            Rst_Entidades = Nothing

                        End With

                    End If

                    ' When the client has no usable code, the document type's default code is used
                    ' instead, so a true flag still falls back to it.
                    If Trim(Codigo_Forma) = "" Then

                        If Not IsDBNull(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                            If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then Codigo_Forma = .Fields("CD_FORMA_PAGAMENTO").Value
                        End If

                    End If

                End If

                .Close()

                Rst_Padrao = Nothing

            End With

            ' The form's payment field is the next source, used only when the database gave
            ' nothing numeric.
            If Trim(Codigo_Forma) = "" Then
                Codigo_Forma = txt_FrPagto.Text
            End If

            If Trim(Codigo_Forma) = "" Then

                ' The loop does not stop at the first match, so the last dgv_Cupom row with
                ' X_IMPORTAR = 1 supplies the code, e.g. marked rows with codes 3 and 7 give 7.
                For i As Integer = 0 To dgv_Cupom.RowCount - 1

                    If Not IsDBNull(dgv_Cupom.Rows(i).Cells("X_IMPORTAR").Value) Then
                        If dgv_Cupom.Rows(i).Cells("X_IMPORTAR").Value = 1 Then
                            Codigo_Forma = dgv_Cupom.Rows(i).Cells("CD_FORMA_PAGAMENTO").Value
                        End If
                    End If

                Next

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

        ' The return sits outside the Try, so a caught error still returns the partial or empty
        ' code instead of throwing to the caller.
        Return Codigo_Forma

    End Function

End Class
