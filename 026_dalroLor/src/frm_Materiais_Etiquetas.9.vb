' Prepares the current user's rows in the temporary label table TMP_MATERIAIS_ETIQUETAS from the
' search grid, then produces the label report. Each grid row is matched to that table by
' CD_MATERIAL and CD_USUARIO. Checked rows get a barcode value and X_IMPRIMIR = 1, and unchecked
' rows get X_IMPRIMIR = 0. When the grid has pending edits and a material's quantity exceeds the
' label-count box, that material's temporary rows are first rebuilt, one per unit. For the QR Code
' serial-number model, the user's rows are then deleted and the checked material codes are passed
' to GerarQrCode before Relatorio runs.
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Partial Public Class frm_Materiais_Etiquetas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rows are processed one by one, and the method awaits only when fetching a UPC-A image.
    ''' Status text and Application.DoEvents keep the main form's status bar updated meanwhile. Any
    ''' exception goes to Trata_Erros, and the report is then not produced.
    ''' </summary>
    Private Async Function CarregarEtiquetasAsync() As Task
        Try
            ' An empty grid returns before Loading_Inicia, so no loading state is started and no
            ' report is run.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Function
            Call Loading_Inicia(False)
            ' A single recordset is reused to open one temporary row at a time by CD_ID. It is
            ' closed and reopened for every ID.
            Dim rst_Carrega_Etiquetas As New Recordset
            rst_Carrega_Etiquetas.ActiveConnection = ConexaoBd.CnBanco
            rst_Carrega_Etiquetas.CursorLocation = CursorLocationEnum.adUseClient
            ' lista dos códigos de material gerados nesta carga
            Dim listaCodigosMaterialGerados As New List(Of Integer)
            Dim rst_Atualizar As New Recordset
            Dim SQL As String
            SQL = ""
            ' The model is matched by its full display text, so renaming the combo item changes
            ' which path runs. Checked material codes are captured here, before any later branch
            ' alters the grid or the table.
            If Me.cmb_ModeloEtiqueta.Text = "6 - QR Code - Número de Série" Then
                Dim row As DataGridViewRow
                dgv_Pesquisa.Refresh()
                For Each row In dgv_Pesquisa.Rows
                    If Convert.ToBoolean(row.Cells("X_IMPRIMIR").Value) Then
                        listaCodigosMaterialGerados.Add(CType(row.Cells("CD_MATERIAL").Value, Integer))
                    End If
                Next
            End If
            With rst_Atualizar
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Primeiro
                If dgv_Pesquisa.IsCurrentCellDirty Or Ds_Pesquisa.HasChanges Then
                    ' Commits the edit in progress so the loop below reads the checkbox or
                    ' quantity value the user just typed.
                    dgv_Pesquisa.EndEdit()
                    Dim command As New OleDb.OleDbCommandBuilder(Dt_Adapter)
                    Dim ds As DataTable = Ds_Pesquisa.Tables(0).GetChanges()
                    Dim linha As Integer = 0
                    Dim cd_transporte As String = ""
                    Dim cd_devolucao As String = ""
                    Dim CD_NF_ENTRADA As String = ""
                    Dim cd_pedido As String = ""
                    Dim DS_VALUES As New StringBuilder()
                    For linha = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(linha).Cells("X_IMPRIMIR").Value = True Then
                            ' In the QR model, checked rows are left untouched here. They are only
                            ' deselected, because their labels come from GerarQrCode after the
                            ' loop.
                            If Me.cmb_ModeloEtiqueta.Text = "6 - QR Code - Número de Série" Then
                                ' Para o modelo QR Code as etiquetas são geradas ao final
                            Else
                                Call AtualizarDsCodigoBarrasEan14(dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value, dgv_Pesquisa.Rows(linha).Cells("CD_CODBARRA").Value)
                                dgv_Pesquisa.Rows(linha).Selected = True
                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material " & dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value & "."
                                Application.DoEvents()
                                ' CDbl on a non-numeric label count throws and ends in the catch
                                ' block. Example: quantity 3 with a count of 1 rebuilds the
                                ' material as three rows.
                                If dgv_Pesquisa.Rows(linha).Cells("NR_QUANTIDADE").Value > CDbl(Me.txt_NrEtiquetas.Text) Then
                                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Material Selecionado."
                                    Application.DoEvents()
                                    ' The local names do not match the columns read: CD_NF_ENTRADA
                                    ' holds CD_NF_VENDA, and cd_transporte holds CD_NF_OUTRAS.
                                    ' cd_devolucao holds CD_NF_ENTRADA. The INSERT below writes
                                    ' each value back into the column it came from.
                                    CD_NF_ENTRADA = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_NF_VENDA", "TMP_MATERIAIS_ETIQUETAS", "CD_MATERIAL = " & dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    cd_transporte = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_NF_OUTRAS", "TMP_MATERIAIS_ETIQUETAS", "CD_MATERIAL = " & dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    cd_devolucao = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_NF_ENTRADA", "TMP_MATERIAIS_ETIQUETAS", "CD_MATERIAL = " & dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    cd_pedido = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_PEDIDO", "TMP_MATERIAIS_ETIQUETAS", "CD_MATERIAL = " & dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    ' A blank value becomes the literal text NULL, so the INSERT
                                    ' inserts SQL NULL rather than an empty string.
                                    If Trim(CD_NF_ENTRADA) = "" Then
                                        CD_NF_ENTRADA = "NULL"
                                    End If
                                    If Trim(cd_transporte) = "" Then
                                        cd_transporte = "NULL"
                                    End If
                                    If Trim(cd_devolucao) = "" Then
                                        cd_devolucao = "NULL"
                                    End If
                                    If Trim(cd_pedido) = "" Then
                                        cd_pedido = "NULL"
                                    End If
                                    Dim codMaterial As String = dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value
                                    Dim quantidade As Integer = dgv_Pesquisa.Rows(linha).Cells("NR_QUANTIDADE").Value
                                    ' A blank lot box gives CD_LOTE NULL and DS_LOTE ''. Otherwise
                                    ' the text must convert to Integer, or CType throws, and its
                                    ' description is looked up.
                                    Dim codigoLote As String = If(txt_Lote.Text.Trim = "", Nothing, txt_Lote.Text)
                                    Dim dscLote As String = If(String.IsNullOrEmpty(codigoLote), "", _materialRepositorio.BuscarLote(CType(codigoLote, Integer)).Descricao)
                                    ' Deletes the material's old rows before inserting. Without
                                    ' this, the new per-unit rows would add to the existing ones.
                                    ConexaoBd.CnBanco.Execute($"DELETE FROM TMP_MATERIAIS_ETIQUETAS WHERE CD_MATERIAL = {codMaterial} AND CD_USUARIO = {Codigo_Usuario}")
                                    frm_Principal.st_Status.Text = "Aguarde... Gerando Novas Etiquetas."
                                    Application.DoEvents()
                                    ' Inserts one row per unit, each copying material data from
                                    ' SEL_MATERIAIS. Every inserted row stores the full quantity
                                    ' in NR_QUANTIDADE: quantity 3 gives three rows, each with 3.
                                    For x As Integer = 1 To quantidade
                                        DS_VALUES.Clear()
                                        DS_VALUES.AppendLine($"INSERT INTO TMP_MATERIAIS_ETIQUETAS (CD_MATERIAL,       CD_USUARIO, CD_IDENTIFICACAO, CD_INTELIGENTE, CD_CODBARRA, CD_UNIDADE,     DS_UNIDADE, DS_MATERIAL, VL_VENDA,         NR_QUANTIDADE,          CD_NF_ENTRADA,          CD_NF_VENDA,          CD_NF_OUTRAS,          CD_PEDIDO, DS_CODBARRA,                                         CD_LOTE,         DS_LOTE)")
                                        ' The lot id is formatted with the invariant culture.
                                        ' Single quotes in the lot description are doubled so that
                                        ' the string literal stays closed.
                                        DS_VALUES.AppendLine($"SELECT                              CD_MATERIAL, {Codigo_Usuario}, CD_IDENTIFICACAO, CD_INTELIGENTE, CD_CODBARRA, CD_UNIDADE, DS_ABREVIATURA, DS_MATERIAL, VL_VENDA, {quantidade}, {cd_devolucao}, {CD_NF_ENTRADA}, {cd_transporte}, {cd_pedido}, DS_CODBARRA, {If(IsNothing(codigoLote), "NULL", CType(codigoLote, Integer).ToString(Globalization.CultureInfo.InvariantCulture))}, '{Replace(dscLote, "'", "''")}'")
                                        DS_VALUES.AppendLine($"FROM SEL_MATERIAIS WHERE CD_MATERIAL = {codMaterial}")
                                        ConexaoBd.CnBanco.Execute(DS_VALUES.ToString())
                                    Next
                                End If
                                ' rst_Atualizar is reused for every grid row, so it must be closed
                                ' before it is reopened.
                                If .State = 1 Then .Close()
                                SQL = "Select CD_ID FROM DBO.TMP_MATERIAIS_ETIQUETAS WHERE (CD_MATERIAL = " & dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value & ") And (CD_USUARIO  = " & Codigo_Usuario & ")"
                                ' The client cursor location makes RecordCount available for the
                                ' check below. The rows listed include any just inserted for this
                                ' material.
                                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                SQL = ""

                                If .RecordCount > 0 Then

                                    ' While para percorrer todos os registros até ao final.
                                    While Not .EOF
                                        With rst_Carrega_Etiquetas

                                            ' Efetuar a mesma coisa para os novos registros.
                                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material Item " & dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value & "."
                                            Application.DoEvents()

                                            If .State = 1 Then .Close()
                                            ' The inner recordset holds only the row whose CD_ID
                                            ' is current in rst_Atualizar. Fields, Update and the
                                            ' assignments below apply to that row alone.
                                            SQL = "Select DS_CODBARRA, X_IMPRIMIR, IM_CODBARRA FROM DBO.TMP_MATERIAIS_ETIQUETAS WHERE (CD_ID = " & rst_Atualizar.Fields("CD_ID").Value & ") And (CD_USUARIO  = " & Codigo_Usuario & ")"
                                            .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                            SQL = ""

                                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Barras Material " & dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value & " - ID: " & rst_Atualizar.Fields("CD_ID").Value & "."
                                            Application.DoEvents()

                                            Dim bnrCodigoImagem As Byte()

                                            ' The barcode format is chosen by digit count. 13
                                            ' digits use Funcoes.EAN13 and 14 digits use
                                            ' CodigoEan14.Encriptar. 12 digits are treated as
                                            ' UPC-A, and any other length keeps the stored
                                            ' DS_CODBARRA. Only the 13-digit test trims the value
                                            ' first.
                                            If Trim(dgv_Pesquisa.Rows(linha).Cells("CD_CODBARRA").Value).Length = 13 Then
                                                .Fields("DS_CODBARRA").Value = Funcoes.EAN13(dgv_Pesquisa.Rows(linha).Cells("CD_CODBARRA").Value)
                                            Else
                                                If dgv_Pesquisa.Rows(linha).Cells("CD_CODBARRA").Value.ToString.Length = 14 Then
                                                    Dim repositorioBase As New Mivorio.Empresarial.Repositorio.RepositorioBase()
                                                    Dim cd As New CodigoEan14()
                                                    Dim codigoBarra As String = cd.Encriptar(dgv_Pesquisa.Rows(linha).Cells("CD_CODBARRA").Value)
                                                    .Fields("DS_CODBARRA").Value = codigoBarra
                                                ElseIf dgv_Pesquisa.Rows(linha).Cells("CD_CODBARRA").Value.ToString.Length = 12 Then
                                                    Dim codigoBarra = dgv_Pesquisa.Rows(linha).Cells("CD_CODBARRA").Value
                                                    ' Awaits an SVG UPC-A image from an external barcode
                                                    ' service. The raw code and the image bytes are
                                                    ' stored on the same inner row.
                                                    bnrCodigoImagem = Await GetImageAsByteArray($"https://barcodes.pro/get/generator?f=svg&s=upca&d={codigoBarra}&cm=url%28%23black%29&sf=2&sy=0.6&ts=15&th=10", "https://barcodes.pro")
                                                    rst_Carrega_Etiquetas.Fields("DS_CODBARRA").Value = codigoBarra
                                                    rst_Carrega_Etiquetas.Fields("IM_CODBARRA").Value = bnrCodigoImagem

                                                End If
                                            End If


                                            ' Marks the row for printing whatever barcode branch
                                            ' ran, including when no barcode was written.
                                            .Fields("X_IMPRIMIR").Value = 1
                                            .Update()

                                        End With

                                        ' This MoveNext belongs to the outer With, so it advances
                                        ' rst_Atualizar to the next CD_ID, not the single-row
                                        ' recordset.
                                        .MoveNext()

                                    End While

                                End If
                            End If
                            dgv_Pesquisa.Rows(linha).Selected = False
                        Else
                            ' For an unchecked row, the barcode is still refreshed, and then every
                            ' temporary row of that material is excluded from printing.
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status de não Impressão."
                            Application.DoEvents()
                            ' Não imprimir. Atualizar os dbgrid e código de barras
                            Call AtualizarDsCodigoBarrasEan14(dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value, dgv_Pesquisa.Rows(linha).Cells("CD_CODBARRA").Value)
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ETIQUETAS SET X_IMPRIMIR = 0 WHERE CD_MATERIAL = " & dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                            dgv_Pesquisa.Rows(linha).Selected = False
                        End If
                    Next
                Else
                    ' Without pending edits, no rows are inserted or deleted. Rows whose
                    ' CD_CODBARRA is not numeric are skipped entirely, keeping their current
                    ' X_IMPRIMIR.
                    Dim linha As Integer
                    For linha = 0 To dgv_Pesquisa.RowCount - 1
                        ' This loop does not check the label model. In the QR model, the updates
                        ' made here are removed by the delete that runs after the loop.
                        If IsNumeric(dgv_Pesquisa.Rows(linha).Cells("CD_CODBARRA").Value) Then
                            If dgv_Pesquisa.Rows(linha).Cells("X_IMPRIMIR").Value = True Then
                                Call AtualizarDsCodigoBarrasEan14(dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value, dgv_Pesquisa.Rows(linha).Cells("CD_CODBARRA").Value)
                                dgv_Pesquisa.Rows(linha).Selected = True
                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material " & dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value & "."
                                Application.DoEvents()

                                If .State = 1 Then .Close()
                                SQL = "SELECT CD_ID FROM DBO.TMP_MATERIAIS_ETIQUETAS WHERE (CD_MATERIAL = " & dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value & ") AND (CD_USUARIO  = " & Codigo_Usuario & ")"
                                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                SQL = ""
                                ' While para percorrer todos os registros até ao final.
                                If .RecordCount > 0 Then
                                    ' Same per-ID walk as the edit path: the outer recordset lists
                                    ' IDs, and the inner one is reopened on each.
                                    While Not .EOF
                                        With rst_Carrega_Etiquetas

                                            ' Efetuar a mesma coisa para os novos registros.
                                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material Item " & dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value & "."
                                            Application.DoEvents()
                                            If .State = 1 Then .Close()
                                            SQL = "SELECT DS_CODBARRA, X_IMPRIMIR, IM_CODBARRA FROM DBO.TMP_MATERIAIS_ETIQUETAS WHERE (CD_ID = " & rst_Atualizar.Fields("CD_ID").Value & ") AND (CD_USUARIO  = " & Codigo_Usuario & ")"
                                            .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                            SQL = ""
                                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Barras Material " & dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value & " - ID: " & rst_Atualizar.Fields("CD_ID").Value & "."
                                            Application.DoEvents()

                                            ' Same length-based choice as above, tested in the
                                            ' order 14, 13, 12, without trimming. A value of any
                                            ' other length leaves DS_CODBARRA unchanged.
                                            If dgv_Pesquisa.Rows(linha).Cells("CD_CODBARRA").Value.ToString.Length = 14 Then
                                                Dim cd As New CodigoEan14()
                                                Dim codigoBarra As String = cd.Encriptar(dgv_Pesquisa.Rows(linha).Cells("CD_CODBARRA").Value)
                                                .Fields("DS_CODBARRA").Value = codigoBarra
                                            ElseIf dgv_Pesquisa.Rows(linha).Cells("CD_CODBARRA").Value.ToString.Length = 13 Then
                                                .Fields("DS_CODBARRA").Value = Funcoes.EAN13(dgv_Pesquisa.Rows(linha).Cells("CD_CODBARRA").Value)
                                            ElseIf dgv_Pesquisa.Rows(linha).Cells("CD_CODBARRA").Value.ToString.Length = 12 Then
                                                Dim codigoBarra = dgv_Pesquisa.Rows(linha).Cells("CD_CODBARRA").Value
                                                Dim bnrCodigoImagem As Byte() = Await GetImageAsByteArray($"https://barcodes.pro/get/generator?f=svg&s=upca&d={codigoBarra}&cm=url%28%23black%29&sf=2&sy=0.6&ts=15&th=10", "https://barcodes.pro")
                                                rst_Carrega_Etiquetas.Fields("DS_CODBARRA").Value = codigoBarra
                                                rst_Carrega_Etiquetas.Fields("IM_CODBARRA").Value = bnrCodigoImagem
                                            End If


                                            ' Set and saved for every listed ID, so all temporary
                                            ' rows of a checked material are printed.
                                            .Fields("X_IMPRIMIR").Value = 1
                                            .Update()
                                        End With
                                        ' Advances rst_Atualizar, which ends the While once its
                                        ' last CD_ID has been handled.
                                        .MoveNext()

                                    End While
                                End If


                                dgv_Pesquisa.Rows(linha).Selected = False
                            Else
                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status de não Impressão."
                                Application.DoEvents()
                                ' Não imprimir. Atualizar os dbgrid e código de barras
                                Call AtualizarDsCodigoBarrasEan14(dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value, dgv_Pesquisa.Rows(linha).Cells("CD_CODBARRA").Value)
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ETIQUETAS SET X_IMPRIMIR = 0 WHERE CD_MATERIAL = " & dgv_Pesquisa.Rows(linha).Cells("CD_MATERIAL").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                                dgv_Pesquisa.Rows(linha).Selected = False
                            End If
                        End If
                    Next

                End If
                ' Both recordsets are closed before the loading state is ended.
                If rst_Carrega_Etiquetas.State = 1 Then rst_Carrega_Etiquetas.Close()
                If .State = 1 Then .Close()
                rst_Atualizar = Nothing
            End With
            ' Reached only when no exception occurred. The catch block does not call Loading_Fim.
            Call Loading_Fim(False)

            ' QR Code - Número de Série
            If Me.cmb_ModeloEtiqueta.Text = "6 - QR Code - Número de Série" Then
                ' Removes every temporary label row of this user, including those just updated,
                ' before GerarQrCode receives the material codes collected at the start.
                Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando("DELETE FROM DBO.TMP_MATERIAIS_ETIQUETAS WHERE CD_USUARIO = " & Codigo_Usuario)
                GerarQrCode(listaCodigosMaterialGerados)
            End If


            ' Runs after both models, so the report is produced from whatever rows the steps above
            ' left for this user.
            Call Relatorio()
        Catch ex As Exception
            ' The message is combined with the current method name, then passed to the shared
            ' error handler along with the form name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
End Class
