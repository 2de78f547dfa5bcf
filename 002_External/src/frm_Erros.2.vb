' Brings one local table's structure in line with a remote reference database whose catalog is
' named Limpa. A button click passes the screen's form name to Carrega_Vetor_Correcoes, which
' reads the table and view names from Variaveis and hands them to Atualiza_Scripts.
' Conectar_Remoto opens CnBanco_Limpa, and Get_DataType_Coluna_Tabela_Local queries it, so that
' connection has to be open before the comparison runs. Get_DataType_Coluna_Tabela_Local reads one
' local column through Variaveis.CnBanco, writes its type with Tipo_Coluna and compares it with
' the caller's expected values. On any difference it looks up the remote default constraint and
' drops the local one. Progress is shown in st_Status, and errors caught in these methods go to
' Procedures.Trata_Erros instead of being rethrown.
Imports ADODB

Partial Public Class frm_Erros
    Inherits System.Windows.Forms.Form

#Region "Declaração"
    ''' <summary>
    ''' Connection to the Limpa catalog on My.Settings.Servidor_Limpa. It lives as long as the form
    ''' and is reused across calls. Conectar_Remoto opens it, and Get_DataType_Coluna_Tabela_Local
    ''' reads the reference default constraints through it.
    ''' </summary>
    Dim CnBanco_Limpa As New Connection
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Tables and views that Atualiza_Scripts compares with the remote clean database.
    ''' </summary>
    Private Vetor_Tabela() As String
    Private Vetor_View() As String
#End Region

#Region "Carrega Tabelas e Views a Corrigir"
    ''' <summary>
    ''' The screen's table and view are the ones Informacao_Tabelas last recorded in Ds_Tabela and
    ''' Ds_View; Atualiza_Scripts then brings their local structure in line with the remote one.
    ''' </summary>
    Private Sub Carrega_Vetor_Correcoes(ByVal Ds_Nome_Formulario As String)
        Try
            st_Status.Text = "Aguarde... Carregando Tabelas do Programa " & Ds_Nome_Formulario & "."
            ' Lets the status label repaint before the work that follows blocks the UI thread.
            Application.DoEvents()
            ' Concatenating with "" turns a Nothing name into an empty string, so each array
            ' always holds exactly one string.
            Vetor_Tabela = New String() {Variaveis.Ds_Tabela & ""}
            Vetor_View = New String() {Variaveis.Ds_View & ""}
            Atualiza_Scripts()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try
    End Sub
#End Region

#Region "Conectar Servidor Remoto - Final da Manutenção"
    Private Sub Conectar_Remoto()
        Try
            Dim Cnn_String As String = ""
            Cnn_String = "Provider=SQLOLEDB.1;Password=<password>;Persist Security Info = True; User ID = usuario_app;Initial Catalog = Limpa; Data Source = " & My.Settings.Servidor_Limpa
            st_Status.Text = "Aguarde... Abrindo Conexão Servidor Remoto."
            Application.DoEvents()
            ' An open ADO connection keeps its ConnectionString read-only, so it is closed first;
            ' this also lets the method run again safely.
            If CnBanco_Limpa.State = ObjectStateEnum.adStateOpen Then CnBanco_Limpa.Close()
            ' Both timeouts are in seconds.
            CnBanco_Limpa.ConnectionTimeout = 120
            CnBanco_Limpa.CommandTimeout = 120
            ' A client-side cursor is inherited by recordsets opened on this connection, so their
            ' RecordCount is filled in.
            CnBanco_Limpa.CursorLocation = CursorLocationEnum.adUseClientBatch
            CnBanco_Limpa.ConnectionString = Cnn_String
            ' The user and password come from the ConnectionString. The -1 option is
            ' adConnectUnspecified, so the connection opens synchronously.
            CnBanco_Limpa.Open("", "", "", -1)
            ' The local copy of the string, which holds the credentials, is cleared once the
            ' connection is open.
            Cnn_String = String.Empty
        Catch Excpt As Exception
            Procedures.Trata_Erros(Excpt.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try
    End Sub
#End Region

#Region "Procura Tipo de Dados no Banco de Dados Local e caso Exista Diferença"
    ''' <summary>
    ''' A column's type as its definition writes it, from a row of INFORMATION_SCHEMA.COLUMNS: the
    ''' character and binary types with their length ("max" where it is -1), decimal and numeric with
    ''' precision and scale joined by a comma and a space ("decimal(18, 2)"), any other type by name
    ''' alone. The clean database's column and the local one are both written here, so an unchanged
    ''' column compares equal.
    ''' </summary>
    Private Shared Function Tipo_Coluna(ByVal Rs As ADODB.Recordset) As String
        Select Case Rs.Fields("DATA_TYPE").Value
            Case "varchar", "char", "nvarchar", "nchar", "varbinary", "binary"
                Return Rs.Fields("DATA_TYPE").Value & "(" & IIf(Rs.Fields("CHARACTER_MAXIMUM_LENGTH").Value = -1, "max", Rs.Fields("CHARACTER_MAXIMUM_LENGTH").Value) & ")"
            Case "decimal", "numeric"
                Return Rs.Fields("DATA_TYPE").Value & "(" & Rs.Fields("NUMERIC_PRECISION").Value & ", " & Rs.Fields("NUMERIC_SCALE").Value & ")"
            Case Else
                Return CStr(Rs.Fields("DATA_TYPE").Value)
        End Select
    End Function

    ''' <summary>
    ''' Returns True only when the local column's type text, nullability ("NULL" or "NOT NULL") and
    ''' default text all equal the caller's values. For example, expecting "varchar(50)", "NOT NULL"
    ''' and "" when the local column is nullable gives False. After a caught exception the result
    ''' stays at Boolean's default, False.
    ''' </summary>
    Private Function Get_DataType_Coluna_Tabela_Local(ByVal Data_Type_Atualizao As String, ByVal Campo_Nulo As String, ByVal Dados_Padrao As String,
                                                      ByVal Tabela As String, ByVal Coluna_Tabela As String, ByRef Constraint_Name_Default As String) As Boolean
        Try
            Dim Data_Type, _Campo_Nulo, _Campo_Identity, _Dados_padrao, Sql_Hist, _Nome_Constraint_Default As String
            Dim _Sql_Exclusao As String
            Dim RsTabela As New Recordset
            Dim RsDefault As Recordset

            Data_Type = ""
            _Campo_Identity = ""
            _Campo_Nulo = ""
            _Dados_padrao = ""
            Sql_Hist = ""

            With RsTabela
                ' Both lookups below read the local database. They filter by table and column name
                ' only, without the schema.
                .ActiveConnection = Variaveis.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch
                st_Status.Text = "Aguarde... Verificando Tipo Dados Tabela Local."
                Application.DoEvents()

                If .State = ObjectStateEnum.adStateOpen Then .Close()

                '------------[ Inicio Nome Coluna Identity ]------------
                Sql_Hist = "SELECT TABLE_NAME, COLUMN_NAME " & _
                           "FROM INFORMATION_SCHEMA.COLUMNS " & _
                           "WHERE COLUMNPROPERTY(OBJECT_ID(QUOTENAME(TABLE_SCHEMA) + '.' + QUOTENAME(TABLE_NAME)), COLUMN_NAME, 'ISIDENTITY') = 1 " & _
                           "AND TABLE_NAME ='" & Replace(Tabela, "'", "''") & "' " & _
                           "AND COLUMN_NAME = '" & Replace(Coluna_Tabela, "'", "''") & "'"
                .Open(Sql_Hist, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                Sql_Hist = String.Empty
                ' RecordCount is known here because the cursor is client-side. A row means the
                ' column is an identity column.
                If .RecordCount > 0 Then
                    _Campo_Identity = CStr(.Fields("COLUMN_NAME").Value)
                Else
                    _Campo_Identity = ""
                End If
                '------------[ Final Nome Coluna Identity ]------------

                If .State = ObjectStateEnum.adStateOpen Then .Close()

                '------------[ Inicio Magica ]------------
                Sql_Hist = "SELECT COLUMN_NAME, DATA_TYPE, " & _
                                  "CASE " & _
                                       "WHEN IS_NULLABLE = 'NO' THEN 'NOT NULL' " & _
                                       "ELSE 'NULL' " & _
                                  "END AS IS_NULLABLE, " & _
                                  "CHARACTER_MAXIMUM_LENGTH, " & _
                                  "NUMERIC_PRECISION, " & _
                                  "NUMERIC_SCALE, " & _
                                  "COLUMN_DEFAULT " & _
                           "FROM INFORMATION_SCHEMA.COLUMNS " & _
                           "WHERE INFORMATION_SCHEMA.COLUMNS.TABLE_NAME='" & Replace(Tabela, "'", "''") & "' " & _
                           "AND INFORMATION_SCHEMA.COLUMNS.COLUMN_NAME = '" & Replace(Coluna_Tabela, "'", "''") & "'"
                .Open(Sql_Hist, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                Sql_Hist = String.Empty

                ' If the column does not exist locally, all three values stay "", so any non-empty
                ' expected value counts as a difference.
                If .RecordCount > 0 Then
                    Data_Type = Tipo_Coluna(RsTabela)
                    If _Campo_Identity <> "" Then
                        ' The suffix keeps its leading and trailing spaces, so an identity column
                        ' must be expected as, for example, "int IDENTITY(1,1) ".
                        If _Campo_Identity = .Fields("COLUMN_NAME").Value Then Data_Type = Data_Type & " IDENTITY(1,1) "
                    End If
                    ' The query has already mapped IS_NULLABLE to 'NOT NULL' or 'NULL', the same
                    ' words the caller passes in Campo_Nulo.
                    _Campo_Nulo = CStr(.Fields("IS_NULLABLE").Value)
                    If Not IsDBNull(.Fields("COLUMN_DEFAULT").Value) Then
                        ' This is the default text as SQL Server stores it, parentheses included,
                        ' such as "((0))". It must match Dados_Padrao character for character.
                        _Dados_padrao = CStr(.Fields("COLUMN_DEFAULT").Value)
                    Else
                        _Dados_padrao = ""
                    End If
                End If
                '------------[ Final Magica ]------------

                If Data_Type_Atualizao <> Data_Type _
                Or Campo_Nulo <> _Campo_Nulo _
                Or Dados_Padrao <> _Dados_padrao Then

                    ' Reached on any difference. The default constraint for the same table and
                    ' column is looked up on the remote connection.
                    RsDefault = New Recordset
                    With RsDefault
                        .ActiveConnection = CnBanco_Limpa
                        .CursorLocation = CursorLocationEnum.adUseClientBatch

                        If .State = ObjectStateEnum.adStateOpen Then .Close()

                        Sql_Hist = "SELECT DFT.NAME AS CONSTRAINT_NAME, " & _
                                           "TBL.NAME AS TBL_NAME, " & _
                                           "COL.NAME AS COLUNA_NAME " & _
                                   "FROM SYS.DEFAULT_CONSTRAINTS DFT, " & _
                                        "SYS.TABLES TBL, " & _
                                        "SYS.COLUMNS COL " & _
                                   "WHERE DFT.PARENT_OBJECT_ID = TBL.OBJECT_ID " & _
                                   "AND DFT.PARENT_COLUMN_ID = COL.COLUMN_ID " & _
                                   "AND COL.OBJECT_ID = TBL.OBJECT_ID " & _
                                   "AND COL.NAME = '" & Replace(Coluna_Tabela, "'", "''") & "' " & _
                                   "AND TBL.NAME = '" & Replace(Tabela, "'", "''") & "'"
                        .Open(Sql_Hist, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                        Sql_Hist = String.Empty
                        If .RecordCount > 0 Then
                            ' The remote constraint's name goes back to the caller through the
                            ' ByRef argument.
                            Constraint_Name_Default = .Fields("CONSTRAINT_NAME").Value
                            With RsTabela
                                ' After closing, RsTabela still has the local ActiveConnection, so
                                ' this repeated query reads the local default constraint, not the
                                ' remote one.
                                If .State = ObjectStateEnum.adStateOpen Then .Close()
                                Sql_Hist = "SELECT DFT.NAME AS CONSTRAINT_NAME, " & _
                                                   "TBL.NAME AS TBL_NAME, " & _
                                                   "COL.NAME AS COLUNA_NAME " & _
                                           "FROM SYS.DEFAULT_CONSTRAINTS DFT, " & _
                                                "SYS.TABLES TBL, " & _
                                                "SYS.COLUMNS COL " & _
                                           "WHERE DFT.PARENT_OBJECT_ID = TBL.OBJECT_ID " & _
                                           "AND DFT.PARENT_COLUMN_ID = COL.COLUMN_ID " & _
                                           "AND COL.OBJECT_ID = TBL.OBJECT_ID " & _
                                           "AND COL.NAME = '" & Replace(Coluna_Tabela, "'", "''") & "' " & _
                                           "AND TBL.NAME = '" & Replace(Tabela, "'", "''") & "'"
                                .Open(Sql_Hist, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                                Sql_Hist = String.Empty
                                If .RecordCount > 0 Then
                                    _Nome_Constraint_Default = ""
                                    st_Status.Text = "Aguarde... Excluindo Constraint " & .Fields("CONSTRAINT_NAME").Value & "."
                                    Application.DoEvents()

                                    ' Closing brackets inside names are doubled so the bracketed
                                    ' identifiers stay intact. The table is always addressed in
                                    ' the dbo schema.
                                    _Nome_Constraint_Default = _Nome_Constraint_Default & "ALTER TABLE [dbo].[" & Replace(Tabela, "]", "]]") & "]" & vbCrLf
                                    _Nome_Constraint_Default = _Nome_Constraint_Default & "DROP CONSTRAINT [" & Replace(CStr(.Fields("CONSTRAINT_NAME").Value), "]", "]]") & "]" & vbCrLf

                                    Try
                                        Variaveis.CnBanco.Execute(_Nome_Constraint_Default)
                                    Catch df As Exception
                                        ' A failed drop clears the returned name, so the caller
                                        ' gets "" even though the remote column has a default.
                                        Constraint_Name_Default = ""
                                    End Try

                                End If
                                .Close()
                                ' RsTabela is released here. The only path that reaches this line
                                ' leaves the function at Exit Function, so the RsTabela check
                                ' after the outer With is never reached with Nothing.
                                RsTabela = Nothing
                            End With
                        Else
                            ' The remote column has no default, so "" is returned. Any local
                            ' default is still dropped below.
                            Constraint_Name_Default = ""
                            With RsTabela
                                If .State = ObjectStateEnum.adStateOpen Then .Close()
                                Sql_Hist = "SELECT DFT.NAME AS CONSTRAINT_NAME, " & _
                                                   "TBL.NAME AS TBL_NAME, " & _
                                                   "COL.NAME AS COLUNA_NAME " & _
                                           "FROM SYS.DEFAULT_CONSTRAINTS DFT, " & _
                                                "SYS.TABLES TBL, " & _
                                                "SYS.COLUMNS COL " & _
                                           "WHERE DFT.PARENT_OBJECT_ID = TBL.OBJECT_ID " & _
                                           "AND DFT.PARENT_COLUMN_ID = COL.COLUMN_ID " & _
                                           "AND COL.OBJECT_ID = TBL.OBJECT_ID " & _
                                           "AND COL.NAME = '" & Replace(Coluna_Tabela, "'", "''") & "' " & _
                                           "AND TBL.NAME = '" & Replace(Tabela, "'", "''") & "'"
                                .Open(Sql_Hist, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                                Sql_Hist = String.Empty
                                If .RecordCount > 0 Then
                                    _Sql_Exclusao = ""
                                    st_Status.Text = "Aguarde... Excluindo Constraint " & .Fields("CONSTRAINT_NAME").Value & "."
                                    Application.DoEvents()

                                    _Sql_Exclusao = _Sql_Exclusao & "ALTER TABLE [dbo].[" & Replace(Tabela, "]", "]]") & "]" & vbCrLf
                                    _Sql_Exclusao = _Sql_Exclusao & "DROP CONSTRAINT [" & Replace(CStr(.Fields("CONSTRAINT_NAME").Value), "]", "]]") & "]" & vbCrLf

                                    Try
                                        Variaveis.CnBanco.Execute(_Sql_Exclusao)
                                    Catch df As Exception
                                        Constraint_Name_Default = ""
                                    End Try

                                End If
                                .Close()
                                RsTabela = Nothing
                            End With
                        End If

                        .Close()
                        RsDefault = Nothing
                    End With

                    ' False tells the caller the column differs. By this point any local default
                    ' constraint has been dropped, or an attempt to drop it has been made.
                    Get_DataType_Coluna_Tabela_Local = False
                    Exit Function
                End If

            End With
            ' Reached only when all three values matched.
            If RsTabela.State = ObjectStateEnum.adStateOpen Then RsTabela.Close()
            Get_DataType_Coluna_Tabela_Local = True
        Catch Excpt As Exception
            ' The error is reported here, and the function's result stays False.
            Procedures.Trata_Erros(Excpt.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Starts the correction for the form whose name is stored in Variaveis.frm_Nome.
    ''' </summary>
    Private Sub btn_Corrigir_Problema_Click(sender As Object, e As EventArgs)
        Carrega_Vetor_Correcoes(Variaveis.frm_Nome)
    End Sub

End Class
