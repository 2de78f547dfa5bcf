' Filters unsettled received cheques into a per-user temporary table, shows them in a grid, and
' turns settled ones into account transfers. Carrega_Cheques builds a WHERE clause from the form's
' date, value, document, branch, client and account fields. It deletes the user's previous rows in
' TMP_FINANCEIRO_CHEQUES_RECEBIDOS_BAIXAR, inserts the matching cheques tagged with
' Codigo_Usuario, then calls Carrega_Grid to bind them through Ds_Cheques and Bs_Cheques.
' Gera_Transferencia reads the same temporary rows back by user and writes one transfer per cheque
' that has a settlement date. The shared TbPermissoes recordset stays open until the form closes.
Imports ADODB
Imports System.Data.SqlTypes
Imports System.Data.OleDb

Partial Public Class frm_Financeiro_Cheques_Recebidos_Baixas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Loads this form's permission row for the current user into the shared TbPermissoes recordset
    ''' and adds a read-only suffix to the title. No value is ever assigned, so callers always get
    ''' the Byte default of 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            Dim SQL_WHERE As String = "" 'Variável para Montagem do Conteúdo do WHERE do SELECT

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                SQL_WHERE = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "')" & _
                            " AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, 0, TbPermissoes, SQL_WHERE)
            End With

            SQL_WHERE = String.Empty

            ' The suffix is added only when include, delete and alter are all False. If the query
            ' returned no row, reading Fields fails on EOF, the catch reports it, and the title is
            ' left unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Keeps only the digits and, when Permite_Lista is True, the ';' separators. For example,
    ''' "12-a;34" gives "12;34" with True and "1234" with False. Input with no digits gives an empty
    ''' string, which callers test before using the result.
    ''' </summary>
    Private Function Filtra_Numeros(ByVal Valor As String, ByVal Permite_Lista As Boolean) As String
        Dim Resultado As String = ""
        For Each Caractere As Char In Valor
            If (Caractere >= "0"c And Caractere <= "9"c) Or (Permite_Lista And Caractere = ";"c) Then Resultado = Resultado & Caractere
        Next
        Return Resultado
    End Function

    Public Sub Carrega_Cheques()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
            Application.DoEvents()

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Base filter that every search keeps: a positive launch code, a positive value and
            ' not yet settled. Each optional clause below is appended with AND, so a blank field
            ' simply adds nothing.
            Dim SQL_WHERE As String = "(CD_LANCAMENTO > 0)" & _
                                      " AND (VL_CHEQUE > 0)" & _
                                      " AND (X_BAIXADO = 0)"

            ' Only the end date is tested. Without a start date the end date alone bounds the
            ' range. The fixed yyyy-MM-dd text keeps the comparison independent of the client's
            ' date format.
            If IsDate(txt_DtFinal.Text) Then SQL_WHERE = SQL_WHERE & " AND (DT_EMISSAO " & If(IsDate(txt_DtInicial.Text), "BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND ", "<= ") & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            ' Applies the emission-date rule to the good-for date instead: the range needs a final
            ' date, and a final date without an initial one becomes "<=".
            If IsDate(txt_DtFinal_BomPara.Text) Then SQL_WHERE = SQL_WHERE & " AND (DT_BOMPARA " & If(IsDate(txt_DtInicial_BomPara.Text), "BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial_BomPara.Text), "yyyy-MM-dd") & "', 102) AND ", "<= ") & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal_BomPara.Text), "yyyy-MM-dd") & "', 102))"

            ' The value range applies only when the final value is above zero. CDbl reads the
            ' culture-formatted text and Replace turns the decimal comma into a dot for SQL, so
            ' "10,50" becomes 10.5. A blank or non-numeric final value makes CDbl throw, which the
            ' catch reports. Formata_Campos resets these fields to 0 to avoid that.
            If CDbl(txt_VlFinal.Text) > 0 Then SQL_WHERE = SQL_WHERE & " AND (VL_CHEQUE BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"

            ' The document range is considered only when the final field has text. With only the
            ' final number the clause is "<= final", and with both it is BETWEEN. If the final
            ' field has no digits after filtering, no clause is added.
            If Not Trim(txt_NrDocumento_Final.Text) = "" Then
                Dim Nr_Inicial As String = Filtra_Numeros(txt_NrDocumento_Inicial.Text, False)
                Dim Nr_Final As String = Filtra_Numeros(txt_NrDocumento_Final.Text, False)
                If Nr_Inicial = "" Then
                    If Nr_Final <> "" Then SQL_WHERE = SQL_WHERE & " AND (NR_DOCUMENTO <= " & Nr_Final & ")"
                ElseIf Nr_Final <> "" Then
                    SQL_WHERE = SQL_WHERE & " AND (NR_DOCUMENTO BETWEEN " & Nr_Inicial & " AND " & Nr_Final & ")"
                End If
            End If

            If Not Trim(txt_Filial.Text) = "" Then
                ' Turns a branch list into an OR chain. For example, "1; 3;;x" is filtered to
                ' "1;3;;", and RemoveEmptyEntries leaves {"1","3"}, giving (CD_FILIAL = 1 OR
                ' CD_FILIAL = 3). The outer parentheses keep the ORs inside the AND chain.
                Dim Filiais() As String = Filtra_Numeros(txt_Filial.Text, True).Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
                If Filiais.Length > 0 Then SQL_WHERE = SQL_WHERE & " AND (CD_FILIAL = " & String.Join(" OR CD_FILIAL = ", Filiais) & ")"
            End If

            If Not Trim(txt_Entidade.Text) = "" Then
                ' Same list handling for clients. The view's CD_CLIENTE column is later copied
                ' into CD_ENTIDADE of the temporary table.
                Dim Clientes() As String = Filtra_Numeros(txt_Entidade.Text, True).Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
                If Clientes.Length > 0 Then SQL_WHERE = SQL_WHERE & " AND (CD_CLIENTE = " & String.Join(" OR CD_CLIENTE = ", Clientes) & ")"
            End If

            ' A numeric account adds this clause and also selects the movement view in the insert
            ' below.
            If IsNumeric(txt_Conta_Corrente_Entrada.Text) Then SQL_WHERE = SQL_WHERE & " AND (CD_CONTA_CORRENTE_ENTRADA = " & txt_Conta_Corrente_Entrada.Text & ")"

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Clears only this user's rows, so other users' pending lists are untouched. This must
            ' run before the insert, or repeated searches would add the same cheques again.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CHEQUES_RECEBIDOS_BAIXAR WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Títulos."
            Application.DoEvents()

            ' Without an account filter, rows come from SEL_FINANCEIRO_CHEQUES_RECEBIDOS and
            ' DS_OBS is copied. With one, they come from the movement view, which offers
            ' CD_CONTA_CORRENTE_ENTRADA, and DS_OBS is not filled. In both cases the user code is
            ' written as a literal into CD_USUARIO.
            If Not IsNumeric(txt_Conta_Corrente_Entrada.Text) Then
                CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CHEQUES_RECEBIDOS_BAIXAR " & _
                                "(CD_LANCAMENTO, CD_ENTIDADE,    CD_USUARIO,         CD_EMPRESA, CD_FILIAL, DS_ENTIDADE, DT_EMISSAO, DT_BOMPARA, NR_DOCUMENTO, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, VL_CHEQUE, DS_OBS)" & _
                                "SELECT                                                   CD_LANCAMENTO, CD_CLIENTE, " & Codigo_Usuario & ", CD_EMPRESA, CD_FILIAL, DS_CLIENTE,  DT_EMISSAO, DT_BOMPARA, NR_DOCUMENTO, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, VL_CHEQUE, DS_OBS FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS WHERE " & SQL_WHERE)
            Else
                CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CHEQUES_RECEBIDOS_BAIXAR " & _
                                "(CD_LANCAMENTO, CD_ENTIDADE,    CD_USUARIO,         CD_EMPRESA, CD_FILIAL, DS_ENTIDADE, DT_EMISSAO, DT_BOMPARA, NR_DOCUMENTO, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, VL_CHEQUE)" & _
                                "SELECT                                                   CD_LANCAMENTO, CD_CLIENTE, " & Codigo_Usuario & ", CD_EMPRESA, CD_FILIAL, DS_CLIENTE,  DT_EMISSAO, DT_BOMPARA, NR_DOCUMENTO, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, VL_CHEQUE FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO_PESQUISA WHERE " & SQL_WHERE)
            End If

            ' Reloads the grid from the rows just inserted, so the screen matches the temporary
            ' table.
            Call Carrega_Grid()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the temporary table, limited to the current user and company.
    ''' Ds_Cheques is cleared first so repeated searches do not pile rows into the dataset. The
    ''' selection array and the selected total are then reset.
    ''' </summary>
    Public Sub Carrega_Grid()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Receber."
            Application.DoEvents()

            Dim TbCheques As New ADODB.Recordset
            Dim SQL_WHERE As String = ""

            Loading_Inicia(False)

            Ds_Cheques.Clear()

            SQL_WHERE = "SELECT * FROM DBO.TMP_FINANCEIRO_CHEQUES_RECEBIDOS_BAIXAR WHERE (CD_USUARIO = " & Codigo_Usuario & ") AND CD_EMPRESA = " & Codigo_Empresa & ""

            ' The adapter opens its own OleDb connection built from CnBanco's connection string
            ' instead of using the ADO connection itself.
            Dt_Adapter = New OleDbDataAdapter(SQL_WHERE, CnBanco.ConnectionString)
            Dt_Adapter.Fill(Ds_Cheques, "TMP_FINANCEIRO_CHEQUES_RECEBIDOS_BAIXAR")

            ' The navigator and the grid share one BindingSource, so moving in either keeps both
            ' on the same row.
            Bs_Cheques.DataSource = Ds_Cheques
            Bs_Cheques.DataMember = Ds_Cheques.Tables("TMP_FINANCEIRO_CHEQUES_RECEBIDOS_BAIXAR").TableName

            nav_Bar.BindingSource = Bs_Cheques
            dgv_Cheques.DataSource = Bs_Cheques

            ' One slot per grid row. With zero rows, ReDim to -1 gives an empty array rather than
            ' an error.
            ReDim Vetor_Dados(dgv_Cheques.RowCount - 1)

            ' The selected total restarts at zero for the new list. Formata_Campos then rewrites
            ' it in Standard format.
            lbl_VlSaldo_Total_Selecionado.Text = 0

            Call Formata_Campos()

            Loading_Fim(False)

            SQL_WHERE = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Centres the headers of code, date and flag columns and left-aligns the document and name
    ''' headers.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Cheques.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cheques.Columns("CD_EMPRESA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Cheques.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cheques.Columns("DT_BOMPARA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Cheques.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            dgv_Cheques.Columns("CD_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cheques.Columns("DS_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            dgv_Cheques.Columns("X_BAIXAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Set after the columns exist, so the current columns stay and later DataSource
            ' assignments do not generate extra ones.
            dgv_Cheques.AutoGenerateColumns = False

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Any non-numeric value field is replaced by 0 before formatting. This keeps Format and the
    ''' CDbl calls in Carrega_Cheques working on numbers. Standard format adds digit grouping and
    ''' two decimals in the current culture.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_VlInicial.Text) Then txt_VlInicial.Text = 0
            If Not IsNumeric(txt_VlFinal.Text) Then txt_VlFinal.Text = 0

            If Not IsNumeric(lbl_VlSaldo_Total_Selecionado.Text) Then lbl_VlSaldo_Total_Selecionado.Text = 0

            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")

            lbl_VlSaldo_Total_Selecionado.Text = Format(lbl_VlSaldo_Total_Selecionado.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Creates one current-account transfer, and optionally an accounting entry, for each cheque in
    ''' this user's temporary list that now has an account and a settlement date.
    ''' </summary>
    Private Sub Gera_Transferencia()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados dos Cheque."
            Application.DoEvents()

            Dim TbCheques As New ADODB.Recordset
            Dim SQL_WHERE As String = ""

            With TbCheques
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()

                ' Reads the real cheque table, not the temporary one, because only it holds the
                ' settlement fields (DT_BAIXA, CD_CONTA_CORRENTE_BAIXA, CD_HISTORICO_BAIXA).
                ' Cheques without DT_BAIXA are skipped.
                SQL_WHERE = "SELECT * FROM DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS WHERE (CD_CONTA_CORRENTE > 0) AND (DT_BAIXA IS NOT NULL) AND (CD_LANCAMENTO IN (SELECT CD_LANCAMENTO FROM DBO.TMP_FINANCEIRO_CHEQUES_RECEBIDOS_BAIXAR WHERE CD_USUARIO = " & Codigo_Usuario & "))"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, 0, TbCheques, SQL_WHERE)
            End With

            SQL_WHERE = String.Empty

            ' The client-side cursor gives a usable RecordCount. When it is zero, nothing is asked
            ' and no transfer is made.
            If TbCheques.RecordCount > 0 Then
                Dim TbTransferencias As New ADODB.Recordset
                Dim x_Gera_Transferencia As Boolean = False

                With TbTransferencias
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' 0 asks the user, with No as the default button; 1 never generates; 2 always
                ' generates. Any other value leaves the flag False.
                Select Case Nr_Metodo_Gerar_Transferencia
                    Case 0
                        If MsgBox("Gerar Transferência Automática entre Conta Corrente?" & vbNewLine & vbNewLine & _
                                  "Números de Cheques a Gerar Transferências: " & TbCheques.RecordCount & vbNewLine & vbNewLine & _
                                  "Confirma?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then x_Gera_Transferencia = True
                    Case 1
                        x_Gera_Transferencia = False
                    Case 2
                        x_Gera_Transferencia = True
                End Select

                If x_Gera_Transferencia = True Then
                    With TbCheques
                        While Not .EOF
                            frm_Principal.st_Status.Text = "Aguarde... Gerando Nova Transferência Cheque - [" & .Fields("NR_DOCUMENTO").Value & "]."
                            Application.DoEvents()

                            With TbTransferencias
                                ' The recordset is reopened for each cheque with a dynamic,
                                ' pessimistically locked cursor, so every AddNew starts on a
                                ' freshly opened set.
                                If .State = 1 Then .Close()

                                SQL_WHERE = "SELECT * FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS WHERE (CD_TRANSFERENCIA = 0)"

                                .Open(SQL_WHERE, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                SQL_WHERE = String.Empty

                                .AddNew()

                                .Fields("CD_USUARIO").Value = Codigo_Usuario
                                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                                .Fields("CD_EMPRESA").Value = TbCheques.Fields("CD_EMPRESA").Value

                                .Fields("CD_ENTIDADE").Value = TbCheques.Fields("CD_CLIENTE").Value

                                .Fields("CD_FILIAL").Value = TbCheques.Fields("CD_FILIAL").Value

                                ' The money leaves the cheque's own account (SAIDA) and enters the
                                ' account chosen at settlement (ENTRADA).
                                .Fields("CD_CONTA_CORRENTE_SAIDA").Value = TbCheques.Fields("CD_CONTA_CORRENTE").Value
                                .Fields("CD_CONTA_CORRENTE_ENTRADA").Value = TbCheques.Fields("CD_CONTA_CORRENTE_BAIXA").Value

                                ' The history code is copied only when it is numeric; otherwise
                                ' CD_HISTORICO is left at its default.
                                If IsNumeric(TbCheques.Fields("CD_HISTORICO_BAIXA").Value) Then .Fields("CD_HISTORICO").Value = TbCheques.Fields("CD_HISTORICO_BAIXA").Value

                                .Fields("CD_OPERACAO").Value = 1

                                .Fields("DT_TRANSFERENCIA").Value = TbCheques.Fields("DT_BAIXA").Value
                                .Fields("NR_DOCUMENTO").Value = TbCheques.Fields("NR_DOCUMENTO").Value
                                .Fields("NR_CHEQUE").Value = TbCheques.Fields("NR_DOCUMENTO").Value

                                ' Mid from position 1 for 200 characters keeps at most the first
                                ' 200. Shorter notes pass through whole, and Null notes are not
                                ' written.
                                If Not IsDBNull(TbCheques.Fields("DS_OBS").Value) Then .Fields("DS_OBS").Value = Mid(TbCheques.Fields("DS_OBS").Value, 1, 200)
                                If Not IsDBNull(TbCheques.Fields("DS_REFERENTE_BAIXA").Value) Then .Fields("DS_REFERENTE").Value = TbCheques.Fields("DS_REFERENTE_BAIXA").Value

                                .Fields("VL_TRANSFERENCIA").Value = CDbl(TbCheques.Fields("VL_CHEQUE").Value)

                                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                                ' Update saves the row before the accounting call, because that
                                ' call reads CD_TRANSFERENCIA from the saved record.
                                .Update()

                                ' Runs only when X_Contabilizar is set, passing the new transfer
                                ' code and the cheque's branch.
                                If X_Contabilizar = True Then CnBanco.Execute(String.Format("SP_CONTABIL_CONTABILIZAR {0}, 4, {1}, 1, 1", .Fields("CD_TRANSFERENCIA").Value, TbCheques.Fields("CD_FILIAL").Value))
                            End With

                            .MoveNext()
                        End While

                        ' Shown once after the whole loop. An error partway through goes to the
                        ' catch instead, and this message does not appear.
                        MsgBox("TRANSFERÊNCIAS GERADAS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
                    End With
                End If

                ' Runs whether or not transfers were generated, so the transfers recordset is
                ' always closed once the cheques were found.
                With TbTransferencias
                    If .State = 1 Then .Close()
                End With

                TbTransferencias = Nothing
            End If

            With TbCheques
                If .State = 1 Then .Close()
            End With

            TbCheques = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the shared permissions recordset if it is open (State 1) before handing the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Recebidos_Baixas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each shortcut fires only without Shift. Setting Handled to False leaves the key available to
    ''' other handlers. The search key does not exit, so the later tests still run for the same key.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Recebidos_Baixas_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Call Carrega_Cheques()
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Exits right after showing the table information, so the close test below is
                ' skipped for this key.
                Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_CHEQUES_RECEBIDOS", "SEL_FINANCEIRO_CHEQUES_RECEBIDOS")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Cheques_Recebidos_Baixas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press goes to Enter_Tab, which receives the form and the event arguments.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

End Class
