' Handles part of a form's behaviour: it checks typed codes against database tables and shows
' their descriptions, opens lookup forms, routes focus and keystroke events to shared helpers, and
' rebuilds stock movement rows from issued notes. The three recalculation routines each read rows
' from a database view filtered to status 2, optionally narrowed to the code in txt_Codigo, and
' call PROCEDURE_CALCULA_ESTOQUE once per row with an origin code (41, 43 or 2).
' Recalcula_Estoque_Notas_Emitidas_Saidas clears origins 2 and 43 up front and then calls the
' entries routine, so the entries routine depends on that earlier delete and on its caller for
' confirmation, loading display and error reporting. All database access goes through the CnBanco
' connection and client-side ADODB recordsets, and progress is reported through the form caption
' and the main form's status bar.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB

Partial Public Class frm_CME
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Numeric text is looked up in TBL_CME. A miss flags the box through Provider_Erro and cancels
    ''' validation. A hit copies DS_CME into lbl_CME_Devolucao and clears the error mark.
    ''' Non-numeric text, including an empty box, clears both the label and the error and lets focus
    ''' leave.
    ''' </summary>
    Private Sub txt_CFOP_Devolucao_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME_Devolucao.Validating
        Dim Rst_CFOP As New ADODB.Recordset
        Try
            ' When the text equals txt_DescCampo the handler returns at once, leaving the label
            ' and any error mark as they were.
            If txt_CME_Devolucao.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_CME_Devolucao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Devolução."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()
                Dim Sql As String
                With Rst_CFOP
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is what makes RecordCount below report the real row
                    ' count rather than -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' The IsNumeric check above decides which text reaches this query, e.g. "105"
                ' gives "... WHERE CD_CME = 105".
                Sql = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME_Devolucao.Text
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_CFOP, Sql)
                Sql = String.Empty
                If Rst_CFOP.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Devolucao, "Nenhum Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling Validating keeps focus in the box until a known code or
                    ' non-numeric text is entered.
                    e.Cancel = True
                Else
                    lbl_CME_Devolucao.Text = Rst_CFOP.Fields("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Devolucao, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst_CFOP.Close()
                Rst_CFOP = Nothing
            Else
                lbl_CME_Devolucao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Devolucao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            ' Reached only on an exception; on the normal path the recordset was already closed
            ' and set to Nothing above.
            Fechar_Recordset(Rst_CFOP)
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CFOP_Devolucao_Click(sender As Object, e As EventArgs) Handles btn_CME_Devolucao.Click
        Try
            ' frm_Nome is set before the lookup form opens, so it holds Me.Name plus "_Devolucao"
            ' while Centra_Pesquisa runs; the other lookup buttons set their own suffixes the same
            ' way.
            frm_Nome = Me.Name & "_Devolucao"
            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Passes False, so the run covers every status-2 row in the billing view rather than only the
    ''' code in txt_Codigo.
    ''' </summary>
    Private Sub btn_Atualizar_Estoque_Faturamento_Click(sender As Object, e As EventArgs) Handles btn_Atualizar_Estoque_Faturamento.Click
        Recalcula_Estoque_Notas_Faturamento_Saidas(False)
    End Sub

    Private Sub btn_Atualizar_Estoque_OutrasNF_Click(sender As Object, e As EventArgs) Handles btn_Atualizar_Estoque_OutrasNF.Click
        Recalcula_Estoque_Notas_Emitidas_Saidas(False)
    End Sub

    ''' <summary>
    ''' Rebuilds origin-41 stock rows from the billing view. It asks for confirmation, deletes every
    ''' origin-41 row from the three kardex tables, then calls PROCEDURE_CALCULA_ESTOQUE once per
    ''' view row. X_Atual narrows only the rows read, not the delete, so a current-record run still
    ''' clears all origin-41 rows first.
    ''' </summary>
    Private Sub Recalcula_Estoque_Notas_Faturamento_Saidas(X_Atual As Boolean)
        Dim Rst_Notas As New ADODB.Recordset
        Try
            If MsgBox("Confirma Recalcular Movimentação?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Limpando Tabelas Temporárias - Kardex."
            Application.DoEvents()
            ' The three deletes run before the view is read, so the procedure calls below are made
            ' only after every origin-41 row has been removed from these tables.
            CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO WHERE CD_ORIGEM = 41")
            CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE WHERE CD_ORIGEM = 41")
            CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE CD_ORIGEM = 41")


            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas de Faturamento."
            Application.DoEvents()
            Dim Sql As String
            Dim Str_Filtro As String

            Str_Filtro = "CD_STATUS = 2"
            If X_Atual = True Then
                ' Val takes the leading number of the text and CLng makes it whole. For example,
                ' "12abc" gives "CD_STATUS = 2 AND CD_CME = 12", and an empty box gives CD_CME =
                ' 0.
                Str_Filtro = Str_Filtro & " AND CD_CME = " & CLng(Val(txt_Codigo.Text))
            End If

            With Rst_Notas
                .ActiveConnection = CnBanco
                ' A client cursor means RecordCount is known before the loop and can drive the
                ' percentage.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Sql = "SELECT * FROM DBO.SEL_CALCULA_ESTOQUE_NOTAS_FATURAMENTO WHERE " & Str_Filtro

            Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Notas, Sql)
            Sql = String.Empty
            If Rst_Notas.RecordCount > 0 Then
                frm_Principal.st_Status.Text = "Recalculando Notas de Faturamento."
                Application.DoEvents()

                ' Nr_Registro holds the total and Nr_Registro_Atual the 1-based position; both
                ' feed only the caption and status text.
                Nr_Registro = Rst_Notas.RecordCount
                Nr_Registro_Atual = 1
                While Rst_Notas.EOF = False
                    ' The percentage uses the record about to be processed. With 4 rows the
                    ' caption reads 25.00% for the first and 100.00% just before the last call;
                    ' "Standard" gives two decimals.
                    Me.Text = "Gerando Notas de Faturamento - " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "Standard") & "% Concluído"
                    frm_Principal.st_Status.Text = "Registro: " & Nr_Registro_Atual & " de " & Nr_Registro
                    Application.DoEvents()

                    ' Arguments in order: company, origin 41, CD_LANCAMENTO, CD_ID, the emission
                    ' date as a quoted six-character yyMMdd string, CD_FILIAL, CD_MATERIAL. Each
                    ' field's string form is concatenated straight into the command text.
                    CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & Rst_Notas.Fields("CD_EMPRESA").Value & ", 41," & Rst_Notas.Fields("CD_LANCAMENTO").Value & "," & Rst_Notas.Fields("CD_ID").Value & ", '" & Format(Rst_Notas.Fields("DT_EMISSAO").Value, "yyMMdd") & "'," & Rst_Notas.Fields("CD_FILIAL").Value & ", " & Rst_Notas.Fields("CD_MATERIAL").Value)

                    Nr_Registro_Atual += 1
                    Rst_Notas.MoveNext()
                End While
                ' Loading_Fim is called on both branches before the message box, so the loading
                ' display is gone when the user sees the result.
                Loading_Fim(False)
                MsgBox("Movimentação das Tabelas do Estoque Gerada com Sucesso." & vbNewLine & vbNewLine &
                       "EXECUTE O SERVIDOR DE APLICAÇÃO PARA PROCESSAMENTO DO ESTOQUE.", vbInformation, My.Application.Info.Title)
            Else
                Loading_Fim(False)
                MsgBox("NENHUM REGISTRO ENCONTRADO!", vbExclamation + vbOKOnly, My.Application.Info.Title)
            End If
            frm_Principal.st_Status.Text = "Pronto Faturamento."

            Rst_Notas.Close()
            Rst_Notas = Nothing
        Catch Ex As Exception
            Fechar_Recordset(Rst_Notas)
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation and deletes origins 2 and 43. It then rebuilds origin 43 from the
    ''' emitted outgoing view, using CD_NOTA as the third argument. Finally it calls the entries
    ''' routine for origin 2 with the same X_Atual, and the single success message at the end covers
    ''' both passes.
    ''' </summary>
    Private Sub Recalcula_Estoque_Notas_Emitidas_Saidas(X_Atual As Boolean)
        Dim Rst_Notas As New ADODB.Recordset
        Try
            If MsgBox("Confirma Recalcular Movimentação?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Limpando Tabelas Temporárias - Kardex."
            Application.DoEvents()
            ' Origin 2 rows are cleared here as well. This method writes only origin 43; origin 2
            ' is rebuilt by the entries routine called below, which deletes nothing itself.
            CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO WHERE CD_ORIGEM = 2 OR CD_ORIGEM = 43")
            CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE WHERE CD_ORIGEM = 2 OR CD_ORIGEM = 43")
            CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE CD_ORIGEM = 2 OR CD_ORIGEM = 43")


            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas Emitidas - Saídas."
            Application.DoEvents()
            Dim Sql As String
            Dim Str_Filtro As String

            Str_Filtro = "CD_STATUS = 2"
            If X_Atual = True Then
                ' Same filter rule as the billing routine: Val then CLng on txt_Codigo, so empty
                ' text narrows to code 0.
                Str_Filtro = Str_Filtro & " AND CD_CME = " & CLng(Val(txt_Codigo.Text))
            End If

            With Rst_Notas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Sql = "SELECT * FROM DBO.SEL_CALCULA_ESTOQUE_NOTAS_EMITIDAS_SAIDAS WHERE " & Str_Filtro

            Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Notas, Sql)
            Sql = String.Empty
            ' There is no else branch. With no outgoing rows the loop is skipped and the entries
            ' pass and success message still run.
            If Rst_Notas.RecordCount > 0 Then
                frm_Principal.st_Status.Text = "Recalculando Notas de Saidas Outras - Emitidas."
                Application.DoEvents()

                Nr_Registro = Rst_Notas.RecordCount
                Nr_Registro_Atual = 1
                While Rst_Notas.EOF = False
                    Me.Text = "Gerando Notas de Saidas Outras - Emitidas: - " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "Standard") & "% Concluído"
                    frm_Principal.st_Status.Text = "Registro: " & Nr_Registro_Atual & " de " & Nr_Registro
                    Application.DoEvents()

                    ' Same call shape as the billing routine, with origin 43 and CD_NOTA as the
                    ' third argument.
                    CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & Rst_Notas.Fields("CD_EMPRESA").Value & ", 43," & Rst_Notas.Fields("CD_NOTA").Value & "," & Rst_Notas.Fields("CD_ID").Value & ", '" & Format(Rst_Notas.Fields("DT_EMISSAO").Value, "yyMMdd") & "'," & Rst_Notas.Fields("CD_FILIAL").Value & ", " & Rst_Notas.Fields("CD_MATERIAL").Value)

                    Nr_Registro_Atual += 1
                    Rst_Notas.MoveNext()
                End While
            End If
            frm_Principal.st_Status.Text = "Pronto Notas Emitidas de Saídas."

            ' The outgoing recordset is released before the entries pass, which opens its own.
            Rst_Notas.Close()
            Rst_Notas = Nothing

            ' Runs whether or not any outgoing notes were found. Its errors pass on to the Catch
            ' below, which reports them, so the success message below is skipped.
            Recalcula_Estoque_Notas_Emitidas_Entradas(X_Atual)

            ' Reached only when both passes finish without an exception.
            Loading_Fim(False)
            MsgBox("Movimentação das Tabelas do Estoque Gerada com Sucesso." & vbNewLine & vbNewLine &
                   "EXECUTE O SERVIDOR DE APLICAÇÃO PARA PROCESSAMENTO DO ESTOQUE.", vbInformation, My.Application.Info.Title)

        Catch Ex As Exception
            Fechar_Recordset(Rst_Notas)
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds origin-2 rows from the emitted incoming view. It has no confirmation, loading
    ''' display or delete of its own, and relies on its caller for all three. The shown code calls
    ''' it only from the outgoing routine, after that routine's delete.
    ''' </summary>
    Private Sub Recalcula_Estoque_Notas_Emitidas_Entradas(X_Atual As Boolean)
        Dim Rst_Notas As New ADODB.Recordset
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas Emitidas - Entradas."
            Application.DoEvents()
            Dim Sql As String
            Dim Str_Filtro As String

            Str_Filtro = "CD_STATUS = 2"
            If X_Atual = True Then
                Str_Filtro = Str_Filtro & " AND CD_CME = " & CLng(Val(txt_Codigo.Text))
            End If

            With Rst_Notas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Sql = "SELECT * FROM DBO.SEL_CALCULA_ESTOQUE_NOTAS_EMITIDAS_ENTRADAS WHERE " & Str_Filtro

            Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Notas, Sql)
            Sql = String.Empty
            If Rst_Notas.RecordCount > 0 Then
                frm_Principal.st_Status.Text = "Recalculando Notas de Entradas - Emitidas."
                Application.DoEvents()

                ' These counters are reset here, overwriting the values the outgoing pass left, so
                ' the caption restarts from the first incoming row.
                Nr_Registro = Rst_Notas.RecordCount
                Nr_Registro_Atual = 1
                While Rst_Notas.EOF = False
                    Me.Text = "Gerando Notas de Entradas - Emitidas: - " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "Standard") & "% Concluído"
                    frm_Principal.st_Status.Text = "Registro: " & Nr_Registro_Atual & " de " & Nr_Registro
                    Application.DoEvents()

                    ' Origin 2 with CD_NOTA; the other arguments match the other passes.
                    CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & Rst_Notas.Fields("CD_EMPRESA").Value & ", 2," & Rst_Notas.Fields("CD_NOTA").Value & "," & Rst_Notas.Fields("CD_ID").Value & ", '" & Format(Rst_Notas.Fields("DT_EMISSAO").Value, "yyMMdd") & "'," & Rst_Notas.Fields("CD_FILIAL").Value & ", " & Rst_Notas.Fields("CD_MATERIAL").Value)

                    Nr_Registro_Atual += 1
                    Rst_Notas.MoveNext()
                End While
            End If
            frm_Principal.st_Status.Text = "Pronto Notas Emitidas Entradas."

            Rst_Notas.Close()
            Rst_Notas = Nothing
        Catch Ex As Exception
            Fechar_Recordset(Rst_Notas)
            ' Throw without an argument rethrows the same exception once the recordset is handled.
            ' The caller's Catch then reports it under the caller's method name and skips the
            ' success message.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' True narrows the view read to the code in txt_Codigo, but the delete still covers every
    ''' origin-41 row.
    ''' </summary>
    Private Sub btn_Atualizar_Estoque_Faturamento_Atual_Click(sender As Object, e As EventArgs) Handles btn_Atualizar_Estoque_Faturamento_Atual.Click
        Recalcula_Estoque_Notas_Faturamento_Saidas(True)
    End Sub

    ''' <summary>
    ''' True narrows both the outgoing and the incoming pass to the code in txt_Codigo; the deletes
    ''' of origins 2 and 43 stay unfiltered.
    ''' </summary>
    Private Sub btn_Atualizar_Estoque_OutrasNF_Atual_Click(sender As Object, e As EventArgs) Handles btn_Atualizar_Estoque_OutrasNF_Atual.Click
        Recalcula_Estoque_Notas_Emitidas_Saidas(True)
    End Sub


    Private Sub txt_Operacao_ST_GotFocus(sender As Object, e As EventArgs) Handles txt_Operacao_ST.GotFocus
        ComFocus(Me, txt_Operacao_ST, "Código do Operação ST.", 0)
    End Sub

    ''' <summary>
    ''' Also handles txtCodigoBeneficioPresumido. Each event passes the box that raised it to
    ''' ComFocus.
    ''' </summary>
    Private Sub txt_Operacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Operacao.GotFocus, txtCodigoBeneficioPresumido.GotFocus
        ' The sender is compared by reference, so each box gets its own ComFocus call; both use
        ' the same prompt text.
        If sender Is txtCodigoBeneficioPresumido Then
            ComFocus(Me, txtCodigoBeneficioPresumido, "Código do Operação Benefício.", 0)
        Else
            ComFocus(Me, txt_Operacao, "Código do Operação Benefício.", 0)
        End If
    End Sub

    Private Sub txt_Operacao_ST_LostFocus(sender As Object, e As EventArgs) Handles txt_Operacao_ST.LostFocus
        SemFocus(Me, txt_Operacao_ST, 1)
    End Sub

    ''' <summary>
    ''' Same shared wiring as the GotFocus handler. SemFocus receives the box that raised it.
    ''' </summary>
    Private Sub txt_Operacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Operacao.LostFocus, txtCodigoBeneficioPresumido.LostFocus
        If sender Is txtCodigoBeneficioPresumido Then
            SemFocus(Me, txtCodigoBeneficioPresumido, 1)
        Else
            SemFocus(Me, txt_Operacao, 1)
        End If
    End Sub

    Private Sub txt_Operacao_ST_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Operacao_ST.KeyDown
        Try
            ' When the key matches Cd_Campo_Pesq, the lookup button's click handler runs directly,
            ' with the key event args passed as its EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Operacao_ST_Click(sender, e)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Operacao_ST_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Operacao_ST.KeyPress
        ' The typed character is replaced by the character code Numeros returns for it, so Numeros
        ' alone decides what reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the CME lookup, against TBL_OPERACAO_FISCAL; only
    ''' DS_OPERACAO_FISCAL is shown, in lbl_Operacao_ST.
    ''' </summary>
    Private Sub txt_Operacao_ST_Validating(sender As Object, e As CancelEventArgs) Handles txt_Operacao_ST.Validating
        Dim Rst_Operacao As New ADODB.Recordset
        Try
            If txt_Operacao_ST.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Operacao_ST.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operação ST."
                Application.DoEvents()
                Dim Sql As String = ""
                With Rst_Operacao
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                Sql = "SELECT DS_OPERACAO_FISCAL, DS_GRUPO FROM DBO.TBL_OPERACAO_FISCAL WHERE CD_OPERACAO_FISCAL = " & txt_Operacao_ST.Text
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Operacao, Sql)
                Sql = String.Empty
                If Rst_Operacao.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao_ST, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Operacao_ST.Text = Rst_Operacao.Fields("DS_OPERACAO_FISCAL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao_ST, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Operacao.Close()
                Rst_Operacao = Nothing
            Else
                lbl_Operacao_ST.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao_ST, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Fechar_Recordset(Rst_Operacao)
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same lookup form and the same second argument as btn_Operacao; only the frm_Nome
    ''' suffix differs between the two.
    ''' </summary>
    Private Sub btn_Operacao_ST_Click(sender As Object, e As EventArgs) Handles btn_Operacao_ST.Click
        Try
            frm_Nome = Me.Name & "_Operacao_ST"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Contratos_Gestao_Indices", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Operacao_Click(sender As Object, e As EventArgs) Handles btn_Operacao.Click
        Try
            frm_Nome = Me.Name & "_Operacao_Integracao"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Contratos_Gestao_Indices", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrAliquota_Tributo_NF_GotFocus(sender As Object, e As EventArgs) Handles txt_NrAliquota_Tributo_NF.GotFocus
        ComFocus(Me, txt_NrAliquota_Tributo_NF, "Estoque Mínimo.", 0)
    End Sub

    Private Sub txt_NrAliquota_Tributo_NF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrAliquota_Tributo_NF.KeyPress
        ' NumerosD also receives the current text of the active control, which during this
        ' KeyPress is the focused box, so the result can depend on what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrAliquota_Tributo_NF_LostFocus(sender As Object, e As EventArgs) Handles txt_NrAliquota_Tributo_NF.LostFocus
        SemFocus(Me, txt_NrAliquota_Tributo_NF, 1)
    End Sub


End Class
