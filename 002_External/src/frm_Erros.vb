' Copies table columns, primary keys, foreign keys, triggers, column descriptions and views into
' the database behind CnBanco, reading source definitions through CnBanco_Limpa after a call to
' Conectar_Remoto. Atualiza_Scripts walks the names in Vetor_Tabela in five separate passes, and
' then the names in Vetor_View, so keys are added only after every listed table has had its
' columns processed. Each pass reads catalog rows into the single shared recordset Rst and asks
' Busca_Count whether the object already exists. It then builds and executes CREATE, ALTER or ADD
' scripts to match. Progress is shown in st_Status, and btn_OK and the wait cursor are held until
' the run ends.
Partial Public Class frm_Erros
    Inherits System.Windows.Forms.Form

#Region "Atualização do Script"
    ''' <summary>
    ''' Errors inside a pass are either swallowed or reported there. Any other error jumps to the
    ''' outer Catch, which restores the form but skips every remaining pass.
    ''' </summary>
    Private Sub Atualiza_Scripts()
        Try
            Dim Sql As String
            Dim Sql_Campos_Tabela_Coluna_Script As String
            Dim Sql_Campos_Tabela_Foreign_Key As String
            Dim Sql_Primary_Key As String
            Dim Sql_Create_Tabela As String
            Dim Sql_Indices_Tabela As String
            Dim Sql_Data_Type As String
            Dim Sql_NomeCampoAutoInc As String
            Dim Sql_View As String
            Dim Rst As ADODB.Recordset
            Dim Sql_Recordset As String
            Dim Sql_NomeDefault As String
            Dim Sql_Nome_FK As String
            Dim Sql_Tabela_Pai As String
            Dim Sql_Campos_Tabela_Pai As String

            Dim IntContador As Integer
            Dim Conta_Registro_Tabela As Long
            Dim Conta_Registros As Long
            Dim Conta_Registro_Coluna As Long
            Dim Conta_Registros_Foreign_Key As Long
            Dim Conta_Registro_View As Long


            ' Each pass clears Sql itself before building a script, so a value left over from an
            ' earlier pass is never executed by a later one.
            Sql = ""
            Sql_Campos_Tabela_Coluna_Script = ""
            Sql_NomeCampoAutoInc = ""
            Sql_Create_Tabela = ""
            Sql_Indices_Tabela = ""
            Sql_Data_Type = ""
            Sql_Primary_Key = ""
            Sql_Campos_Tabela_Foreign_Key = ""
            Sql_View = ""

            ' Called before this method uses either connection.
            Conectar_Remoto()

            ' The OK button stays disabled until the run ends, on both the normal and the error
            ' path, so it cannot be pressed midway.
            btn_OK.Enabled = False

            Me.Cursor = Cursors.WaitCursor

            st_Status.Text = "Aguarde... Verificando Estrutura da Tabela Remota."
            ' DoEvents lets the label repaint while this long, synchronous work runs on the UI
            ' thread. It is repeated after every status change below.
            Application.DoEvents()

            ' One recordset serves every query in the method, and each query closes it first when
            ' it is open. It reads through CnBanco_Limpa, while every generated script runs on
            ' CnBanco. The client-side cursor gives a usable RecordCount and allows the
            ' MovePrevious used in the foreign-key pass.
            Rst = New ADODB.Recordset
            ' Propriedade do Recordset
            With Rst
                .ActiveConnection = CnBanco_Limpa
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Column pass: for each listed table, adds a missing table or missing columns, and
            ' realigns columns that already exist.
            For IntContador = 0 To Vetor_Tabela.Length - 1
                ' Verifica se o Recordset está aberto. Caso esteja, fecha ele.
                If Rst.State = ADODB.ObjectStateEnum.adStateOpen Then Rst.Close()

                ' Finds this table's identity column, if any. SQL Server allows at most one per
                ' table, so reading the first row is enough.
                Sql_Recordset = "SELECT TABLE_NAME, COLUMN_NAME FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMNPROPERTY(OBJECT_ID(QUOTENAME(TABLE_SCHEMA) + '.' + QUOTENAME(TABLE_NAME)), COLUMN_NAME, 'ISIDENTITY') = 1 AND TABLE_NAME ='" & Vetor_Tabela(IntContador) & "'"
                Rst.Open(Sql_Recordset, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Sql_Recordset = String.Empty
                If Rst.RecordCount > 0 Then
                    Sql_NomeCampoAutoInc = Rst.Fields("COLUMN_NAME").Value
                Else
                    ' Cleared when the table has none, so the previous table's identity column
                    ' name is not reused.
                    Sql_NomeCampoAutoInc = ""
                End If

                st_Status.Text = "Aguarde... Buscando Estrutura da Tabela."
                Application.DoEvents()

                ' Verifica se o Recordset está aberto. Caso esteja, fecha ele.
                If Rst.State = ADODB.ObjectStateEnum.adStateOpen Then Rst.Close()

                ' The column list comes with nullability already turned into the literal text NOT
                ' NULL or NULL, ready to paste into a column definition.
                Sql_Recordset = "SELECT COLUMN_NAME, DATA_TYPE, CASE WHEN IS_NULLABLE = 'NO' THEN 'NOT NULL' ELSE 'NULL' END AS IS_NULLABLE, CHARACTER_MAXIMUM_LENGTH, NUMERIC_PRECISION, NUMERIC_SCALE, COLUMN_DEFAULT FROM INFORMATION_SCHEMA.COLUMNS WHERE INFORMATION_SCHEMA.COLUMNS.TABLE_NAME='" & Vetor_Tabela(IntContador) & "'"
                Rst.Open(Sql_Recordset, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Sql_Recordset = String.Empty

                ' Conta_Registros is this table's existence count. It is reassigned below whenever
                ' columns were found, and zero sends the first column into the create branch.
                Conta_Registros = 0

                If Rst.RecordCount > 0 Then ' Verifica se tem registro
                    st_Status.Text = "Aguarde... Verificando se Tabela Existe."
                    Application.DoEvents()

                    ' Verifica se a tabela não existe
                    Conta_Registros = Busca_Count("INFORMATION_SCHEMA.TABLES", "INFORMATION_SCHEMA.TABLES.TABLE_NAME = '" & Vetor_Tabela(IntContador) & "'")

                    ' Builds one script per column row. Each branch ends with a MoveNext, which
                    ' keeps the loop advancing.
                    Do While Not Rst.EOF ' Inicia o loop na tabela
                        ' Cleared for each column so a constraint name from an earlier column is
                        ' never added for this one.
                        Sql_NomeDefault = ""
                        ' The type text comes from Tipo_Coluna, given the recordset positioned on
                        ' the current row.
                        Sql_Data_Type = Tipo_Coluna(Rst)

                        If Sql_NomeCampoAutoInc <> "" Then
                            If Sql_NomeCampoAutoInc = Rst.Fields("COLUMN_NAME").Value Then
                                ' Example: if Tipo_Coluna returns int for identity column Id, the
                                ' type text becomes int followed by IDENTITY(1,1) with spaces
                                ' around it. That exact spaced text is what the ALTER COLUMN
                                ' branch strips out.
                                Sql_Data_Type = Sql_Data_Type & " IDENTITY(1,1) "
                            End If
                        End If

                        st_Status.Text = "Aguarde... Montando Script de Atualização."
                        Application.DoEvents()

                        Sql = String.Empty

                        ' The table is already present, so each column is either added or compared
                        ' with its current definition.
                        If Conta_Registros > 0 Then
                            ' Verifica se a coluna nao existe no banco de dados local
                            st_Status.Text = "Aguarde... Verificando Estrutura da Coluna de Dados."
                            Application.DoEvents()

                            ' Counts matching columns in the target catalog. Zero means the column
                            ' must be added.
                            Conta_Registro_Coluna = Busca_Count("INFORMATION_SCHEMA.COLUMNS", "INFORMATION_SCHEMA.COLUMNS.TABLE_NAME = '" & Vetor_Tabela(IntContador) & "' AND INFORMATION_SCHEMA.COLUMNS.COLUMN_NAME = '" & Rst.Fields("COLUMN_NAME").Value & "'")

                            If Conta_Registro_Coluna <= 0 Then
                                ' Criar consulta para adicionar novo campo
                                Sql = Sql & "ALTER TABLE [dbo].[" & Vetor_Tabela(IntContador) & "]" & vbNewLine
                                ' Without a default, the definition is only the name, the type and
                                ' the nullability.
                                If IsDBNull(Rst.Fields("COLUMN_DEFAULT").Value) Then
                                    Sql = Sql & "ADD [" & Rst.Fields("COLUMN_NAME").Value & "] " & Sql_Data_Type & " " & Rst.Fields("IS_NULLABLE").Value & vbNewLine
                                Else
                                    ' With a default, the source default text is pasted as is
                                    ' between DEFAULT and the nullability, e.g. ADD [Ativo] bit
                                    ' DEFAULT ((1)) NOT NULL.
                                    Sql = Sql & "ADD [" & Rst.Fields("COLUMN_NAME").Value & "] " & Sql_Data_Type & " DEFAULT " & Rst.Fields("COLUMN_DEFAULT").Value & " " & Rst.Fields("IS_NULLABLE").Value & vbNewLine
                                End If
                            Else
                                ' Criar consulta para atualizar o campo
                                If Not Get_DataType_Coluna_Tabela_Local(Sql_Data_Type, Rst.Fields("IS_NULLABLE").Value, IIf(IsDBNull(Rst.Fields("COLUMN_DEFAULT").Value) = True, "", Rst.Fields("COLUMN_DEFAULT").Value), Vetor_Tabela(IntContador), Rst.Fields("COLUMN_NAME").Value, Sql_NomeDefault) Then
                                    ' Pega o Data Type da tabela Local
                                    Sql = Sql & "ALTER TABLE [dbo].[" & Vetor_Tabela(IntContador) & "]" & vbNewLine
                                    ' Reached only when Get_DataType_Coluna_Tabela_Local returns
                                    ' False for this column's type, nullability, default, table
                                    ' and name. The identity text is removed, so ALTER COLUMN
                                    ' changes only type and nullability.
                                    Sql = Sql & "ALTER COLUMN [" & Rst.Fields("COLUMN_NAME").Value & "] " & Replace(Sql_Data_Type, " IDENTITY(1,1) ", "") & " " & Rst.Fields("IS_NULLABLE").Value & vbNewLine

                                    ' A default constraint is added only when Sql_NomeDefault is
                                    ' non-blank after that call. It goes into the same script, so
                                    ' both statements run in one Execute.
                                    If Trim(Sql_NomeDefault) <> "" Then
                                        Sql = Sql & "ALTER TABLE [dbo].[" & Vetor_Tabela(IntContador) & "]" & vbNewLine
                                        Sql = Sql & "ADD CONSTRAINT " & Sql_NomeDefault & " DEFAULT " & Rst.Fields("COLUMN_DEFAULT").Value & " FOR " & Rst.Fields("COLUMN_NAME").Value & vbNewLine
                                    End If
                                End If
                            End If
                        Else
                            st_Status.Text = "Aguarde... Criando Script de Criação da Tabela."
                            Application.DoEvents()

                            ' Even on the create path the column is checked first, so a column
                            ' that is already present produces no script.
                            Conta_Registro_Coluna = Busca_Count("INFORMATION_SCHEMA.COLUMNS", "INFORMATION_SCHEMA.COLUMNS.TABLE_NAME = '" & Vetor_Tabela(IntContador) & "' AND INFORMATION_SCHEMA.COLUMNS.COLUMN_NAME = '" & Rst.Fields("COLUMN_NAME").Value & "'")

                            If Conta_Registro_Coluna <= 0 Then
                                ' Criar consulta para criar a tabela
                                Sql = Sql & "CREATE TABLE [dbo].[" & Vetor_Tabela(IntContador) & "]" & vbNewLine
                                ' The CREATE TABLE holds only the current column. With a single
                                ' column there is no trailing comma to handle.
                                Sql = Sql & "(" & vbNewLine

                                If IsDBNull(Rst.Fields("COLUMN_DEFAULT").Value) Then
                                    Sql = Sql & "[" & Rst.Fields("COLUMN_NAME").Value & "] " & Sql_Data_Type & " " & Rst.Fields("IS_NULLABLE").Value & vbNewLine
                                Else
                                    Sql = Sql & "[" & Rst.Fields("COLUMN_NAME").Value & "] " & Sql_Data_Type & " DEFAULT " & Rst.Fields("COLUMN_DEFAULT").Value & " " & Rst.Fields("IS_NULLABLE").Value & vbNewLine
                                End If
                                Sql = Sql & ")" & vbNewLine
                            End If

                            ' Marks the table as existing, so every later column of the same table
                            ' takes the add branch. Example: for a missing table with columns A, B
                            ' and C, A yields CREATE TABLE with A, and then B and C each yield
                            ' ALTER TABLE ... ADD.
                            Conta_Registros = 1
                        End If

                        If Trim(Sql) <> "" Then
                            ' Runs once, because the loop condition is False, so the body is not
                            ' repeated even after an error.
                            Do
                                Try
                                    st_Status.Text = "Aguarde... Atualizando Tabela Local - " & Vetor_Tabela(IntContador)
                                    Application.DoEvents()

                                    CnBanco.Execute(Sql)

                                    Rst.MoveNext()
                                Catch ex As Exception
                                    ' A failed script is skipped silently, and the pass moves on
                                    ' to the next column.
                                    Rst.MoveNext()
                                End Try
                            Loop While False
                        Else
                            ' Nothing needs to change for this column.
                            Rst.MoveNext()
                        End If
                    Loop
                End If
            Next

            ' Aqui faz a adição de Chave Primaria
            For IntContador = 0 To Vetor_Tabela.Length - 1

                ' Primary-key pass, run only after all tables have been through the column pass.
                st_Status.Text = "Aguarde... Buscando Chaves [PKs]."
                Application.DoEvents()

                ' Verifica se o Recordset está aberto. Caso esteja, fecha ele.
                If Rst.State = ADODB.ObjectStateEnum.adStateOpen Then Rst.Close()

                ' Returns the key columns of the source primary key in key order, so the generated
                ' column list keeps that order.
                Sql_Recordset = "SELECT DISTINCT INFORMATION_SCHEMA.TABLE_CONSTRAINTS.TABLE_NAME, INFORMATION_SCHEMA.TABLE_CONSTRAINTS.CONSTRAINT_NAME, INFORMATION_SCHEMA.TABLE_CONSTRAINTS.CONSTRAINT_TYPE, INFORMATION_SCHEMA.KEY_COLUMN_USAGE.COLUMN_NAME, INFORMATION_SCHEMA.KEY_COLUMN_USAGE.ORDINAL_POSITION FROM INFORMATION_SCHEMA.TABLE_CONSTRAINTS INNER JOIN INFORMATION_SCHEMA.KEY_COLUMN_USAGE ON INFORMATION_SCHEMA.TABLE_CONSTRAINTS.CONSTRAINT_NAME = INFORMATION_SCHEMA.KEY_COLUMN_USAGE.CONSTRAINT_NAME WHERE INFORMATION_SCHEMA.TABLE_CONSTRAINTS.TABLE_NAME = '" & Vetor_Tabela(IntContador) & "' AND INFORMATION_SCHEMA.TABLE_CONSTRAINTS.CONSTRAINT_TYPE = 'PRIMARY KEY' ORDER BY INFORMATION_SCHEMA.KEY_COLUMN_USAGE.ORDINAL_POSITION"
                Rst.Open(Sql_Recordset, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Sql_Recordset = String.Empty

                If Rst.RecordCount > 0 Then ' Verifica se tem registro
                    Conta_Registro_Tabela = 0
                    ' Existence is checked by the constraint name on the first row. A primary key
                    ' under another name on the target therefore does not stop this one from being
                    ' tried.
                    Conta_Registro_Tabela = Busca_Count("INFORMATION_SCHEMA.TABLE_CONSTRAINTS", "INFORMATION_SCHEMA.TABLE_CONSTRAINTS.CONSTRAINT_NAME = '" & Rst.Fields("CONSTRAINT_NAME").Value & "'")

                    If Conta_Registro_Tabela <= 0 Then
                        st_Status.Text = "Aguarde... Criando Chaves da Tabela [PKs]."
                        Application.DoEvents()

                        ' Cleared because Sql may still hold the last script of the column pass.
                        Sql = String.Empty
                        Sql = Sql & "ALTER TABLE [dbo].[" & Vetor_Tabela(IntContador) & "]" & vbNewLine
                        Sql = Sql & "ADD CONSTRAINT [" & Rst.Fields("CONSTRAINT_NAME").Value & "] PRIMARY KEY CLUSTERED " & vbNewLine

                        Sql = Sql & "(" & vbNewLine
                        Do While Not Rst.EOF
                            ' Every row of the result belongs to the one primary key, so this loop
                            ' consumes the recordset to its end.
                            Sql = Sql & "[" & Rst.Fields("COLUMN_NAME").Value & "] ASC,"
                            Rst.MoveNext()
                        Loop

                        If Strings.Right(Sql, 1) = "," Then
                            ' Drops the trailing comma. Example: key columns Id and Seq give ([Id]
                            ' ASC,[Seq] ASC).
                            Sql = Mid(Sql, 1, Len(Sql) - 1)
                        End If
                        Sql = Sql & ")" & vbNewLine

                        ' Runs once. Any error from the ALTER TABLE is reported, and the table
                        ' keeps no primary key.
                        Do
                            Try
                                ' Executa o Script para gerar a tabela
                                CnBanco.Execute(Sql)
                            Catch ex As Exception
                                ' Unlike the other passes, a failure here is reported through
                                ' Trata_Erros with this method's name, and the pass then continues
                                ' with the next table.
                                Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
                            End Try
                            Exit Do
                        Loop While (True)
                    End If
                End If
            Next

            ' Faz a adição de FK na Tabela
            For IntContador = 0 To Vetor_Tabela.Length - 1

                ' Foreign-key pass. Rows come ordered by constraint name and column position, so
                ' the columns of one key sit next to each other.
                st_Status.Text = "Aguarde... Buscando Chaves [FKs]."
                Application.DoEvents()

                ' Verifica se o Recordset está aberto. Caso esteja, fecha ele.
                If Rst.State = ADODB.ObjectStateEnum.adStateOpen Then Rst.Close()

                Sql_Recordset = "SELECT TBL_FILHO.CONSTRAINT_NAME AS 'FK_NOME', TBL_FILHO.TABLE_NAME AS 'TBL_FILHO', TBL_PAI.TABLE_NAME AS 'TBL_PAI', TBL_FILHO.COLUMN_NAME AS 'TBL_FILHO_COLUNA', TBL_PAI.COLUMN_NAME AS 'TBL_PAI_COLUNA' FROM INFORMATION_SCHEMA.REFERENTIAL_CONSTRAINTS CHAVE JOIN INFORMATION_SCHEMA.KEY_COLUMN_USAGE TBL_FILHO ON TBL_FILHO.CONSTRAINT_CATALOG = CHAVE.CONSTRAINT_CATALOG AND TBL_FILHO.CONSTRAINT_SCHEMA = CHAVE.CONSTRAINT_SCHEMA AND TBL_FILHO.CONSTRAINT_NAME = CHAVE.CONSTRAINT_NAME JOIN INFORMATION_SCHEMA.KEY_COLUMN_USAGE TBL_PAI ON TBL_PAI.CONSTRAINT_CATALOG = CHAVE.UNIQUE_CONSTRAINT_CATALOG AND TBL_PAI.CONSTRAINT_SCHEMA = CHAVE.UNIQUE_CONSTRAINT_SCHEMA AND TBL_PAI.CONSTRAINT_NAME = CHAVE.UNIQUE_CONSTRAINT_NAME AND TBL_PAI.ORDINAL_POSITION = TBL_FILHO.ORDINAL_POSITION WHERE TBL_FILHO.TABLE_NAME = '" & Vetor_Tabela(IntContador) & "' ORDER BY TBL_FILHO.CONSTRAINT_NAME, TBL_FILHO.ORDINAL_POSITION"
                Rst.Open(Sql_Recordset, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Sql_Recordset = String.Empty

                If Rst.RecordCount > 0 Then ' Verifica se tem registro
                    Conta_Registros_Foreign_Key = 0

                    Do While Not Rst.EOF ' Inicia o loop na tabela de fk
                        ' Looked up by constraint name on every row. For an existing multi-column
                        ' key, each of its rows repeats this lookup and steps forward one row.
                        Conta_Registros_Foreign_Key = Busca_Count("INFORMATION_SCHEMA.TABLE_CONSTRAINTS", "INFORMATION_SCHEMA.TABLE_CONSTRAINTS.CONSTRAINT_NAME = '" & Rst.Fields("FK_NOME").Value & "'")

                        If Conta_Registros_Foreign_Key <= 0 Then
                            ' Criar consulta para adicionar a foreign key
                            st_Status.Text = "Aguarde... Criando Chaves da Tabela [FKs]."
                            Application.DoEvents()

                            Sql = String.Empty
                            ' WITH CHECK makes the target validate its existing rows against the
                            ' new key when it is added.
                            Sql = Sql & "ALTER TABLE [dbo].[" & Vetor_Tabela(IntContador) & "] WITH CHECK " & vbNewLine
                            Sql_Nome_FK = Rst.Fields("FK_NOME").Value
                            Sql_Tabela_Pai = Rst.Fields("TBL_PAI").Value
                            Sql_Campos_Tabela_Foreign_Key = ""
                            Sql_Campos_Tabela_Pai = ""
                            ' Gathers every column of this key and stops on its last row, so the
                            ' MoveNext below passes on to the next key.
                            Do
                                Sql_Campos_Tabela_Foreign_Key = Sql_Campos_Tabela_Foreign_Key & IIf(Sql_Campos_Tabela_Foreign_Key = "", "", ", ") & "[" & Rst.Fields("TBL_FILHO_COLUNA").Value & "]"
                                Sql_Campos_Tabela_Pai = Sql_Campos_Tabela_Pai & IIf(Sql_Campos_Tabela_Pai = "", "", ", ") & "[" & Rst.Fields("TBL_PAI_COLUNA").Value & "]"
                                Rst.MoveNext()
                                If Rst.EOF OrElse Rst.Fields("FK_NOME").Value <> Sql_Nome_FK Then
                                    ' Steps back onto the key's last row, which the client-side
                                    ' cursor allows. The MoveNext after Execute then lands on the
                                    ' next key's first row or on EOF.
                                    Rst.MovePrevious()
                                    Exit Do
                                End If
                            Loop
                            ' Example: key FK_X on columns A and B referencing Pai on P and Q
                            ' yields ADD CONSTRAINT [FK_X] FOREIGN KEY ([A], [B]) REFERENCES
                            ' [dbo].[Pai] ([P], [Q]).
                            Sql = Sql & "ADD CONSTRAINT [" & Sql_Nome_FK & "] FOREIGN KEY (" & Sql_Campos_Tabela_Foreign_Key & ") REFERENCES [dbo].[" & Sql_Tabela_Pai & "] (" & Sql_Campos_Tabela_Pai & ") ON UPDATE NO ACTION ON DELETE NO ACTION" & vbNewLine

                            Do
                                Try
                                    CnBanco.Execute(Sql)

                                    Rst.MoveNext()
                                Catch ex As Exception
                                    ' A failed key is skipped without a message.
                                    Rst.MoveNext()
                                End Try
                                Exit Do
                            Loop While (True)
                        Else
                            ' The key already exists, so the pass moves one row forward.
                            Rst.MoveNext()
                        End If
                    Loop
                End If
            Next

            ' Aqui começa a criar as Triggers que não existem no Banco Local
            For IntContador = 0 To Vetor_Tabela.Length - 1
                Try
                    ' Trigger pass. An error anywhere in one table's triggers silently ends that
                    ' table's work and moves on to the next table.
                    st_Status.Text = "Aguarde... Buscando Gatilhos."
                    Application.DoEvents()

                    ' Verifica se o Recordset está aberto. Caso esteja, fecha ele.
                    If Rst.State = ADODB.ObjectStateEnum.adStateOpen Then Rst.Close()

                    ' Returns this table's triggers with their full source text.
                    Sql_Recordset = "SELECT OBJ.NAME AS NOME_TRIGGER, TRG.DEFINITION, TBL.NAME FROM SYS.SQL_MODULES TRG, SYS.TRIGGERS OBJ, SYS.TABLES TBL WHERE TRG.OBJECT_ID = OBJ.OBJECT_ID AND OBJ.PARENT_ID = TBL.OBJECT_ID AND TBL.NAME = '" & Vetor_Tabela(IntContador) & "'"
                    Rst.Open(Sql_Recordset, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Sql_Recordset = String.Empty

                    Conta_Registro_Tabela = 0
                    If Rst.RecordCount > 0 Then
                        ' Existence is looked up for each trigger row by its name. That count
                        ' decides between ALTER and CREATE for that trigger.
                        Do While Not Rst.EOF
                            Conta_Registro_Tabela = Busca_Count("SYS.TRIGGERS", "NAME = '" & Rst.Fields("NOME_TRIGGER").Value & "'")

                            If Conta_Registro_Tabela > 0 Then
                                st_Status.Text = "Aguarde... Atualizando Gatilho."
                                Application.DoEvents()

                                ' The first six characters of the source are dropped and replaced
                                ' with ALTER. Example: CREATE TRIGGER trg_X ON ... becomes ALTER
                                ' TRIGGER trg_X ON .... This works only when the text starts
                                ' exactly with the six letters of CREATE.
                                CnBanco.Execute("ALTER " & Mid(Rst.Fields("DEFINITION").Value, 7, Len(Rst.Fields("DEFINITION").Value)))
                            Else
                                st_Status.Text = "Aguarde... Criando Gatilho."
                                Application.DoEvents()

                                ' Uses the same trimming, putting CREATE back, for a trigger the
                                ' target does not have.
                                CnBanco.Execute("CREATE " & Mid(Rst.Fields("DEFINITION").Value, 7, Len(Rst.Fields("DEFINITION").Value)))
                            End If

                            Rst.MoveNext()
                        Loop
                    End If
                Catch ex As Exception
                End Try
            Next

            ' Aqui faz trabalha da descrição da tabela da coluna (Properties)
            For IntContador = 0 To Vetor_Tabela.Length - 1
                Try
                    ' Description pass: copies each column's MS_Description extended property.
                    st_Status.Text = "Aguarde... Buscando Properties."
                    Application.DoEvents()

                    ' Verifica se o Recordset está aberto. Caso esteja, fecha ele.
                    If Rst.State = ADODB.ObjectStateEnum.adStateOpen Then Rst.Close()

                    ' The IS NOT NULL test on the joined value keeps only columns that have a
                    ' description, even though the join is an outer one.
                    Sql_Recordset = "SELECT OBJECT_NAME(SYS.COLUMNS.OBJECT_ID) AS NOME_TABELA, SYS.COLUMNS.NAME AS NOME_COLUNA, SYS.EXTENDED_PROPERTIES.VALUE AS DESCRICAO FROM SYS.COLUMNS LEFT OUTER JOIN SYS.EXTENDED_PROPERTIES ON SYS.EXTENDED_PROPERTIES.MAJOR_ID = SYS.COLUMNS.OBJECT_ID AND SYS.EXTENDED_PROPERTIES.MINOR_ID = SYS.COLUMNS.COLUMN_ID AND SYS.EXTENDED_PROPERTIES.NAME = 'MS_DESCRIPTION' WHERE OBJECTPROPERTY(SYS.COLUMNS.OBJECT_ID, 'ISMSSHIPPED')=0 AND OBJECT_NAME(SYS.COLUMNS.OBJECT_ID) = '" & Vetor_Tabela(IntContador) & "' AND SYS.EXTENDED_PROPERTIES.VALUE IS NOT NULL ORDER BY OBJECT_NAME(SYS.COLUMNS.OBJECT_ID), SYS.COLUMNS.COLUMN_ID"
                    Rst.Open(Sql_Recordset, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Sql_Recordset = String.Empty

                    If Rst.RecordCount > 0 Then
                        Do While Not Rst.EOF
                            st_Status.Text = "Aguarde... Criando Propriedades ."
                            Application.DoEvents()

                            Do
                                Try
                                    ' Each argument is sent as an N-prefixed Unicode literal
                                    ' (Chr(78) is N). Quotes inside the description are doubled so
                                    ' the literal stays intact.
                                    CnBanco.Execute("EXEC sys.sp_addextendedproperty @name=" & Chr(78) & "'MS_Description', @value=" & Chr(78) & "'" & Replace(Rst.Fields("DESCRICAO").Value, "'", "''") & "' , @level0type=" & Chr(78) & "'SCHEMA',@level0name=" & Chr(78) & "'dbo', " & "@level1type=" & Chr(78) & "'TABLE',@level1name=" & Chr(78) & "'" & Vetor_Tabela(IntContador) & "', @level2type=" & Chr(78) & "'COLUMN',@level2name=" & Chr(78) & "'" & Rst.Fields("NOME_COLUNA").Value & "'")

                                    Rst.MoveNext()
                                    ' Continue Do goes to the condition, which is False, so this
                                    ' path and the Catch path both leave the inner loop after one
                                    ' MoveNext. sp_addextendedproperty raises an error when the
                                    ' property already exists, so an existing description lands in
                                    ' the Catch and stays unchanged.
                                    Continue Do
                                Catch ex As Exception
                                    Rst.MoveNext()
                                End Try
                                Exit Do
                            Loop While (False)
                        Loop
                    End If
                Catch ex As Exception
                End Try
            Next

            ' Aqui Verifica as views que não existe no banco local
            For IntContador = 0 To Vetor_View.Length - 1
                ' View pass over Vetor_View. Each view has its own Try, so a failure skips only
                ' that view.
                Try
                    st_Status.Text = "Aguarde... Buscando Tabelas Views."
                    Application.DoEvents()

                    ' Verifica se o Recordset está aberto. Caso esteja, fecha ele.
                    If Rst.State = ADODB.ObjectStateEnum.adStateOpen Then Rst.Close()

                    ' Returns the source text of the named view. No rows means the source lacks
                    ' the view, and nothing is done.
                    Sql_Recordset = "SELECT OBJ.NAME, TRG.DEFINITION FROM SYS.SQL_MODULES TRG, SYS.VIEWS OBJ WHERE TRG.OBJECT_ID = OBJ.OBJECT_ID AND OBJ.NAME = '" & Vetor_View(IntContador) & "'"
                    Rst.Open(Sql_Recordset, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Sql_Recordset = String.Empty

                    Conta_Registro_View = 0
                    If Rst.RecordCount > 0 Then
                        ' A count greater than zero means the target already has the view, which
                        ' selects ALTER below.
                        Conta_Registro_View = Busca_Count("INFORMATION_SCHEMA.VIEWS", "INFORMATION_SCHEMA.VIEWS.TABLE_NAME = '" & Vetor_View(IntContador) & "'")

                        'Execute o Script para gerar a tabela
                        Sql = String.Empty
                        ' Sql now holds the full view definition as stored in the source catalog.
                        Sql = Rst.Fields("DEFINITION").Value
                        ' Brackets are removed from the view name in the header only, so that the
                        ' header can be matched as plain text.
                        Sql = Replace(Sql, "[dbo].[" & Rst.Fields("NAME").Value & "]", "dbo." & Rst.Fields("NAME").Value, 1, 1, CompareMethod.Text)
                        ' Covers the header form in which only the view name is bracketed. Each of
                        ' these two replacements changes at most its first match.
                        Sql = Replace(Sql, "dbo.[" & Rst.Fields("NAME").Value & "]", "dbo." & Rst.Fields("NAME").Value, 1, 1, CompareMethod.Text)
                        ' The match ignores case, so WITH ENCRYPTION is inserted when the header
                        ' reads "CREATE VIEW DBO." plus the view name in any case, once the
                        ' brackets have been removed.
                        Sql = Replace(Sql, "CREATE VIEW DBO." & Rst.Fields("NAME").Value, "CREATE VIEW DBO." & Rst.Fields("NAME").Value & vbNewLine & " WITH ENCRYPTION " & vbNewLine, 1, -1, CompareMethod.Text)

                        If Conta_Registro_View > 0 Then
                            st_Status.Text = "Aguarde... Atualizando Tabela - Views."
                            Application.DoEvents()

                            ' Uses the same six-character trim as for triggers. Example: CREATE
                            ' VIEW [dbo].[vw_A] AS ... after the rewrite becomes ALTER VIEW
                            ' DBO.vw_A WITH ENCRYPTION AS ....
                            CnBanco.Execute("ALTER " & Mid(Sql, 7, Len(Sql)))
                        Else
                            st_Status.Text = "Aguarde... Criando Tabela - Views."
                            Application.DoEvents()

                            CnBanco.Execute("CREATE " & Mid(Sql, 7, Len(Sql)))
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next

            ' On the normal end, the shared recordset is closed and released before the form is
            ' handed back.
            If Rst.State = ADODB.ObjectStateEnum.adStateOpen Then Rst.Close()

            Rst = Nothing

            btn_OK.Enabled = True

            Me.Cursor = Cursors.Default

            ' Pronto is shown only on this path. After an error the label keeps the last progress
            ' text.
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Reached on errors not caught inside a pass, such as a failed catalog query in the
            ' column, primary-key or foreign-key pass. The remaining passes do not run, but the
            ' button and cursor are restored.
            btn_OK.Enabled = True
            Me.Cursor = Cursors.Default
            ' The reported message carries the exception text and the name of this method.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub
#End Region

End Class
