' Looks up and records per-form access rights for the logged-in user or their group, using the ADO
' connection CnBanco and reporting progress through the shared status label st_Status.
' Get_Permissao_Usuario reads the permission row for a form and marks the form's title read-only
' when that row allows no insert, delete or update. Verifica_Modulo registers a form in
' TBL_FORMULARIOS when it is missing and otherwise adds permission rows for it. Both branch on the
' same shared state: a numeric Cod_Grupo_Usuario chooses group tables over user tables, and
' X_Permissoes_Usuario_por_Filial chooses the per-company/branch variants. CnBanco and st_Status
' must be ready before either is called, and errors go to Trata_Erros instead of being raised.
Imports System.Windows.Forms.Screen
Imports System.Data.SqlClient
Imports System.Net.Mail

Partial Public Module Procedures

    ''' <summary>
    ''' Leaves TbPermissoes open on the matching rows so the caller can read further. It is replaced
    ''' with a new Recordset first, so the caller gets an object even when the query fails.
    ''' </summary>
    Public Sub Get_Permissao_Usuario(ByRef TbPermissoes As ADODB.Recordset, _
                                     ByVal Formulario As Form)

        Try

            TbPermissoes = New ADODB.Recordset

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Dim Sql_Select As String = ""
            Dim Sql As String = ""

            With TbPermissoes

                .ActiveConnection = CnBanco
                ' 3 is the ADO client-side cursor, which keeps RecordCount populated for the check
                ' below.
                .CursorLocation = 3

                ' A numeric group code means permissions come from the group views keyed by
                ' CD_GRUPO. An empty or non-numeric value (the default is "") falls through to the
                ' per-user views keyed by CD_CODUSUARIO.
                If IsNumeric(Cod_Grupo_Usuario) Then

                    Sql_Select = "(DS_NOMEFORM = '" & Formulario.Name & "') AND (CD_GRUPO = " & Variaveis.Cod_Grupo_Usuario & ")"

                    If .State = 1 Then .Close()

                    If Not X_Permissoes_Usuario_por_Filial Then
                        Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS_GRUPO WHERE " & Sql_Select
                    Else
                        ' In per-branch mode the filter also pins the current company and branch;
                        ' for example, empresa 1 and filial 2 append " AND (CD_EMPRESA = 1) AND
                        ' (CD_FILIAL = 2)".
                        Sql_Select = Sql_Select & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"
                        Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS_GRUPO_FILIAIS WHERE " & Sql_Select
                    End If


                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

                    Sql = String.Empty

                    ' Only the current, first row is inspected, and with no rows the title is left
                    ' unchanged.
                    If .RecordCount > 0 Then

                        If (.Fields("X_INCLUIR").Value = False) And _
                           (.Fields("X_EXCLUIR").Value = False) And _
                           (.Fields("X_ALTERAR").Value = False) Then
                            ' Example: "Clientes" becomes "Clientes - SOMENTE LEITURA", and a
                            ' later call finds the marker at a positive index and does not append
                            ' it again.
                            If Formulario.Text.IndexOf(" - SOMENTE LEITURA") <= 0 Then
                                Formulario.Text = Formulario.Text & " - SOMENTE LEITURA"
                            End If
                        End If

                    End If

                Else
                    Sql_Select = "(DS_NOMEFORM = '" & Formulario.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                    If .State = 1 Then .Close()

                    If Not X_Permissoes_Usuario_por_Filial Then
                        Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " & Sql_Select
                    Else
                        ' The user branch applies the same company/branch narrowing as the group
                        ' branch, against the user-level _FILIAIS view.
                        Sql_Select = Sql_Select & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"
                        Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS_FILIAIS WHERE " & Sql_Select
                    End If

                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

                    Sql = String.Empty

                    If .RecordCount > 0 Then

                        If (.Fields("X_INCLUIR").Value = False) And _
                           (.Fields("X_EXCLUIR").Value = False) And _
                           (.Fields("X_ALTERAR").Value = False) Then
                            If Formulario.Text.IndexOf(" - SOMENTE LEITURA") <= 0 Then
                                Formulario.Text = Formulario.Text & " - SOMENTE LEITURA"
                            End If
                        End If

                    End If

                End If

            End With

        Catch ex As Exception
            ' The form name is passed so the error handler can tie the message to the screen, and
            ' GetCurrentMethod puts this procedure's name into the text.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Formulario.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Ensures a form has a TBL_FORMULARIOS row and permission rows, then grants full rights on it
    ''' to user code 0. Permission rows are inserted only when the form was already registered. On
    ''' the call that registers it, only the form row is written before the user-0 update runs.
    ''' </summary>
    Public Sub Verifica_Modulo(ByVal Formulario As Form, _
                               ByVal Cod_Modulo As Int64)

        Try
            Dim Sql As String
            Dim Cod_Form As String = ""

            st_Status.Text = "Aguarde... Verificando Cadastro do Módulo."
            Application.DoEvents()

            ' Any non-numeric result, such as an empty string when no row matches, is treated as
            ' an unregistered form.
            Cod_Form = Busca_Campo_Tabela("", "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = '" & Formulario.Name & "'", "")

            If Not IsNumeric(Cod_Form) Then

                st_Status.Text = "Aguarde... Gravando Novo Módulo."
                ' The title is stored with single quotes doubled, so "Pedido D'Água" is saved
                ' intact, while the form name goes in as is.
                Application.DoEvents()

                'Grava Novo Modulo do Menu
                CnBanco.Execute("INSERT DBO.TBL_FORMULARIOS " & _
                                "(    CD_USUARIO, " & _
                                "    CD_USUARIOAT, " & _
                                "    CD_MODULO, " & _
                                "    DS_FORMULARIO, " & _
                                "    DS_NOMEFORM, " & _
                                "    DT_CADASTRO, " & _
                                "    DT_ATUALIZACAO) " & _
                                "VALUES " & _
                                "(" & Codigo_Usuario & ", " & _
                                     "" & Codigo_Usuario & ", " & _
                                     "" & Cod_Modulo & ", " & _
                                     "'" & Replace(Formulario.Text, "'", "''") & "', " & _
                                     "'" & Formulario.Name & "', " & _
                                     "GETDATE(), " & _
                                     "GETDATE())")

                ' The code of the row just inserted is kept in Cod_Form so the full-rights update
                ' at the end can target it.
                Cod_Form = Busca_Identity("TBL_FORMULARIOS")

            Else
                If Not X_Permissoes_Usuario_por_Filial Then
                    ' Without per-branch mode, one row links either the group or the user to the
                    ' form, following the same numeric-group rule as Get_Permissao_Usuario.
                    If IsNumeric(Cod_Grupo_Usuario) Then

                        st_Status.Text = "Aguarde... Gravando Permissão Usuário."
                        Application.DoEvents()

                        CnBanco.Execute("INSERT INTO DBO.TBL_USUARIOS_GRUPO_PERMISSOES " & _
                                    "(CD_GRUPO, " & _
                                    "CD_FORMULARIO) " & _
                                    "VALUES (" & Cod_Grupo_Usuario & ", " & _
                                    Cod_Form & ")")
                    Else
                        st_Status.Text = "Aguarde... Gravando Permissão Usuário."
                        Application.DoEvents()

                        CnBanco.Execute("INSERT INTO DBO.TBL_USUARIOS_PERMISSOES " & _
                                    "(CD_CODUSUARIO, " & _
                                    "CD_FORMULARIO) " & _
                                    "VALUES (" & Codigo_Usuario & ", " & _
                                    Cod_Form & ")")
                    End If

                Else
                    st_Status.Text = "Aguarde... Pesquisando Filiais/Permissões."
                    Application.DoEvents()

                    Dim Tb_Filial As New ADODB.Recordset

                    Sql = ""

                    With Tb_Filial

                        .ActiveConnection = CnBanco
                        .CursorLocation = 3

                        ' Every company/branch pair in TBL_EMPRESAS_FILIAIS gets its own
                        ' permission row, so three branches give three inserts for the same form.
                        Sql = "SELECT CD_EMPRESA, CD_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS"

                        .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

                        Sql = String.Empty

                        ' The Finally closes Tb_Filial even when an insert fails. The exception
                        ' then reaches the outer Catch, and pairs after the failing one get no
                        ' row.
                        Try
                            Do Until .EOF

                                st_Status.Text = "Aguarde... Gravando Permissão Usuário/Filial."
                                Application.DoEvents()

                                If IsNumeric(Cod_Grupo_Usuario) Then
                                    CnBanco.Execute("INSERT INTO DBO.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " & _
                                                    "(CD_GRUPO, " & _
                                                    "CD_FORMULARIO, " & _
                                                    "CD_EMPRESA,  " & _
                                                    "CD_FILIAL) " & _
                                                    "VALUES (" & Cod_Grupo_Usuario & ", " & _
                                                    Cod_Form & ", " & _
                                                    .Fields("CD_EMPRESA").Value & ", " & _
                                                    .Fields("CD_FILIAL").Value & ")")
                                Else
                                    CnBanco.Execute("INSERT INTO DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " & _
                                                    "(CD_CODUSUARIO, " & _
                                                    "CD_FORMULARIO, " & _
                                                    "CD_EMPRESA,  " & _
                                                    "CD_FILIAL) " & _
                                                    "VALUES (" & Codigo_Usuario & ", " & _
                                                    Cod_Form & ", " & _
                                                    .Fields("CD_EMPRESA").Value & ", " & _
                                                    .Fields("CD_FILIAL").Value & ")")
                                End If

                                ' Without MoveNext the loop would never reach EOF.
                                .MoveNext()

                            Loop

                        Finally
                            .Close()
                        End Try

                    End With

                    Tb_Filial = Nothing

                End If

            End If

            'Agora Verifica se é Usuário Master.

            st_Status.Text = "Aguarde... Gerando Permissão USuário Master."
            Application.DoEvents()

            ' The update is skipped when the form code is still non-numeric, for example when the
            ' identity lookup returned nothing usable.
            If IsNumeric(Cod_Form) Then
                If Not X_Permissoes_Usuario_por_Filial Then
                    ' Only the user permission tables are updated, never the group tables. Only
                    ' rows that already exist for user code 0 change, so with none the statement
                    ' affects nothing.
                    CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET " & _
                                    "X_ACESSO = 1, " & _
                                    "X_VISUALIZAR = 1, " & _
                                    "X_EXCLUIR = 1, " & _
                                    "X_ALTERAR = 1, " & _
                                    "X_INCLUIR = 1 " & _
                                    "WHERE CD_CODUSUARIO = 0 " & _
                                    "AND CD_FORMULARIO = " & Cod_Form)
                Else
                    ' Only the row for the current company and branch is raised to full rights,
                    ' not every branch inserted above.
                    CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET " & _
                                    "X_ACESSO = 1, " & _
                                    "X_VISUALIZAR = 1, " & _
                                    "X_EXCLUIR = 1, " & _
                                    "X_ALTERAR = 1, " & _
                                    "X_INCLUIR = 1 " & _
                                    "WHERE CD_CODUSUARIO = 0 " & _
                                    "AND CD_FORMULARIO = " & Cod_Form & " AND (CD_EMPRESA = " & Codigo_Empresa & ")" & _
                                    " AND (CD_FILIAL = " & Codigo_Filial & ")")
                End If

            End If

        Catch ex As Exception
            ' No form name is passed to the error handler here, unlike in Get_Permissao_Usuario.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try

    End Sub

End Module
