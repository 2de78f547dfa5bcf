' Keeps the per-user temporary table TMP_DEVOLUCOES_AUTOMATICAS in step with the returns for a
' launch. It subtracts quantities already returned on status-2 notes, copies the ticks and
' quantities the user set in the item grid, and drops rows that will not be imported. Every write
' goes through Executar_Comando, which binds values to the "?" marks in the order they are passed.
' The three return routines do nothing unless X_Devolucao is set, and the two grid routines also
' need a visible grid with at least one row. The rest of the form code sets status-bar hints,
' handles key shortcuts and clears the shared caller names on close.
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial

Partial Public Class frm_PesqNotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Subtracts quantities already returned from this launch's temporary rows for the current
    ''' user, so only the balance is offered. Both SET expressions read the row's values from before
    ''' the update. Example: a material with 10 to import and 3 already returned ends with 7 in both
    ''' NR_QUANTIDADE_IMPORTAR and NR_QUANTIDADE_SALDO.
    ''' </summary>
    Private Sub Atualizar_Quantidades_Devolucao(ByVal Cod_Lancamento As String, ByVal X_Pesquisa As Boolean)

        Try

            If X_Devolucao = False Then Exit Sub

            ' A non-numeric code is replaced by 0 because the value is concatenated into the SQL
            ' text below and later bound through CLng in Executar_Comando.
            If IsNumeric(Cod_Lancamento) = False Then Cod_Lancamento = 0

            Call Loading_Inicia(False)

            Dim Mensagem As String = ""
            Dim _Filtro_NotaFiscal As String = "(CD_LANCAMENTO = " & Cod_Lancamento & ")"
            Dim Rs As New ADODB.Recordset
            Dim Rs_Itens As New ADODB.Recordset

            With Rs_Itens

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            End With

            With Rs

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()

                ' This query only acts as a gate. If no status-2 note was issued from documents
                ' imported with this launch as origin, RecordCount is 0 and nothing is subtracted.
                Mensagem = "SELECT DBO.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS.CD_NOTA, " & _
                                  "DBO.TBL_NOTAS_EMITIDAS.CD_STATUS " & _
                           "FROM DBO.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS " & _
                           "INNER JOIN DBO.TBL_NOTAS_EMITIDAS  " & _
                           "ON DBO.TBL_NOTAS_EMITIDAS.CD_NOTA = DBO.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS.CD_NOTA " & _
                           "WHERE DBO.TBL_NOTAS_EMITIDAS.CD_STATUS = 2 AND DBO.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS.CD_LANCAMENTO_ORIGEM = " & Cod_Lancamento

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs, Mensagem)

                Mensagem = String.Empty

                If .RecordCount > 0 Then

                    With Rs_Itens

                        If .State = 1 Then .Close()

                        ' The source of the sums depends on the calling form. From
                        ' frm_Importar_Lancamentos the quantities are grouped per material only.
                        ' Otherwise they are grouped per material and returned item id, taken from
                        ' issued-note items.
                        If frm_Chamou = "frm_Importar_Lancamentos" Then
                            Mensagem = "SELECT CD_MATERIAL, SUM(NR_QUANTIDADE_FATURADA) AS NR_QUANTIDADE " & _
                                       "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_OUTRAS_NF " & _
                                       "WHERE CD_STATUS_NF = 2 AND CD_ENTRADA = " & Cod_Lancamento & " " & _
                                       "GROUP BY CD_MATERIAL"
                        Else
                            Mensagem = "SELECT CD_MATERIAL, CD_ID_ITEM_DEVOLUCAO, SUM(NR_QUANTIDADE) AS NR_QUANTIDADE " & _
                                       "FROM DBO.SEL_NOTAS_EMITIDAS_ITENS " & _
                                       "WHERE CD_STATUS = 2 AND CD_LANCAMENTO_DEVOLUCAO = " & Cod_Lancamento & " " & _
                                       "GROUP BY CD_MATERIAL, CD_ID_ITEM_DEVOLUCAO"
                        End If

                        Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs_Itens, Mensagem)

                        Mensagem = String.Empty

                        If .RecordCount > 0 Then

                            Do While Not .EOF

                                ' This branch has to be tested first. Its query returns no
                                ' CD_ID_ITEM_DEVOLUCAO column, so the IsDBNull check below would
                                ' fail on that recordset. When called from
                                ' frm_Importar_Lancamentos, rows match on material, entry and
                                ' user.
                                If frm_Chamou = "frm_Importar_Lancamentos" Then

                                    Call Executar_Comando("UPDATE DBO.TMP_DEVOLUCOES_AUTOMATICAS " & _
                                                              "SET NR_QUANTIDADE_IMPORTAR = NR_QUANTIDADE_IMPORTAR - ?, " & _
                                                                  "NR_QUANTIDADE_SALDO    = NR_QUANTIDADE_IMPORTAR - ? " & _
                                                              "WHERE CD_MATERIAL = ? AND " & _
                                                                    "CD_LANCAMENTO = ? AND " & _
                                                                    "CD_USUARIO = ?", _
                                                          CDbl(.Fields("NR_QUANTIDADE").Value), CDbl(.Fields("NR_QUANTIDADE").Value), _
                                                          .Fields("CD_MATERIAL").Value, Cod_Lancamento, Codigo_Usuario)
                                ElseIf IsDBNull(.Fields("CD_ID_ITEM_DEVOLUCAO").Value) Then

                                    ' A sum with no returned item id is matched by material alone,
                                    ' so it is taken from every temporary row of that material for
                                    ' this launch and user.
                                    Call Executar_Comando("UPDATE DBO.TMP_DEVOLUCOES_AUTOMATICAS " & _
                                                              "SET NR_QUANTIDADE_IMPORTAR = NR_QUANTIDADE_IMPORTAR - ?, " & _
                                                                  "NR_QUANTIDADE_SALDO    = NR_QUANTIDADE_IMPORTAR - ? " & _
                                                              "WHERE CD_MATERIAL = ? AND " & _
                                                                    "CD_LANCAMENTO = ? AND " & _
                                                                    "CD_USUARIO = ?", _
                                                          CDbl(.Fields("NR_QUANTIDADE").Value), CDbl(.Fields("NR_QUANTIDADE").Value), _
                                                          .Fields("CD_MATERIAL").Value, Cod_Lancamento, Codigo_Usuario)

                                ElseIf X_Pesquisa = True Then

                                    ' Item-specific sums are applied only when X_Pesquisa is True,
                                    ' and they also match on CD_ID_ITEM. Otherwise such rows fall
                                    ' through every branch and leave the table unchanged.
                                    Call Executar_Comando("UPDATE DBO.TMP_DEVOLUCOES_AUTOMATICAS " & _
                                                              "SET NR_QUANTIDADE_IMPORTAR =  NR_QUANTIDADE_IMPORTAR - ?, " & _
                                                                  "NR_QUANTIDADE_SALDO    = NR_QUANTIDADE_IMPORTAR - ? " & _
                                                              "WHERE CD_MATERIAL = ? AND " & _
                                                                      "CD_ID_ITEM = ? AND " & _
                                                                      "CD_LANCAMENTO = ? AND " & _
                                                                      "CD_USUARIO = ?", _
                                                          CDbl(.Fields("NR_QUANTIDADE").Value), CDbl(.Fields("NR_QUANTIDADE").Value), _
                                                          .Fields("CD_MATERIAL").Value, .Fields("CD_ID_ITEM_DEVOLUCAO").Value, _
                                                          Cod_Lancamento, Codigo_Usuario)

                                End If

                                ' Without advancing the cursor the loop would never reach EOF.
                                .MoveNext()

                            Loop

                        End If

                    End With

                End If

                ' Both recordsets are closed here on every path through the method, whether or not
                ' the gate query found rows.
                If .State = 1 Then .Close()

            End With

            With Rs_Itens

                If .State = 1 Then .Close()

            End With

            Rs = Nothing
            Rs_Itens = Nothing

            Mensagem = String.Empty
            _Filtro_NotaFiscal = String.Empty

            Call Loading_Fim(False)

            ' The status bar is reset to "Pronto." only when the method finishes without an
            ' exception.
            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Writes each grid row's tick and import quantity into its temporary row, matched by launch
    ''' and CD_ID. It then rescales that row's prorated discount to the share being imported.
    ''' </summary>
    Private Sub Atualizar_Item_Devolucao_Parcial(ByVal Cod_Lancamento As String)

        Try

            If X_Devolucao = False Then Exit Sub
            If dgv_Pesquisa_Itens.Visible = False Then Exit Sub
            If dgv_Pesquisa_Itens.RowCount <= 0 Then Exit Sub

            If IsNumeric(Cod_Lancamento) = False Then Cod_Lancamento = 0

            st_Pesquisa.Text = "Aguarde... Atualizando Quantidades Dados Temporários."
            Application.DoEvents()

            ' EndEdit commits a cell still being edited, so the loop reads the value the user just
            ' typed.
            dgv_Pesquisa_Itens.EndEdit()

            Dim Cb_Itens As New OleDb.OleDbCommandBuilder(Dt_Adapter_Itens)
            Dim Dt_Itens_Trabalho As DataTable

            If Ds_Pesquisa_Itens.Tables.Count > 0 Then
                Dt_Itens_Trabalho = Ds_Pesquisa_Itens.Tables(0).GetChanges()
            End If

            Dim Qt_Importar As Long = 0

            For i = 0 To dgv_Pesquisa_Itens.RowCount - 1

                ' The tick is turned into 1 or 0 and held in a Long, so Executar_Comando binds it
                ' as adBigInt.
                If dgv_Pesquisa_Itens.Rows(i).Cells("X_IMPORTAR").Value = True Then

                    Qt_Importar = 1

                Else

                    Qt_Importar = 0

                End If

                st_Pesquisa.Text = "Aguarde... Atualizando Quantidades Dados Temporários."
                Application.DoEvents()

                ' This update matches only on launch and CD_ID, without the user column that the
                ' subtraction routine uses.
                Call Executar_Comando("UPDATE DBO.TMP_DEVOLUCOES_AUTOMATICAS " & _
                                         "SET X_IMPORTAR = ?, " & _
                                           "NR_QUANTIDADE_IMPORTAR = ? " & _
                                     "WHERE CD_LANCAMENTO = ? AND " & _
                                           "CD_ID = ?", _
                                      Qt_Importar, CDbl(dgv_Pesquisa_Itens.Rows(i).Cells("NR_QUANTIDADE_IMPORTAR_ITEM").Value), _
                                      Cod_Lancamento, dgv_Pesquisa_Itens.Rows(i).Cells("CD_ID_ITEM").Value)

                st_Pesquisa.Text = "Aguarde... Atualizando Valor Desconto Dados Temporários."
                Application.DoEvents()

                ' The discount update runs after the quantity update, so the division uses the new
                ' import quantity. Example: a discount of 12 on an item of quantity 4 with 1 to
                ' import becomes 12 * (1 / 4) = 3.
                Call Executar_Comando("UPDATE DBO.TMP_DEVOLUCOES_AUTOMATICAS " & _
                                         "SET VL_DESCONTO_RATEADO = VL_DESCONTO_RATEADO * (NR_QUANTIDADE_IMPORTAR / ?) " & _
                                     "WHERE CD_LANCAMENTO = ? AND " & _
                                           "CD_ID = ?", _
                                      CDbl(dgv_Pesquisa_Itens.Rows(i).Cells("NR_QUANTIDADE_ITEM").Value), _
                                      Cod_Lancamento, dgv_Pesquisa_Itens.Rows(i).Cells("CD_ID_ITEM").Value)

            Next

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Does the same per-row sync as Atualizar_Item_Devolucao_Parcial, but skips rows without an
    ''' item id. It then deletes this user's temporary rows that will not be imported.
    ''' </summary>
    Private Sub Excluir_Item_Devolucao_Parcial(ByVal Cod_Lancamento As String)

        Try

            If X_Devolucao = False Then Exit Sub
            If dgv_Pesquisa_Itens.Visible = False Then Exit Sub
            If dgv_Pesquisa_Itens.RowCount <= 0 Then Exit Sub

            If IsNumeric(Cod_Lancamento) = False Then Cod_Lancamento = 0

            st_Pesquisa.Text = "Aguarde... Atualizando Quantidades Dados Temporários."
            Application.DoEvents()

            dgv_Pesquisa_Itens.EndEdit()

            Dim Cb_Itens As New OleDb.OleDbCommandBuilder(Dt_Adapter_Itens)
            Dim Dt_Itens_Trabalho As DataTable

            If Ds_Pesquisa_Itens.Tables.Count > 0 Then
                Dt_Itens_Trabalho = Ds_Pesquisa_Itens.Tables(0).GetChanges()
            End If

            Dim Qt_Importar As Long = 0

            For i = 0 To dgv_Pesquisa_Itens.RowCount - 1

                If dgv_Pesquisa_Itens.Rows(i).Cells("X_IMPORTAR").Value = True Then

                    Qt_Importar = 1

                Else

                    Qt_Importar = 0

                End If

                ' Rows whose CD_ID_ITEM cell holds Nothing are not written.
                If dgv_Pesquisa_Itens.Rows(i).Cells("CD_ID_ITEM").Value IsNot Nothing Then

                    st_Pesquisa.Text = "Aguarde... Atualizando Quantidades Dados Temporários."
                    Application.DoEvents()

                    Call Executar_Comando("UPDATE DBO.TMP_DEVOLUCOES_AUTOMATICAS " & _
                                             "SET X_IMPORTAR = ?, " & _
                                               "NR_QUANTIDADE_IMPORTAR = ? " & _
                                         "WHERE CD_LANCAMENTO = ? AND " & _
                                               "CD_ID = ?", _
                                          Qt_Importar, CDbl(dgv_Pesquisa_Itens.Rows(i).Cells("NR_QUANTIDADE_IMPORTAR_ITEM").Value), _
                                          Cod_Lancamento, dgv_Pesquisa_Itens.Rows(i).Cells("CD_ID_ITEM").Value)

                    st_Pesquisa.Text = "Aguarde... Atualizando Valor Desconto Dados Temporários."
                    Application.DoEvents()

                    Call Executar_Comando("UPDATE DBO.TMP_DEVOLUCOES_AUTOMATICAS " & _
                                             "SET VL_DESCONTO_RATEADO = VL_DESCONTO_RATEADO * (NR_QUANTIDADE_IMPORTAR / ?) " & _
                                         "WHERE CD_LANCAMENTO = ? AND " & _
                                               "CD_ID = ?", _
                                          CDbl(dgv_Pesquisa_Itens.Rows(i).Cells("NR_QUANTIDADE_ITEM").Value), _
                                          Cod_Lancamento, dgv_Pesquisa_Itens.Rows(i).Cells("CD_ID_ITEM").Value)

                End If

            Next

            st_Pesquisa.Text = "Aguarde... Excluindo Dados Temporários."
            Application.DoEvents()

            ' Removes rows for this launch and user that are unticked or have nothing left to
            ' import. A quantity pushed to zero or below by the earlier subtraction counts as
            ' nothing left.
            Call Executar_Comando("DELETE " & _
                                 "FROM DBO.TMP_DEVOLUCOES_AUTOMATICAS " & _
                                 "WHERE (CD_LANCAMENTO = ?) AND " & _
                                       "(NR_QUANTIDADE_IMPORTAR <= 0 OR X_IMPORTAR = 0) AND " & _
                                        "CD_USUARIO = ?", _
                                  Cod_Lancamento, Codigo_Usuario)

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs a text command on CnBanco with unnamed, positional parameters, so Valores must follow
    ''' the order of the "?" marks. Double values bind as adDouble. Any other value goes through
    ''' CLng as adBigInt, so strings such as Cod_Lancamento must be numeric, and fractional
    ''' non-Double values are rounded. There is no Try here, so errors reach the caller's Catch and
    ''' then Trata_Erros.
    ''' </summary>
    Private Sub Executar_Comando(ByVal Comando_SQL As String, ByVal ParamArray Valores() As Object)

        Dim Cmd As New ADODB.Command

        With Cmd

            .ActiveConnection = CnBanco
            .CommandType = ADODB.CommandTypeEnum.adCmdText
            .CommandText = Comando_SQL

            For Each Valor As Object In Valores
                If TypeOf Valor Is Double Then
                    .Parameters.Append(.CreateParameter("", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, 0, CDbl(Valor)))
                Else
                    .Parameters.Append(.CreateParameter("", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput, 0, CLng(Valor)))
                End If
            Next

            Call .Execute()

        End With

    End Sub

    'outras
    Private Sub txt_Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Texto.GotFocus

        Try

            Call ComFocus(Me, txt_Texto, "", 0)

            ' The hint follows the selected index of cmb_Campos, so these case numbers must stay
            ' in step with the order of the combo's items.
            Select Case cmb_Campos.SelectedIndex

                Case 0 'CD_LANCAMENTO

                    st_Pesquisa.Text = "Código do Lançamento."

                Case 1 'NR_DOCUMENTO

                    st_Pesquisa.Text = "Numero do Documento."

                Case 2 'DT_EMISSAO

                    st_Pesquisa.Text = "Data de Emissão."

                Case 3 'DT_ENTRADA

                    st_Pesquisa.Text = "Data de Entrada."

                Case 4 'CD_FORNECEDOR

                    st_Pesquisa.Text = "Código do Fornecedor."

                Case 5 'NO_FORNECEDOR

                    st_Pesquisa.Text = "Nome Fornecedor."

                Case 6 'CI_CARTEIRA

                    st_Pesquisa.Text = "Carteira."

                Case 7 'CD_FORMA_PAGTO

                    st_Pesquisa.Text = "Forma de Pagamento."

                Case 8 'CD_EMPRESA

                    st_Pesquisa.Text = "Empresa."

                Case 9 'CD_FILIAL

                    st_Pesquisa.Text = "Filial."

                Case 10 'CD_SERIE

                    st_Pesquisa.Text = "Número de Série."

                Case 11 'NO_CIDADE

                    st_Pesquisa.Text = "Cidade do Fornecedor."

                Case 12 'NR_CNPJ_CPF

                    st_Pesquisa.Text = "CNPJ do Fornecedor."

                Case 13 'CD_ORDEM_COMPRA

                    st_Pesquisa.Text = "Código da Ordem de Compra."

                Case 14 'DS_COMPLEMENTO

                    st_Pesquisa.Text = "Complemento / Observações."

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the shared frm_Nome and frm_Chamou so the next opening does not inherit this caller.
    ''' frm_Chamou chooses the query branch in Atualizar_Quantidades_Devolucao.
    ''' </summary>
    Private Sub frm_PesqNotaFiscal_Entrada_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            frm_Nome = String.Empty
            frm_Chamou = String.Empty

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_PesqNotaFiscal_Entrada_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' The Cd_Pesquisar key runs Pesquisar only when Shift is not held. Handled stays
            ' False, so the key still reaches its normal processing.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then

                e.Handled = False
                Call Pesquisar()

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_PesqNotaFiscal_Entrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Asc of the typed character is compared with Keys values, whose Enter and Escape
            ' members equal the carriage-return (13) and escape (27) character codes. Enter is
            ' swallowed, and Escape closes the form.
            Select Case Asc(e.KeyChar)

                Case Keys.Enter

                    e.Handled = True

                Case Keys.Escape

                    Call Me.Close()

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
