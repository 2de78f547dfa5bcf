''' <summary>
''' Copies the structure of one chosen table and one chosen view from a second SQL Server
''' connection, CnBanco_Limpa, into the database reached through the shared CnBanco connection. On
''' Shown the form opens CnBanco_Limpa, binds TbLimpa to it and, when Load received a code from
''' frm_Usuarios, loads the matching TB_Tabela_Banco row. The Pesquisar button fills the table and
''' view combos from the source catalog. Executar reuses TbLimpa as its cursor over that catalog and
''' works in order: columns (creating the table from its first column when needed), then primary
''' key, foreign keys, a procedure named SP_ plus the table name, column descriptions, and finally
''' the view. Each DDL statement runs on CnBanco and its failure is caught, so one bad statement
''' does not stop the rest; only failed column statements change the closing message.
''' </summary>
Public Class frm_Atualiza_Tabelas

    ''' <summary>
    ''' Recordset shared by Localizar and btn_Executar_Click. Shown binds it to CnBanco_Limpa with a
    ''' client cursor, so later Open calls on it read the source database without being passed a
    ''' connection. FormClosed closes it and drops the reference.
    ''' </summary>
    Dim TbLimpa As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Connection to the source database. Opened by Conectar_Remoto and closed in FormClosed. It is
    ''' only read through recordsets here; every ALTER, CREATE and DROP in this form goes through
    ''' CnBanco instead.
    ''' </summary>
    Dim CnBanco_Limpa As ADODB.Connection = New ADODB.Connection

    ''' <summary>
    ''' Carrega Imagens do Botão Menu
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Carrega_Imagens()

        Try
            ' Each button image is taken by fixed index from the main form's shared image list, so
            ' reordering that list changes these icons.
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)

            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch Ex As Exception
            ' An error ends the method here; Trata_Erros receives the message with the method name
            ' appended, plus the form name.
            Trata_Erros(Ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name)
        End Try

    End Sub

    '/// <summary>
    '/// Localizar a Tabela Banco
    '/// </summary>
    '/// <remarks></remarks>
    Private Sub Localizar()

        Dim NSQL As String

        Try

            ' Zero means Load handed over no record code, and TbLimpa is left unopened.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Localizando Tabela Banco de Dados..."

            ' TbLimpa must already have its ActiveConnection from Shown, because this Open passes
            ' no connection. The arguments 2, 2 request a dynamic cursor with pessimistic locking.
            With TbLimpa
                If .State = 1 Then .Close()
                NSQL = "Select * from TB_Tabela_Banco WHERE ID_Tb_Banco_Enviado = " & Codigo_Pesquisado
                .Open(NSQL, , 2, 2)

                ' The code is cleared after one use; Load is where this form sets it.
                Codigo_Pesquisado = Nothing
                NSQL = String.Empty
            End With

            frm_Principal.st_Status.Text = "Pronto"

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    '/// <summary>
    '/// CAMADA DE CONEXAO
    '/// </summary>
    '/// <remarks></remarks>
    Private Sub Conectar_Remoto()

        Dim N_E_W_CONNECT As String

        Try

            N_E_W_CONNECT = ""
            N_E_W_CONNECT = "<CONNECTION_STRING>"
            st_Status.Text = "Configurando Conexão com Servidor WEB..."
            ' DoEvents lets the status label repaint before the blocking Open below. The same
            ' pattern comes before each long step in this form.
            Application.DoEvents()

            ' Closing first lets the method run again on an already open connection; ADO refuses
            ' to Open a connection that is already open.
            If CnBanco_Limpa.State = 1 Then CnBanco_Limpa.Close()

            ' Both ADO timeouts are in seconds, giving the connection attempt and each command two
            ' minutes. CursorLocation 3 is adUseClient.
            CnBanco_Limpa.ConnectionTimeout = 120
            CnBanco_Limpa.CommandTimeout = 120
            CnBanco_Limpa.CursorLocation = 3

            CnBanco_Limpa.ConnectionString = N_E_W_CONNECT
            CnBanco_Limpa.Open()

            N_E_W_CONNECT = String.Empty

            st_Status.Text = "Pronto"

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    '/// <summary>
    '/// CARREGA TABELA
    '/// </summary>
    '/// <remarks></remarks>
    Private Sub Carrega_Tabela()

        Dim NSQL As String

        Try

            st_Status.Text = "Localizando dados..."
            Application.DoEvents()

            ' Uses a local recordset on the source connection. The client cursor (3) makes
            ' RecordCount a real row count, which the > 0 tests below rely on; with arguments 2, 1
            ' ADO supplies a read-only static snapshot.
            Dim tbSelect = New ADODB.Recordset
            With tbSelect
                .ActiveConnection = CnBanco_Limpa
                .CursorLocation = 3

                ' Excludes objects flagged with the microsoft_database_tools_support extended
                ' property, such as the database diagram support table.
                NSQL = "SELECT * FROM sys.Tables WHERE Object_ID Not IN(SELECT Major_ID FROM sys.extended_properties WHERE Name = 'microsoft_database_tools_support') ORDER BY Name"
                .Open(NSQL, , 2, 1)
                NSQL = String.Empty

                ' The combo is cleared and refilled only when the query returns rows. Entry 0 is
                ' the "NÃO SELECIONADO" sentinel, which btn_Executar_Click and the search buttons
                ' compare against by text.
                If .RecordCount > 0 Then
                    cmb_Tabela.Items.Clear()
                    cmb_Tabela.Items.Add("NÃO SELECIONADO")

                    While Not .EOF
                        ' Only names starting with TAB_ or TB_ are listed; for example, TB_Cliente
                        ' is added and Cliente is skipped.
                        If Mid(.Fields("Name").Value, 1, 4) = "TAB_" Or Mid(.Fields("Name").Value, 1, 3) = "TB_" Then
                            cmb_Tabela.Items.Add(.Fields("Name").Value)
                        End If
                        .MoveNext()
                    End While
                End If

                ' Closed so the same recordset can run the view query next.
                If .State = 1 Then .Close()

                NSQL = "SELECT Name FROM sys.Views WHERE Object_ID Not IN(SELECT Major_ID FROM sys.extended_properties WHERE Name = 'microsoft_database_tools_support') ORDER BY Name"
                .Open(NSQL, , 2, 1)
                NSQL = String.Empty

                If .RecordCount > 0 Then
                    cmb_View.Items.Clear()
                    Dim iView As Integer = cmb_View.Items.Add("NÃO SELECIONADO")

                    While Not .EOF
                        ' Views are filtered by a four-character prefix, vwFr or view, before
                        ' being added.
                        If Mid(.Fields("Name").Value, 1, 4) = "vwFr" Or Mid(.Fields("Name").Value, 1, 4) = "view" Then
                            cmb_View.Items.Add(.Fields("Name").Value)
                        End If
                        .MoveNext()
                    End While
                End If

                tbSelect.Close()
                tbSelect = Nothing
            End With

            ' Both combos return to the sentinel entry after every reload.
            cmb_Tabela.SelectedIndex = 0
            cmb_View.SelectedIndex = 0

            st_Status.Text = "Pronto"

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Releases resources in order of dependency: the recordset first, then the connection it uses,
    ''' then Libera_Form for the form itself.
    ''' </summary>
    Private Sub frm_Atualiza_Tabelas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            If TbLimpa.State = 1 Then TbLimpa.Close()
            TbLimpa = Nothing
            If CnBanco_Limpa.State = 1 Then CnBanco_Limpa.Close()

            Call Libera_Form(Me)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Atualiza_Tabelas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' e.Shift = 0 means Shift is not held. The Informacao and Sair buttons reach these
            ' branches by sending the same keys through SendKeys.
            If (e.KeyCode = Cd_InfoTab And e.Shift = 0) Then
                e.Handled = False
                Informacao_Tabelas(Me, "", "")
            ElseIf (e.KeyCode = Cd_Sair And e.Shift = 0) Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Atualiza_Tabelas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Shown fires after Load, so Codigo_Pesquisado is already set when Localizar reads it. The
    ''' connection must open before TbLimpa is bound to it, and the binding must come before
    ''' Localizar, whose Open passes no connection.
    ''' </summary>
    Private Sub frm_Atualiza_Tabelas_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Try

            Conectar_Remoto()

            TbLimpa.ActiveConnection = CnBanco_Limpa
            TbLimpa.CursorLocation = 3

            Call Localizar()

            Me.WindowState = FormWindowState.Normal

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Atualiza_Tabelas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' The record code is read from a label on frm_Usuarios; the Localizar call in Shown
            ' consumes it and then clears it.
            Codigo_Pesquisado = frm_Usuarios.lbl_Cod.Text

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

        Try
            ' In the code shown, the combo lists are filled only by this call.
            Carrega_Tabela()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Compares one source column's type text, nullability and default with the same column in the
    ''' CnBanco database, returning True when all three match. When any of them differs, it drops
    ''' the local default constraint on that column, so the caller's ALTER COLUMN can run. It also
    ''' leaves the source constraint's name in Constraint_Name_Default for the caller to recreate;
    ''' the name is blank when the source has none or the drop failed. Then it returns False.
    ''' Data_Type_Atualizao must be built exactly like Data_Type below, for example "decimal(18,2)
    ''' IDENTITY(1,1)".
    ''' </summary>
    Private Function Get_DataType_Coluna_Tabela_Local(ByVal Data_Type_Atualizao As String, ByVal Campo_Nulo As String, ByVal Dados_Padrao As String, ByVal Tabela As String, ByVal Coluna_Tabela As String, ByRef Constraint_Name_Default As String) As Boolean

        Try

            Dim Data_Type As String = ""
            Dim Origem_Tabela As String = ""
            Dim Campo_Nulo_Consulta As String = ""
            Dim Dados_Padrao_Consulta As String = ""

            Dim tb_Origem = New ADODB.Recordset

            Dim NSQL As String = ""

            With tb_Origem

                ' This recordset reads the catalog of the database being changed (CnBanco), not
                ' the source the passed-in values came from.
                .ActiveConnection = CnBanco
                .CursorLocation = 3

                st_Status.Text = "Validando Dados."
                Application.DoEvents()

                If .State = 1 Then .Close()
                ' The first row's COLUMN_NAME is treated as the identity column, the same rule the
                ' caller applies, so both sides append " IDENTITY(1,1)" to the same column.
                NSQL = "SELECT COLUMN_NAME FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = '" & Texto_SQL(Tabela) & "'"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tb_Origem, NSQL)
                NSQL = String.Empty

                If .RecordCount > 0 Then
                    Origem_Tabela = .Fields("COLUMN_NAME").Value
                Else
                    Origem_Tabela = ""
                End If

                If .State = 1 Then .Close()
                NSQL = "SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = '" & Texto_SQL(Tabela) & "' AND COLUMN_NAME = '" & Texto_SQL(Coluna_Tabela) & "'"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tb_Origem, NSQL)
                NSQL = String.Empty

                ' If the column is not found here, Data_Type stays "" and the test below reports a
                ' difference.
                If .RecordCount > 0 Then

                    ' For example, varchar with CHARACTER_MAXIMUM_LENGTH 50 gives "varchar(50)",
                    ' decimal with precision 18 and scale 2 gives "decimal(18,2)", and int stays
                    ' "int".
                    Select Case .Fields("DATA_TYPE").Value
                        Case "char", "varchar"
                            Data_Type = .Fields("DATA_TYPE").Value & "(" & .Fields("CHARACTER_MAXIMUM_LENGTH").Value & ")"
                        Case "numeric", "decimal"
                            Data_Type = .Fields("DATA_TYPE").Value & "(" & .Fields("NUMERIC_PRECISION").Value & "," & .Fields("NUMERIC_SCALE").Value & ")"
                        Case Else
                            Data_Type = .Fields("DATA_TYPE").Value
                    End Select

                    If Origem_Tabela <> "" Then
                        If Origem_Tabela = .Fields("COLUMN_NAME").Value Then Data_Type &= " IDENTITY(1,1)"
                    End If

                    ' IS_NULLABLE holds YES or NO and COLUMN_DEFAULT holds the stored expression
                    ' text, such as ((0)). A NULL default becomes "", the same value the caller
                    ' passes for a NULL source default, so the comparison is plain text.
                    Campo_Nulo_Consulta = .Fields("IS_NULLABLE").Value

                    If Not IsDBNull(.Fields("COLUMN_DEFAULT").Value) Then
                        Dados_Padrao_Consulta = .Fields("COLUMN_DEFAULT").Value
                    Else
                        Dados_Padrao_Consulta = ""
                    End If

                End If

                Coluna_Tabela = Coluna_Tabela

                ' One mismatch is enough. For example, source "varchar(100)" against local
                ' "varchar(50)", with equal nullability and default, still takes the drop path.
                If Data_Type_Atualizao <> Data_Type Or Campo_Nulo <> Campo_Nulo_Consulta Or Dados_Padrao <> Dados_Padrao_Consulta Then

                    Dim tb_Update_Alter = New ADODB.Recordset

                    With tb_Update_Alter

                        .ActiveConnection = CnBanco_Limpa
                        .CursorLocation = 3

                        If .State = 1 Then .Close()
                        ' Looks up the default constraint on the source side (CnBanco_Limpa). Its
                        ' name is what the caller will recreate locally.
                        NSQL = "SELECT dc.name AS CONSTRAINT_NAME FROM sys.default_constraints dc INNER JOIN sys.columns c ON dc.parent_object_id = c.object_id AND dc.parent_column_id = c.column_id WHERE c.name = '" & Texto_SQL(Coluna_Tabela) & "' AND OBJECT_NAME(dc.parent_object_id) = '" & Texto_SQL(Tabela) & "'"
                        .Open(NSQL, , 2, 1)
                        NSQL = String.Empty

                        If .RecordCount > 0 Then

                            Constraint_Name_Default = .Fields("CONSTRAINT_NAME").Value

                            With tb_Origem

                                If .State = 1 Then .Close()
                                ' The same lookup, run through tb_Origem, which is bound to
                                ' CnBanco, finds the default constraint now on the local column;
                                ' that one is dropped.
                                NSQL = "SELECT dc.name AS CONSTRAINT_NAME FROM sys.default_constraints dc INNER JOIN sys.columns c ON dc.parent_object_id = c.object_id AND dc.parent_column_id = c.column_id WHERE c.name = '" & Texto_SQL(Coluna_Tabela) & "' AND OBJECT_NAME(dc.parent_object_id) = '" & Texto_SQL(Tabela) & "'"
                                .Open(NSQL, , 2, 1)
                                NSQL = String.Empty

                                If .RecordCount > 0 Then

                                    Dim N_E_W_Alter As String = ""

                                    st_Status.Text = "Atualizando: " & .Fields("CONSTRAINT_NAME").Value & "..."
                                    Application.DoEvents()

                                    N_E_W_Alter = N_E_W_Alter & "ALTER TABLE " & Nome_SQL(Tabela) & " "
                                    N_E_W_Alter = N_E_W_Alter & "DROP CONSTRAINT " & Nome_SQL(.Fields("CONSTRAINT_NAME").Value) & " "

                                    Try
                                        ' A failed drop blanks the name, so the caller does not
                                        ' re-add a constraint that is still in place.
                                        CnBanco.Execute(N_E_W_Alter)
                                    Catch Exs As Exception
                                        Constraint_Name_Default = ""
                                    End Try
                                End If

                                .Close()
                                tb_Origem = Nothing
                            End With

                        Else

                            ' The source column has no default, so nothing will be re-added; any
                            ' local default is still dropped below.
                            Constraint_Name_Default = ""

                            With tb_Origem

                                If .State = 1 Then .Close()
                                NSQL = "SELECT dc.name AS CONSTRAINT_NAME FROM sys.default_constraints dc INNER JOIN sys.columns c ON dc.parent_object_id = c.object_id AND dc.parent_column_id = c.column_id WHERE c.name = '" & Texto_SQL(Coluna_Tabela) & "' AND OBJECT_NAME(dc.parent_object_id) = '" & Texto_SQL(Tabela) & "'"
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tb_Origem, NSQL)
                                NSQL = String.Empty

                                If .RecordCount > 0 Then

                                    Dim N_E_W_Alter As String = ""

                                    st_Status.Text = "Atualizando: " & .Fields("CONSTRAINT_NAME").Value & "..."
                                    Application.DoEvents()

                                    N_E_W_Alter = N_E_W_Alter & "ALTER TABLE " & Nome_SQL(Tabela) & " "
                                    N_E_W_Alter = N_E_W_Alter & "DROP CONSTRAINT " & Nome_SQL(.Fields("CONSTRAINT_NAME").Value) & " "

                                    Try
                                        Dim tbu = CnBanco.Execute(N_E_W_Alter)
                                    Catch Exs As Exception
                                        Constraint_Name_Default = ""
                                    End Try
                                End If

                                .Close()
                                tb_Origem = Nothing
                            End With

                        End If

                        .Close()
                        tb_Update_Alter = Nothing
                    End With

                    ' False tells the caller to build ALTER COLUMN; the local default was already
                    ' dropped here so that statement can proceed.
                    Return False

                Else
                    Return True
                End If

            End With

        Catch Ex As Exception
            ' After an exception the function ends without a Return, so it yields False, and the
            ' caller treats the column as different.
            Trata_Erros(Ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Function

    Private Function Texto_SQL(ByVal Valor As Object) As String
        ' Doubles single quotes so the value can sit inside a '...' literal; for example, O'Brien
        ' becomes O''Brien.
        Return Replace(CStr(Valor), "'", "''")
    End Function

    Private Function Nome_SQL(ByVal Valor As Object) As String
        ' Brackets a value as a T-SQL identifier and doubles any closing bracket; for example, a]b
        ' becomes [a]]b].
        Return "[" & Replace(CStr(Valor), "]", "]]") & "]"
    End Function

    Private Function Nulo_SQL(ByVal Valor As Object) As String
        ' Turns IS_NULLABLE (YES or NO) into NULL or NOT NULL.
        If UCase(CStr(Valor)) = "YES" Then Return "NULL"
        Return "NOT NULL"
    End Function

    Private Sub btn_Executar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Executar.Click

        Try

            ' The combo texts are compared with the sentinel "NÃO SELECIONADO"; when both combos
            ' show it, nothing runs.
            Dim Tabela_Receptor As String = cmb_Tabela.Text
            Dim View_Receptora As String = cmb_View.Text
            Dim N_E_W_CAMPOS As String = ""

            If Tabela_Receptor = "NÃO SELECIONADO" And View_Receptora = "NÃO SELECIONADO" Then
                Exit Sub
            End If

            Dim Coluna_Tabela As String = ""
            Dim Origem_Tabela As String = ""
            Dim Tabela_Receptor_Sistema As String = ""
            Dim View_Receptora_Sistema As String = ""
            Dim ID_Receptor_Sist As String = ""
            Dim End_Logradouro_Receptor As String = ""
            Dim Data_Type_Origem As String = ""
            Dim End_Logradouro_Receptor_Sistema As String = ""
            Dim Constraint_Name_Default As String = ""
            Dim Falha_Atualizacao As Boolean = False

            Dim N_E_W_SELECT As String

            st_Status.Text = "Inicializando dados..."
            Application.DoEvents()

            ' The form's TbLimpa is reused as the single cursor for every read below. It stays
            ' bound to the source connection, so each section closes it before opening its next
            ' query.
            Dim tb_Receptor = Me.TbLimpa

            If Tabela_Receptor <> "NÃO SELECIONADO" Then

                If tb_Receptor.State = 1 Then tb_Receptor.Close()
                ' The column in the first row returned is treated as the identity column. For
                ' example, if it is ID, ID's type text gets " IDENTITY(1,1)" in the generated DDL.
                N_E_W_SELECT = "SELECT COLUMN_NAME FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = '" & Texto_SQL(Tabela_Receptor) & "'"
                tb_Receptor.Open(N_E_W_SELECT, , 2, 1)
                N_E_W_SELECT = String.Empty

                If tb_Receptor.RecordCount > 0 Then
                    End_Logradouro_Receptor_Sistema = tb_Receptor.Fields("COLUMN_NAME").Value
                Else
                    End_Logradouro_Receptor_Sistema = ""
                End If

                If tb_Receptor.State = 1 Then tb_Receptor.Close()
                N_E_W_SELECT = "SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = '" & Texto_SQL(Tabela_Receptor) & "'"
                tb_Receptor.Open(N_E_W_SELECT, , 2, 1)
                N_E_W_SELECT = String.Empty

                Dim Conta_Alterar As Long = 0

                If tb_Receptor.RecordCount > 0 Then

                    st_Status.Text = "Processando backups..."
                    Application.DoEvents()

                    ' Busca_Count's count for this table name decides between altering an existing
                    ' table and creating it from the first column.
                    Conta_Alterar = Busca_Count("sys.Tables", "SELECT COUNT(Name) FROM sys.Tables WHERE Name = '" & Texto_SQL(Tabela_Receptor) & "'")

                    While Not tb_Receptor.EOF

                        ' Uses the same type-text rule as Get_DataType_Coluna_Tabela_Local, which
                        ' compares these strings directly, so the two rules must stay in step.
                        Select Case tb_Receptor.Fields("DATA_TYPE").Value
                            Case "char", "varchar"
                                Data_Type_Origem = tb_Receptor.Fields("DATA_TYPE").Value & "(" & tb_Receptor.Fields("CHARACTER_MAXIMUM_LENGTH").Value & ")"
                            Case "numeric", "decimal"
                                Data_Type_Origem = tb_Receptor.Fields("DATA_TYPE").Value & "(" & tb_Receptor.Fields("NUMERIC_PRECISION").Value & "," & tb_Receptor.Fields("NUMERIC_SCALE").Value & ")"
                            Case Else
                                Data_Type_Origem = tb_Receptor.Fields("DATA_TYPE").Value
                        End Select

                        If End_Logradouro_Receptor_Sistema <> "" Then
                            If End_Logradouro_Receptor_Sistema = tb_Receptor.Fields("COLUMN_NAME").Value Then
                                Data_Type_Origem &= " IDENTITY(1,1)"
                            End If
                        End If

                        st_Status.Text = "Verificando dados..."
                        Application.DoEvents()

                        N_E_W_CAMPOS = String.Empty

                        ' The table exists. A column that Busca_Count does not find is added; a
                        ' column that exists is altered only when the comparison function returns
                        ' False.
                        If Conta_Alterar > 0 Then

                            Dim Nome_Coluna As String = tb_Receptor.Fields("COLUMN_NAME").Value

                            st_Status.Text = "Comparando colunas..."
                            Application.DoEvents()

                            If Busca_Count("INFORMATION_SCHEMA.COLUMNS", "SELECT COUNT(COLUMN_NAME) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = '" & Texto_SQL(Tabela_Receptor) & "' AND COLUMN_NAME = '" & Texto_SQL(tb_Receptor.Fields("COLUMN_NAME").Value) & "'") <= 0 Then

                                N_E_W_CAMPOS = N_E_W_CAMPOS & "ALTER TABLE " & Nome_SQL(Tabela_Receptor) & " "

                                ' COLUMN_DEFAULT is appended as-is after DEFAULT, for example:
                                ' ALTER TABLE [TB_X] ADD [Qtd] int DEFAULT ((0)) NOT NULL.
                                If IsDBNull(tb_Receptor.Fields("COLUMN_DEFAULT").Value) Then
                                    N_E_W_CAMPOS = N_E_W_CAMPOS & "ADD " & Nome_SQL(tb_Receptor.Fields("COLUMN_NAME").Value) & " " & Data_Type_Origem & " " & Nulo_SQL(tb_Receptor.Fields("IS_NULLABLE").Value) & " "
                                Else
                                    N_E_W_CAMPOS = N_E_W_CAMPOS & "ADD " & Nome_SQL(tb_Receptor.Fields("COLUMN_NAME").Value) & " " & Data_Type_Origem & " DEFAULT " & tb_Receptor.Fields("COLUMN_DEFAULT").Value & " " & Nulo_SQL(tb_Receptor.Fields("IS_NULLABLE").Value) & " "
                                End If

                            Else

                                ' A NULL source default is passed as "", matching how the function
                                ' reads its own side. The call may drop the local default and sets
                                ' Constraint_Name_Default.
                                If Not Get_DataType_Coluna_Tabela_Local(Data_Type_Origem, tb_Receptor.Fields("IS_NULLABLE").Value, IIf(IsDBNull(tb_Receptor.Fields("COLUMN_DEFAULT").Value), "", tb_Receptor.Fields("COLUMN_DEFAULT").Value), Tabela_Receptor, tb_Receptor.Fields("COLUMN_NAME").Value, Constraint_Name_Default) Then

                                    N_E_W_CAMPOS = N_E_W_CAMPOS & "ALTER TABLE " & Nome_SQL(Tabela_Receptor) & " "
                                    N_E_W_CAMPOS = N_E_W_CAMPOS & "ALTER COLUMN " & Nome_SQL(tb_Receptor.Fields("COLUMN_NAME").Value) & " " & Data_Type_Origem & " " & Nulo_SQL(tb_Receptor.Fields("IS_NULLABLE").Value) & " "

                                    ' The re-added default reuses the source constraint name. Both
                                    ' ALTER statements sit in one string and run in a single
                                    ' Execute.
                                    If Trim(Constraint_Name_Default) <> "" Then
                                        N_E_W_CAMPOS = N_E_W_CAMPOS & "ALTER TABLE " & Nome_SQL(Tabela_Receptor) & " "
                                        N_E_W_CAMPOS = N_E_W_CAMPOS & "ADD CONSTRAINT " & Nome_SQL(Constraint_Name_Default) & " DEFAULT " & tb_Receptor.Fields("COLUMN_DEFAULT").Value & " FOR " & Nome_SQL(tb_Receptor.Fields("COLUMN_NAME").Value) & " "
                                    End If

                                End If

                            End If

                        Else

                            ' The table is missing, so it is created with just the current column,
                            ' for example CREATE TABLE [TB_X] ( [ID] int IDENTITY(1,1) NOT NULL ).
                            st_Status.Text = "Criando tabela..."
                            Application.DoEvents()

                            If Busca_Count("INFORMATION_SCHEMA.COLUMNS", "SELECT COUNT(COLUMN_NAME) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = '" & Texto_SQL(Tabela_Receptor) & "' AND COLUMN_NAME = '" & Texto_SQL(tb_Receptor.Fields("COLUMN_NAME").Value) & "'") <= 0 Then

                                N_E_W_CAMPOS = N_E_W_CAMPOS & "CREATE TABLE " & Nome_SQL(Tabela_Receptor) & " "
                                N_E_W_CAMPOS &= "("

                                If IsDBNull(tb_Receptor.Fields("COLUMN_DEFAULT").Value) Then
                                    N_E_W_CAMPOS = N_E_W_CAMPOS & vbTab & Nome_SQL(tb_Receptor.Fields("COLUMN_NAME").Value) & " " & Data_Type_Origem & " " & Nulo_SQL(tb_Receptor.Fields("IS_NULLABLE").Value) & " "
                                Else
                                    N_E_W_CAMPOS = N_E_W_CAMPOS & vbTab & Nome_SQL(tb_Receptor.Fields("COLUMN_NAME").Value) & " " & Data_Type_Origem & " DEFAULT " & tb_Receptor.Fields("COLUMN_DEFAULT").Value & " " & Nulo_SQL(tb_Receptor.Fields("IS_NULLABLE").Value) & " "
                                End If

                                N_E_W_CAMPOS &= ")"

                            End If

                            ' Set even when the column was found, so only the first row can reach
                            ' CREATE TABLE; every later column takes the ALTER TABLE path.
                            Conta_Alterar = 1

                        End If

                        ' An empty statement means no change was needed for this column, and the
                        ' cursor just advances.
                        If Trim(N_E_W_CAMPOS) <> "" Then

                            While True
                                Try

                                    st_Status.Text = "Executando atualização em todas as tabelas."
                                    Application.DoEvents()

                                    Dim tbcp = CnBanco.Execute(N_E_W_CAMPOS)
                                    ' MoveNext is called on both the success and the failure path,
                                    ' so a failed statement moves on to the next column instead of
                                    ' repeating. Execute errors are reported and noted for the
                                    ' final message.
                                    tb_Receptor.MoveNext()
                                    Exit While

                                Catch Exs As Exception
                                    ' This flag is the only way a column failure reaches the
                                    ' closing message; the loop then carries on with the next
                                    ' column.
                                    Falha_Atualizacao = True
                                    Trata_Erros(Exs.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
                                    tb_Receptor.MoveNext()
                                    Exit While
                                End Try
                            End While

                        Else
                            tb_Receptor.MoveNext()
                        End If

                    End While

                End If

                If tb_Receptor.State = 1 Then tb_Receptor.Close()

                st_Status.Text = "Procurando tabelas..."
                Application.DoEvents()

                ' Reads the source table's primary key, one row per key column in key order; the
                ' constraint name repeats on each row.
                N_E_W_SELECT = "SELECT tc.CONSTRAINT_NAME, kcu.COLUMN_NAME FROM INFORMATION_SCHEMA.TABLE_CONSTRAINTS tc INNER JOIN INFORMATION_SCHEMA.KEY_COLUMN_USAGE kcu ON tc.CONSTRAINT_NAME = kcu.CONSTRAINT_NAME WHERE tc.CONSTRAINT_TYPE = 'PRIMARY KEY' AND tc.TABLE_NAME = '" & Texto_SQL(Tabela_Receptor) & "' ORDER BY kcu.ORDINAL_POSITION"
                tb_Receptor.Open(N_E_W_SELECT, , 2, 1)
                N_E_W_SELECT = String.Empty

                If tb_Receptor.RecordCount > 0 Then

                    Dim Conta_Chave As Long = 0
                    ' The key is added only when Busca_Count finds no constraint with the name
                    ' taken from the first row.
                    Conta_Chave = Busca_Count("INFORMATION_SCHEMA.TABLE_CONSTRAINTS", "SELECT COUNT(CONSTRAINT_NAME) FROM INFORMATION_SCHEMA.TABLE_CONSTRAINTS WHERE CONSTRAINT_NAME = '" & Texto_SQL(tb_Receptor.Fields("CONSTRAINT_NAME").Value) & "'")

                    If Conta_Chave <= 0 Then

                        st_Status.Text = "Procurando tabelas..."
                        Application.DoEvents()

                        N_E_W_CAMPOS = String.Empty
                        N_E_W_CAMPOS = N_E_W_CAMPOS & "ALTER TABLE " & Nome_SQL(Tabela_Receptor) & " "
                        N_E_W_CAMPOS = N_E_W_CAMPOS & "ADD CONSTRAINT " & Nome_SQL(tb_Receptor.Fields("CONSTRAINT_NAME").Value) & " PRIMARY KEY" & " "
                        N_E_W_CAMPOS &= "("

                        ' For example, key columns ID and Seq build "ADD CONSTRAINT [PK_X] PRIMARY
                        ' KEY ( [ID], [Seq],". The trailing comma is cut below before the closing
                        ' parenthesis is added.
                        While Not tb_Receptor.EOF
                            N_E_W_CAMPOS = N_E_W_CAMPOS & vbTab & Nome_SQL(tb_Receptor.Fields("COLUMN_NAME").Value) & ","
                            tb_Receptor.MoveNext()
                        End While

                        If Strings.Right(N_E_W_CAMPOS, 1) = "," Then
                            N_E_W_CAMPOS = Mid(N_E_W_CAMPOS, 1, Len(N_E_W_CAMPOS) - 1)
                        End If

                        N_E_W_CAMPOS &= ")"

                        ' The body runs once. A failed key statement is dropped silently and does
                        ' not set Falha_Atualizacao.
                        While True
                            Try
                                Dim tbcp = CnBanco.Execute(N_E_W_CAMPOS)
                                Exit While
                            Catch Exs As Exception
                                Exit While
                            End Try
                        End While

                    Else
                        tb_Receptor.MoveNext()
                    End If

                End If

                If tb_Receptor.State = 1 Then tb_Receptor.Close()

                st_Status.Text = "Procurando chaves estrangeiras..."
                Application.DoEvents()

                ' Returns one row per foreign-key column pair on the source table: the constraint
                ' name, the local column, the referenced table and the referenced column.
                N_E_W_SELECT = "SELECT fk.name AS FK_NAME, COL_NAME(fkc.parent_object_id, fkc.parent_column_id) AS FK_COLUMN, OBJECT_NAME(fk.referenced_object_id) AS REF_TABLE, COL_NAME(fkc.referenced_object_id, fkc.referenced_column_id) AS REF_COLUMN FROM sys.foreign_keys fk INNER JOIN sys.foreign_key_columns fkc ON fk.object_id = fkc.constraint_object_id WHERE OBJECT_NAME(fk.parent_object_id) = '" & Texto_SQL(Tabela_Receptor) & "'"
                tb_Receptor.Open(N_E_W_SELECT, , 2, 1)
                N_E_W_SELECT = String.Empty

                If tb_Receptor.RecordCount > 0 Then

                    Dim Conta_Estrangeira As Long = 0

                    While Not tb_Receptor.EOF

                        ' Each row is checked by constraint name and added only when Busca_Count
                        ' finds none. A failed statement moves on without setting
                        ' Falha_Atualizacao.
                        Conta_Estrangeira = Busca_Count("INFORMATION_SCHEMA.TABLE_CONSTRAINTS", "SELECT COUNT(CONSTRAINT_NAME) FROM INFORMATION_SCHEMA.TABLE_CONSTRAINTS WHERE CONSTRAINT_NAME = '" & Texto_SQL(tb_Receptor.Fields("FK_NAME").Value) & "'")

                        If Conta_Estrangeira <= 0 Then

                            st_Status.Text = "Criando chave estrangeira..."
                            Application.DoEvents()

                            N_E_W_CAMPOS = String.Empty
                            N_E_W_CAMPOS = N_E_W_CAMPOS & "ALTER TABLE " & Nome_SQL(Tabela_Receptor) & " "
                            N_E_W_CAMPOS = N_E_W_CAMPOS & "ADD CONSTRAINT " & Nome_SQL(tb_Receptor.Fields("FK_NAME").Value) & " FOREIGN KEY (" & Nome_SQL(tb_Receptor.Fields("FK_COLUMN").Value) & ") REFERENCES " & Nome_SQL(tb_Receptor.Fields("REF_TABLE").Value) & " (" & Nome_SQL(tb_Receptor.Fields("REF_COLUMN").Value) & ")" & " "

                            While True
                                Try
                                    Dim tbcp = CnBanco.Execute(N_E_W_CAMPOS)
                                    tb_Receptor.MoveNext()
                                    Exit While
                                Catch Exs As Exception
                                    tb_Receptor.MoveNext()
                                    Exit While
                                End Try
                            End While

                        Else
                            tb_Receptor.MoveNext()
                        End If

                    End While

                End If

            End If

            ' Runs whether or not a table was chosen. The procedure searched for is SP_ followed
            ' by the table name, for example SP_TB_X for TB_X. Any error in this block, including
            ' during the read, is swallowed.
            While True
                Try

                    If tb_Receptor.State = 1 Then tb_Receptor.Close()

                    st_Status.Text = "Procurando SP..."
                    Application.DoEvents()

                    N_E_W_SELECT = "SELECT o.name, m.definition FROM sys.sql_modules m INNER JOIN sys.procedures o ON m.object_id = o.object_id WHERE o.name = 'SP_" & Texto_SQL(Tabela_Receptor) & "'"
                    tb_Receptor.Open(N_E_W_SELECT, , 2, 1)
                    N_E_W_SELECT = String.Empty

                    Dim Conta_Procedure As Long = 0

                    If tb_Receptor.RecordCount > 0 Then

                        Conta_Procedure = Busca_Count("sys.Procedures", "SELECT COUNT(name) FROM sys.Procedures WHERE name = '" & Texto_SQL(tb_Receptor.Fields("name").Value) & "'")

                        If Conta_Procedure > 0 Then
                            st_Status.Text = "Alterando procedimento..."
                            Application.DoEvents()

                            ' Mid from position 7 drops the first six characters, so a definition
                            ' starting with CREATE loses that keyword: "CREATE PROCEDURE SP_TB_X
                            ' ..." becomes "ALTER PROCEDURE SP_TB_X ...". Busca_Count's result
                            ' selects ALTER when the name already exists.
                            Dim tbcp = CnBanco.Execute("ALTER" & Mid(tb_Receptor.Fields("definition").Value, 7, Len(tb_Receptor.Fields("definition").Value)))
                        Else
                            st_Status.Text = "Criando procedimento..."
                            Application.DoEvents()

                            Dim tbcp = CnBanco.Execute("CREATE" & Mid(tb_Receptor.Fields("definition").Value, 7, Len(tb_Receptor.Fields("definition").Value)))
                        End If

                    End If

                    Exit While

                Catch Exs As Exception
                    Exit While
                End Try
            End While

            ' Copies the column-level extended properties of dbo.<table> from the source, writing
            ' each value on CnBanco under the name MS_Description. sp_addextendedproperty fails if
            ' the property already exists, and the inner Catch then just moves to the next row.
            While True
                Try

                    st_Status.Text = "Procurando descrições..."
                    Application.DoEvents()

                    If tb_Receptor.State = 1 Then tb_Receptor.Close()

                    ' The casts turn the sysname name and sql_variant value returned by
                    ' fn_listextendedproperty into plain varchar text before they are quoted
                    ' below.
                    N_E_W_SELECT = "SELECT CAST(objname AS VARCHAR(128)) AS COLUNA, CAST(value AS VARCHAR(8000)) AS DESCRICAO FROM fn_listextendedproperty(NULL, 'SCHEMA', 'dbo', 'TABLE', '" & Texto_SQL(Tabela_Receptor) & "', 'COLUMN', NULL)"
                    tb_Receptor.Open(N_E_W_SELECT, , 2, 1)
                    N_E_W_SELECT = String.Empty

                    If tb_Receptor.RecordCount > 0 Then

                        While Not tb_Receptor.EOF

                            st_Status.Text = "Atualizando descrições..."
                            Application.DoEvents()

                            While True
                                Try
                                    Dim tbcp = CnBanco.Execute("EXEC sp_addextendedproperty 'MS_Description', '" & Texto_SQL(tb_Receptor.Fields("DESCRICAO").Value) & "', 'SCHEMA', 'dbo', 'TABLE', '" & Texto_SQL(Tabela_Receptor) & "', 'COLUMN', '" & Texto_SQL(tb_Receptor.Fields("COLUNA").Value) & "'")
                                    tb_Receptor.MoveNext()
                                    Exit While
                                Catch Exs As Exception
                                    tb_Receptor.MoveNext()
                                    Exit While
                                End Try
                            End While

                        End While

                    End If

                    Exit While

                Catch Exs As Exception
                    Exit While
                End Try
            End While

            ' The view is copied only when one was selected, whether or not a table was.
            If View_Receptora <> "NÃO SELECIONADO" Then

                While True
                    Try

                        If tb_Receptor.State = 1 Then tb_Receptor.Close()

                        st_Status.Text = "Procurando views..."
                        Application.DoEvents()

                        ' Looks up the view on the source by its exact name, together with its
                        ' stored definition text.
                        N_E_W_SELECT = "SELECT o.name, m.definition FROM sys.sql_modules m INNER JOIN sys.views o ON m.object_id = o.object_id WHERE o.name = '" & Texto_SQL(View_Receptora) & "'"
                        tb_Receptor.Open(N_E_W_SELECT, , 2, 1)
                        N_E_W_SELECT = String.Empty

                        Dim Conta_View As Long = 0

                        If tb_Receptor.RecordCount > 0 Then

                            ' The count selects between ALTER and CREATE below.
                            Conta_View = Busca_Count("sys.Views", "SELECT COUNT(name) FROM sys.Views WHERE name = '" & Texto_SQL(View_Receptora) & "'")

                            N_E_W_CAMPOS = String.Empty
                            N_E_W_CAMPOS = tb_Receptor.Fields("definition").Value
                            ' Tabs and carriage returns are removed, while line feeds stay, so the
                            ' statement's lines remain separated.
                            N_E_W_CAMPOS = Replace(N_E_W_CAMPOS, vbTab, "")
                            N_E_W_CAMPOS = Replace(N_E_W_CAMPOS, vbCr, "")
                            ' The header is matched ignoring case, and WITH VIEW_METADATA is
                            ' inserted right after the "VIEW DBO.<name>" header.
                            N_E_W_CAMPOS = Replace(N_E_W_CAMPOS, "VIEW DBO." & tb_Receptor.Fields("name").Value, "VIEW DBO." & tb_Receptor.Fields("name").Value & " " & "WITH VIEW_METADATA" & " ", 1, -1, CompareMethod.Text)

                            ' Uses the same six-character swap as the procedure; for example,
                            ' "CREATE VIEW DBO.vwFrX WITH VIEW_METADATA AS ..." becomes "ALTER
                            ' VIEW DBO.vwFrX WITH VIEW_METADATA AS ...".
                            If Conta_View > 0 Then
                                st_Status.Text = "Alterando view..."
                                Application.DoEvents()

                                Dim tbcp = CnBanco.Execute("ALTER" & Mid(N_E_W_CAMPOS, 7, Len(N_E_W_CAMPOS)))
                            Else
                                st_Status.Text = "Criando view..."
                                Application.DoEvents()

                                Dim tbcp = CnBanco.Execute("CREATE" & Mid(N_E_W_CAMPOS, 7, Len(N_E_W_CAMPOS)))
                            End If

                        End If

                        Exit While

                    Catch Exs As Exception
                        Exit While
                    End Try
                End While

            End If

            If tb_Receptor.State = 1 Then tb_Receptor.Close()

            tb_Receptor = Nothing

            ' Reached whenever no exception escapes to the outer Catch. A failed column statement
            ' changes this message; other failures above were swallowed.
            Dim Retorno As MsgBoxResult = MsgBox(IIf(Falha_Atualizacao, "Atualização concluída com erros.", "Atualização concluída com sucesso."), vbInformation + vbOKOnly, My.Application.Info.Title)
            st_Status.Text = "Pronto"

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            ' The help button raises the key bound to Cd_Ajuda, so the button and the keyboard
            ' share one path. Busca_Descricao_Tecla supplies the key's name, which is wrapped in
            ' braces for SendKeys.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Autocompletes while the user types, treating the caret position as the length of the typed
    ''' prefix. The first item whose first pos characters match, ignoring case, replaces the text
    ''' and the caret returns to pos. If none matches, the character just before the caret is
    ''' removed; for example, "TBX" with the caret at 3 and no item starting with TBX becomes "TB"
    ''' with the caret at 2. When pos is 0, the text is left alone.
    ''' </summary>
    Private Sub cmb_Tabela_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Tabela.TextChanged

        Try

            Dim cbo As ComboBox
            Dim Pesquisa As String
            Dim pos As Integer
            Dim xFound As Boolean
            Dim i As Integer

            cbo = CType(sender, ComboBox)
            Pesquisa = cbo.Text
            pos = cbo.SelectionStart

            If pos <> 0 Then

                xFound = False

                For i = 0 To cbo.Items.Count - 1

                    If UCase(Mid(cbo.Items(i), 1, pos)) = UCase(Mid(Pesquisa, 1, pos)) Then
                        cbo.Text = cbo.Items(i)
                        cbo.SelectionStart = pos
                        xFound = True
                        Exit For
                    End If

                Next

                If xFound = False Then
                    cbo.Text = Mid(Pesquisa, 1, pos - 1) + Mid(Pesquisa, pos + 1)
                    cbo.SelectionStart = pos - 1
                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Applies the same prefix autocomplete rule to the view combo.
    ''' </summary>
    Private Sub cmb_View_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_View.TextChanged

        Try

            Dim cbo As ComboBox
            Dim Pesquisa As String
            Dim pos As Integer
            Dim xFound As Boolean
            Dim i As Integer

            cbo = CType(sender, ComboBox)
            Pesquisa = cbo.Text
            pos = cbo.SelectionStart

            If pos <> 0 Then

                xFound = False

                For i = 0 To cbo.Items.Count - 1

                    If UCase(Mid(cbo.Items(i), 1, pos)) = UCase(Mid(Pesquisa, 1, pos)) Then
                        cbo.Text = cbo.Items(i)
                        cbo.SelectionStart = pos
                        xFound = True
                        Exit For
                    End If

                Next

                If xFound = False Then
                    cbo.Text = Mid(Pesquisa, 1, pos - 1) + Mid(Pesquisa, pos + 1)
                    cbo.SelectionStart = pos - 1
                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' A blank search box falls back to Ds_Tabela when that is set. FindString returns the first
    ''' item starting with the text, ignoring case; a result of -1 is replaced by index 0, the
    ''' sentinel.
    ''' </summary>
    Private Sub btn_Pesquisa_Tabela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisa_Tabela.Click

        If Trim(txt_Pesquisa.Text) = "" Then
            If Ds_Tabela <> "" Then txt_Pesquisa.Text = Ds_Tabela
        End If

        cmb_Tabela.SelectedIndex = cmb_Tabela.FindString(txt_Pesquisa.Text)

        If cmb_Tabela.SelectedIndex = -1 Then
            cmb_Tabela.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Uses the same search rule for the view combo, falling back to Ds_View when the box is blank.
    ''' </summary>
    Private Sub btn_Pesquisa_View_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisa_View.Click

        If Trim(txt_Pesquisa.Text) = "" Then
            If Ds_View <> "" Then txt_Pesquisa.Text = Ds_View
        End If

        cmb_View.SelectedIndex = cmb_View.FindString(txt_Pesquisa.Text)

        If cmb_View.SelectedIndex = -1 Then
            cmb_View.SelectedIndex = 0
        End If

    End Sub

    Private Sub txt_Pesquisa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pesquisa.GotFocus
        Procedures.ComFocus(Me, txt_Pesquisa, "Texto para Pesquisa das Tabelas.", 1)
    End Sub

    Private Sub txt_Pesquisa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pesquisa.KeyPress
        ' Each typed character is replaced by whatever Funcoes.Letras returns for it.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Pesquisa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pesquisa.LostFocus
        Procedures.SemFocus(Me, txt_Pesquisa, 1)
    End Sub

End Class
