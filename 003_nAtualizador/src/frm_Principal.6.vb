' Creates the SQL Server log database for the main database, or brings an existing one up to date.
' Gerar_Database_Log looks up the name in sysdatabases through CnBanco_Log. If the database is
' missing, it builds it and every object in it; if it exists, it adds only the pieces that are
' missing. The order of calls matters: Conectar_Log runs with an empty name before the lookup, and
' with the log database name only once that database exists. Most of the scripts below carry no
' "Use" prefix, so they depend on that second connection. Progress goes to lbl_Informacao and
' st_Status, and failures are collected in Erros.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region "Tela 4"
    Public Sub Gerar_Database_Log()
        Try
            lbl_Informacao.Text = "Gerando database de log"
            st_Status.Text = "Gerando database de log"
            Application.DoEvents()
            ' The .mdf and .ldf paths in SQLCria point into this Logs folder, so the folder is
            ' created before the database.
            If Not Directory.Exists(Dir_nMivorio & "\Logs") Then
                Dim Pasta_Log As IO.DirectoryInfo
                Pasta_Log = Directory.CreateDirectory(Dir_nMivorio & "\Logs")
            End If
            Conectar_Log("")
            Cursor = System.Windows.Forms.Cursors.WaitCursor

            lbl_Informacao.Text = "Verificando existência de banco"
            st_Status.Text = "Verificando existência de banco"
            Application.DoEvents()

            Dim Banco As String
            Dim Rs As New ADODB.Recordset
            Dim comando As String = ""
            Dim SQL As String
            Dim SQLCria As String
            Dim Antes As String
            Dim Depois As String
            Dim Auditoria As String

            ' The log database name is the main database name plus "_Log". For example, Vendas
            ' gives Vendas_Log, with files Vendas_Log.mdf and Vendas_Log_log.ldf under
            ' Dir_nMivorio\Logs.
            Banco = CnBanco.DefaultDatabase & "_Log"
            SQLCria = ""
            ' Both files start at 5 MB. The data file grows by 1024 MB at a time and the log file
            ' by 512 MB, since SQL Server reads sizes without units as megabytes.
            SQLCria = "Create Database [" & Banco & "] On (Name = ['" & Banco & "'], " & vbCrLf &
                      "      FileName = '" & Dir_nMivorio & "\Logs\" & Banco & ".mdf', " & vbCrLf &
                      "      Size = 5, " & vbCrLf &
                      "      FileGrowth = 1024)  " & vbCrLf &
                      "Log On (Name = ['" & Banco & "_log'], " & vbCrLf &
                      "       FileName = '" & Dir_nMivorio & "\Logs\" & Banco & "_log.ldf', " & vbCrLf &
                      "       Size = 5, " & vbCrLf &
                      "       FileGrowth = 512)" & vbCrLf
            Antes = ""
            ' The If Not Exists guard lets this script run against a database that already has
            ' tab_Log. ID is a plain int primary key, not an identity, so whatever inserts into
            ' tab_Log must supply the IDs itself.
            Antes = "Use [" & Banco & "]; " & vbCrLf &
                    "If Not Exists(Select Table_Schema From [" & Banco & "].INFORMATION_SCHEMA.Tables Where [TABLE_SCHEMA] = 'dbo' and [TABLE_NAME] = 'tab_Log' and TABLE_TYPE = 'BASE TABLE')" & vbCrLf &
                    "Begin" & vbCrLf &
                    "Create Table [" & Banco & "].[dbo].[tab_Log]( " & vbCrLf &
                    "  [ID] [int] Not Null, " & vbCrLf &
                    "  [Data_Log] [datetime] Not Null, " & vbCrLf &
                    "  [Usuario] [varchar](30) Null, " & vbCrLf &
                    "  [Descricao] [varchar](1024) Null " & vbCrLf &
                    ")" & vbCrLf &
                    "Alter Table [dbo].[tab_Log] Add Constraint [PK_tab_Log] Primary Key  CLustered([ID])" & vbCrLf &
                    "Create Index [IDX_tab_Log] On [tab_Log]([Data_Log] Desc)" & vbCrLf &
                    "End" & vbCrLf
            ' CREATE TRIGGER must be the first statement in its batch, so it is wrapped in Exec
            ' after the drop. The trigger is dropped and recreated on each run, and its body only
            ' sets NOCOUNT ON.
            Depois = "Use [" & Banco & "]; " & vbCrLf &
                     "If Object_Id('[dbo].[trigger_OnInsert_tab_Log]') Is Not Null Drop Trigger [dbo].[trigger_OnInsert_tab_Log]" & vbCrLf &
                     "Exec('CreaTE TRIGGER [dbo].[trigger_OnInsert_tab_Log] ON [dbo].[tab_Log] FOR INSERT AS BEGIN SET NOCOUNT ON END')"
            SQL = ""
            ' tab_Controle is created only when it is absent, so running this again does nothing.
            SQL = "Use [" & Banco & "]; " & vbCrLf &
                  "If Not Exists(Select Table_Schema From INFORMATION_SCHEMA.Tables Where [TABLE_SCHEMA] = 'dbo' and [TABLE_NAME] = 'tab_Controle' and TABLE_TYPE = 'BASE TABLE')" & vbCrLf &
                  "Create Table [dbo].[tab_Controle]([ID_Log] [int] Not Null, [Data_Controle] [datetime] Not Null)"
            ' Creating the view needs a batch of its own, so it is executed alone. On an existing
            ' database the text is turned into Alter View to refresh the definition.
            Auditoria = "Create View [dbo].[tab_Log_Auditoria] As Select [ID], [Data_Log], [Usuario], [Descricao] From [dbo].[tab_Log]"
            ' Each statement here runs in its own Try with errors ignored. An index that already
            ' exists therefore does not stop the remaining setup.
            Dim ComandoProcura As String() = New String() {"Create Index [IDX_tab_Log_Usuario] On [dbo].[tab_Log]([Usuario])"}
            With Rs
                .ActiveConnection = CnBanco_Log
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
                ' With a client-side cursor, RecordCount holds the real row count, so a value of 0
                ' reliably means no database has this name.
                comando = "SELECT NAME FROM SysDataBases Where [NAME] = '" & Banco & "'"
                .Open((comando), , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                comando = String.Empty
                If .RecordCount <= 0 Then

                    lbl_Informacao.Text = "Criando database"
                    st_Status.Text = "Criando database"
                    Application.DoEvents()
                    ' Each step runs in order: database, tab_Log with its index, the trigger, then
                    ' tab_Controle. Each script after the first starts with Use [Banco] because
                    ' the connection is not yet bound to the log database.
                    CnBanco_Log.Execute(SQLCria)

                    lbl_Informacao.Text = "Criando tabelas do log"
                    st_Status.Text = "Criando tabelas do log"
                    Application.DoEvents()
                    CnBanco_Log.Execute(Antes)

                    lbl_Informacao.Text = "Criando trigger do log"
                    st_Status.Text = "Criando trigger do log"
                    Application.DoEvents()
                    CnBanco_Log.Execute(Depois)

                    lbl_Informacao.Text = "Criando tabela de controle"
                    st_Status.Text = "Criando tabela de controle"
                    Application.DoEvents()
                    CnBanco_Log.Execute(SQL)

                    ' Conectar_Log now receives the log database name. ActiveConnection is then
                    ' set again so the recordset uses whatever CnBanco_Log now holds.
                    Conectar_Log(Banco)

                    .ActiveConnection = CnBanco_Log
                    For I As Long = 0 To ComandoProcura.Length - 1
                        Try
                            lbl_Informacao.Text = "Criando estrutura"
                            st_Status.Text = "Criando estrutura"
                            CnBanco_Log.Execute(ComandoProcura(I))
                        Catch
                        End Try
                    Next
                    lbl_Informacao.Text = "Criando tabela tab_Log_Auditoria"
                    st_Status.Text = "Criando tabela de controle"
                    Application.DoEvents()
                    ' This script has no Use prefix, so it depends on the connection opened by
                    ' Conectar_Log(Banco) above.
                    CnBanco_Log.Execute(Auditoria)

                Else
                    ' When the database already exists, the connection is switched to it first.
                    ' The INFORMATION_SCHEMA and SysObjects lookups below have no database prefix,
                    ' so they read the current database.
                    Conectar_Log(Banco)
                    .ActiveConnection = CnBanco_Log
                    lbl_Informacao.Text = "Efetuando backup de tab_Log"
                    st_Status.Text = "Efetuando backup de tab_Log"
                    Application.DoEvents()
                    If .State = 1 Then .Close()
                    comando = "Select Table_Schema From INFORMATION_SCHEMA.Tables Where [TABLE_SCHEMA] = 'dbo' and [TABLE_NAME] = 'tab_Log' and TABLE_TYPE = 'BASE TABLE'"
                    .Open((comando), , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                    comando = String.Empty
                    ' The trigger and tab_Controle are created again only when tab_Log itself is
                    ' missing. If tab_Log exists, neither of them is checked.
                    If .RecordCount <= 0 Then
                        CnBanco_Log.Execute(Antes)
                        lbl_Informacao.Text = "Criando trigger do log"
                        st_Status.Text = "Criando trigger do log"
                        Application.DoEvents()
                        CnBanco_Log.Execute(Depois)
                        lbl_Informacao.Text = "Criando tabela de controle"
                        st_Status.Text = "Criando tabela de controle"
                        Application.DoEvents()
                        CnBanco_Log.Execute(SQL)
                    End If
                    For I As Long = 0 To ComandoProcura.Length - 1
                        Try
                            lbl_Informacao.Text = "Criando estrutura"
                            st_Status.Text = "Criando estrutura"
                            Application.DoEvents()
                            CnBanco_Log.Execute(ComandoProcura(I))
                        Catch
                        End Try
                    Next

                    lbl_Informacao.Text = "Processando estruturas"
                    st_Status.Text = "Processando estruturas"
                    Application.DoEvents()
                    If .State = 1 Then .Close()
                    ' The view is looked up by name alone in SysObjects. This decides between
                    ' creating the view and altering it.
                    comando = "Select NAME From SysObjects Where [NAME] = 'tab_Log_Auditoria'"
                    .Open((comando), , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                    comando = String.Empty
                    If .RecordCount <= 0 Then
                        lbl_Informacao.Text = "Criando tabela tab_Log_Auditoria"
                        st_Status.Text = "Criando tabela de controle"
                        Application.DoEvents()
                        CnBanco_Log.Execute(Auditoria)
                    Else
                        lbl_Informacao.Text = "Atualizando tab_Log_Auditoria"
                        st_Status.Text = "Criando tabela de controle"
                        Application.DoEvents()
                        ' The Replace starts at position 1, replaces every match (-1), and is
                        ' case-sensitive. It turns the single "Create View" into "Alter View".
                        CnBanco_Log.Execute(Replace(Auditoria, "Create View", "Alter View", 1, -1, CompareMethod.Binary))
                    End If
                End If
                If .State = 1 Then .Close()
                ' This lookup checks the main database, not the log database, for
                ' tab_Controlar_Log. It combines Object_Id on a three-part name with a match on
                ' the database name.
                comando = "SELECT NAME FROM SysDataBases Where Object_Id('[' + [NAME] + '].[dbo].[tab_Controlar_Log]') Is Not Null And [NAME] = '" & CnBanco.DefaultDatabase & "'"
                .Open((comando), , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                comando = String.Empty
                If .RecordCount <= 0 Then
                    Dim comando2 As ADODB.Recordset
                    ' The table is named with a database prefix, so it is created in the main
                    ' database even though the statement runs on CnBanco_Log.
                    comando2 = CnBanco_Log.Execute("Create Table " & CnBanco.DefaultDatabase & ".[dbo].[tab_Controlar_Log] ([ID_Log] int not null, [DtHr_Inicio] datetime not null, [Usuario] varchar(30) null, [Data_Limite] datetime, [DtHr_Termino] datetime null, [Acao] varchar(20) not null, CheckSum int not null)" & vbCrLf &
                                                   "Alter Table " & CnBanco.DefaultDatabase & ".[dbo].[tab_Controlar_Log] Add Constraint [PK_tab_Controlar_Log] Primary Key Clustered([ID_Log])")
                End If

                .Close()
            End With
            Rs = Nothing
            Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            Cursor = System.Windows.Forms.Cursors.Default
            lst_Atualizacao.Items.Add("Erro em: " & System.Reflection.MethodBase.GetCurrentMethod().Name & " - ver detalhes")
            ' The new entry is selected so the error line is visible in the list. The details go
            ' into Erros along with the method name.
            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
            Erros &= vbCrLf & "Erro em: " & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message & vbCrLf
        End Try
    End Sub


#End Region

End Class
