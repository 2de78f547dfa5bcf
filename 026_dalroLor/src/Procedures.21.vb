' Shared helpers for database access, audit logging and form-control states, built on module-level
' connections, user data and the main window's status bar. The fill and open routines retry inside
' a loop: after each failure, Get_DeadLock pauses and asks for a retry when the error is a
' deadlock, or reports the error and stops the loop. Grava_Vetor_Dados_Tela compares before and
' after snapshots of a form's fields and writes one TBL_LOG row per changed field, while
' Gravar_Log_Manual writes one row directly. Habilita_Campo_Recursivo walks a control tree and
' passes each leaf control to Verifica_Tipo_Campo, which sets its enabled state, tab stop and
' colour.
Imports ADODB
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.OleDb
Imports nMivorio.TabOrder
Imports System.Linq
Imports dalroLor.Variaveis
Imports System.Windows.Shell
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Entities
Imports calviFen.Configuracoes

Partial Public Module Procedures
    ''' <summary>
    ''' Decides whether a failed command should be retried. A True result makes the callers' loops
    ''' run the command again, so they keep retrying for as long as every failure message contains
    ''' "deadlock".
    ''' </summary>
    Public Function Get_DeadLock(Ds_Natureza_Evento As String, Ds_Formulario As String, Erro As String) As Boolean
        Try
            ' The Boolean from the comparison goes through Trim as the text "True" or "False" and
            ' is converted back for the If. The search is case-sensitive, so only the lowercase
            ' word "deadlock" counts as a deadlock.
            If Trim(Erro.ToString.IndexOf("deadlock") < 0) Then
                ' Any other error is reported with the event name appended, and False tells the
                ' caller to leave its retry loop.
                Procedures.Trata_Erros(Erro & vbCrLf & "Natureza do Evento: " & Ds_Natureza_Evento, Ds_Formulario, Nothing)
                Return False
            Else
                ' Waits one second so the competing transaction can finish before the caller
                ' retries.
                System.Threading.Thread.Sleep(1000)
                Return True
            End If
        Catch
            ' A failure while checking or reporting, such as a Nothing message, also ends the
            ' caller's retry.
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Aplicar ordenação nos dados de acordo com a configuração do usuário
    ''' </summary>
    ''' <param name="Bs_Dados">Bind das informações a serem ordenadas</param>
    Public Sub Ordenar_Dados_Configuracao_Usuario(Bs_Dados As BindingSource)
        ' A blank user ordering leaves the current sort untouched. A sort expression that the
        ' bound list rejects raises an exception here, which is shown to the user instead of being
        ' propagated.
        Try
            If Trim(dalroLor.Variaveis.Ds_OrderBy) <> "" Then
                Bs_Dados.Sort = dalroLor.Variaveis.Ds_OrderBy
            End If
        Catch ex As Exception
            MsgBox("NÃO FOI POSSÍVEL ORDENAR OS DADOS DE ACORDO COM SUA CONFIGURAÇÃO" & vbCrLf & "VERIFIQUE AS CONFIGURAÇÕES DE USUÁRIO.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        End Try
    End Sub

    ' METODO DESENVOLVIDO PARA EVITAR DEADLOCK
    Public Sub Set_Data_Pesquisa(sql As String, ByRef dataSet As DataSet, tableName As String, Optional codigoOrigem As Long = 0)
        ' Fills the named table of the caller's DataSet from one of several databases, retrying on
        ' deadlock. Origin 1 uses an ADO.NET connection built from the log connection string, and
        ' any other origin uses an ADODB recordset on a shared connection.
        Dim connString As String
        Dim cn As SqlClient.SqlConnection
        Dim da As SqlClient.SqlDataAdapter
        If codigoOrigem = 1 Then
            connString = Variaveis.StringConnAdoNetBancoLOG
            cn = New SqlClient.SqlConnection(connString)

            cn.Open()
            Do
                Try
                    ' A fresh adapter is created on every attempt, reusing the connection that was
                    ' opened once before the loop.
                    da = New SqlClient.SqlDataAdapter(sql, cn)
                    da.Fill(dataSet, tableName)
                    Exit Do
                Catch ex As Exception
                    If Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod.Name.ToString, "", ex.Message & vbCrLf & "Comando: " & sql) = False Then
                        Exit Do
                    End If
                End Try
            Loop
            cn.Close()
        Else
            Dim rs = New ADODB.Recordset()
            ' Origin 0 reads the main database and 2 the CRM database. Other values leave the
            ' recordset without a connection, so the open fails and the error is reported as a
            ' non-deadlock error.
            Select Case codigoOrigem
                Case 0 : rs.ActiveConnection = ConexaoBd.CnBanco
                Case 1 : rs.ActiveConnection = ConexaoBd.CnBanco_Log
                Case 2 : rs.ActiveConnection = ConexaoBd.CnBanco_CRM
            End Select
            ' The client-side cursor brings all rows to the client so they can be copied
            ' into the DataSet.
            rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Do
                Try
                    rs.Open(sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    Exit Do
                Catch ex As Exception
                    If Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod.Name.ToString, "", ex.Message & vbCrLf & "Comando: " & sql) = False Then
                        Exit Do
                    End If
                End Try
            Loop
            ' This fill also runs when the open failed with a non-deadlock error. The error has
            ' already been reported by Get_DeadLock.
            Preencher_DataSet(dataSet, rs, tableName)
            ' A State of 1 is adStateOpen, so Close is called only when the open succeeded.
            If rs.State = 1 Then rs.Close()
            rs = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Opens the caller's recordset, retrying on deadlock. Open is given no connection argument, so
    ''' Tabela must already have its ActiveConnection set. Passing the default Nothing fails inside
    ''' the loop and is reported through Get_DeadLock.
    ''' </summary>
    Public Sub Abrir_RecordSet(Ds_Natureza_Evento As String, Ds_Formulario As String, Optional Cod_Tipo As Long = 0, Optional ByRef Tabela As ADODB.Recordset = Nothing, Optional SqlPesq As String = "")
        Try
            ' The NOLOCK hint is added only to queries without " JOIN ", checked
            ' case-insensitively. Every case-sensitive " WHERE " is rewritten: "SELECT * FROM T
            ' WHERE A=1" becomes "SELECT * FROM T WITH (NOLOCK) WHERE A=1". Queries with a
            ' lowercase where, or with no WHERE at all, pass through unchanged.
            If SqlPesq.ToUpper.IndexOf(" JOIN ") < 0 Then
                SqlPesq = Replace(SqlPesq, " WHERE ", " WITH (NOLOCK) WHERE ", 1, -1)
            End If
            Do
                Try
                    ' Cod_Tipo 0 opens read-only, and any other value opens with optimistic
                    ' locking so the rows can be updated.
                    Tabela.Open(SqlPesq, , CursorTypeEnum.adOpenDynamic, IIf(Cod_Tipo = 0, LockTypeEnum.adLockReadOnly, LockTypeEnum.adLockOptimistic))

                    Exit Do

                Catch ex As Exception
                    If Get_DeadLock(Ds_Natureza_Evento, Ds_Formulario, ex.Message & vbCrLf & "Comando: " & SqlPesq) = False Then
                        Exit Do
                    End If
                End Try
            Loop
        Catch e As Exception
            ' Reached for failures outside the retry loop, such as a Nothing query string at the
            ' ToUpper call.
            ShowDialogException(e, System.Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same retry loop as Abrir_RecordSet, but the query is sent exactly as given, without the
    ''' NOLOCK rewrite.
    ''' </summary>
    Public Sub Abrir_RecordSet_SemNoLOCK(Ds_Natureza_Evento As String, Ds_Formulario As String, Cod_Tipo As Long, ByRef Tabela As ADODB.Recordset, SqlPesq As String)
        Try
            With Tabela
                Do
                    Try
                        ' Only Cod_Tipo 0 (read-only) and 1 (optimistic) open the recordset. Any
                        ' other value falls through to Exit Do and leaves it closed, with no error
                        ' raised.
                        Select Case Cod_Tipo
                            Case 0
                                .Open(SqlPesq, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                            Case 1
                                .Open(SqlPesq, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                        End Select
                        Exit Do

                    Catch ex As Exception
                        If Get_DeadLock(Ds_Natureza_Evento, Ds_Formulario, ex.Message & vbCrLf & "Comando: " & SqlPesq) = False Then
                            Exit Do
                        End If
                    End Try
                Loop
            End With

            SqlPesq = ""

            Exit Sub

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes an audit row for each field whose value differs between two snapshots of a form. Each
    ''' array entry holds the value, then the text "Separa_Nome_Campo", then the control name, so
    ''' after Split, index 0 is the value and index 1 is the control name.
    ''' </summary>
    Public Sub Grava_Vetor_Dados_Tela(Formulario As Form, Tabela As String, Chave_PK_Tabela As String, Vetor_Dados_Atual As String(), Vetor_Dados_Anterior As String())
        Try
            ' Logging stops with a warning only when the log database is missing and both the
            ' login and the password differ from the master credentials.
            If X_Database_Log = False Then
                If DescricaoLoginConectar <> Ds_Usuario_Master And SenhaUsuario <> Ds_Senha_Master Then
                    MsgBox("Banco de Dados de Log não Localizado!" & vbCrLf & "[Contate o Administrador do Sistema].", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            Cursor.Current = Cursors.WaitCursor

            Dim a_Vetor_Dados As String()
            Dim b_Vetor_Dados As String()

            ' Both arrays are read at indexes 0 to 500, so they need at least 501 entries. A
            ' shorter array, or an entry without the separator, raises an exception that is
            ' reported by the Catch below.
            For i_Controle As Integer = 0 To 500
                ' VB string comparison treats Nothing as "", so empty entries are skipped here as
                ' well.
                If Vetor_Dados_Atual(i_Controle) <> Nothing And Vetor_Dados_Anterior(i_Controle) <> Nothing Then

                    a_Vetor_Dados = Split(Vetor_Dados_Atual(i_Controle), "Separa_Nome_Campo")
                    b_Vetor_Dados = Split(Vetor_Dados_Anterior(i_Controle), "Separa_Nome_Campo")

                    ' Checks whether the snapshots still describe the same record. Current
                    ' "15Separa_Nome_Campotxt_Codigo" against previous
                    ' "12Separa_Nome_Campotxt_Codigo" ends the method with nothing logged. Equal
                    ' keys stop the scan and continue to logging. Keys that are empty on both
                    ' sides let the scan continue.
                    If a_Vetor_Dados(1) = "txt_Codigo" OrElse
                       a_Vetor_Dados(1) = "lbl_Cod" OrElse
                       a_Vetor_Dados(1) = "lbl_ID" Then
                        If b_Vetor_Dados(0) <> "" OrElse a_Vetor_Dados(0) <> "" Then
                            If b_Vetor_Dados(0) <> a_Vetor_Dados(0) Then
                                Cursor.Current = Cursors.Default
                                Exit Sub
                            Else
                                Exit For
                            End If
                        End If
                    End If

                End If
            Next

            Dim Cod_Formulario As String
            With frm_Principal
                .st_Status.Text = "Aguarde... Buscando Código do Formulário - Log."
                Application.DoEvents()
            End With

            ' Looks up the form's numeric code by its control name. A missing or non-numeric
            ' result is stored as "0", so the insert still runs.
            Cod_Formulario = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                "",
                                                 "CD_FORMULARIO",
                                                 "TBL_FORMULARIOS",
                                                 "DS_NOMEFORM = '" & Formulario.Name & "'",
                                                 "",
                                                 "")

            If IsNumeric(Cod_Formulario) = False Then
                Cod_Formulario = 0
            End If

            Using Cn_Account_Log As New SqlClient.SqlConnection(Variaveis.StringConnAdoNetBancoLOG)
            Cn_Account_Log.Open()

            Dim InsertContas_Pagar_Log As String = String.Empty
            Using CmInsertContas_Pagar_Log As New SqlClient.SqlCommand
            Dim dicionarioLogInseridos As New Dictionary(Of String, String)
            ' Only indexes whose raw text changed are logged.
            For i_Controle As Integer = 0 To 500
                If Vetor_Dados_Anterior(i_Controle) <> Vetor_Dados_Atual(i_Controle) Then
                    ' Apostrophes are removed from both values before splitting, so the logged
                    ' values can differ from the screen text.
                    a_Vetor_Dados = Split(Vetor_Dados_Atual(i_Controle).Replace("'", ""), "Separa_Nome_Campo")
                    b_Vetor_Dados = Split(Vetor_Dados_Anterior(i_Controle).Replace("'", ""), "Separa_Nome_Campo")
                    ' Skips a field already logged during this call with the same new value. If
                    ' two entries for txt_Nome both change to "ANA", only the first is inserted. A
                    ' later entry with "BIA" is inserted and replaces the remembered value.
                    If ValidarDadoJaInserido(dicionarioLogInseridos, a_Vetor_Dados(1), a_Vetor_Dados(0)) Then
                        With frm_Principal
                            .st_Status.Text = "Aguarde... Gravando Log de Alterações."
                            Application.DoEvents()
                        End With

                        ' The insert is parameterized, and DT_LOG comes from the server clock
                        ' through GETDATE().
                        InsertContas_Pagar_Log = "INSERT INTO DBO.TBL_LOG (
                        CD_USUARIO,
                        CD_CHAVE_TABELA,
                        CD_FORMULARIO,
                        DS_FORMULARIO,
                        DS_NOMEFORM,
                        DS_DATABASE_LOG,
                        DT_LOG,
                        DS_CAMPO,
                        DS_DADOS_ATUAIS,
                        DS_DADOS_ANTERIORES,
                        DS_TABELA,
                        DS_LOGIN)
                    VALUES(@CD_USUARIO, @CD_CHAVE_TABELA, @CD_FORMULARIO, @DS_FORMULARIO, @DS_NOMEFORM, @DS_DATABASE_LOG, GETDATE(), @DS_CAMPO, @DS_DADOS_ATUAIS, @DS_DADOS_ANTERIORES, @DS_TABELA, @DS_LOGIN)"

                        Using CmInsertContas_Receber_Log As New SqlClient.SqlCommand(InsertContas_Pagar_Log, Cn_Account_Log)
                        With CmInsertContas_Receber_Log.Parameters
                            .AddWithValue("@CD_USUARIO", Codigo_Usuario)
                            .AddWithValue("@CD_CHAVE_TABELA", Chave_PK_Tabela)
                            .AddWithValue("@CD_FORMULARIO", Cod_Formulario)
                            .AddWithValue("@DS_FORMULARIO", Formulario.Text)
                            .AddWithValue("@DS_NOMEFORM", Formulario.Name)
                            .AddWithValue("@DS_DATABASE_LOG", CnBanco.DefaultDatabase)
                            .AddWithValue("@DS_CAMPO", a_Vetor_Dados(1))
                            .AddWithValue("@DS_DADOS_ATUAIS", a_Vetor_Dados(0))
                            .AddWithValue("@DS_DADOS_ANTERIORES", b_Vetor_Dados(0))
                            ' A Nothing table name is stored as an empty string.
                            .AddWithValue("@DS_TABELA", If(Tabela, String.Empty))
                            .AddWithValue("@DS_LOGIN", frm_Principal.st_Usuario.Text)
                        End With
                        CmInsertContas_Receber_Log.ExecuteNonQuery()
                        End Using
                        dicionarioLogInseridos(a_Vetor_Dados(1)) = a_Vetor_Dados(0)

                    End If
                End If
            Next
            dicionarioLogInseridos.Clear()
            End Using
            Cn_Account_Log.Close()
            End Using

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the field and value pair has not been logged yet. Only an exact match on
    ''' both the key and the value returns False.
    ''' </summary>
    Private Function ValidarDadoJaInserido(listaDadosInseridos As Dictionary(Of String, String), descricaoCampo As String, descricaoDadosAtuais As String) As Boolean
        For Each dados In listaDadosInseridos
            If dados.Key = descricaoCampo AndAlso dados.Value = descricaoDadosAtuais Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Writes a single TBL_LOG row through the shared ADODB log connection, building the SQL as
    ''' literal text.
    ''' </summary>
    Public Sub Gravar_Log_Manual(Cod_Chave As Long, Tabela As String, Ds_Campo As String, Ds_Dados_Atuais As String, Ds_Dados_Anteriores As String, Formulario As Form)
        Try
            ' State 0 is adStateClosed. With the log connection closed, nothing is written and no
            ' message is shown.
            If CnBanco_Log.State = 0 Then
                Exit Sub
            End If

            Dim Cod_Formulario As String
            ' DoEvents lets the status label repaint before the blocking lookup and insert.
            With frm_Principal
                .st_Status.Text = "Aguarde... Buscando Código do Formulário - Log."
                Application.DoEvents()
            End With

            Cod_Formulario = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = '" & Formulario.Name & "'", "", "")
            If IsNumeric(Cod_Formulario) = False Then
                Cod_Formulario = 0
            End If

            With frm_Principal
                .st_Status.Text = "Aguarde... Gravando Log de Alterações."
                Application.DoEvents()
            End With

            ' Text values are quoted with each apostrophe doubled, so "D'Avila" becomes
            ' 'D''Avila'. The user code, key and form code are inserted unquoted as numbers.
            CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG (
                        CD_USUARIO,
                        CD_CHAVE_TABELA,
                        CD_FORMULARIO,
                        DS_FORMULARIO,
                        DS_NOMEFORM,
                        DS_DATABASE_LOG,
                        DT_LOG,
                        DS_CAMPO,
                        DS_DADOS_ATUAIS,
                        DS_DADOS_ANTERIORES,
                        DS_TABELA,
                        DS_LOGIN)
                    VALUES(" & (Codigo_Usuario & "," &
                           Cod_Chave & "," &
                           Cod_Formulario & ", '" & Replace(Formulario.Text, "'", "''") & "','" &
                           Replace(Formulario.Name, "'", "''") & "', '" &
                           Replace(CnBanco.DefaultDatabase, "'", "''") & "', " &
                           "GETDATE(), '" &
                           Replace(Ds_Campo, "'", "''") & "','" &
                           Replace(Ds_Dados_Atuais, "'", "''") & "', '" &
                           Replace(Ds_Dados_Anteriores, "'", "''") & "', '" &
                           Replace(Tabela, "'", "''") & "', '" &
                           Replace(frm_Principal.st_Usuario.Text, "'", "''") & "')"))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Sets one control's enabled state, tab stop and colour. Tipo 1 enables the control, and any
    ''' other Tipo disables it.
    ''' </summary>
    Private Sub Verifica_Tipo_Campo(Tipo As Byte, Campo As Control)
        Try
            ' TypeName gives the runtime class name. Controls of the listed kinds are left
            ' unchanged.
            If TypeName(Campo) <> "Label" AndAlso
            TypeName(Campo) <> "LinkLabel" AndAlso
            TypeName(Campo) <> "Toolbar" AndAlso
            TypeName(Campo) <> "CommonDialog" AndAlso
            TypeName(Campo) <> "MAPIMessages" AndAlso
            TypeName(Campo) <> "MAPISession" AndAlso
            TypeName(Campo) <> "ImageList" AndAlso
            TypeName(Campo) <> "Data" AndAlso
            TypeName(Campo) <> "Frame" AndAlso
            TypeName(Campo) <> "Shape" AndAlso
            TypeName(Campo) <> "Timer" AndAlso
            TypeName(Campo) <> "SSTab" AndAlso
            TypeName(Campo) <> "Adodc" AndAlso
            TypeName(Campo) <> "ToolStrip" AndAlso
            TypeName(Campo) <> "RadioButton" AndAlso
            TypeName(Campo) <> "PictureBox" AndAlso
            TypeName(Campo) <> "StatusStrip" AndAlso
            TypeName(Campo) <> "BindingNavigator" Then
                ' The Tipo branch below runs for this grid too and sets Enabled again, so the grid
                ' ends up enabled only when Tipo is 1.
                If Campo.Name = "dgv_Detalhamento" Then
                    Campo.Enabled = True
                End If

                ' A case-sensitive "ed_" anywhere in the name keeps the control disabled and out
                ' of the tab order, whatever the Tipo.
                If Campo.Name.Contains("ed_") = True Then
                    Campo.TabStop = False
                    Campo.Enabled = False
                Else
                    Select Case Tipo
                        Case 1
                            Select Case TypeName(Campo)
                                ' In enable mode, a TextBox keeps its current TabStop and gets the
                                ' window colour, and every other kind is taken out of the tab
                                ' order.
                                Case "TextBox"
                                    Campo.BackColor = SystemColors.Window
                                Case "ComboBox"
                                    Campo.TabStop = False
                                    Campo.BackColor = SystemColors.ButtonFace
                                Case "Button"
                                    Campo.TabStop = False
                                    Campo.BackColor = SystemColors.Control
                                Case Else
                                    Campo.TabStop = False
                                    Campo.BackColor = SystemColors.ButtonFace
                            End Select

                            Campo.Enabled = True

                        Case Else
                            ' In disable mode, TextBox and ComboBox stay in the tab order even
                            ' though they are disabled.
                            Select Case TypeName(Campo)
                                Case "TextBox"
                                    Campo.TabStop = True
                                    Campo.BackColor = SystemColors.ButtonFace
                                Case "ComboBox"
                                    Campo.TabStop = True
                                    Campo.BackColor = SystemColors.ButtonFace
                                Case "Button"
                                    Campo.TabStop = False
                                    Campo.BackColor = SystemColors.Control
                                Case Else
                                    Campo.TabStop = False
                                    Campo.BackColor = SystemColors.ButtonFace
                            End Select

                            Campo.Enabled = False
                    End Select
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Recurses through containers and applies Verifica_Tipo_Campo only to controls without
    ''' children. The containers themselves are never changed.
    ''' </summary>
    Private Sub Habilita_Campo_Recursivo(Tipo As Byte, ListaDeCampos As List(Of Control))
        Try
            For Each Campo As Control In ListaDeCampos
                If Campo.HasChildren Then
                    Dim listaSubCampos = Configuracao.Obter_Controles(Of Control)(Campo)
                    ' Children are visited in ascending TabIndex order.
                    Habilita_Campo_Recursivo(Tipo, New List(Of Control)(listaSubCampos.OrderBy(Function(ctrl) ctrl.TabIndex)))
                Else
                    Verifica_Tipo_Campo(Tipo, Campo)
                End If
            Next

        Catch ex As Exception
            ' An exception stops only the current level's list. A failure inside a nested call is
            ' caught at that level, and the parent's loop continues.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

End Module
