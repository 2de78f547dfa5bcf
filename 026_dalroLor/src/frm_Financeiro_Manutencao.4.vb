' Builds SQL Server filters from the maintenance form's search fields and copies matching received
' or issued cheques into TMP_FINANCEIRO_MANUTENCAO before the grid is loaded. Cheques_Recebidos
' and Cheques_Emitidos follow the same order: a permission check, a validation check, assembly of
' a WHERE string, deletion of the current user's temporary rows, an INSERT ... SELECT from a
' source object, and then Carrega_Grid. Filtra_Lista_Codigos reduces code-list fields to digits
' and separators before they are pasted into IN lists, OR chains or BETWEEN ranges. Every
' temporary row carries Codigo_Usuario in CD_USUARIO, so each search replaces only its own user's
' rows.
Imports System.Reflection

Partial Public Class frm_Financeiro_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keeps only digits, semicolons, commas and spaces, in their original order, so typed text
    ''' reduces to a list the SQL can take. For example, "12; 3a,4" becomes "12; 3,4", and text with
    ''' none of these characters becomes "".
    ''' </summary>
    Private Function Filtra_Lista_Codigos(ByVal Texto As String) As String
        ' Nothing gives "" instead of an exception, the same result as an empty field.
        If Texto Is Nothing Then Return ""
        Dim Resultado As New System.Text.StringBuilder
        For Each Caractere As Char In Texto
            If (Caractere >= "0"c AndAlso Caractere <= "9"c) OrElse Caractere = ";"c OrElse Caractere = ","c OrElse Caractere = " "c Then
                Resultado.Append(Caractere)
            End If
        Next
        Return Resultado.ToString
    End Function

    ''' <summary>
    ''' Runs the received-cheque search. Each failed check shows a message and returns early, and
    ''' any exception is passed to Trata_Erros.
    ''' </summary>
    Public Sub Cheques_Recebidos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissão do Usuário."
            ' DoEvents lets the status bar repaint before the blocking work that follows.
            Application.DoEvents()

            ' Reads the X_PESQUISA_TITULOS_CR flag from the current user's TBL_USUARIOS row and
            ' converts it with CBool. A false value stops the search before any query is built.
            If Not CBool(Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_PESQUISA_TITULOS_CR", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                MsgBox("Usuário sem Permissão para Pesquisar Contas a Receber - Cheques Recebidos!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Receber - Cheques Recebidos."
            Application.DoEvents()

            ' Any field still flagged on the shared ErrorProvider blocks the search, and
            ' Seta_Foco_Erro is called to move the focus.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The selected-total label is cleared because the grid is about to be rebuilt from new
            ' rows.
            lbl_VlSaldo_Total_Selecionado.Text = 0

            Formata_Campos()

            ' Base filter that keeps positive launch codes and rows not grouped into a boleto.
            ' Every later condition is appended with AND.
            Dim WHERE As String = "(CD_LANCAMENTO > 0) AND (X_BOLETO_AGRUPADO = 0)"

            ' Only the first checked option, in the order A Vencer, Vencidos, Em Aberto, Baixados,
            ' adds a condition. If none is checked, no status filter applies.
            If X_AVencer.Checked = True Then
                WHERE = WHERE & " AND (DT_VENCIMENTO >= CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)) AND VL_SALDO > 0 AND (X_BAIXADO = 0)"
            Else
                If X_Vencidos.Checked = True Then
                    WHERE = WHERE & " AND (DT_VENCIMENTO < CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)) AND (VL_SALDO > 0) AND (X_BAIXADO = 0)"
                Else
                    If X_EmAberto.Checked = True Then
                        ' Together the two date tests match any non-null due date. This option
                        ' therefore amounts to every row with a positive balance that is not
                        ' settled.
                        WHERE = WHERE & " AND (DT_VENCIMENTO < CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102) OR DT_VENCIMENTO >= CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)) AND VL_SALDO > 0 AND (X_BAIXADO = 0)"
                    Else
                        If X_Baixados.Checked = True Then
                            WHERE = WHERE & " AND (X_BAIXADO = 1)"
                        End If
                    End If
                End If
            End If

            ' Index 0, or any index above 14, adds nothing. Indexes 1 to 13 each require a single
            ' flag. Index 14 requires all twelve listed flags to be zero and leaves X_BAIXADO
            ' free.
            Select Case cmb_Situacao_Filtro.SelectedIndex
                Case 1
                    WHERE = WHERE & " AND X_DESCONTADO = 1"
                Case 2
                    WHERE = WHERE & " AND X_ENDOSSO    = 1"
                Case 3
                    WHERE = WHERE & " AND X_SEM_LUCRO  = 1"
                Case 4
                    WHERE = WHERE & " AND X_CARTORIO   = 1"
                Case 5
                    WHERE = WHERE & " AND X_PROTESTADO = 1"
                Case 6
                    WHERE = WHERE & " AND X_SPC = 1"
                Case 7
                    WHERE = WHERE & " AND X_SERASA = 1"
                Case 8
                    WHERE = WHERE & " AND X_SUSTADO = 1"
                Case 9
                    WHERE = WHERE & " AND X_CANCELADO = 1"
                Case 10
                    WHERE = WHERE & " AND X_CHEQUE_DEVOLVIDO = 1"
                Case 11
                    WHERE = WHERE & " AND X_BAIXADO = 1"
                Case 12
                    WHERE = WHERE & " AND X_PROCEDIMENTO_COBRANCA = 1"
                Case 13
                    WHERE = WHERE & " AND X_LIQUIDACAO_DESCONTO = 1"
                Case 14
                    WHERE = WHERE & " AND X_LIQUIDACAO_DESCONTO = 0 AND X_PROCEDIMENTO_COBRANCA = 0 AND X_CANCELADO = 0 AND X_CHEQUE_DEVOLVIDO = 0 AND X_SPC = 0 AND X_SERASA = 0 AND X_DESCONTADO = 0 AND X_ENDOSSO = 0 AND X_SEM_LUCRO = 0 AND X_CARTORIO = 0 AND X_SUSTADO = 0 AND X_PROTESTADO = 0"
            End Select

            ' The range is applied only when both dates are valid.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                ' Dates are sent as yyyy-MM-dd text, so the client's regional date format does not
                ' affect the query. BETWEEN includes both ends.
                WHERE = WHERE & " AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            ' The issue-date range is independent of the due-date range, and both can apply at
            ' once.
            If IsDate(txt_DtEmissao_Inicial.Text) And IsDate(txt_DtEmissao_Final.Text) Then
                WHERE = WHERE & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
            End If

            ' Settled rows are filtered on VL_PARCELA and all other rows on VL_SALDO. The range
            ' applies only when the final value is numeric and above zero.
            If X_Baixados.Checked = True Then
                If IsNumeric(txt_VlFinal.Text) Then
                    If CDbl(txt_VlFinal.Text) > 0 Then
                        ' CDbl parses the text in the current culture, and the implicit conversion
                        ' back to text uses that culture's decimal comma, which Replace turns into
                        ' a dot. For example, "1.234,50" becomes 1234.5, then "1234,5", then
                        ' "1234.5". txt_VlInicial has no test of its own, so non-numeric text
                        ' there raises an exception that reaches the Catch.
                        WHERE = WHERE & " AND (VL_PARCELA BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
                    End If
                End If
            Else
                If IsNumeric(txt_VlFinal.Text) Then
                    If CDbl(txt_VlFinal.Text) > 0 Then
                        WHERE = WHERE & " AND (VL_SALDO BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
                    End If
                End If
            End If

            ' Filtering happens before the emptiness test. "A12" therefore counts as 12, and a
            ' field containing only letters skips the range.
            If Trim(Filtra_Lista_Codigos(txt_NrDocumento_Final.Text)) <> "" AndAlso Trim(Filtra_Lista_Codigos(txt_NrDocumento_Inicial.Text)) <> "" Then
                ' Both ends go in unquoted, so NR_DOCUMENTO is compared as a number.
                WHERE = WHERE & " AND (NR_DOCUMENTO BETWEEN " & Filtra_Lista_Codigos(txt_NrDocumento_Inicial.Text) & " AND " & Filtra_Lista_Codigos(txt_NrDocumento_Final.Text) & ")"
            End If

            If Trim(ed_Empresa.Text) <> "" Then
                ' Semicolons become OR branches inside one pair of parentheses. For example, "1;3"
                ' gives (CD_EMPRESA = 1 OR CD_EMPRESA = 3).
                WHERE = WHERE & " AND (CD_EMPRESA = " & Replace(Filtra_Lista_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
            End If

            If Trim(ed_Filial.Text) <> "" Then
                ' Semicolons become commas for the IN list, so "2;5" gives CD_FILIAL IN (2,5).
                ' Commas typed directly pass through unchanged.
                WHERE = WHERE & " AND CD_FILIAL IN (" & Replace(Filtra_Lista_Codigos(ed_Filial.Text), ";", ",") & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                ' In this source the entity column for received cheques is CD_CLIENTE.
                WHERE = WHERE & " AND CD_CLIENTE IN (" & Replace(Filtra_Lista_Codigos(txt_Entidade.Text), ";", ",") & ")"
            End If

            If Trim(txt_Conta_Corrente.Text) <> "" Then
                WHERE = WHERE & " AND CD_CONTA_CORRENTE IN (" & Replace(Filtra_Lista_Codigos(txt_Conta_Corrente.Text), ";", ",") & ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                WHERE = WHERE & " AND CD_GRUPO IN (" & Replace(Filtra_Lista_Codigos(txt_Grupo.Text), ";", ",") & ")"
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                WHERE = WHERE & " AND CD_FORMA_PAGAMENTO IN (" & Replace(Filtra_Lista_Codigos(txt_FrPagto.Text), ";", ",") & ")"
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                ' Index 0 of cmb_Mostrar_Parcelas filters on CD_CARTEIRA_PARCELA, and any other
                ' index filters on CD_CARTEIRA.
                If cmb_Mostrar_Parcelas.SelectedIndex = 0 Then
                    WHERE = WHERE & " AND CD_CARTEIRA_PARCELA IN (" & Replace(Filtra_Lista_Codigos(txt_Carteira.Text), ";", ",") & ")"
                Else
                    WHERE = WHERE & " AND CD_CARTEIRA IN (" & Replace(Filtra_Lista_Codigos(txt_Carteira.Text), ";", ",") & ")"
                End If
            End If

            If Trim(txt_Moeda.Text) <> "" Then
                WHERE = WHERE & " AND CD_MOEDA IN (" & Replace(Filtra_Lista_Codigos(txt_Moeda.Text), ";", ",") & ")"
            End If

            Dim rImp As New ADODB.Recordset

            Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Only this user's rows are removed. A repeated search does not accumulate rows, and
            ' other users' rows stay in place.
            CnBanco.Execute("DELETE DBO.TMP_FINANCEIRO_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gravando Cheques."
            Application.DoEvents()

            ' Columns map by position: CD_CLIENTE and DS_CLIENTE fill the entity columns, and
            ' VL_PARCELA fills VL_TITULO. Codigo_Usuario is written as a literal into every
            ' inserted row.
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_MANUTENCAO" &
                            " (CD_USUARIO,         CD_LANCAMENTO, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, NR_PARCELA, NR_DOCUMENTO, VL_TITULO)" &
                            "SELECT                                 " & Codigo_Usuario & ", CD_LANCAMENTO, CD_CLIENTE,  DS_CLIENTE,  DT_EMISSAO, DT_VENCIMENTO, NR_PARCELA, NR_DOCUMENTO, VL_PARCELA FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_PESQUISA WHERE " & WHERE)

            ' Loading_Inicia and Loading_Fim bracket only the delete and the insert.
            Loading_Fim(False)

            Formata_Campos()

            Dim wOrdem As String = String.Empty

            ' Stores the focused control's text in txt_DescCampo before the grid reload. With no
            ' focused control, the previous value stays.
            If Not Me.ActiveControl Is Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' The grid is loaded only after the insert has finished.
            Carrega_Grid()

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception
            ' The method name is appended to the message so the error shows which search failed.
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Issued-cheque counterpart of the search above. It checks the X_PESQUISA_TITULOS_CP flag,
    ''' uses DT_BOMPARA where the received search uses the due date, uses VL_CHEQUE for both the
    ''' positive-value test and the range, and has no situation, group, payment-form, carteira or
    ''' currency filters.
    ''' </summary>
    Public Sub Cheques_Emitidos()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissão do Usuário."
            Application.DoEvents()

            If Not CBool(Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_PESQUISA_TITULOS_CP", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                MsgBox("Usuário sem Permissão para Pesquisar Contas a Pagar - Cheques Emitidos!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Pagar - Cheques Emitidos."
            Application.DoEvents()

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Unlike the received search, there is no X_BOLETO_AGRUPADO condition here.
            Dim WHERE As String = "(CD_LANCAMENTO > 0)"

            lbl_VlSaldo_Total_Selecionado.Text = 0

            ' Formata_Campos is called once here, before the value fields are read, and not again
            ' after the insert.
            Formata_Campos()

            If X_AVencer.Checked = True Then
                WHERE = WHERE & " AND (DT_BOMPARA >= CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)) AND VL_CHEQUE > 0 AND (X_BAIXADO = 0)"
            Else
                If X_Vencidos.Checked = True Then
                    WHERE = WHERE & " AND (DT_BOMPARA < CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)) AND VL_CHEQUE > 0 AND (X_BAIXADO = 0)"
                Else
                    If X_EmAberto.Checked = True Then
                        ' Like the open option in the received search, this matches any non-null
                        ' DT_BOMPARA. The result is cheques with a positive value that are not
                        ' settled.
                        WHERE = WHERE & " AND (DT_BOMPARA < CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)" & _
                                                " OR DT_BOMPARA >= CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)) AND VL_CHEQUE > 0 AND (X_BAIXADO = 0)"
                    Else
                        If X_Baixados.Checked = True Then
                            WHERE = WHERE & " AND (X_BAIXADO = 1)"
                        End If
                    End If
                End If
            End If

            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                WHERE = WHERE & " AND (DT_BOMPARA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            If IsDate(txt_DtEmissao_Inicial.Text) And IsDate(txt_DtEmissao_Final.Text) Then
                WHERE = WHERE & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
            End If

            If X_Baixados.Checked = True Then
                ' No IsNumeric test here: Formata_Campos above has already turned a blank or
                ' non-numeric value into 0,00.
                If CDbl(txt_VlFinal.Text) > 0 Then
                    ' Both branches append the same VL_CHEQUE range, so X_Baixados does not change
                    ' which column is compared.
                    WHERE = WHERE & " AND (VL_CHEQUE BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
                End If
            Else
                If CDbl(txt_VlFinal.Text) > 0 Then
                    WHERE = WHERE & " AND (VL_CHEQUE BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
                End If
            End If

            If Trim(Filtra_Lista_Codigos(txt_NrDocumento_Final.Text)) <> "" AndAlso Trim(Filtra_Lista_Codigos(txt_NrDocumento_Inicial.Text)) <> "" Then
                WHERE = WHERE & " AND (NR_DOCUMENTO BETWEEN " & Filtra_Lista_Codigos(txt_NrDocumento_Inicial.Text) & " AND " & Filtra_Lista_Codigos(txt_NrDocumento_Final.Text) & ")"
            End If

            If Trim(ed_Empresa.Text) <> "" Then
                WHERE = WHERE & " AND (CD_EMPRESA = " & Replace(Filtra_Lista_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
            End If

            If Trim(ed_Filial.Text) <> "" Then
                WHERE = WHERE & " AND CD_FILIAL IN (" & Replace(Filtra_Lista_Codigos(ed_Filial.Text), ";", ",") & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                ' Issued cheques are filtered on CD_ENTIDADE instead of CD_CLIENTE.
                WHERE = WHERE & " AND CD_ENTIDADE IN (" & Replace(Filtra_Lista_Codigos(txt_Entidade.Text), ";", ",") & ")"
            End If

            If Trim(txt_Conta_Corrente.Text) <> "" Then
                WHERE = WHERE & " AND CD_CONTA_CORRENTE IN (" & Replace(Filtra_Lista_Codigos(txt_Conta_Corrente.Text), ";", ",") & ")"
            End If

            Dim rImp As New ADODB.Recordset

            Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Clears only this user's temporary rows, as the received search does.
            CnBanco.Execute("DELETE DBO.TMP_FINANCEIRO_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gravando Títulos."
            Application.DoEvents()

            ' DT_BOMPARA is stored in DT_VENCIMENTO and VL_CHEQUE in VL_TITULO. NR_PARCELA is
            ' written as the constant 1 for every cheque.
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_MANUTENCAO" & _
                            " (CD_USUARIO,         CD_LANCAMENTO, CD_ENTIDADE,  DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, NR_DOCUMENTO, VL_TITULO, NR_PARCELA)" & _
                            "SELECT                                 " & Codigo_Usuario & ", CD_LANCAMENTO, CD_ENTIDADE,  DS_ENTIDADE, DT_EMISSAO, DT_BOMPARA,    NR_DOCUMENTO, VL_CHEQUE, 1           FROM DBO.SEL_FINANCEIRO_CHEQUES_EMITIDOS WHERE " & WHERE)

            Loading_Fim(False)

            Dim wOrdem As String = String.Empty

            If Not Me.ActiveControl Is Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' The grid is loaded only after the temporary rows are written.
            Carrega_Grid()

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception
            ' Errors are reported the same way as in the received search, with the method name
            ' appended.
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
