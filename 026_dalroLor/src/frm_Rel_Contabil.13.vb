' Checks the codes typed into five lookup boxes on a report form (debit account, vehicle, project,
' invoice series and collaborator), and builds a SQL batch that recalculates trial-balance debit
' and credit totals. Each box runs in the same order: KeyPress passes every keystroke through
' Numeros, and the Cd_Campo_Pesq key fires the box's search button. Validating then looks the code
' up over the shared CnBanco connection and either fills the matching label or shows an
' ErrorProvider icon and cancels. While a query runs, the status bar on frm_Principal shows a wait
' message. Each search button sets the global frm_Nome before Centra_Pesquisa opens the search
' form.
Imports ADODB

Partial Public Class frm_Rel_Contabil
    Inherits System.Windows.Forms.Form

#Region "Conta_Debito"

    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq runs the same search as clicking btn_Conta_Debito.
    ''' The KeyEventArgs is passed on as the click's EventArgs, since it derives from that type.
    ''' </summary>
    Private Sub txt_Conta_Debito_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Debito.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Debito_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The typed character's code goes through Numeros, and whatever code comes back replaces the
    ''' keystroke, so Numeros alone decides what reaches the box. Every code box in this form uses
    ''' this same line.
    ''' </summary>
    Private Sub txt_Conta_Debito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Debito.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks the typed code up in the chart of accounts for the current company, limited to X_TIPO
    ''' = 0 rows. A match writes DS_CONTA into lbl_Conta_Debito. A miss shows the error icon and
    ''' sets e.Cancel, which in WinForms keeps focus in the box.
    ''' </summary>
    Private Sub txt_Conta_Debito_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Debito.Validating
        Try
            ' Text equal to txt_DescCampo skips the lookup and leaves the label and error icon as
            ' they were.
            If txt_Conta_Debito.Text = txt_DescCampo Then Exit Sub

            ' IsNumeric decides whether to query. Empty or non-numeric text takes the Else branch,
            ' which blanks the label and clears the icon, so leaving the box empty is accepted.
            If IsNumeric(txt_Conta_Debito.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Débito."
                ' DoEvents lets the status bar repaint with the wait message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real row count, which the
                    ' hit-or-miss test below depends on; a server-side cursor can report -1
                    ' instead.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Example: code 1234 with Codigo_Empresa 5 gives WHERE CD_CONTA = 1234 AND
                ' (CD_EMPRESA = 5) AND X_TIPO = 0.
                Sql = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_Debito.Text & " AND (CD_EMPRESA = " &
                           Codigo_Empresa & ") AND X_TIPO = 0"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                Sql = String.Empty

                With Rst

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' If several rows match, only the first row's description is shown.
                        lbl_Conta_Debito.Text = .Fields("DS_CONTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The field is read before Close because a closed recordset no longer exposes
                    ' its fields.
                    .Close()

                End With

                Rst = Nothing

            Else

                lbl_Conta_Debito.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a form named frm_Rel_Contabil (exactly 16 characters) the tag becomes
    ''' frm_Rel_Contabil_Debito; a longer name is cut to 16 characters before the suffix is added.
    ''' frm_Nome is set before Centra_Pesquisa opens the search form, so the value is already there
    ''' when that form runs.
    ''' </summary>
    Private Sub btn_Conta_Debito_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Debito.Click
        Try
            'Nome do Botão que está chamando a pesquisa
            frm_Nome = Mid(Me.Name, 1, 16) & "_Debito"

            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Código Veículo"

    Private Sub txt_Veiculo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Veiculo.GotFocus
        ' ComFocus gets the form, the box, a hint text and 1; SemFocus on LostFocus gets the same
        ' form, box and 1.
        ComFocus(Me, txt_Veiculo, "Código do Veículo.", 1)
    End Sub

    Private Sub txt_Veiculo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Veiculo.LostFocus
        SemFocus(Me, txt_Veiculo, 1)
    End Sub

    ''' <summary>
    ''' Same Numeros keystroke filter as the debit account box.
    ''' </summary>
    Private Sub txt_Veiculo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Veiculo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Veiculo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Veiculo.KeyDown
        Try
            ' Same search-key shortcut as the debit account box, here opening the vehicle search.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Veiculo_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same validation cycle as the account box, but the vehicle query filters only on CD_VEICULO,
    ''' with no company or branch condition.
    ''' </summary>
    Private Sub txt_Veiculo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Veiculo.Validating
        Try
            If txt_Veiculo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Veiculo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Veículo."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Example: code 77 gives WHERE CD_VEICULO = 77, and DS_VEICULO of the first
                ' matching row fills lbl_Veiculo.
                Sql = "SELECT DS_VEICULO FROM DBO.TBL_ENTIDADES_VEICULOS WHERE CD_VEICULO = " & txt_Veiculo.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                Sql = String.Empty

                With Rst

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Veiculo.Text = .Fields("DS_VEICULO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst = Nothing

            Else

                lbl_Veiculo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This tag has no suffix, so with a 16-character form name frm_Nome is just frm_Rel_Contabil.
    ''' </summary>
    Private Sub btn_Veiculo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Veiculo.Click
        Try
            'Nome do Botão que está chamando a pesquisa
            frm_Nome = Mid(Me.Name, 1, 16)

            Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Código Obra"

    Private Sub txt_Obra_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obra.GotFocus
        ComFocus(Me, txt_Obra, "Código do Obra.", 1)
    End Sub

    Private Sub txt_Obra_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obra.LostFocus
        SemFocus(Me, txt_Obra, 1)
    End Sub

    Private Sub txt_Obra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Obra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Obra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Obra.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Obra_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same validation cycle as the other boxes, except that the recordset is opened directly in a
    ''' retry loop rather than through Abrir_RecordSet.
    ''' </summary>
    Private Sub txt_Obra_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Obra.Validating
        Try
            If txt_Obra.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Obra.Text) Then

                '------------------------------------------------------------------------------
                'Espera por operação pendente
                '------------------------------------------------------------------------------
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                Application.DoEvents()

                Dim Sql As String
                Dim Rst As New ADODB.Recordset

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = " & txt_Obra.Text

                ' Retries the open until it succeeds or Get_DeadLock returns False. Get_DeadLock
                ' receives the error text plus the SQL, and its answer alone decides whether to
                ' try again, so the loop has no retry limit of its own.
                Do While True
                    Try
                        Rst.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                        Exit Do
                    Catch ex As Exception
                        If Not Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex.Message & vbNewLine & "Comando: " & Sql) Then Exit Do
                    End Try
                Loop
                Sql = String.Empty

                With Rst

                    ' If the open never succeeded, Rst is still closed here; reading RecordCount
                    ' then raises an error, which the outer Catch passes to Trata_Erros.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Obra.Text = .Fields("DS_OBRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst = Nothing

            Else

                lbl_Obra.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With a 16-character form name the tag is frm_Rel_Contabil_Obras, and the generic
    ''' frm_PesqPadrao search is opened with "frm_Obras" as its second argument.
    ''' </summary>
    Private Sub btn_Obra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Obra.Click
        Try
            'Nome do Botão que está chamando a pesquisa
            frm_Nome = Mid(Me.Name, 1, 16) & "_Obras"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Código Série NF"

    Private Sub txt_SerieNF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SerieNF.GotFocus
        ComFocus(Me, txt_SerieNF, "Código da Série da NF.", 1)
    End Sub

    Private Sub txt_SerieNF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SerieNF.LostFocus
        SemFocus(Me, txt_SerieNF, 1)
    End Sub

    Private Sub txt_SerieNF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SerieNF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SerieNF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SerieNF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_SerieNF_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The series lookup is limited to both Codigo_Filial and Codigo_Empresa and to active rows
    ''' (X_ATIVO = 1), so an inactive series is rejected just like an unknown one.
    ''' </summary>
    Private Sub txt_SerieNF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SerieNF.Validating
        Try
            If txt_SerieNF.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_SerieNF.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Nota Fiscal."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String = ""

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Example: series 2, branch 3 and company 5 give WHERE CD_SERIE = 2 AND CD_FILIAL
                ' = 3 AND CD_EMPRESA = 5 AND X_ATIVO = 1.
                Sql = "SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = " & txt_SerieNF.Text & " AND CD_FILIAL = " &
                    Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                Sql = String.Empty

                With Rst
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SerieNF.Text = .Fields("DS_SERIE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                Rst = Nothing

            Else
                ' As in the other boxes, the non-numeric branch clears both the label and the
                ' error icon.
                lbl_SerieNF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other buttons, this one uses the full form Name without the 16-character cut,
    ''' giving frm_Rel_Contabil_Serie for that name.
    ''' </summary>
    Private Sub btn_SerieNF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SerieNF.Click
        Try
            'Nome do Botão que está chamando a pesquisa
            frm_Nome = Name & "_Serie"
            Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Código Colaborador"

    Private Sub txt_Colaborador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Colaborador.GotFocus
        ComFocus(Me, txt_Colaborador, "Código do Colaborador.", 1)
    End Sub

    Private Sub txt_Colaborador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Colaborador.LostFocus
        SemFocus(Me, txt_Colaborador, 1)
    End Sub

    Private Sub txt_Colaborador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Colaborador.KeyDown
        Try
            ' Same search-key shortcut, here opening the employee search.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Colaborador_Click(sender, e)
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod().Name}", Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The shared entity search form is retitled before Centra_Pesquisa is called, so it carries
    ''' the employee title when shown.
    ''' </summary>
    Private Sub btn_Colaborador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Colaborador.Click
        Try
            ' Nome do Botão que está chamando a pesquisa
            frm_Nome = $"{Mid(Name, 1, 16)}_Colaborador"

            frm_PesqEntidades.Text = "Pesquisa Funcionários"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Funcionario", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Colaborador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Colaborador.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Returns True when the box may be left and False when the code matched no employee; the
    ''' Validating handler turns False into a cancel. No return type is declared, so the Boolean
    ''' results come back as Object.
    ''' </summary>
    Private Function validarFuncionario()
        Try
            If IsNumeric(txt_Colaborador.Text) Then
                Dim Rst As New ADODB.Recordset
                Dim Sql As New System.Text.StringBuilder

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql.Append($"SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES ")
                ' X_FUNCIONARIO = 1 limits the match to entities flagged as employees. Example: 42
                ' gives WHERE (CD_ENTIDADE = 42) AND (X_FUNCIONARIO = 1).
                Sql.Append($"WHERE (CD_ENTIDADE = {txt_Colaborador.Text}) AND (X_FUNCIONARIO = 1) ")

                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql.ToString)
                Sql.Clear()

                If Rst.RecordCount > 0 Then
                    ' The box is rewritten with the stored CD_ENTIDADE, so the typed text is
                    ' replaced by the code exactly as the table returns it. Both fields are read
                    ' before Close.
                    txt_Colaborador.Text = Rst.Fields("CD_ENTIDADE").Value
                    lbl_Colaborador.Text = Rst.Fields("DS_ENTIDADE").Value
                    Rst.Close()

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Colaborador, "", ErrorIconAlignment.MiddleLeft)
                    Return True
                Else
                    Rst.Close()
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Colaborador, "Nenhum Colaborador Localizado!", ErrorIconAlignment.MiddleLeft)
                    ' The box is cleared only when it is enabled. Once cleared, the next
                    ' validation sees empty text, takes the non-numeric branch and returns True,
                    ' so a second attempt to leave the box succeeds.
                    If txt_Colaborador.Enabled Then
                        txt_Colaborador.Text = String.Empty
                        lbl_Colaborador.Text = String.Empty
                        txt_Colaborador.Focus()
                    End If
                    Return False
                End If

            Else
                ' Empty or non-numeric text is wiped, the error icon is cleared and the box is
                ' accepted.
                txt_Colaborador.Text = String.Empty
                lbl_Colaborador.Text = String.Empty
                Provider_Erro(frm_Principal.ErrorProvider, txt_Colaborador, "", ErrorIconAlignment.MiddleLeft)
                Return True
            End If

        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod().Name}", Name, Nothing)
        End Try
    End Function

    Private Sub txt_Colaborador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Colaborador.Validating
        Try
            ' Text equal to txt_DescCampo bypasses validarFuncionario entirely and leaves e.Cancel
            ' False.
            If Not txt_Colaborador.Text.Equals(txt_DescCampo) Then
                e.Cancel = Not validarFuncionario()
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine}Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod().Name}", Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Declaração de Variaveis"

    ''' <summary>
    ''' Builds, but does not run, a T-SQL batch that recalculates VL_DEBITO and VL_CREDITO for the
    ''' current user's TMP_BALANCETE rows. The ContasUsuario CTE reduces those rows to one entry per
    ''' account, classification (null read as empty), type and user. Each balance row is joined back
    ''' to its entry, and CROSS APPLY works out its two totals. Codigo_Usuario is concatenated into
    ''' the text, so the batch targets whatever user that variable holds at call time.
    ''' </summary>
    Private Function GerarScriptAtualizarValoresCreditoDebitoBalancete()
        ' Analytic rows (X_TIPO = 0) add up rows with the same account, type 0 and a
        ' classification that starts with theirs. Any other type adds up all of the user's
        ' positive-amount rows whose classification starts with its own; an empty classification
        ' matches every row. Example: a synthetic 1.1 at zero over analytic 1.1.01 (debit 100) and
        ' 1.1.02 (debit 50) gets debit 150. Sums over no rows become 0, and only changed rows are
        ' written.
        Return "-- Seleciona as contas do usuário
                ;WITH ContasUsuario AS 
                (
                    SELECT 
                        Balancete.CD_CONTA_CTB,
                        COALESCE(Balancete.DS_CLASSIFICACAO, '') AS DS_CLASSIFICACAO,
                        Balancete.X_TIPO,
                        Balancete.CD_USUARIO
                    FROM TMP_BALANCETE Balancete
                    WHERE Balancete.CD_USUARIO = " & Codigo_Usuario & "
                    GROUP BY CD_CONTA_CTB, COALESCE(DS_CLASSIFICACAO,''), X_TIPO, CD_USUARIO
                )

                -- Atualiza valores das contas analíticas e sintéticas
                UPDATE Balancete
                SET
                    VL_DEBITO  = COALESCE(Totais.SumDebito, 0),
                    VL_CREDITO = COALESCE(Totais.SumCredito, 0)
                FROM TMP_BALANCETE Balancete
                JOIN ContasUsuario 
                    ON ContasUsuario.CD_CONTA_CTB      = Balancete.CD_CONTA_CTB
                    AND ContasUsuario.DS_CLASSIFICACAO = COALESCE(Balancete.DS_CLASSIFICACAO, '')
                    AND ContasUsuario.X_TIPO           = Balancete.X_TIPO
                    AND ContasUsuario.CD_USUARIO       = Balancete.CD_USUARIO
                CROSS APPLY 
                (
                    SELECT 
                        CASE 
                            -- Analíticas
                            WHEN ContasUsuario.X_TIPO = 0 THEN 
                            (
                                SELECT SUM(VL_DEBITO)
                                FROM TMP_BALANCETE
                                WHERE 
                                    CD_USUARIO   = ContasUsuario.CD_USUARIO   AND
                                    X_TIPO       = 0                          AND
                                    CD_CONTA_CTB = ContasUsuario.CD_CONTA_CTB AND
                                    COALESCE(DS_CLASSIFICACAO, '') LIKE ContasUsuario.DS_CLASSIFICACAO + '%'
                            )
                        ELSE  
                            -- Sintéticas
                            (
                                SELECT SUM(VL_DEBITO)
                                FROM TMP_BALANCETE
                                WHERE 
                                    CD_USUARIO = ContasUsuario.CD_USUARIO AND
                                    VL_DEBITO  > 0                        AND
                                    COALESCE(DS_CLASSIFICACAO, '') LIKE ContasUsuario.DS_CLASSIFICACAO + '%'
                            )
                        END AS SumDebito,

                        -- Analíticas
                        CASE 
                            WHEN ContasUsuario.X_TIPO = 0 THEN 
                            (
                                SELECT SUM(VL_CREDITO)
                                FROM TMP_BALANCETE
                                WHERE 
                                    CD_USUARIO   = ContasUsuario.CD_USUARIO   AND
                                    X_TIPO       = 0                          AND
                                    CD_CONTA_CTB = ContasUsuario.CD_CONTA_CTB AND
                                    COALESCE(DS_CLASSIFICACAO, '') LIKE ContasUsuario.DS_CLASSIFICACAO + '%')
                        ELSE     
                            -- Sintéticas
                            (
                                SELECT SUM(VL_CREDITO)
                                FROM TMP_BALANCETE
                                WHERE 
                                    CD_USUARIO = ContasUsuario.CD_USUARIO AND
                                    VL_CREDITO > 0                        AND
                                    COALESCE(DS_CLASSIFICACAO, '') LIKE ContasUsuario.DS_CLASSIFICACAO + '%'
                            )
                        END AS SumCredito

                ) Totais
                
                -- Só atualiza quando os valores realmente mudarem
                WHERE 
                    Balancete.VL_DEBITO  <> COALESCE(Totais.SumDebito, 0) OR
                    Balancete.VL_CREDITO <> COALESCE(Totais.SumCredito, 0);"
    End Function

#End Region

End Class
