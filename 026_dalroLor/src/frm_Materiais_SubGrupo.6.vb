' Handles the code fields on the materials sub-group form. Most code boxes get a focus hint, a
' keystroke filter, a search shortcut key and a database lookup when they are validated. On
' Validating, a numeric code is queried through CnBanco with a client-side ADO recordset. A hit
' puts the description in the matching label; a miss flags the box through Provider_Erro and
' cancels validation so focus stays in the box. Search buttons write a caller name into the shared
' frm_Nome before calling Centra_Pesquisa, and each KeyDown handler sends the Cd_Campo_Pesq key to
' the matching button handler.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Materiais_SubGrupo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the typed management account code for the current company and shows its description
    ''' in lbl_Conta_Gerencial_Saida. The other Validating handlers below follow this same shape and
    ''' differ only in table, column and filters.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Saida_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Gerencial_Saida.Validating
        Try
            ' When the text equals txt_DescCampo the handler returns at once: no query runs, the
            ' label is left as it was and e.Cancel stays False, so focus is free to leave.
            If txt_Conta_Gerencial_Saida.Text = txt_DescCampo Then Exit Sub
            ' Non-numeric text, such as a blank box, is not treated as an error: the label is
            ' cleared and Provider_Erro gets the same empty-message call the found branch uses,
            ' and focus may still leave.
            If IsNumeric(txt_Conta_Gerencial_Saida.Text) = False Then
                lbl_Conta_Gerencial_Saida.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Saida, "", ErrorIconAlignment.MiddleLeft)
            Else
                ' The status text is set and DoEvents is called so the message can repaint before
                ' the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial Saída."
                Application.DoEvents()
                Dim RsGerencial As New ADODB.Recordset
                Dim sql As String
                With RsGerencial
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount hold the real row count, which the
                    ' zero test below depends on; a server-side forward-only cursor can report -1
                    ' instead.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The typed code is placed into the SQL text as it is. For example, text 105
                    ' with Codigo_Empresa 3 gives "... WHERE CD_CONTA_GERENCIAL = 105 AND
                    ' CD_EMPRESA = 3".
                    sql = "SELECT DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Saida.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    ' The current method's name and the form name are passed along with the
                    ' recordset and SQL, the same identifiers that the error path gives to
                    ' Trata_Erros.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsGerencial, sql)
                    sql = String.Empty
                    Try
                        ' The inner Try/Finally closes the recordset whether the hit or the miss
                        ' branch runs, and also if reading the field throws.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Saida, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                            ' Cancelling the Validating event keeps focus in the text box until an
                            ' existing code is typed or the box is emptied.
                            e.Cancel = True
                        Else
                            lbl_Conta_Gerencial_Saida.Text = .Fields("DS_CONTA_GERENCIAL").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Saida, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Finally
                        ' Close is called only while the recordset is open, so a recordset that
                        ' never opened does not raise a second error here.
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    End Try
                End With
                RsGerencial = Nothing
            End If
        Catch ex As Exception
            ' Any exception ends up here, with the handler name added to the message. e.Cancel is
            ' only set on the miss path, so if an exception is thrown first, focus is allowed to
            ' move on.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the management account search. The "_Saida" suffix on frm_Nome is what identifies this
    ''' field as the caller.
    ''' </summary>
    Private Sub btn_Conta_Gerencial_Saida_Click(sender As Object, e As EventArgs) Handles btn_Conta_Gerencial_Saida.Click
        Try
            frm_Nome = Me.Name + "_Saida"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The last ComFocus argument is 0 here and for most boxes; only txt_Conta_Gerencial_Pis_Retido
    ''' passes 1.
    ''' </summary>
    Private Sub txt_Conta_Ctb_APrazo_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Ctb_APrazo.GotFocus
        Call ComFocus(Me, txt_Conta_Ctb_APrazo, "Código da Conta Contábil de Crédito para Vendas a Prazo.", 0)
    End Sub

    ''' <summary>
    ''' This is the only search button that sets frm_Chamou as well as frm_Nome. Both get the same
    ''' "_APrazo" suffix before the accounting plan search opens.
    ''' </summary>
    Private Sub btn_ContaCtb_APrazo_Click(sender As Object, e As EventArgs) Handles btn_ContaCtb_APrazo.Click
        Try
            frm_Chamou = Me.Name & "_APrazo"
            frm_Nome = Me.Name & "_APrazo"
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Ctb_APrazo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Ctb_APrazo.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq runs the button's handler directly, so the
            ' keyboard and the mouse open the same search.
            If e.KeyCode = Cd_Campo_Pesq Then btn_ContaCtb_APrazo_Click(sender, e)    'CHAMA ROTINA DE PESQUISA
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Ctb_APrazo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Ctb_APrazo.KeyPress
        ' Every typed character is replaced by the value Numeros returns for its code.
        ' Convert.ToChar then turns that Int32 back into the character the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_Ctb_APrazo_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Ctb_APrazo.LostFocus
        SemFocus(Me, txt_Conta_Ctb_APrazo, 1)
    End Sub

    ''' <summary>
    ''' Uses the same lookup shape as the management account handler, but against
    ''' TBL_CONTABIL_PLANO_CONTAS, and only accepts rows with X_TIPO = 0.
    ''' </summary>
    Private Sub txt_Conta_Ctb_APrazo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Ctb_APrazo.Validating
        Try
            If txt_Conta_Ctb_APrazo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Conta_Ctb_APrazo.Text) = False Then
                lbl_Conta_Ctb_APrazo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Ctb_APrazo, "", ErrorIconAlignment.MiddleLeft)
            Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Prazo."
                Application.DoEvents()
                Dim RsContabil As New Recordset
                With RsContabil
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' An interpolated string builds the same kind of query. For example, code 2101
                    ' and company 3 give "WHERE CD_CONTA = 2101 AND CD_EMPRESA = 3 AND X_TIPO =
                    ' 0".
                    Dim sql As String = $"SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = {txt_Conta_Ctb_APrazo.Text} AND CD_EMPRESA = {Codigo_Empresa} AND X_TIPO = 0 "
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsContabil, sql)
                    Try
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Ctb_APrazo, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                            ' A code that exists but has a different X_TIPO counts as not found,
                            ' so focus is held here as well.
                            e.Cancel = True
                        Else
                            lbl_Conta_Ctb_APrazo.Text = .Fields("DS_CONTA").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Ctb_APrazo, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Finally
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    End Try
                End With
                RsContabil = Nothing
            End If
        Catch ex As System.Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change-history search opens only when txt_Codigo holds a number. frm_Nome is the bare
    ''' form name with no suffix, and unlike the other buttons there is no Try around the call.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txt_Codigo.Text) Then
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Lucro_Estimado_GotFocus(sender As Object, e As EventArgs) Handles txt_Lucro_Estimado.GotFocus
        ComFocus(Me, txt_Lucro_Estimado, "Informe o % Lucro Estimado.", 0)
    End Sub

    Private Sub txt_Lucro_Estimado_LostFocus(sender As Object, e As EventArgs) Handles txt_Lucro_Estimado.LostFocus
        SemFocus(Me, txt_Lucro_Estimado, 1)
    End Sub

    Private Sub txt_Lucro_Estimado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Lucro_Estimado.KeyPress
        ' NumerosD receives the text of the form's ActiveControl as well as the key code, so the
        ' filtered result can depend on what has already been typed in the focused control.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_Lucro_Estimado_Validating(sender As Object, e As CancelEventArgs) Handles txt_Lucro_Estimado.Validating
        ' Validation here only calls Formata_Campos and never cancels, so any value the keystroke
        ' filter let through allows focus to leave.
        Formata_Campos()
    End Sub

    Private Sub txt_Lucro_Minimo_Estimado_GotFocus(sender As Object, e As EventArgs) Handles txt_Lucro_Minimo_Estimado.GotFocus
        ComFocus(Me, txt_Lucro_Minimo_Estimado, "Informe o % Lucro Mínimo Estimado.", 0)
    End Sub

    Private Sub txt_Lucro_Minimo_Estimado_LostFocus(sender As Object, e As EventArgs) Handles txt_Lucro_Minimo_Estimado.LostFocus
        SemFocus(Me, txt_Lucro_Minimo_Estimado, 1)
    End Sub

    Private Sub txt_Lucro_Minimo_Estimado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Lucro_Minimo_Estimado.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Same as the estimated profit box: Formata_Campos runs and focus is never held.
    ''' </summary>
    Private Sub txt_Lucro_Minimo_Estimado_Validating(sender As Object, e As CancelEventArgs) Handles txt_Lucro_Minimo_Estimado.Validating
        Formata_Campos()
    End Sub

    Private Sub txt_Centro_Custo_Compra_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Compra.GotFocus
        ComFocus(Me, txt_Centro_Custo_Compra, "Código do Centro de Custos de Compra.", 0)
    End Sub

    Private Sub txt_Centro_Custo_Compra_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Compra.LostFocus
        SemFocus(Me, txt_Centro_Custo_Compra, 1)
    End Sub

    Private Sub txt_Centro_Custo_Compra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo_Compra.KeyPress
        ' Uses the same per-key replacement through Numeros as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Centro_Custo_Compra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo_Compra.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the purchase cost centre search through its button
            ' handler.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Centro_Custo_Compra_Click(sender, e)    'CHAMA ROTINA DE PESQUISA
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Cost centre codes are looked up in SEL_CUSTOS_CENTRO_CUSTOS for the current company, and
    ''' X_ATIVO = 1 means a code for an inactive centre is reported as not found.
    ''' </summary>
    Private Sub txt_Centro_Custo_Compra_Validating(sender As Object, e As CancelEventArgs) Handles txt_Centro_Custo_Compra.Validating
        Try
            If txt_Centro_Custo_Compra.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Centro_Custo_Compra.Text) = False Then
                lbl_Centro_Custo_Compra.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Compra, "", ErrorIconAlignment.MiddleLeft)
            Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()
                Dim rs As New ADODB.Recordset
                Dim sql As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sql = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo_Compra.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sql)
                    sql = String.Empty
                    Try
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Compra, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' The description is copied into lbl_Centro_Custo_Compra only after a
                            ' matching row is confirmed.
                            lbl_Centro_Custo_Compra.Text = .Fields("DS_CENTRO_CUSTO").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Compra, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Finally
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    End Try
                End With
                rs = Nothing
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The "_Compra" suffix is the only thing that tells this call apart from the PIS retention
    ''' cost centre button. Both pass frm_PesqCentro_Custos and "frm_Centro_Custos" with the same
    ''' flags.
    ''' </summary>
    Private Sub btn_Centro_Custo_Compra_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo_Compra.Click
        Try
            frm_Nome = Me.Name + "_Compra"
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grade_Tributaria_GotFocus(sender As Object, e As EventArgs) Handles txt_Grade_Tributaria.GotFocus
        ComFocus(Me, txt_Grade_Tributaria, "Código da Grade Tributária.", 0)
    End Sub

    Private Sub txt_Grade_Tributaria_LostFocus(sender As Object, e As EventArgs) Handles txt_Grade_Tributaria.LostFocus
        SemFocus(Me, txt_Grade_Tributaria, 1)
    End Sub

    Private Sub txt_Grade_Tributaria_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Grade_Tributaria.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Grade_Tributaria_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grade_Tributaria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Grade_Tributaria.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The tax grid lookup follows the same steps as the others.
    ''' </summary>
    Private Sub txt_Grade_Tributaria_Validating(sender As Object, e As CancelEventArgs) Handles txt_Grade_Tributaria.Validating
        Try
            If txt_Grade_Tributaria.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Grade_Tributaria.Text) = False Then
                lbl_Grade_Tributaria.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "", ErrorIconAlignment.MiddleLeft)
            Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grade Tributária."
                Application.DoEvents()
                Dim rs As New ADODB.Recordset
                Dim sql As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' This is the only lookup in this code with no CD_EMPRESA filter, so any row
                    ' in TBL_GRADE_TRIBUTARIA with the typed CD_GRADE counts as a match whatever
                    ' company is active.
                    sql = "SELECT DS_GRADE FROM DBO.TBL_GRADE_TRIBUTARIA WHERE CD_GRADE = " & txt_Grade_Tributaria.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sql)
                    sql = String.Empty
                    Try
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' The DS_GRADE value goes straight into the label. When RecordCount is
                            ' above zero, the recordset is on its first row, so that row's
                            ' description is shown.
                            lbl_Grade_Tributaria.Text = .Fields("DS_GRADE").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Finally
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    End Try
                End With
                rs = Nothing
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grade_Tributaria_Click(sender As Object, e As EventArgs) Handles btn_Grade_Tributaria.Click
        Try
            ' This handler opens the generic frm_PesqPadrao search rather than a dedicated one,
            ' passing "frm_Grade_Tributaria" as the second argument and "_Grade_Tributaria" as the
            ' frm_Nome suffix.
            frm_Nome = Me.Name & "_Grade_Tributaria"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Grade_Tributaria", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_Pis_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Pis_Retido.GotFocus
        ComFocus(Me, txt_Centro_Custo_Pis_Retido, "Código do Centro de Custos de Venda.", 0)
    End Sub

    Private Sub txt_Centro_Custo_Pis_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Pis_Retido.LostFocus
        SemFocus(Me, txt_Centro_Custo_Pis_Retido, 1)
    End Sub

    Private Sub txt_Centro_Custo_Pis_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo_Pis_Retido.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Centro_Custo_Pis_Retido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo_Pis_Retido.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Centro_Custo_Pis_Retido_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same query as the purchase cost centre, with the same active and company filters,
    ''' but writes to lbl_Centro_Custo_Pis_Retido and sets its error on this box.
    ''' </summary>
    Private Sub txt_Centro_Custo_Pis_Retido_Validating(sender As Object, e As CancelEventArgs) Handles txt_Centro_Custo_Pis_Retido.Validating
        Try
            If txt_Centro_Custo_Pis_Retido.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Centro_Custo_Pis_Retido.Text) = False Then
                lbl_Centro_Custo_Pis_Retido.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Pis_Retido, "", ErrorIconAlignment.MiddleLeft)
            Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()
                Dim rs As New ADODB.Recordset
                Dim sql As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' For example, code 7 with company 3 gives "... WHERE CD_CENTRO_CUSTO = 7 AND
                    ' CD_EMPRESA = 3 AND X_ATIVO = 1".
                    sql = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo_Pis_Retido.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sql)
                    sql = String.Empty
                    Try
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Pis_Retido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            ' As with the other lookups, a missing or inactive centre keeps focus
                            ' in this box.
                            e.Cancel = True
                        Else
                            lbl_Centro_Custo_Pis_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Pis_Retido, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Finally
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    End Try
                End With
                rs = Nothing
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Centro_Custo_Pis_Retido_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo_Pis_Retido.Click
        Try
            ' The "_Pis_Retido" suffix on frm_Nome separates this search from the purchase cost
            ' centre one, which opens the same search form.
            frm_Nome = Me.Name & "_Pis_Retido"
            Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_Pis_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial_Pis_Retido.GotFocus
        ' This is the only ComFocus call in this code whose last argument is 1 rather than 0.
        ComFocus(Me, txt_Conta_Gerencial_Pis_Retido, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Conta_Gerencial_Pis_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial_Pis_Retido.LostFocus
        SemFocus(Me, txt_Conta_Gerencial_Pis_Retido, 1)
    End Sub

    Private Sub txt_Conta_Gerencial_Pis_Retido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Gerencial_Pis_Retido.KeyDown
        Try
            ' The Cd_Campo_Pesq key calls btn_Conta_Gerencial_Pis_Retido_Click, so this box uses
            ' the same key-to-button path as the other code fields.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Gerencial_Pis_Retido_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_Pis_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Gerencial_Pis_Retido.KeyPress
        ' Keystrokes go through the same Numeros filter as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
