' Computes and shows the reconciliation totals for a bank account and a bank statement, formats
' the summary labels, and wires up the load, shortcut-key and company-field events. Calcula_Totais
' reads this user's rows in the temporary reconciliation table and recalculates the account
' balance. It then derives the statement value from three labels before calling Carrega_Grid and
' Formata_Campos. Calcula_Totais_Extrato does the smaller statement-side equivalent. Every query
' filters by Codigo_Usuario, so each user's temporary rows are kept apart. The labels act as
' shared state: values are written raw, read back with CDbl, and only turned into display text by
' Formata_Campos.
Partial Public Class frm_Financeiro_Conciliacao_Extrato_Manual
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the account-side summary labels in a fixed order: temporary-row totals, then the
    ''' recalculated account balance, then the unreconciled debit and credit sums, and last the
    ''' derived statement value. Each stage updates the status bar and calls DoEvents so the main
    ''' window can repaint during the run. An exception at any stage skips the remaining stages and
    ''' goes to Trata_Erros with this method's name.
    ''' </summary>
    Private Sub Calcula_Totais()
        Try
            Dim Rst_Totais As New ADODB.Recordset
            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
            Application.DoEvents()
            Rst_Totais.ActiveConnection = CnBanco
            Rst_Totais.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' One row built from three scalar subqueries. VL_PESQUISADO sums all of this user's
            ' temporary rows. VL_BAIXAR sums only the rows flagged X_CONCILIAR = 1, and
            ' NR_DOCUMENTOS counts those flagged rows. ISNULL turns an empty sum into 0, and COUNT
            ' already yields 0.
            Dim QuerySQL As String = "SELECT (SELECT ISNULL(SUM(VL_LANCAMENTO), 0) " & _
                                     "FROM DBO.TMP_FINANCEIRO_CONCILIACAO  " & _
                                     "WHERE (CD_USUARIO  = " & Codigo_Usuario & ")) AS VL_PESQUISADO, " & _
                                     "(SELECT ISNULL(SUM(VL_LANCAMENTO), 0) " & _
                                     "FROM DBO.TMP_FINANCEIRO_CONCILIACAO  " & _
                                     "WHERE (X_CONCILIAR = 1) AND (CD_USUARIO = " & Codigo_Usuario & ")) AS VL_BAIXAR, " & _
                                     "(SELECT COUNT(CD_LANCAMENTO)          " & _
                                     "FROM DBO.TMP_FINANCEIRO_CONCILIACAO  " & _
                                     "WHERE (X_CONCILIAR = 1) AND (CD_USUARIO = " & Codigo_Usuario & ")) AS NR_DOCUMENTOS"
            ' The client-side cursor set above keeps RecordCount usable; the two numeric arguments
            ' are the ADO cursor type and lock type.
            Rst_Totais.Open(QuerySQL, , 2, 2)
            QuerySQL = String.Empty
            If Rst_Totais.RecordCount = 0 Then
                lbl_VlPesquisado.Text = 0
                lbl_VlConciliar.Text = 0
                lbl_NrDocumentos.Text = 0
            Else
                lbl_VlPesquisado.Text = Rst_Totais.Fields("VL_PESQUISADO").Value
                lbl_VlConciliar.Text = Rst_Totais.Fields("VL_BAIXAR").Value
                lbl_NrDocumentos.Text = Rst_Totais.Fields("NR_DOCUMENTOS").Value
            End If
            Rst_Totais.Close()
            Rst_Totais = Nothing
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' This user's rows in the balance temporary table are cleared before the balance is
            ' recalculated just below.
            CnBanco.Execute("DELETE FROM DBO.TMP_SALDO_CONTA_CORRENTE WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            frm_Principal.st_Status.Text = "Aguarde... Calculando Saldo da Conta."
            Application.DoEvents()
            Dim Data_Saldo As Date
            ' With a valid final date, the balance routine gets the day after it, so a final date
            ' of March 31 passes April 1. Without a valid date, a fixed distant date is passed
            ' instead.
            If IsDate(txt_DtFinal.Text) Then
                Data_Saldo = CDate(txt_DtFinal.Text)
                Calcula_Saldo_Conta_Corrente(Data_Saldo.AddDays(1), Me.Name, txt_Conta_Corrente.Text, 1)
            Else
                Calcula_Saldo_Conta_Corrente("2100-12-31", Me.Name, txt_Conta_Corrente.Text, 1)
            End If
            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais 2."
            Dim Rst_Totais_2 As New ADODB.Recordset
            Rst_Totais_2.ActiveConnection = CnBanco
            Rst_Totais_2.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' The balance is total entries minus total exits for the selected account and this
            ' user. Val followed by CLng turns a blank or non-numeric account field into 0 instead
            ' of raising an error. ISNULL gives 0 when nothing matches.
            QuerySQL = "SELECT ISNULL((SUM(VL_ENTRADA) - SUM(VL_SAIDA)), 0) AS VL_SALDO " & _
                       "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE_SALDOS " & _
                       "WHERE (CD_CONTA_CORRENTE = " & CLng(Val(txt_Conta_Corrente.Text)) & ") AND (CD_USUARIO = " & Codigo_Usuario & ")"
            Rst_Totais_2.Open(QuerySQL, , 2, 2)
            QuerySQL = String.Empty
            If Rst_Totais_2.RecordCount = 0 Then
                lbl_VlSaldo.Text = 0
            Else
                lbl_VlSaldo.Text = Rst_Totais_2.Fields("VL_SALDO").Value
            End If
            Rst_Totais_2.Close()
            Rst_Totais_2 = Nothing
            Dim Rst_Saldos1 As New ADODB.RecordsetClass
            frm_Principal.st_Status.Text = "Aguarde... Calculando Saldos Totais."
            With Rst_Saldos1
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Unreconciled debits are rows with no DT_CONCILIACAO and a negative amount. They
                ' are negated so the label holds a positive figure: rows of -120 and -80 give 200.
                QuerySQL = "SELECT SUM(- VL_LANCAMENTO) AS VL_CONCILIADO " & _
                           "FROM DBO.TMP_FINANCEIRO_CONCILIACAO " & _
                           "WHERE (DT_CONCILIACAO IS NULL) " & _
                           "AND (VL_LANCAMENTO < 0) " & _
                           "AND (CD_USUARIO = " & Codigo_Usuario & ")"
                .Open(QuerySQL, , 2, 2)
                QuerySQL = String.Empty
                If .RecordCount = 0 Then
                    lbl_VlConciliado.Text = 0
                    lbl_VlConciliar_Restante.Text = 0
                    lbl_VlExtrato.Text = 0
                Else
                    ' SUM without ISNULL yields NULL when no row matches; IsNumeric is False for
                    ' that DBNull, so the label falls back to 0.
                    If IsNumeric(.Fields("VL_CONCILIADO").Value) Then
                        lbl_VlConciliado.Text = .Fields("VL_CONCILIADO").Value
                    Else
                        lbl_VlConciliado.Text = 0
                    End If
                End If
                .Close()
            End With
            Dim Rst_Saldos2 As New ADODB.RecordsetClass
            frm_Principal.st_Status.Text = "Aguarde... Calculando Saldos Totais."
            With Rst_Saldos2
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Same filter as above but for positive amounts, summed unchanged; the result goes
                ' to lbl_VlConciliar_Restante rather than lbl_VlConciliado.
                QuerySQL = "SELECT SUM(VL_LANCAMENTO) AS VL_CONCILIADO " & _
                           "FROM DBO.TMP_FINANCEIRO_CONCILIACAO " & _
                           "WHERE (DT_CONCILIACAO IS NULL) " & _
                           "AND (VL_LANCAMENTO > 0) " & _
                           "AND (CD_USUARIO = " & Codigo_Usuario & ")"
                .Open(QuerySQL, , 2, 2)
                QuerySQL = String.Empty
                If .RecordCount = 0 Then
                    lbl_VlConciliado.Text = 0
                    lbl_VlConciliar_Restante.Text = 0
                    lbl_VlExtrato.Text = 0
                Else
                    If IsNumeric(.Fields("VL_CONCILIADO").Value) Then
                        lbl_VlConciliar_Restante.Text = .Fields("VL_CONCILIADO").Value
                    Else
                        lbl_VlConciliar_Restante.Text = 0
                    End If
                End If
                .Close()
            End With
            ' Statement value = account balance + unreconciled debits - unreconciled credits. For
            ' example, a balance of 1,000.00 with debits of 200.00 and credits of 150.00 gives
            ' 1,050.00. CDbl parses the label texts with the current culture, so they must hold
            ' numbers in that format.
            lbl_VlExtrato.Text = CDbl(lbl_VlSaldo.Text) + CDbl(lbl_VlConciliado.Text) - CDbl(lbl_VlConciliar_Restante.Text)
            ' The grid load and label formatting come after every label has been written, so
            ' Formata_Campos sees the final values.
            Carrega_Grid()
            Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Statement-side counterpart of Calcula_Totais. It reads this user's rows in the statement
    ''' temporary table and fills the to-reconcile value and the count of flagged statement lines,
    ''' then formats the labels.
    ''' </summary>
    Private Sub Calcula_Totais_Extrato()
        Try
            Dim Rst_Totais_Extrato As New ADODB.Recordset
            Dim QuerySQL As String = ""
            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
            Application.DoEvents()
            Rst_Totais_Extrato.ActiveConnection = CnBanco
            Rst_Totais_Extrato.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' The same three subqueries as in Calcula_Totais, run over the statement temporary
            ' table and counting CD_EXTRATO_BANCARIO.
            QuerySQL = "SELECT (SELECT ISNULL(SUM(VL_LANCAMENTO), 0) " & _
                       "FROM DBO.TMP_FINANCEIRO_CONCILIACAO_EXTRATO  " & _
                       "WHERE (CD_USUARIO  = " & Codigo_Usuario & ")) AS VL_PESQUISADO, " & _
                       "(SELECT ISNULL(SUM(VL_LANCAMENTO), 0) " & _
                       "FROM DBO.TMP_FINANCEIRO_CONCILIACAO_EXTRATO  " & _
                       "WHERE (X_CONCILIAR = 1) AND (CD_USUARIO = " & Codigo_Usuario & ")) AS VL_BAIXAR, " & _
                       "(SELECT COUNT(CD_EXTRATO_BANCARIO)    " & _
                       "FROM DBO.TMP_FINANCEIRO_CONCILIACAO_EXTRATO  " & _
                       "WHERE (X_CONCILIAR = 1) AND (CD_USUARIO = " & Codigo_Usuario & ")) AS NR_DOCUMENTOS"
            Rst_Totais_Extrato.Open(QuerySQL, , 2, 2)
            QuerySQL = String.Empty
            If Rst_Totais_Extrato.RecordCount = 0 Then
                lbl_VlConciliar_Extrato.Text = 0
                lbl_NrExtratos.Text = 0
            Else
                lbl_VlConciliar_Extrato.Text = Rst_Totais_Extrato.Fields("VL_BAIXAR").Value
                lbl_NrExtratos.Text = Rst_Totais_Extrato.Fields("NR_DOCUMENTOS").Value
            End If
            Rst_Totais_Extrato.Close()
            Rst_Totais_Extrato = Nothing
            Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Columns are looked up by name. Monetary columns are right-aligned and all others are
    ''' centered. A name missing from a grid throws, which skips the remaining lines and goes to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Lancamentos.Columns("DS_ORIGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lancamentos.Columns("CD_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lancamentos.Columns("NR_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lancamentos.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lancamentos.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lancamentos.Columns("DT_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lancamentos.Columns("VL_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lancamentos.Columns("VL_VARIACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lancamentos.Columns("VL_RECIBO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lancamentos.Columns("DT_CONCILIACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lancamentos.Columns("CD_CONTA_CONTABIL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lancamentos.Columns("X_CONCILIAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lancamentos.Columns("DS_CONCILIADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Extrato.Columns("DS_BANCARIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Extrato.Columns("CD_EXTRATO_BANCARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Extrato.Columns("NR_DOCUMENTO_EXTRATO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Extrato.Columns("DT_LANCAMENTO_EXTRATO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Extrato.Columns("VL_LANCAMENTO_EXTRATO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Extrato.Columns("X_CONCILIAR_EXTRATO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Turning off AutoGenerateColumns makes later data binding use only the columns
            ' already defined on the grids.
            dgv_Lancamentos.AutoGenerateColumns = False
            dgv_Extrato.AutoGenerateColumns = False
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces any non-numeric label text with 0, then applies the Standard format to the monetary
    ''' labels. Standard gives thousands separators and two decimals in the current culture. The two
    ''' count labels are only checked, not formatted, so they stay whole numbers.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            If Not IsNumeric(lbl_VlConciliado.Text) Then
                lbl_VlConciliado.Text = 0
            End If
            If Not IsNumeric(lbl_VlConciliar.Text) Then
                lbl_VlConciliar.Text = 0
            End If
            If Not IsNumeric(lbl_VlConciliar_Restante.Text) Then
                lbl_VlConciliar_Restante.Text = 0
            End If
            If Not IsNumeric(lbl_VlExtrato.Text) Then
                lbl_VlExtrato.Text = 0
            End If
            If Not IsNumeric(lbl_VlPesquisado.Text) Then
                lbl_VlPesquisado.Text = 0
            End If
            If Not IsNumeric(lbl_VlSaldo.Text) Then
                lbl_VlSaldo.Text = 0
            End If
            If Not IsNumeric(lbl_VlExtrato_Pesquisado.Text) Then
                lbl_VlExtrato_Pesquisado.Text = 0
            End If
            If Not IsNumeric(lbl_VlConciliar_Extrato.Text) Then
                lbl_VlConciliar_Extrato.Text = 0
            End If
            If Not IsNumeric(lbl_VlDiferenca_VlConciliar_Extrato.Text) Then
                lbl_VlDiferenca_VlConciliar_Extrato.Text = 0
            End If
            If Not IsNumeric(lbl_NrExtratos.Text) Then
                lbl_NrExtratos.Text = 0
            End If
            If Not IsNumeric(lbl_NrDocumentos.Text) Then
                lbl_NrDocumentos.Text = 0
            End If
            ' Under an English culture, a raw 1050 becomes 1,050.00 here.
            lbl_VlExtrato_Pesquisado.Text = Format(lbl_VlExtrato_Pesquisado.Text, "Standard")
            lbl_VlConciliar_Extrato.Text = Format(lbl_VlConciliar_Extrato.Text, "Standard")
            lbl_VlDiferenca_VlConciliar_Extrato.Text = Format(lbl_VlDiferenca_VlConciliar_Extrato.Text, "Standard")
            lbl_VlConciliado.Text = Format(lbl_VlConciliado.Text, "Standard")
            lbl_VlConciliar.Text = Format(lbl_VlConciliar.Text, "Standard")
            lbl_VlConciliar_Restante.Text = Format(lbl_VlConciliar_Restante.Text, "Standard")
            lbl_VlExtrato.Text = Format(lbl_VlExtrato.Text, "Standard")
            lbl_VlPesquisado.Text = Format(lbl_VlPesquisado.Text, "Standard")
            lbl_VlSaldo.Text = Format(lbl_VlSaldo.Text, "Standard")
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#Region "Atalhos"
    ''' <summary>
    ''' Each shortcut acts only when Shift is up. The search key loads entries, the print key runs
    ''' the report, and the exit key closes the form. The table-info key shows details of the
    ''' temporary reconciliation table and returns immediately. Handled stays False in every case,
    ''' so the key is not marked as consumed.
    ''' </summary>
    Private Sub frm_Financeiro_Conciliacao_Extrato_Manual_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Call Get_Lancamentos()
            End If
            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TMP_FINANCEIRO_CONCILIACAO", "")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Financeiro_Conciliacao_Extrato_Manual_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Each key press on the form is passed to Enter_Tab together with the form.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Carga"
    ''' <summary>
    ''' Runs the shared setup helpers in order: permissions, menu tips, header alignment, images and
    ''' saved form settings. It then decides whether account access control applies and whether the
    ''' cheques option is shown.
    ''' </summary>
    Private Sub frm_Financeiro_Conciliacao_Extrato_Manual_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, nav_Bar)
            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            Application.DoEvents()
            ' When a numeric group code is present, access rows for that group decide; otherwise
            ' rows for the individual user decide. Any matching row sets
            ' Usa_Controle_Conta_Corrente to 1, and no match sets it to 0.
            If IsNumeric(Cod_Grupo_Usuario) Then
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & Cod_Grupo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            Else
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            End If

            Dim ds As New DataSet
            ds = Funcoes.Get_Configuracoes_Financeiras

            ' Checks for at least one table with a row before reading the flag; X_Cheques is only
            ' ever made visible here, never hidden.
            If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                If CBool(ds.Tables(0).Rows(0).Item("X_EXIBIR_CHEQUES_RECEBIDOS_CONCILIACAO").ToString) Then
                    X_Cheques.Visible = True
                End If
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Controles"
#Region "txt_Empresa"
    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        ' Focus handlers give the field to ComFocus with its hint text on entry and to SemFocus on
        ' leaving.
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub
    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, txt_Empresa, 1)
    End Sub
    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' The typed character code is passed through NumerosP, and the key is replaced with the
        ' character it returns.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' The lookup key opens the same search as clicking the company button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Empresa_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#End Region
End Class
