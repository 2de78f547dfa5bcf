' Applies one chosen field value to every title or installment the current user has flagged in the
' staging table DBO.TMP_FINANCEIRO_MANUTENCAO, writing it to the receivable or payable tables.
' Update_Titulos reads the flagged rows and maps the cmb_Campos caption to a column. It looks up
' that column's SQL type in INFORMATION_SCHEMA and checks txt_Para against that type. It then runs
' one UPDATE per row through CnBanco. cmb_Mostrar_Parcelas index 0 means installment mode, keyed
' by CD_LANCAMENTO plus NR_PARCELA; any other index means title mode, keyed by CD_LANCAMENTO
' alone. After a successful run the grid is rebuilt through Formata_Campos and Contas_AReceber or
' Contas_APagar.
Partial Public Class frm_Financeiro_Manutencao


    ''' <summary>
    ''' Runs the whole update as one guarded sequence: load flagged rows, resolve column and type,
    ''' confirm with the user, validate the new value, update row by row, then refresh the screen.
    ''' Any exception goes to Trata_Erros.
    ''' </summary>
    Private Sub Update_Titulos()

        Try

            ' DoEvents lets the status bar repaint before the blocking query runs.
            frm_Principal.st_Status.Text = "Aguarde... Carregando Títulos à Atualizar."
            : System.Windows.Forms.Application.DoEvents()

            Dim rst_Temp As New ADODB.Recordset
            Dim Sql As String

            With rst_Temp
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount hold the real row count, which the count
                ' check and the confirmation message rely on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Installment mode selects every column, including NR_PARCELA, which its UPDATEs
                ' need. Title mode groups by title columns only, so a title with three flagged
                ' installments yields a single row and is updated once.
                If cmb_Mostrar_Parcelas.SelectedIndex = 0 Then
                    Sql = "SELECT * FROM DBO.TMP_FINANCEIRO_MANUTENCAO WHERE X_ATUALIZAR = 1 AND CD_USUARIO = " & Codigo_Usuario
                Else
                    Sql = "SELECT CD_LANCAMENTO, CD_USUARIO, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, NR_DOCUMENTO, X_ATUALIZAR, VL_TITULO FROM DBO.TMP_FINANCEIRO_MANUTENCAO WHERE (X_ATUALIZAR = 1) AND (CD_USUARIO = " & Codigo_Usuario & ") GROUP BY CD_LANCAMENTO, CD_USUARIO, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, NR_DOCUMENTO, X_ATUALIZAR, VL_TITULO"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_Temp, Sql)
                ' Sql is cleared so the variable can be reused for the quote query further down.
                Sql = String.Empty

                ' If no rows are flagged, the method does nothing but close the recordset; no
                ' message is shown.
                If .RecordCount > 0 Then
                    Dim Campo_D As String = cmb_Campos.Text
                    Dim Tp_Campo As String
                    Dim Tabela As String

                    ' Turns the visible caption into the physical column name. Any caption not
                    ' listed becomes the sentinel "Nenhum", which stops the update right away.
                    Select Case cmb_Campos.Text

                        Case "FORMA DE PAGAMENTO" : Campo_D = "CD_FORMA_PAGAMENTO"
                        Case "CARTEIRA DA PARCELA" : Campo_D = "CD_CARTEIRA"
                        Case "DATA DE VENCIMENTO" : Campo_D = "DT_VENCIMENTO"
                        Case "DATA DE PAGAMENTO" : Campo_D = "DT_PAGAMENTO"
                        Case "VALOR DA PARCELA" : Campo_D = "VL_PARCELA"
                        Case "VALOR DO TÍTULO" : Campo_D = "VL_TITULO"
                        Case "VALOR DA COTAÇÃO" : Campo_D = "VL_COTACAO"
                        Case "PORTADOR" : Campo_D = "CD_PORTADOR"
                        Case Else : Campo_D = "Nenhum"

                    End Select

                    If Campo_D = "Nenhum" Then
                        MsgBox("Nenhum Campo a Atualizar.", MsgBoxStyle.Information, My.Application.Info.Title)
                        .Close() : rst_Temp = Nothing
                        dgv_Pesquisa.Focus()
                        Exit Sub
                    End If

                    ' The count shown is in rows: installments in installment mode, distinct
                    ' titles in title mode.
                    If MsgBox("CONFIRMA ATUALIZAR DADOS DOS TÍTULOS SELECIONADOS?" & vbNewLine &
                              "QUANTIDADE DE TÍTULOS A ATUALIZAR: " & .RecordCount, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                        .Close() : rst_Temp = Nothing
                        dgv_Pesquisa.Focus()
                        Exit Sub
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Tipo de Dados do Campo."
                    : System.Windows.Forms.Application.DoEvents()
                    ' Starts the update loop below at the first flagged row.
                    .MoveFirst()

                    ' Both values stay empty unless cmb_Exibir shows one of the two captions
                    ' handled below.
                    Tp_Campo = ""
                    Tabela = ""

                    ' The target table depends on both the view (receivable or payable) and the
                    ' mode (installments or titles). The column's DATA_TYPE from
                    ' INFORMATION_SCHEMA.COLUMNS picks the validation and formatting branch inside
                    ' the loop.
                    Select Case cmb_Exibir.Text

                        Case "TÍTULOS À RECEBER"
                            If cmb_Mostrar_Parcelas.SelectedIndex = 0 Then
                                Tp_Campo = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS", "TABLE_NAME = 'TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS' AND COLUMN_NAME = '" & Campo_D & "'", "", "")
                                Tabela = "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS"
                            Else
                                Tp_Campo = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS", "TABLE_NAME = 'TBL_FINANCEIRO_TITULOS_ARECEBER' AND COLUMN_NAME = '" & Campo_D & "'", "", "")
                                Tabela = "TBL_FINANCEIRO_TITULOS_ARECEBER"
                            End If

                        Case "TÍTULOS À PAGAR"
                            If cmb_Mostrar_Parcelas.SelectedIndex = 0 Then
                                Tp_Campo = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS", "TABLE_NAME = 'TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS'  " & _
                                                              " AND COLUMN_NAME = '" & Campo_D & "'", "", "")
                                Tabela = "TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS"
                            Else
                                Tp_Campo = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS", "TABLE_NAME = 'TBL_FINANCEIRO_TITULOS_APAGAR'  " & _
                                                              " AND COLUMN_NAME = '" & Campo_D & "'", "", "")
                                Tabela = "TBL_FINANCEIRO_TITULOS_APAGAR"
                            End If

                    End Select

                    ' The status text names only the first flagged title; it is not refreshed for
                    ' each row in the loop.
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados do Título " & .Fields("CD_LANCAMENTO").Value & "."
                    : System.Windows.Forms.Application.DoEvents()
                    Select Case cmb_Campos.Text

                        ' Only the quote field needs this step, which checks the currency's latest
                        ' quote before anything is written.
                        Case "VALOR DA COTAÇÃO"

                            ' The currency code must be numeric because it is put unquoted into
                            ' the WHERE clause below.
                            If Not IsNumeric(txt_Moeda.Text) Then
                                MsgBox("Código da Moeda deve ser Informado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                .Close() : rst_Temp = Nothing
                                Exit Sub
                            End If

                            ' Setting txt_Para to "0,00" lets the numeric check in the decimal
                            ' branch pass. In title mode the quote value is written by
                            ' Atualiza_Valor_Cotacao, not taken from this text box.
                            txt_Para.Text = "0,00"

                            Dim rst_Temp_X As New ADODB.Recordset

                            With rst_Temp_X
                                .ActiveConnection = ConexaoBd.CnBanco
                                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                ' Sorting by DT_COTACAO descending puts the newest quote first,
                                ' and only that first row is read. CDbl followed by swapping comma
                                ' for dot turns a comma-decimal number into SQL's dot form, so
                                ' "1,5" becomes 1.5.
                                Sql = "SELECT DT_COTACAO, VL_COTACAO FROM DBO.TBL_FINANCEIRO_MOEDAS_COTACAO WHERE (CD_MOEDA = " & Replace(CDbl(txt_Moeda.Text), ",", ".") & ") ORDER BY DT_COTACAO DESC"

                                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_Temp_X, Sql)
                                Sql = String.Empty

                                ' When the currency has no quotes, no message is shown and the
                                ' update goes on.
                                If .RecordCount > 0 Then
                                    frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Última Cotação."
                                    : System.Windows.Forms.Application.DoEvents()

                                    ' A latest quote of zero or less aborts the run, and both
                                    ' recordsets are closed before leaving.
                                    If CDbl(.Fields("VL_COTACAO").Value) <= 0 Then
                                        MsgBox("Valor da Última Cotação é Menor ou Igual a Zero!" & vbNewLine &
                                               "Atualização não pode ser Realizada", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                        .Close() : rst_Temp_X = Nothing
                                        rst_Temp.Close() : rst_Temp = Nothing
                                        Exit Sub
                                    Else
                                        ' The user sees the latest quote's date and value and can
                                        ' still cancel the run here.
                                        If MsgBox("Confirma Atualizar o Valor da Cotação do Título a Pagar?" & vbNewLine &
                                                  "Data Última Cotação: " & Format(CDate(.Fields("DT_COTACAO").Value), "dd/MM/yyyy") & vbNewLine &
                                                  "Valor Última Cotação: " & Format(CDbl(.Fields("VL_COTACAO").Value), "#,####0.0000"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                                            .Close() : rst_Temp_X = Nothing
                                            rst_Temp.Close() : rst_Temp = Nothing
                                            Exit Sub
                                        End If
                                    End If
                                End If

                                ' The quote recordset is released before the main loop, which only
                                ' needs rst_Temp.
                                .Close()
                                rst_Temp_X = Nothing
                            End With

                    End Select

                    ' Each row gets its own UPDATE that also stamps CD_USUARIOAT with
                    ' Codigo_Usuario. The validations inside the loop check only txt_Para and the
                    ' chosen column, which do not change from row to row. They therefore fail on
                    ' the first row, before any UPDATE has been sent.
                    Do While Not .EOF
                        Select Case Tp_Campo

                            ' Single quotes in the text are doubled for the SQL literal, so O'Neil
                            ' becomes 'O''Neil'.
                            Case "varchar"

                                If cmb_Mostrar_Parcelas.SelectedIndex = 0 Then
                                    CnBanco.Execute("UPDATE DBO." & Tabela & " SET " & Campo_D & " = '" & Replace(txt_Para.Text, "'", "''") & "', CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & .Fields("NR_PARCELA").Value)
                                Else
                                    CnBanco.Execute("UPDATE DBO." & Tabela & " SET " & Campo_D & " = '" & Replace(txt_Para.Text, "'", "''") & "', CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value)
                                End If

                            ' The value goes through CDbl and has its comma turned into a dot, so
                            ' "1234,56" is written as 1234.56.
                            Case "decimal", "numeric"

                                If Not IsNumeric(txt_Para.Text) Then
                                    MsgBox("Valor de Atualização deve ser Numérico! Atualização não pode Continuar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    .Close() : rst_Temp = Nothing
                                    dgv_Pesquisa.Focus()
                                    Exit Sub
                                Else
                                    If cmb_Mostrar_Parcelas.SelectedIndex = 0 Then
                                        CnBanco.Execute("UPDATE DBO." & Tabela & " SET " & Campo_D & " = " & Replace(CDbl(txt_Para.Text), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & .Fields("NR_PARCELA").Value)
                                    Else
                                        Select Case cmb_Campos.Text

                                            ' In title mode the quote field is not set directly.
                                            ' Each title's CD_LANCAMENTO is passed to
                                            ' Atualiza_Valor_Cotacao.
                                            Case "VALOR DA COTAÇÃO"

                                                Atualiza_Valor_Cotacao(.Fields("CD_LANCAMENTO").Value)


                                            Case Else
                                                CnBanco.Execute("UPDATE DBO." & Tabela & " SET " & Campo_D & " = " & Replace(CDbl(txt_Para.Text), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value)
                                        End Select
                                    End If
                                End If

                            ' A valid date is sent as a quoted string in two-digit-year, month,
                            ' day order (yyMMdd).
                            Case "datetime"

                                If Not IsDate(txt_Para.Text) Then
                                    MsgBox("Data para Atualização Inválido! Atualização não pode Continuar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    .Close() : rst_Temp = Nothing
                                    dgv_Pesquisa.Focus()
                                    Exit Sub
                                Else
                                    If cmb_Mostrar_Parcelas.SelectedIndex = 0 Then
                                        CnBanco.Execute("UPDATE DBO." & Tabela & " SET " & Campo_D & " = '" & Format(CDate(txt_Para.Text), "yyMMdd") & "', CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & .Fields("NR_PARCELA").Value)
                                    Else
                                        CnBanco.Execute("UPDATE DBO." & Tabela & " SET " & Campo_D & " = '" & Format(CDate(txt_Para.Text), "yyMMdd") & "', CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value)
                                    End If
                                End If

                            ' Covers code columns and any type not matched above. A blank txt_Para
                            ' is allowed here; anything else must be numeric.
                            Case Else

                                If txt_Para.Text <> "" AndAlso Not IsNumeric(txt_Para.Text) Then
                                    MsgBox("Código para Atualização deve ser Numérico! Atualização não pode Continuar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    .Close() : rst_Temp = Nothing
                                    dgv_Pesquisa.Focus()
                                    Exit Sub
                                End If

                                ' Cd_Para stays an empty string when the box is blank; otherwise
                                ' it holds the number in dot-decimal form.
                                Dim Cd_Para As String = If(txt_Para.Text = "", "", Replace(CDbl(txt_Para.Text), ",", "."))

                                Select Case cmb_Campos.Text

                                    Case "FORMA DE PAGAMENTO"

                                        ' The code must exist in the payment-method table; a count
                                        ' of zero or less stops the run.
                                        If Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Cd_Para) <= 0 Then
                                            MsgBox("Nenhum Forma de Pagamento Localizada com o Código Informado para Atualização.", MsgBoxStyle.Critical, My.Application.Info.Title)
                                            .Close() : rst_Temp = Nothing
                                            Exit Sub
                                        End If

                                    Case "CARTEIRA DA PARCELA"
                                        ' The wallet lookup runs only for a numeric entry, so a
                                        ' blank box skips it and can reach the NULL update below.
                                        If IsNumeric(txt_Para.Text) AndAlso Busca_Count("TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & Cd_Para) <= 0 Then
                                            MsgBox("Nenhum Carteira Localizada com o Código Informado para Atualização.", MsgBoxStyle.Critical, My.Application.Info.Title)
                                            .Close() : rst_Temp = Nothing
                                            Exit Sub
                                        End If

                                    Case "PORTADOR"
                                        ' The bearer code must exist in the bearer table before
                                        ' any row is changed.
                                        If Busca_Count("TBL_FINANCEIRO_PORTADOR", "CD_PORTADOR = " & Cd_Para) <= 0 Then
                                            MsgBox("Nenhum Portador Localizado com o Código Informado para Atualização.", MsgBoxStyle.Critical, My.Application.Info.Title)
                                            .Close() : rst_Temp = Nothing
                                            Exit Sub
                                        End If

                                End Select

                                ' The two modes treat a blank wallet code differently, as the
                                ' branches below show.
                                If cmb_Mostrar_Parcelas.SelectedIndex = 0 Then
                                    ' In installment mode a blank wallet code clears the column to
                                    ' NULL.
                                    If cmb_Campos.Text = "CARTEIRA DA PARCELA" AndAlso txt_Para.Text = "" Then
                                        CnBanco.Execute("UPDATE DBO." & Tabela & " SET " & Campo_D & " = NULL, CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & .Fields("NR_PARCELA").Value)
                                    Else
                                        CnBanco.Execute("UPDATE DBO." & Tabela & " SET " & Campo_D & " = " & Cd_Para & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & .Fields("NR_PARCELA").Value)
                                    End If
                                Else
                                    ' In title mode a blank wallet code is rejected instead of
                                    ' being written.
                                    If cmb_Campos.Text = "CARTEIRA DA PARCELA" AndAlso txt_Para.Text = "" Then
                                        MsgBox("O código da carteira não pode ser vazio!", MsgBoxStyle.Critical, My.Application.Info.Title)
                                        .Close() : rst_Temp = Nothing
                                        Exit Sub
                                    Else
                                        CnBanco.Execute("UPDATE DBO." & Tabela & " SET " & Campo_D & " = " & Cd_Para & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value)
                                    End If
                                End If

                        End Select
                        ' Moves to the next flagged row; the loop ends at EOF.
                        .MoveNext()
                    Loop

                    ' This message is reached only after every flagged row has been updated
                    ' without an early exit.
                    MsgBox("DADOS ATUALIZADOS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

                    ' The selected-balance total is reset because the refreshed grid starts with
                    ' nothing selected.
                    lbl_VlSaldo_Total_Selecionado.Text = 0

                    Call Formata_Campos()

                    ' Reloads the list for the current view so the grid shows the updated values.
                    Select Case cmb_Exibir.Text

                        Case "TÍTULOS À RECEBER" : Call Contas_AReceber()

                        Case "TÍTULOS À PAGAR" : Call Contas_APagar()

                    End Select

                    dgv_Pesquisa.Focus()

                End If

                ' Reached both after a finished update and when no rows were flagged.
                .Close()
                rst_Temp = Nothing

            End With

        Catch ex As Exception
            ' The message passed on includes the method name. UPDATEs already executed before the
            ' exception are not undone here.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
