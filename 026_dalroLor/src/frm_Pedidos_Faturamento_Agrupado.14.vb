' Searches invoices for grouped billing, loads them into the grid and sends the marked ones for
' NF-e transmission or DANFE printing. Get_Notas_Pendentes builds a SQL filter from the form's
' text boxes, optionally narrows it to the orders of a load, runs the queries and hands
' comma-separated code lists to Carrega_Grid_Notas. The billing paths call
' GerarFaturamentoNotaAgrupada, which checks stock, before each Gera_NFe call. The load and series
' lookups check the typed code against the database, show its description and flag failures
' through the main form's ErrorProvider. All queries share the CnBanco connection and the company
' code in Codigo_Empresa.
#Region "Imports"

Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities.Faturamento

#End Region

Partial Public Class frm_Pedidos_Faturamento_Agrupado
    Inherits Form

#Region "Notas..."

    ''' <summary>
    ''' Keeps only digits and ';' so the text can be spliced into the SQL as a list of numeric
    ''' codes, without empty entries. For example, "12; 3a;4;" gives "12;3;4". Nothing gives "".
    ''' </summary>
    Private Function Filtrar_Codigos(ByVal Texto As String) As String

        ' Starts empty, so Nothing or text with no digits and no ';' ends up as "".
        Dim Resultado As String = ""

        If Texto Is Nothing Then Return Resultado

        For Each Caractere As Char In Texto
            ' The character comparisons accept only ASCII digits. Letters, spaces, minus signs and
            ' decimal separators are dropped.
            If (Caractere >= "0"c AndAlso Caractere <= "9"c) OrElse Caractere = ";"c Then Resultado = Resultado & Caractere
        Next

        ' Splitting with RemoveEmptyEntries and joining again collapses repeated separators and
        ' removes leading and trailing ones, so ";;5;" gives "5".
        Return String.Join(";", Resultado.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries))

    End Function

    ''' <summary>
    ''' With both arguments empty, the queries below run and build the code lists. The
    ''' authorized-search marker is turned back into empty arguments by the Select Case. Any other
    ''' non-empty argument skips the queries and goes straight to Carrega_Grid_Notas.
    ''' </summary>
    Private Sub Get_Notas_Pendentes(Optional ByVal Filtro_Faturamento As String = "",
                                    Optional ByVal Filtro_Outras_NF As String = "")

        Try

            Try

                ' The authorized search later finds "(CD_STATUS = 1)" by its exact text, so this
                ' fragment must keep that spelling.
                Dim Filtro_SQL As String = "(CD_LANCAMENTO > 0) AND (CD_STATUS = 1) AND (VL_TOTAL > 0)"

                ' The date range is applied only when both dates are valid dates. Dates are
                ' written as yyyy-MM-dd so the SQL text does not depend on the workstation
                ' culture.
                If IsDate(txt_DtEmissao_Inicial.Text) And IsDate(txt_DtEmissao_Final.Text) Then
                    ' In SQL Server, CONVERT style 102 is the ANSI date style and reads the
                    ' yyyy-MM-dd text.
                    Filtro_SQL = Filtro_SQL & " AND (DT_EMISSAO BETWEEN " &
                                                    "CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102) AND " &
                                                    "CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
                End If
                ' The value range is applied only when the final value is above zero. CStr writes
                ' the decimal separator of the current culture, so a comma becomes a period for
                ' SQL: 10,5 becomes "10.5".
                If CDbl(txt_VlFinal.Text) > 0 Then Filtro_SQL = Filtro_SQL & " AND (VL_TOTAL BETWEEN " & Replace(CStr(CDbl(txt_VlInicial.Text)), ",", ".") & " AND " & Replace(CStr(CDbl(txt_VlFinal.Text)), ",", ".") & ")"
                ' The company filter is added to every search.
                Filtro_SQL = Filtro_SQL & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                ' Several codes become an OR list inside parentheses, so "1;3" gives "(CD_FILIAL =
                ' 1 OR CD_FILIAL = 3)". The parentheses keep the ORs from breaking the AND chain.
                If Filtrar_Codigos(txt_Filial.Text) <> "" Then Filtro_SQL = Filtro_SQL & " AND (CD_FILIAL = " & Replace(Filtrar_Codigos(txt_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
                If Filtrar_Codigos(txt_Entidade.Text) <> "" Then Filtro_SQL = Filtro_SQL & " AND (CD_CLIENTE = " & Replace(Filtrar_Codigos(txt_Entidade.Text), ";", " OR CD_CLIENTE = ") & ")"
                If Filtrar_Codigos(txt_FrPagto.Text) <> "" Then Filtro_SQL = Filtro_SQL & " AND (CD_FORMA_PAGAMENTO = " & Replace(Filtrar_Codigos(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                If Filtrar_Codigos(txt_Carteira.Text) <> "" Then Filtro_SQL = Filtro_SQL & " AND (CD_CARTEIRA = " & Replace(Filtrar_Codigos(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") & ")"
                ' The same OR expansion is applied to the client, payment form, wallet and series
                ' codes.
                If Filtrar_Codigos(txt_SerieNF.Text) <> "" Then
                    Filtro_SQL = Filtro_SQL & " AND (CD_SERIE_NF = " & Replace(Filtrar_Codigos(txt_SerieNF.Text), ";", " OR CD_SERIE_NF = ") & ")"
                Else
                    ' With no series given, only notes of species 'NFE' are listed.
                    Filtro_SQL = Filtro_SQL & " AND (DS_ESPECIE_NF = 'NFE')"
                End If
                ' The document number range is applied only when both numbers are filled in.
                If Filtrar_Codigos(txt_NrDocumento_Inicial.Text) <> "" AndAlso Filtrar_Codigos(txt_NrDocumento_Final.Text) <> "" Then Filtro_SQL = Filtro_SQL & " AND (NR_DOCUMENTO BETWEEN " & Filtrar_Codigos(txt_NrDocumento_Inicial.Text) & " AND " & Filtrar_Codigos(txt_NrDocumento_Final.Text) & ")"

                ' Only the exact marker string sent by the authorized-search button matches here.
                Select Case Filtro_Faturamento
                    Case "CD_STATUS_NFE_RETORNO = 100"
                        ' The pending status is swapped for status 2, and a return code of 100 is
                        ' required.
                        Filtro_SQL = Replace(Filtro_SQL, "(CD_STATUS = 1)", "(CD_STATUS = 2)")
                        Filtro_SQL = Filtro_SQL & " AND (CD_STATUS_NFE_RETORNO = 100)"
                        ' Clearing both filters lets the queries below run with the changed SQL.
                        Filtro_Faturamento = ""
                        Filtro_Outras_NF = ""
                End Select

                ' Narrows the search to the orders of the load as "(CD_PEDIDO = a OR CD_PEDIDO =
                ' b)". If the load returns no rows, a condition that matches nothing is added.
                If IsNumeric(txt_Carga.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carga - Pedidos."
                    Application.DoEvents()

                    Dim Rst_Carga As New ADODB.Recordset
                    Dim Comando As String = ""

                    With Rst_Carga

                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' Only rows with origin 2 of the typed load are read. The load number is
                        ' taken from the text as typed.
                        Comando = "SELECT CD_LANCAMENTO FROM DBO.SEL_CARGAS_NOTAS_FISCAIS WHERE CD_ORIGEM = 2 AND CD_CARGA = " & txt_Carga.Text
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Carga, Comando)
                        Comando = String.Empty

                        ' RecordCount can be trusted here because the cursor was opened on the
                        ' client side.
                        If .RecordCount > 0 Then

                            Dim Filtro_Carga As String = ""

                            Do While Not .EOF

                                frm_Principal.st_Status.Text = "Aguarde... Gerado Filtro da Carga."
                                Application.DoEvents()

                                ' The first row opens the parenthesis and each later row adds an
                                ' OR. Orders 7 and 9 give " AND (CD_PEDIDO = 7 OR CD_PEDIDO = 9".
                                If Trim(Filtro_Carga) = "" Then
                                    Filtro_Carga = " AND (CD_PEDIDO = " & .Fields("CD_LANCAMENTO").Value
                                Else
                                    Filtro_Carga = Filtro_Carga & " OR CD_PEDIDO = " & .Fields("CD_LANCAMENTO").Value
                                End If

                                .MoveNext()

                            Loop

                            ' Closes the parenthesis opened by the first row.
                            Filtro_Carga = Filtro_Carga & ")"
                            Filtro_SQL = Filtro_SQL & Filtro_Carga

                        Else

                            ' This condition is always false, so a load with no orders returns no
                            ' notes.
                            Filtro_SQL = Filtro_SQL & " AND (1 = 0)"

                        End If

                        Call .Close()

                    End With

                    Rst_Carga = Nothing

                End If

                ' The And operator here evaluates both sides, which are plain string tests.
                If Trim(Filtro_Faturamento) = "" And Trim(Filtro_Outras_NF) = "" Then

                    Dim Rst_Notas As New ADODB.Recordset
                    Dim Comando As String = ""

                    With Rst_Notas

                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' Collects the billing notes that match the full filter.
                        Comando = "SELECT CD_LANCAMENTO FROM DBO.SEL_NOTAS_FATURAMENTO WHERE " & Filtro_SQL
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Notas, Comando)
                        Comando = String.Empty

                        If .RecordCount > 0 Then

                            Do While Not .EOF

                                ' Each code is followed by a comma. The trailing comma is removed
                                ' below, so "5,8," becomes "5,8". With no rows, the list stays "".
                                Filtro_Faturamento = Filtro_Faturamento & .Fields("CD_LANCAMENTO").Value & ","

                                Call .MoveNext()

                            Loop

                            Filtro_Faturamento = Mid(Filtro_Faturamento, 1, (Len(Filtro_Faturamento) - 1))

                        End If

                        ' When other notes are shown, the same filter is reused on
                        ' SEL_NOTAS_EMITIDAS by renaming columns in the text. Replace works on raw
                        ' text, so any other name containing these substrings is also renamed.
                        If X_Exibir_Outras_NF Then

                            Filtro_SQL = Replace(Filtro_SQL, "CD_LANCAMENTO", "CD_NOTA")
                            Filtro_SQL = Replace(Filtro_SQL, "CD_CLIENTE", "CD_ENTIDADE")

                            ' State 1 means open, so the recordset is closed before it is reopened
                            ' with the second query.
                            If .State = 1 Then .Close()

                            Comando = "SELECT CD_NOTA FROM DBO.SEL_NOTAS_EMITIDAS WHERE " & Filtro_SQL
                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Notas, Comando)
                            Comando = String.Empty

                            If .RecordCount > 0 Then

                                Do While Not .EOF

                                    Filtro_Outras_NF = Filtro_Outras_NF & .Fields("CD_NOTA").Value & ","

                                    .MoveNext()

                                Loop

                                Filtro_Outras_NF = Mid(Filtro_Outras_NF, 1, (Len(Filtro_Outras_NF) - 1))

                            End If
                        End If
                    End With

                    ' The grid is loaded when either list has codes. Otherwise a message says
                    ' nothing was found.
                    If Trim(Filtro_Faturamento) <> "" Or Trim(Filtro_Outras_NF) <> "" Then
                        Call Carrega_Grid_Notas(Filtro_Faturamento, Filtro_Outras_NF)
                    Else
                        MsgBox("Nenhum Nota Fiscal Localizada!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    End If

                    ' The recordset may still be open after the second query, so it is closed
                    ' before it is released.
                    If Rst_Notas.State = 1 Then Rst_Notas.Close()

                    Rst_Notas = Nothing

                Else

                    ' Non-empty arguments from the caller go to the grid unchanged, without
                    ' running any query.
                    Call Carrega_Grid_Notas(Filtro_Faturamento, Filtro_Outras_NF)

                End If

            Catch ex As Exception
                Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            End Try

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' With no arguments, the search lists pending notes, those with status 1.
    ''' </summary>
    Private Sub btn_Pesquisar_NotasFiscaisDeVendaPendentes_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar_NotasFiscaisDeVendaPendentes.Click
        Call Get_Notas_Pendentes()
    End Sub

    Private Sub btn_Pesquisar_NotasFiscais_Autorizadas_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar_NotasFiscais_Autorizadas.Click
        ' Both arguments carry the marker, but only the first is tested by the Select Case, which
        ' then clears both.
        Call Get_Notas_Pendentes("CD_STATUS_NFE_RETORNO = 100",
                                 "CD_STATUS_NFE_RETORNO = 100")
    End Sub

    Private Sub btn_NFE_Click(sender As Object, e As EventArgs) Handles btn_NFE.Click

        Try

            ' With an empty grid, nothing is sent.
            If dgv_Nota.RowCount <= 0 Then

                MsgBox("Nenhuma Nota Fiscal Localizada para Faturamento!", vbExclamation + vbOKOnly, My.Application.Info.Title)

            Else

                ' Verifica_Serie_NF is called before X_Serie_NFE is read on the next line, and
                ' that flag decides whether sending goes on.
                Call Verifica_Serie_NF()

                If X_Serie_NFE = False Then
                    MsgBox("SÉRIE INFORMADA NÃO TRANSMITE NF-e!",
                            vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                End If

                If dgv_Nota.IsCurrentCellDirty Or Ds_Nota.HasChanges Then
                    ' EndEdit commits a pending cell edit, such as a checkbox just ticked, so the
                    ' loop below reads the new X_IMPRIMIR value.
                    dgv_Nota.EndEdit() 'Efetivar Alterações feitas no Grid !!! 
                    Ds_Nota.Tables("SEL_NOTAS_FATURAMENTO").GetChanges() 'Carregar as linhas Alteradas no Grid e que vão ser atualizadas !!! 
                End If

                ' Verifica_Origem runs for every row with that row's origin, before the row's
                ' conditions are checked.
                For i As Integer = 0 To dgv_Nota.RowCount - 1

                    Call Verifica_Origem(dgv_Nota.Rows(i).Cells("DS_ORIGEM_NF").Value)

                    ' A row is sent only if X_IMPRIMIR is not null and equals 1, the species is
                    ' NFE, the return status is not 100 and the document number is numeric. With
                    ' And, both operands here are always evaluated.
                    If Not IsDBNull(dgv_Nota.Rows(i).Cells("X_IMPRIMIR").Value) And
                       dgv_Nota.Rows(i).Cells("DS_ESPECIE_NF").Value = "NFE" Then

                        If dgv_Nota.Rows(i).Cells("X_IMPRIMIR").Value = 1 Then

                            If dgv_Nota.Rows(i).Cells("CD_STATUS_NFE_RETORNO").Value <> 100 Then

                                ' The row stays selected while it is processed and is unselected
                                ' again on the line below.
                                dgv_Nota.Rows(i).Selected = True

                                If IsNumeric(dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value) Then

                                    ' The stock check must return True before Gera_NFe is called
                                    ' for the row. A failed check skips only that row.
                                    Dim generarFaturamento As Boolean = Me.GerarFaturamentoNotaAgrupada(dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value, X_Gerar_Outras)

                                    If generarFaturamento Then

                                        Call Gera_NFe(dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value,
                                                      dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value,
                                                      i, False)

                                    End If

                                End If

                                ' Unselects the row whether or not it was sent.
                                dgv_Nota.Rows(i).Selected = False

                            End If

                        End If

                    End If

                Next i

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub mnu_Nota_TransmitirNFe_Click(sender As Object, e As EventArgs) Handles mnu_Nota_TransmitirNFe.Click

        If dgv_Nota.RowCount > 0 Then

            Call Verifica_Origem(dgv_Nota.CurrentRow.Cells("DS_ORIGEM_NF").Value)

            ' AndAlso skips the comparison when the status is DBNull. A status of 100 offers a
            ' DANFE reprint instead of sending the note again.
            If Not IsDBNull(dgv_Nota.CurrentRow.Cells("CD_STATUS_NFE_RETORNO").Value) AndAlso
               dgv_Nota.CurrentRow.Cells("CD_STATUS_NFE_RETORNO").Value = 100 Then

                If MsgBox("NF-e já Trasmitida!" & vbNewLine &
                          "Deseja Imprimir a Danfe?",
                          MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2,
                          My.Application.Info.Title) = MsgBoxResult.Yes Then

                    Dim Chave_Acesso As String = ""

                    ' X_IMPRIMIR is set on the current row before the report is called.
                    dgv_Nota.CurrentRow.Cells("X_IMPRIMIR").Value = 1
                    Application.DoEvents()

                    ' A null key leaves Chave_Acesso as "".
                    If Not IsDBNull(dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value) Then
                        Chave_Acesso = dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value
                    End If

                    Call Relatorio_Danfe(0,
                                         Chave_Acesso,
                                         dgv_Nota.CurrentRow.Cells("NR_DOCUMENTO").Value,
                                         dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value)

                    ' After printing, the handler returns. Answering No also ends the handler
                    ' without doing anything.
                    Exit Sub

                End If

            Else

                ' Unlike the batch button, this path checks only the stock before sending. It does
                ' not test the species, X_IMPRIMIR or the document number.
                Dim generarFaturamento As Boolean = Me.GerarFaturamentoNotaAgrupada(dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value, X_Gerar_Outras)

                If generarFaturamento Then

                    Call Gera_NFe(dgv_Nota.CurrentRow.Cells("NR_DOCUMENTO").Value,
                                  dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value,
                                  dgv_Nota.CurrentRow.Index, True)

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Loads the grouped item for the launch code and returns the result of
    ''' Verifica_Estoque_Material. If anything throws, such as CInt on a non-numeric code or an
    ''' empty lot or warehouse value, the error is reported and the function ends without a Return,
    ''' so it yields False.
    ''' </summary>
    Private Function GerarFaturamentoNotaAgrupada(codigoLancamento As String, gerarOutrasNotas As Boolean) As Boolean

        Try

            Dim itemFaturamento As DadosItensFaturamentoAgrupado = _itemLancamentoServico.ObterItemFaturamentoAgrupado(CInt(codigoLancamento), gerarOutrasNotas)

            Return Verifica_Estoque_Material(itemFaturamento.CodigoCme,
                                           itemFaturamento.CodigoMaterial,
                                           itemFaturamento.CodigoFilial,
                                           CStr(itemFaturamento.Quantidade),
                                           CStr(itemFaturamento.CodigoLote.Value),
                                           CStr(itemFaturamento.CodigoAlmoxarifado.Value),
                                           True, False, 0, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

#End Region

#Region "Pesquisas..."

#Region "Cargas"

    Private Sub txt_Rota_GotFocus(sender As Object, e As EventArgs) Handles txt_Carga.GotFocus
        ' Shows the load hint when the field gets focus. The LostFocus handler below undoes this.
        Call ComFocus(Me, txt_Carga, "Código da Carga.", 0)
    End Sub

    Private Sub txt_Rota_LostFocus(sender As Object, e As EventArgs) Handles txt_Carga.LostFocus
        Call SemFocus(Me, txt_Carga, 1)
    End Sub

    Private Sub txt_Rota_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carga.KeyDown

        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the load lookup, as clicking the button
            ' would.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Rota_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Rota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carga.KeyPress
        ' Each typed character is passed through Numeros, and the character it returns replaces
        ' the one that was typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Rota_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carga.Validating

        Try

            ' Text equal to txt_DescCampo is not checked.
            If txt_Carga.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carga.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Rota."
                Application.DoEvents()

                Dim Rst_Rota As New ADODB.Recordset
                Dim Comando As String

                With Rst_Rota

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Comando = "SELECT DS_ROTA FROM DBO.SEL_CARGAS WHERE CD_CARGA = " & txt_Carga.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Rota, Comando)
                    Comando = String.Empty

                    ' An unknown code shows the error icon. Setting e.Cancel keeps the focus in
                    ' the field.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carga, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' A found load shows its route description, and the error icon is cleared.
                        lbl_Carga.Text = .Fields("DS_ROTA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carga, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst_Rota = Nothing

            Else
                ' Non-numeric text, including empty text, clears the label and the error icon
                ' without any query.
                lbl_Carga.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carga, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Rota_Click(sender As Object, e As EventArgs) Handles btn_Carga.Click

        Try

            ' frm_Nome is set to this form's name before the lookup form opens.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCargas, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Filial_Serie_NF"

    Private Sub txt_SerieNF_GotFocus(sender As Object, e As EventArgs) Handles txt_SerieNF.GotFocus
        Call ComFocus(Me, txt_SerieNF, "Código da Série da NF.", 1)
    End Sub

    Private Sub txt_SerieNF_LostFocus(sender As Object, e As EventArgs) Handles txt_SerieNF.LostFocus
        Call SemFocus(Me, txt_SerieNF, 1)
    End Sub

    Private Sub txt_SerieNF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SerieNF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SerieNF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SerieNF.KeyDown

        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the series lookup.
            If e.KeyCode = Cd_Campo_Pesq Then btn_SerieNF_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_SerieNF_Validating(sender As Object, e As CancelEventArgs) Handles txt_SerieNF.Validating

        Try

            ' Text equal to txt_DescCampo is not checked.
            If txt_SerieNF.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SerieNF.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Nota Fiscal."
                Application.DoEvents()

                Dim Rst_Filial_Serie_NF As New ADODB.Recordset
                Dim Comando As String

                With Rst_Filial_Serie_NF

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The series must be active and belong to the current company and to the
                    ' branch in Codigo_Filial. The filial codes typed into txt_Filial are not used
                    ' here.
                    Comando = "SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = " & txt_SerieNF.Text & " AND " &
                                                                                          "CD_FILIAL = " & Codigo_Filial & " AND " &
                                                                                          "CD_EMPRESA = " & Codigo_Empresa & " AND " &
                                                                                          "X_ATIVO = 1"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Filial_Serie_NF, Comando)
                    Comando = String.Empty

                    ' An unknown or inactive series shows the error icon and keeps the focus in
                    ' the field.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SerieNF.Text = .Fields("DS_SERIE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst_Filial_Serie_NF = Nothing

            Else
                ' Non-numeric text clears the description and the error icon.
                lbl_SerieNF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_SerieNF_Click(sender As Object, e As EventArgs) Handles btn_SerieNF.Click

        Try

            ' frm_Nome is set before the series lookup form opens.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#End Region

End Class
