' Lists the current user's unsettled issued cheques, lets the user tick them, marks the ticked
' ones as settled on a chosen date and can then create account-to-account transfers for them.
' Carrega_Cheques builds a WHERE clause from the filter boxes, replaces this user's rows in the
' temporary table with matching rows from the cheque view, and Carrega_Grid reads them back into
' Ds_Cheques, which one BindingSource shares between the grid and the navigation bar.
' btn_Baixar_Click writes each grid tick back to the temporary table, updates the ticked cheques,
' calls Gera_Transferencia and reruns the search. The temporary table, keyed by CD_USUARIO, is the
' state these steps share: ticks that never reach it are not seen by the settlement or the
' transfers. The Validating handlers set or clear error-provider messages, and both the search and
' the settlement refuse to run while any message remains.
Imports System.Windows.Forms
Imports System.ComponentModel

Imports ADODB
Imports System.Data.Linq
Imports System.Data.Linq.SqlClient
Imports System.Data.OleDb

Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.CompilerServices

''' <summary>
''' Nearly every handler wraps its body in Try and sends the exception message, plus the running
''' method's name from reflection, to Trata_Erros. Errors are therefore reported and the handler
''' stops at the failing step, but nothing is rethrown to the caller.
''' </summary>
Public Class frm_Financeiro_Cheques_Emitidos_Baixas
    ''' <summary>
    ''' Filled on Load by Get_Permissao_Usuario, and also opened by Get_Permissao_User_OLD with a
    ''' client-side cursor so its fields can be read after opening.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Holds a single table named TMP_FINANCEIRO_CHEQUES_EMITIDOS_BAIXAR. Carrega_Grid clears and
    ''' refills it, and the grid's checkbox edits land in its rows.
    ''' </summary>
    Private Ds_Cheques As New DataSet
    ''' <summary>
    ''' Bound to both dgv_Cheques and nav_Bar, so moving in one moves the other over the same rows.
    ''' </summary>
    Private Bs_Cheques As New BindingSource
    ''' <summary>
    ''' Recreated by every Carrega_Grid call from the query it filled with. btn_Baixar_Click builds
    ''' a command builder from whichever adapter the last reload left here.
    ''' </summary>
    Private Dt_Adapter As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Starts as True, so settling stays allowed when the user configuration returns no table or no
    ''' rows. Load overwrites it from the X_BAIXA_CHEQUE column when a row exists.
    ''' </summary>
    Private X_Baixa_Cheque As Boolean = True
    ''' <summary>
    ''' Set on Load to 1 when the user's group, or the user when the group code is not numeric, has
    ''' at least one row in the account-access tables, otherwise 0. txt_Conta_Corrente_Validating
    ''' uses it to pick the account lookup query.
    ''' </summary>
    Private Usa_Controle_Conta_Corrente As Byte
    ''' <summary>
    ''' Resized by Carrega_Grid to one slot per grid row. For example, 5 rows give indices 0 to 4,
    ''' and an empty grid gives an empty array.
    ''' </summary>
    Private Vetor_Dados(0) As String

    'FUNÇÃO QUE COLOCA AS IMAGENS NA BARRA DE NAVEGAÇÃO
    Private Sub Carrega_Imagens()
        Try
            ' Images come from the main form's shared list by fixed index, so a change to that
            ' list's order changes which icon each button shows here.
            nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Baixar.Image = frm_Principal.img_Menus.Images(11)
            btn_Abrir.Image = frm_Principal.img_Menus.Images(78)
        Catch Ex As Exception
            ' The method name is added so the error report shows which routine failed.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'FUNÇÃO QUE RETORNA AS PERMISSÕES DO USUÁRIO PARA ESSE FORMULÁRIO
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()
            Dim Query As String = ""
            ' A client-side cursor lets the fields and record count be read after the helper opens
            ' the recordset.
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' Matches permissions by this form's Name and the logged-in user's code.
            Query = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Query)
            Query = String.Empty
            ' When none of the include, delete or change flags is set, the title gets a read-only
            ' suffix. If no permission row matches, reading these fields raises an error, and the
            ' catch below reports it.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    'MANTÉM SOMENTE DÍGITOS E SEPARADORES NOS CÓDIGOS DOS FILTROS
    Private Function Filtra_Codigos(ByVal Texto As String) As String
        ' Builds a new string rather than editing the input. An empty input returns an empty
        ' string.
        Dim Resultado As New System.Text.StringBuilder
        For Each Caractere As Char In Texto
            ' Keeps only the ASCII digits 0 to 9 and the semicolon separator. For example, "12;
            ' 3a4" becomes "12;34", because the space and the letter are dropped. Minus signs,
            ' commas and points are dropped too.
            If (Caractere >= "0"c And Caractere <= "9"c) Or Caractere = ";"c Then Resultado.Append(Caractere)
        Next
        ' Callers put this text straight into the SQL filter and turn each semicolon into an OR of
        ' the same column.
        Return Resultado.ToString
    End Function

    'FUNÇÃO QUE GERA A RELAÇÃO DE CHEQUES A BAIXAR CONFORME OS FILTROS
    Public Sub Carrega_Cheques()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
            System.Windows.Forms.Application.DoEvents()
            ' Stops before touching the temporary table when any control still carries an
            ' error-provider message, then focuses the control that has the error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            Dim Query As String = ""
            ' Base filter: only cheques with a positive launch code and value that are not yet
            ' settled. Every optional filter below is ANDed onto it.
            Query = "(CD_LANCAMENTO > 0) AND (VL_CHEQUE > 0) AND (X_BAIXADO = 0)"
            'DATA DO LANÇAMENTO
            If IsDate(txt_DtFinal.Text) = True Then
                ' Applied only when the final date is a valid date. A valid initial date gives
                ' BETWEEN initial AND final. Otherwise it becomes DT_EMISSAO <= final. Both dates
                ' go through yyyy-MM-dd with CONVERT style 102, so the text sent does not depend
                ' on the user's date format. An empty final date skips the date filter entirely.
                Query = Query & " AND (DT_EMISSAO " & If(IsDate(txt_DtInicial.Text), "BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND ", "<= ") & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If
            'VALOR DO LANÇAMENTO
            If CDbl(txt_VlFinal.Text) > 0 Then
                ' Skipped when the final value is zero. CStr of a Double uses the current culture
                ' and may write a comma as the decimal mark, so commas become points for SQL. For
                ' example, "1.234,50" under a Portuguese culture gives CDbl 1234.5, then CStr
                ' "1234,5", then "1234.5". Both boxes must hold numbers here, which Formata_Campos
                ' ensures on Shown and on validation.
                Query = Query & " AND (VL_CHEQUE BETWEEN " & Replace(CStr(CDbl(txt_VlInicial.Text)), ",", ".") & " AND " & Replace(CStr(CDbl(txt_VlFinal.Text)), ",", ".") & ")"
            End If
            'NR DOCUMENTO
            If Trim(txt_NrDocumento_Final.Text) <> "" Then
                ' Both bounds pass through Filtra_Codigos. Validating the initial box copies it
                ' into the final one, so a single number searches a one-document range unless the
                ' final box is changed.
                Query = Query & " AND (NR_DOCUMENTO BETWEEN " & Filtra_Codigos(txt_NrDocumento_Inicial.Text) & " AND " & Filtra_Codigos(txt_NrDocumento_Final.Text) & ")"
            End If
            'FILIAL
            If Trim(txt_Filial.Text) <> "" Then
                ' Each semicolon becomes an OR on the same column. For example, "1;3" yields AND
                ' (CD_FILIAL = 1 OR CD_FILIAL = 3). Lists like this pass validation because
                ' IsNumeric rejects them, so the lookup is skipped.
                Query = Query & " AND (CD_FILIAL = " & Replace(Filtra_Codigos(txt_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
            End If
            'ENTIDADE
            If Trim(txt_Entidade.Text) <> "" Then
                ' Same OR expansion as the branch filter, applied to the entity code.
                Query = Query & " AND (CD_ENTIDADE = " & Replace(Filtra_Codigos(txt_Entidade.Text), ";", " OR CD_ENTIDADE = ") & ")"
            End If
            'CONTA CORRENTE
            If Trim(txt_Conta_Corrente.Text) <> "" Then
                ' Same OR expansion, applied to the account code.
                Query = Query & " AND (CD_CONTA_CORRENTE = " & Replace(Filtra_Codigos(txt_Conta_Corrente.Text), ";", " OR CD_CONTA_CORRENTE = ") & ")"
            End If
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            System.Windows.Forms.Application.DoEvents()
            ' Removes only this user's previous rows, so repeated searches do not pile up
            ' duplicates and other users' lists are left alone.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CHEQUES_EMITIDOS_BAIXAR WHERE CD_USUARIO = " & Codigo_Usuario)
            frm_Principal.st_Status.Text = "Aguarde... Gerando Títulos."
            System.Windows.Forms.Application.DoEvents()
            ' Copies matching view rows into the temporary table and stamps each one with the
            ' current user's code as CD_USUARIO. X_BAIXAR is not in the column list, so its value
            ' on insert comes from the table definition.
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CHEQUES_EMITIDOS_BAIXAR (CD_LANCAMENTO, CD_ENTIDADE, " & _
                                                                                    "    CD_USUARIO, " & _
                                                                                    "        CD_EMPRESA, CD_FILIAL, DS_ENTIDADE, DT_EMISSAO, DT_BOMPARA, NR_DOCUMENTO, VL_CHEQUE)" & _
                            "SELECT                                                  CD_LANCAMENTO, CD_ENTIDADE, " & Codigo_Usuario & ", " & _
                                   "CD_EMPRESA, CD_FILIAL, DS_ENTIDADE, DT_EMISSAO, DT_BOMPARA, NR_DOCUMENTO, VL_CHEQUE " & _
                            "FROM DBO.SEL_FINANCEIRO_CHEQUES_EMITIDOS WHERE " & Query)
            ' The grid is read back from the temporary table, not from the view, so the ticks
            ' saved there and the rows shown come from the same source.
            Call Carrega_Grid()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'FUNÇÃO QUE CARREGA O GRID COM OS CHEQUES DA TABELA TEMPORÁRIA
    Public Sub Carrega_Grid()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Receber."
            System.Windows.Forms.Application.DoEvents()
            Dim Rst_Pesquisa As New ADODB.RecordsetClass
            Dim Query As String = ""
            ' Loading_Inicia here and Loading_Fim below bracket the reload. An exception in
            ' between jumps to the catch without reaching Loading_Fim.
            Call Loading_Inicia(False)
            ' Clear empties the rows but keeps the table and its schema, so the Fill below refills
            ' the same table that the grid columns are bound to.
            Ds_Cheques.Clear()
            ' The company filter is applied only here. Carrega_Cheques inserts rows of any
            ' company, and this query shows only those of Codigo_Empresa.
            Query = "SELECT * FROM DBO.TMP_FINANCEIRO_CHEQUES_EMITIDOS_BAIXAR WHERE (CD_USUARIO = " & Codigo_Usuario & ") AND CD_EMPRESA = " & Codigo_Empresa & ""
            ' The adapter gets the connection string, not the open ADODB connection. Fill opens
            ' and closes its own OLE DB connection.
            Dt_Adapter = New OleDb.OleDbDataAdapter(Query, CnBanco.ConnectionString)
            ' Fills the table by name, so the DataMember lookup below finds it.
            Dt_Adapter.Fill(Ds_Cheques, "TMP_FINANCEIRO_CHEQUES_EMITIDOS_BAIXAR")
            Bs_Cheques.DataSource = Ds_Cheques
            Bs_Cheques.DataMember = Ds_Cheques.Tables("TMP_FINANCEIRO_CHEQUES_EMITIDOS_BAIXAR").TableName
            nav_Bar.BindingSource = Bs_Cheques
            dgv_Cheques.DataSource = Bs_Cheques
            ' Sized from RowCount, so it matches the number of rows just bound.
            ReDim Vetor_Dados(dgv_Cheques.RowCount - 1)
            ' The selected total restarts at zero on each reload. dgv_Cheques_CellContentClick
            ' then adds or subtracts values as boxes are ticked and unticked.
            lbl_VlSaldo_Total_Selecionado.Text = CStr(0)
            Call Formata_Campos()
            Call Loading_Fim(False)
            Query = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'FUNÇÃO QUE ALINHA O CABEÇALHO DA DATAGRID
    Private Sub Alinha_Header()
        Try
            ' Columns are looked up by name. If one is missing, Item raises an error, the
            ' remaining alignments are skipped, and the catch reports it.
            dgv_Cheques.Columns.Item("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cheques.Columns.Item("CD_EMPRESA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cheques.Columns.Item("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cheques.Columns.Item("DT_BOMPARA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cheques.Columns.Item("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Cheques.Columns.Item("CD_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cheques.Columns.Item("DS_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Cheques.Columns.Item("X_BAIXAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Runs on Load before the first binding, so the data bound later by Carrega_Grid fills
            ' only the designer-defined columns. That is why the column names above must exist in
            ' the designer.
            dgv_Cheques.AutoGenerateColumns = False
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'FUNÇÃO QUE FORMATA OS DADOS NOS CAMPOS
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()
            ' Any text that is not numeric, including an empty box, is reset to zero before
            ' formatting, so later CDbl calls in the search and validation do not fail.
            If IsNumeric(txt_VlInicial.Text) = False Then txt_VlInicial.Text = CStr(0)
            If IsNumeric(txt_VlFinal.Text) = False Then txt_VlFinal.Text = CStr(0)
            If IsNumeric(lbl_VlSaldo_Total_Selecionado.Text) = False Then lbl_VlSaldo_Total_Selecionado.Text = CStr(0)
            ' "Standard" formats the number with thousand separators and two decimals in the
            ' current culture. For example, 1234.5 becomes 1,234.50 under en-US or 1.234,50 under
            ' pt-BR.
            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")
            lbl_VlSaldo_Total_Selecionado.Text = Format(lbl_VlSaldo_Total_Selecionado.Text, "Standard")
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Creates one bank-account transfer per cheque that has a target account, a history code and a
    ''' settlement date, and posts each one to accounting when X_Contabilizar is set. The subquery
    ''' takes only the ticked rows of this user's temporary table. The DT_BAIXA IS NOT NULL
    ''' condition also requires the settlement date, so this must run after the
    ''' cheques' DT_BAIXA has been written.
    ''' </summary>
    Private Sub Gera_Transferencia()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados dos Cheque."
            System.Windows.Forms.Application.DoEvents()
            Dim Rst_Dados As New ADODB.Recordset
            Dim Query As String = ""
            ' A fresh local recordset, set to a client-side cursor so RecordCount gives the real
            ' row count that the prompt below shows.
            With Rst_Dados
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = ObjectStateEnum.adStateOpen Then .Close()
            End With
            Query = "SELECT * FROM DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS " & _
                     "WHERE (CD_CONTA_CORRENTE_TRANSFERENCIA > 0) AND (DT_BAIXA IS NOT NULL) AND (CD_HISTORICO > 0) " & _
                     "AND (CD_LANCAMENTO IN " & _
                        "(SELECT CD_LANCAMENTO FROM DBO.TMP_FINANCEIRO_CHEQUES_EMITIDOS_BAIXAR WHERE CD_USUARIO = " & Codigo_Usuario & " AND X_BAIXAR = 1))"
            ' Abrir_RecordSet opens the query on the prepared recordset and passes this method's
            ' name and the form name for error reporting.
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Dados, Query)
            Query = String.Empty
            ' With no eligible cheque, no prompt is shown and no transfer is created.
            If Rst_Dados.RecordCount > 0 Then
                Dim RsTransferencia As New ADODB.Recordset
                With RsTransferencia
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' vbDefaultButton2 makes No the default button, so pressing Enter declines the
                ' transfers.
                If MsgBox("Gerar Transferência Automática entre Conta Corrente?" & vbNewLine & vbNewLine & _
                          "Números de Cheques a Gerar Transferências: " & Rst_Dados.RecordCount & vbNewLine & vbNewLine & _
                          "Confirma?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                    ' One transfer row per eligible cheque, in the order the query returned them.
                    Do While Rst_Dados.EOF = False
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Nova Transferência Cheque - [" & Rst_Dados.Fields("NR_DOCUMENTO").Value & "]."
                        System.Windows.Forms.Application.DoEvents()
                        With RsTransferencia
                            ' The recordset is closed and reopened each time round, so every
                            ' AddNew starts from a freshly opened set.
                            If .State = ObjectStateEnum.adStateOpen Then .Close()
                        End With
                        Query = "SELECT * FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS WHERE (CD_TRANSFERENCIA = 0)"
                        ' A dynamic cursor with pessimistic locking gives an updatable recordset,
                        ' so AddNew and Update write the new row to the transfers table.
                        RsTransferencia.Open(Query, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        Query = String.Empty
                        RsTransferencia.AddNew()
                        RsTransferencia.Fields("CD_USUARIO").Value = Codigo_Usuario
                        RsTransferencia.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                        RsTransferencia.Fields("CD_EMPRESA").Value = Rst_Dados.Fields("CD_EMPRESA").Value
                        RsTransferencia.Fields("CD_ENTIDADE").Value = Rst_Dados.Fields("CD_ENTIDADE").Value
                        RsTransferencia.Fields("CD_FILIAL").Value = Rst_Dados.Fields("CD_FILIAL").Value
                        ' Money leaves the cheque's own account and enters the account stored in
                        ' CD_CONTA_CORRENTE_TRANSFERENCIA.
                        RsTransferencia.Fields("CD_CONTA_CORRENTE_SAIDA").Value = Rst_Dados.Fields("CD_CONTA_CORRENTE").Value
                        RsTransferencia.Fields("CD_CONTA_CORRENTE_ENTRADA").Value = Rst_Dados.Fields("CD_CONTA_CORRENTE_TRANSFERENCIA").Value
                        RsTransferencia.Fields("CD_HISTORICO").Value = Rst_Dados.Fields("CD_HISTORICO").Value
                        RsTransferencia.Fields("CD_OPERACAO").Value = 1
                        ' The transfer is dated with the cheque's settlement date, not the current
                        ' date.
                        RsTransferencia.Fields("DT_TRANSFERENCIA").Value = Rst_Dados.Fields("DT_BAIXA").Value
                        RsTransferencia.Fields("NR_DOCUMENTO").Value = Rst_Dados.Fields("NR_DOCUMENTO").Value
                        ' The cheque's document number fills both the document and the cheque
                        ' number fields.
                        RsTransferencia.Fields("NR_CHEQUE").Value = Rst_Dados.Fields("NR_DOCUMENTO").Value
                        ' Notes are copied only when present, and are otherwise left as the new
                        ' row's default.
                        If IsDBNull(Rst_Dados.Fields("DS_OBS").Value) = False Then
                            RsTransferencia.Fields("DS_OBS").Value = Rst_Dados.Fields("DS_OBS").Value
                        End If
                        ' The cheque value is converted to Double before assignment.
                        RsTransferencia.Fields("VL_TRANSFERENCIA").Value = CDbl(Rst_Dados.Fields("VL_CHEQUE").Value)
                        RsTransferencia.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                        ' Update writes the row. Transfers written before a later error in this
                        ' loop stay in the table, because the catch does not remove them.
                        RsTransferencia.Update()
                        ' X_Contabilizar is read from outside this form, so whether posting
                        ' happens is not decided here.
                        If X_Contabilizar = True Then
                            frm_Principal.st_Status.Text = "Aguarde... Contabilizando Transferência."
                            System.Windows.Forms.Application.DoEvents()
                            ' Sends the CD_TRANSFERENCIA and CD_FILIAL held by the recordset after
                            ' Update, plus the fixed arguments 4, 1 and 1, to the posting
                            ' procedure.
                            ConexaoBd.CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & RsTransferencia.Fields("CD_TRANSFERENCIA").Value & ", 4, " & RsTransferencia.Fields("CD_FILIAL").Value & ", 1, 1")
                        End If
                        Rst_Dados.MoveNext()
                    Loop
                    ' Shown once after the whole loop, not per transfer.
                    MsgBox("TRANSFERÊNCIAS GERADAS COM SUCESSO!", vbInformation + vbOKOnly, My.Application.Info.Title)
                End If
                ' The state check is needed because the recordset is never opened when the user
                ' declines.
                If RsTransferencia.State = ObjectStateEnum.adStateOpen Then RsTransferencia.Close()
                RsTransferencia = Nothing
            End If
            If Rst_Dados.State = ObjectStateEnum.adStateOpen Then Rst_Dados.Close()
            Rst_Dados = Nothing
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


#Region "CLASSE DO FORMULÁRIO"

    Private Sub frm_Financeiro_Cheques_Emitidos_Baixas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' e.Shift is compared with 0, so the shortcut works only without Shift. btn_Pesquisar
            ' and btn_Sair send these same keys, so the buttons and the keyboard share this path.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Call Carrega_Cheques()
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Exit Sub skips the exit-key check once the table-information key has been
                ' handled.
                Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_CHEQUES_EMITIDOS", "SEL_FINANCEIRO_CHEQUES_EMITIDOS")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Financeiro_Cheques_Emitidos_Baixas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key press on the form, whichever control has focus.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Financeiro_Cheques_Emitidos_Baixas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The permission check runs first, before the menu hints, header alignment and images
            ' are set up.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, nav_Bar)
            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            'BUSCA A CONFIGURAÇÃO DO USUÁRIO
            Dim Ds_Configuracao As New DataSet
            ' Only the first row of the first table is read. A missing table or an empty one
            ' leaves X_Baixa_Cheque at its True default.
            Ds_Configuracao = Get_Configuracoes_Usuario()
            If Ds_Configuracao.Tables.Count > 0 Then
                If Ds_Configuracao.Tables(0).Rows.Count > 0 Then
                    ' The column is read as text and converted to Boolean by VB on assignment.
                    ' Text that is not convertible raises an error, which the catch reports.
                    X_Baixa_Cheque = Ds_Configuracao.Tables(0).Rows(0).Item("X_BAIXA_CHEQUE").ToString
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            System.Windows.Forms.Application.DoEvents()
            ' A numeric group code checks the group-level access table. Otherwise the user-level
            ' table is checked.
            If IsNumeric(Cod_Grupo_Usuario) = True Then
                ' Any access row at all switches the account lookup to the join that restricts
                ' accounts to the listed ones.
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
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'FILIAL
    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        Try
            ' Called on every focus of the branch box, with the hint text shown for this field.
            Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Try
            Call SemFocus(Me, txt_Filial, 1)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each typed character is replaced by what NumerosP returns for its code.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' Cd_Campo_Pesq in the branch box opens the same lookup as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' Text equal to the shared txt_DescCampo value skips validation entirely.
            If txt_Filial.Text = txt_DescCampo Then Exit Sub
            ' Only a purely numeric code is looked up. Empty text and semicolon lists, which
            ' IsNumeric rejects, clear the label and the error and pass unchecked.
            If IsNumeric(txt_Filial.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                System.Windows.Forms.Application.DoEvents()
                Dim Rst_Pesquisa As New ADODB.Recordset
                Dim Query As String
                With Rst_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' The branch must belong to the current company. The code text goes into the query
                ' as typed.
                Query = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesquisa, Query)
                Query = String.Empty
                ' Setting e.Cancel keeps focus in the box, and the error icon also blocks the
                ' search until the code is fixed.
                If Rst_Pesquisa.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Filial.Text = Rst_Pesquisa.Fields("DS_FILIAL").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed only on this path. Its open happens inside the numeric
                ' branch.
                Rst_Pesquisa.Close()
                Rst_Pesquisa = Nothing
            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome is a shared global set to this form's name just before the lookup form
            ' opens.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'ENTIDADE
    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        ' Called on every focus of the entity box, with the hint text shown for this field.
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub
    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub
    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Each typed character is replaced by what NumerosP returns for its code.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' Cd_Campo_Pesq in the entity box opens the same lookup as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Entidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Entidade.Validating
        Try
            ' Text equal to the shared txt_DescCampo value skips validation entirely.
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub
            ' As with the branch box, empty text or a semicolon list skips the lookup and clears
            ' any error.
            If IsNumeric(txt_Entidade.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                System.Windows.Forms.Application.DoEvents()
                Dim Rst_Pesquisa As New ADODB.Recordset
                Dim Query As String
                With Rst_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' Unlike the branch lookup, entities are not restricted to the current company.
                Query = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesquisa, Query)
                Query = String.Empty
                ' No match sets the error and cancels, keeping focus in the box.
                If Rst_Pesquisa.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Entidade.Text = Rst_Pesquisa.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Pesquisa.Close()
                Rst_Pesquisa = Nothing
            Else
                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Entidade_Click(sender As Object, e As EventArgs) Handles btn_Entidade.Click
        Try
            ' frm_Nome is set to this form's name before the entity lookup form opens.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'DATA DE EMISSÃO INICIAL
    Private Sub txt_DtInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.GotFocus
        ' The last argument here is 0, while the code boxes pass 1.
        Call ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub
    Private Sub txt_DtInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.LostFocus
        ' Called when the initial date box loses focus.
        Call SemFocus(Me, txt_DtInicial, 1)
    End Sub
    Private Sub txt_DtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Each typed character is replaced by what Numeros returns for its code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtInicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            If Trim(txt_DtInicial.Text) <> "" Then
                ' When Format_Data rejects the text, the event is cancelled and the final date is
                ' left unchanged.
                If Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' Copying the initial date into the final one makes a single date search a one-day
                ' range until the user widens it.
                txt_DtFinal.Text = txt_DtInicial.Text
            Else
                ' Clearing the initial date clears the final one too, which drops the date filter,
                ' because the search adds it only when the final date is valid.
                txt_DtFinal.Text = ""
            End If
            ' Both error icons are cleared, since the final date was just reset from the initial
            ' one.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'DATA DE EMISSÃO FINAL
    Private Sub txt_DtFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.GotFocus
        ' Called on every focus of the final date box, with the hint text shown for this field.
        Call ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub
    Private Sub txt_DtFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.LostFocus
        Call SemFocus(Me, txt_DtFinal, 1)
    End Sub
    Private Sub txt_DtFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        ' Each typed character is replaced by what Numeros returns for its code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtFinal_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If Trim(txt_DtFinal.Text) <> "" Then
                ' When Format_Data rejects the text, the event is cancelled and focus stays here.
                If Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' A final date earlier than the initial one only sets an error and does not
                ' cancel. That error still blocks Carrega_Cheques through Verifica_ErrorProvider.
                If IsDate(txt_DtInicial.Text) AndAlso CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' An emptied final date takes the initial date's text. If that is empty too, both
                ' stay empty and no date filter applies.
                If IsDate(txt_DtFinal.Text) = False Then txt_DtFinal.Text = txt_DtInicial.Text
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'VALOR INICIAL
    Private Sub txt_VlInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.GotFocus
        ' Called on every focus of the initial value box, with the hint text shown for this field.
        Call ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)
    End Sub
    Private Sub txt_VlInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.LostFocus
        Call SemFocus(Me, txt_VlInicial, 1)
    End Sub
    Private Sub txt_VlInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD receives both the typed character and the active control's current text, so it
        ' can decide based on what has already been entered.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlInicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlInicial.Validating
        Try
            ' The final value is overwritten with the initial one before formatting, so a single
            ' value searches an exact amount until the final box is raised.
            txt_VlFinal.Text = txt_VlInicial.Text
            ' Formatting runs after the copy so that both boxes come out in Standard format.
            Call Formata_Campos()
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'VALOR FINAL
    Private Sub txt_VlFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.GotFocus
        Try
            ' Called on every focus of the final value box, with the hint text shown for this
            ' field.
            Call ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.LostFocus
        Try
            ' Called when the final value box loses focus.
            Call SemFocus(Me, txt_VlFinal, 1)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        ' Same key filter as the initial value box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlFinal_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlFinal.Validating
        Try
            ' Formatting first guarantees that both boxes are numeric before the CDbl comparison
            ' below.
            Call Formata_Campos()
            ' For example, initial 100,00 and final 50,00 set an error on the final box.
            ' Carrega_Cheques then refuses to search until the error is cleared.
            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'Nr DOCUMENTO Inicial
    Private Sub txt_NrDocumento_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        ' Called on every focus of the initial document box, with the hint text shown for this
        ' field.
        Call ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)
    End Sub
    Private Sub txt_NrDocumento_Inicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        ' Each typed character is replaced by what NumerosP returns for its code.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrDocumento_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        ' Called when the initial document box loses focus.
        Call SemFocus(Me, txt_NrDocumento_Inicial, 1)
    End Sub

    'Nr DOCUMENTO Final
    Private Sub txt_NrDocumento_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Final.GotFocus
        ' Called on every focus of the final document box, with the hint text shown for this
        ' field.
        Call ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)
    End Sub
    Private Sub txt_NrDocumento_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        ' Each typed character is replaced by what NumerosP returns for its code.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrDocumento_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Final.LostFocus
        ' Called when the final document box loses focus.
        Call SemFocus(Me, txt_NrDocumento_Final, 1)
    End Sub

    'SHOW
    Private Sub frm_Financeiro_Cheques_Emitidos_Baixas_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' The form configuration is loaded again once the form is visible, after the call made
            ' in Load.
            Call Carrega_Configuracoes_Formulario(Me)
            ' Puts zeros into the value boxes before the first search, which CDbl in
            ' Carrega_Cheques depends on.
            Call Formata_Campos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'BAIXAR O CHEQUE
    Private Sub btn_Baixar_Click(sender As Object, e As EventArgs) Handles btn_Baixar.Click
        Try
            Dim Rst_Chq As New ADODB.Recordset
            Dim Query As String = ""
            Dim X_Baixado As Boolean = False
            ' The user configuration loaded on Load decides this. No other check of the permission
            ' is made here.
            If X_Baixa_Cheque = False Then
                MsgBox("Usuário sem Permissão para Baixar Cheques!" & vbNewLine & _
                       "Verifique as Configurações do Usuário." & vbNewLine & _
                       "[Menu / Gerenciador Empresa / Cadastro de Usuários]", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If
            'VERIFICA SE EXISTE ALGUM CHEQUE
            If dgv_Cheques.RowCount <= 0 Then Exit Sub
            ' Loop index for writing the grid ticks back to the temporary table.
            Dim i As Integer = 0
            'DATA DE BAIXA
            If IsDate(txt_DtRecebimento.Text) = False Then
                ' A missing settlement date does not return here. The error it sets stops the
                ' method at the Verifica_ErrorProvider check below.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtRecebimento, "A Data de Baixa é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            'VERIFICA OS PERÍODOS CONTÁBEIS
            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, Codigo_Filial, txt_DtRecebimento.Text) = True Then Exit Sub
            ' This check also catches errors left on the filter boxes, so a bad filter blocks
            ' settling as well.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            'ATUALIZA O GRID
            dgv_Cheques.EndEdit()
            ' Built from the adapter of the last grid reload.
            Dim Dt_Changes As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter)
            Ds_Cheques.Tables(0).GetChanges()
            'ATUALIZA O STATUS NA TABELA TEMPORÁRIA
            For i = 0 To dgv_Cheques.RowCount - 1
                ' Saves each row's tick to the temporary table, with True becoming 1 and False
                ' becoming 0, matched by launch code and user. The count, the selection below and
                ' Gera_Transferencia all read X_BAIXAR from the table, so ticks not saved here
                ' would be ignored.
                CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_CHEQUES_EMITIDOS_BAIXAR SET X_BAIXAR = " & Convert.ToInt32(dgv_Cheques.Rows(i).Cells("X_BAIXAR").Value) & " WHERE CD_LANCAMENTO = " & dgv_Cheques.Rows(i).Cells("CD_LANCAMENTO").Value & " AND CD_USUARIO = " & Codigo_Usuario)
            Next
            'BAIXA OS CHEQUES SELECIONADOS
            If Busca_Count("TMP_FINANCEIRO_CHEQUES_EMITIDOS_BAIXAR", "X_BAIXAR = 1 AND CD_USUARIO = " & Codigo_Usuario) > 0 Then
                ' Declining skips the updates, but the search below still reruns and reloads the
                ' grid.
                If MsgBox("Confirma Baixar Cheques?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    With Rst_Chq
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    ' Rereads the ticked rows from the table, not from the grid, so the set
                    ' updated is exactly what was just saved.
                    Query = "SELECT * FROM DBO.TMP_FINANCEIRO_CHEQUES_EMITIDOS_BAIXAR WHERE CD_USUARIO = " & Codigo_Usuario & " AND X_BAIXAR = 1"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Chq, Query)
                    Query = String.Empty
                    If Rst_Chq.RecordCount > 0 Then
                        Rst_Chq.MoveFirst()
                        Do While Rst_Chq.EOF = False
                            'ATUALIZA TABELA DOS CHEQUES
                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS " & _
                                             "SET X_BAIXADO = 1, DT_BAIXA = CONVERT(DATETIME,'" & Format(CDate(txt_DtRecebimento.Text), "yyMMdd") & "', 102) " & _
                                             "WHERE CD_LANCAMENTO = " & Rst_Chq.Fields("CD_LANCAMENTO").Value)
                            ' Set once any cheque update has run. It decides which message is
                            ' shown after the loop.
                            X_Baixado = True
                            Rst_Chq.MoveNext()
                        Loop
                        ' Called once, after every ticked cheque has been updated with its
                        ' settlement date.
                        Call Gera_Transferencia()
                    End If
                    ' The recordset opened above is closed whether or not rows were found.
                    Rst_Chq.Close()
                    Rst_Chq = Nothing
                    ' Afterwards Carrega_Cheques rebuilds the list. Settled cheques drop out
                    ' because the base filter requires X_BAIXADO = 0.
                    If X_Baixado = True Then
                        MsgBox("CHEQUES BAIXADOS COM SUCESSO!", vbInformation + vbOKOnly, My.Application.Info.Title)
                    Else
                        MsgBox("NENHUM CHEQUE FOI BAIXADO!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    End If
                End If
            End If
            'ATUALIZA O GRID
            Call Carrega_Cheques()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'BOTÃO PESQUISAR
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Sends the search key to the form, so the click runs through the KeyDown handler
            ' exactly like the shortcut. Busca_Descricao_Tecla supplies the key's name in SendKeys
            ' syntax.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'BOTÃO SAIR
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the exit key, so closing goes through KeyDown as well.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'BOTÃO LIMPAR
    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            ' Formata_Campos runs after Type_Cast, so the value boxes and the total end up numeric
            ' and formatted whatever Type_Cast left in them.
            Call Type_Cast(Me)
            Call Formata_Campos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'NR DOCUMENTO
    Private Sub txt_NrDocumento_Inicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating
        Try
            ' Copies the initial document number into the final one, giving a single-document
            ' range until the final box is changed.
            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Inicial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'DATA DE RECEBIMENTO
    Private Sub txt_DtRecebimento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtRecebimento.GotFocus
        ' Called on every focus of the settlement date box, with the hint text shown for this
        ' field.
        Call ComFocus(Me, txt_DtRecebimento, "Data de Recebimento.", 0)
    End Sub
    Private Sub txt_DtRecebimento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtRecebimento.LostFocus
        ' Called when the settlement date box loses focus.
        Call SemFocus(Me, txt_DtRecebimento, 1)
    End Sub
    Private Sub txt_DtRecebimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtRecebimento.KeyPress
        ' Each typed character is replaced by what Numeros returns for its code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtRecebimento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtRecebimento.Validating
        Try
            If Trim(txt_DtRecebimento.Text) <> "" Then
                ' An empty date passes here. btn_Baixar_Click is where the date becomes required.
                If Format_Data(txt_DtRecebimento, txt_DtRecebimento.Text) = False Then
                    e.Cancel = True
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'ABRIR O CHEQUE PRA SER ALTERADO
    Private Sub btn_Abrir_Click(sender As Object, e As EventArgs) Handles btn_Abrir.Click
        If dgv_Cheques.RowCount > 0 Then
            ' The current row's launch code is passed through the shared Codigo_Pesquisado, and
            ' frm_Nome is set to a marker value before the cheque form opens as an MDI child.
            Codigo_Pesquisado = CLng(dgv_Cheques.CurrentRow.Cells("CD_LANCAMENTO").Value)
            frm_Nome = "CHAMOU_CADASTRO"
            Call CentraMDIFilho(frm_Principal, frm_Financeiro_Cheques_Emitidos, 0)
        End If
    End Sub

    'CLICOU NO CHECKBOX DE SELEÇÃO
    Private Sub dgv_Cheques_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Cheques.CellContentClick
        ' With an empty grid, clicks are ignored.
        If dgv_Cheques.RowCount > 0 Then
            If dgv_Cheques.Columns(e.ColumnIndex).Name = "X_BAIXAR" Then
                ' Acts only while the checkbox edit is still pending. EndEdit commits it to the
                ' bound row, so the value read next is the new state.
                If dgv_Cheques.IsCurrentCellDirty = True Then
                    dgv_Cheques.EndEdit()
                    'ATUALIZA O GRID
                    Dim Dt_Changes As New System.Data.OleDb.OleDbCommandBuilder
                    Ds_Cheques.Tables(0).GetChanges()
                    ' The total moves by the row's cheque value. For example, a total of 100,00
                    ' becomes 150,00 after ticking a 50,00 cheque, and returns to 100,00 when it
                    ' is unticked.
                    If dgv_Cheques.Rows(e.RowIndex).Cells("X_BAIXAR").Value = True Then
                        lbl_VlSaldo_Total_Selecionado.Text = CDbl(lbl_VlSaldo_Total_Selecionado.Text) + CDbl(dgv_Cheques.CurrentRow.Cells("VL_CHEQUE").Value)
                    Else
                        lbl_VlSaldo_Total_Selecionado.Text = CDbl(lbl_VlSaldo_Total_Selecionado.Text) - CDbl(dgv_Cheques.CurrentRow.Cells("VL_CHEQUE").Value)
                    End If
                    ' Reformats the total in Standard format after the CDbl arithmetic.
                    Call Formata_Campos()
                End If
            End If
        End If
    End Sub

    'CLICOU COM O MOUSE
    Private Sub dgv_Cheques_Click(sender As Object, e As EventArgs) Handles dgv_Cheques.Click
    End Sub

    'QUANDO O USUÁRIO CLICA DUAS VEZES, BAIXA OS CHEQUES SELECIONADOS
    Private Sub dgv_Cheques_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Cheques.DoubleClick
        Try
            ' A double-click anywhere on a grid with rows runs the full settlement, with the same
            ' checks and prompts as the button.
            If dgv_Cheques.RowCount > 0 Then
                Call btn_Baixar_Click(Me, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'CONTA CORRENTE
    Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.GotFocus
        ' Called on every focus of the account box, with the hint text shown for this field.
        Call ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 1)
    End Sub
    Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.LostFocus
        ' Called when the account box loses focus.
        Call SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub
    Private Sub txt_Conta_Corrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        ' The key is replaced by what Letras returns, cast back to Char.
        e.KeyChar = CType(Letras(e.KeyChar, True), Char)
    End Sub
    Private Sub txt_Conta_Corrente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try
            ' Cd_Campo_Pesq in the account box opens the same lookup as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Corrente_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Corrente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try
            ' Text equal to the shared txt_DescCampo value skips validation entirely.
            If txt_Conta_Corrente.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Conta_Corrente.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                System.Windows.Forms.Application.DoEvents()
                Dim Rst_PesqConta As New ADODB.Recordset
                Dim Query As String = ""
                With Rst_PesqConta
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' A user code of zero takes the final branch, which requires the exact current
                ' branch with no X_EXIBIR_TODAS_FILIAIS exception.
                If Codigo_Usuario <> 0 Then
                    If Usa_Controle_Conta_Corrente = 0 Then
                        ' The parentheses keep the OR on the branch alone. Any active account flagged
                        ' X_EXIBIR_TODAS_FILIAIS therefore matches whatever its branch, within the current company.
                        Query = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA " & _
                                "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " & _
                                "WHERE (X_ATIVO = 1) " & _
                                  "AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") " & _
                                  "AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Else
                        ' With access control on, the account must also appear in the group's
                        ' access list. The join returns nothing for accounts outside it.
                        If IsNumeric(Cod_Grupo_Usuario) = True Then
                            Query = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA " & _
                                    "FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE " & _
                                        "INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                    "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") " & _
                                    "AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) " & _
                                    "AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) " & _
                                    "AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                        Else
                            ' With no numeric group code, the same restriction uses the user's own
                            ' access list.
                            Query = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA " & _
                                    "FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE " & _
                                        "INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                    "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") " & _
                                    "AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) " & _
                                    "AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) " & _
                                    "AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                        End If
                    End If
                Else
                    Query = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA " & _
                            "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " & _
                            "WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                End If
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_PesqConta, Query)
                Query = String.Empty
                ' No match sets the error and cancels, keeping focus in the box.
                If Rst_PesqConta.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Regisro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The label shows the account description from the first returned row.
                    lbl_Conta_Corrente.Text = Rst_PesqConta.Fields("DS_CONTA_CORRENTE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                Rst_PesqConta.Close()
                Rst_PesqConta = Nothing
            Else
                ' Non-numeric, non-empty text opens the account lookup. If the text is still not
                ' numeric afterwards, the box, the label and the error are cleared, so this box
                ' keeps at most a single numeric code.
                If txt_Conta_Corrente.Text <> "" Then
                    frm_Nome = Me.Name
                    Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
                    If IsNumeric(txt_Conta_Corrente.Text) = False Then
                        txt_Conta_Corrente.Text = ""
                        lbl_Conta_Corrente.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    ' An empty box clears the label and the error.
                    lbl_Conta_Corrente.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Conta_Corrente_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente.Click
        ' frm_Nome is set to this form's name before the account lookup opens, as in the KeyDown
        ' path.
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
    End Sub

#End Region

End Class
