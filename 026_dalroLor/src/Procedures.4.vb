' Maintains the database rows that link users and user groups to forms for permission checks, and
' stops combo boxes from changing value on the mouse wheel. Permissoes_Filial copies each user's
' and each group's permission rows that have no branch (CD_FILIAL null) into per-branch tables,
' once per company/branch pair, all inside one transaction opened by Transacao_Iniciar and closed
' by Transacao_Finalizar. Verifica_Modulo registers a form in TBL_FORMULARIOS by its Name the
' first time it is seen. When the form is already registered, it adds a permission row for the
' current group or user, using plain or per-branch tables according to
' X_Permissoes_Usuario_por_Filial, and then grants full rights to user code 0. Both routines show
' progress in frm_Principal's status bar and send failures to Trata_Erros, while
' BloquearScrollMouseEmComboBox walks a control tree and attaches ComboHandler to every combo box
' it finds.
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.Win32
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresaria.DBO
Imports System.Threading.Thread
Imports System.Drawing.Printing
Imports Mivorio.Empresarial.Repositorio


Partial Public Module Procedures

    ''' <summary>
    ''' Returns True only after both the user phase and the group phase have run and the transaction
    ''' has been finalized. It returns False when the prompt is declined, when starting or finishing
    ''' the transaction fails, or when any exception occurs, in which case a rollback is attempted
    ''' first.
    ''' </summary>
    Public Function Permissoes_Filial(ByVal Formulario As Form) As Boolean
        Dim Retorno As Boolean = False
        Dim Rst_Usuarios As ADODB.Recordset = Nothing
        Dim Rst_Filiais As ADODB.Recordset = Nothing
        Dim Rst_Permissoes As ADODB.Recordset = Nothing
        Try

            ' Answering No skips all work, so Retorno stays False and the recordsets are never
            ' opened before Finally runs.
            If MsgBox("CONFIRMAR HABILITAR PERMISSÃO DE USUÁRIOS POR FILIAL?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then

                Loading_Inicia(False)

                ' Exit Function here returns the function's default value False, and the Finally
                ' block still closes the recordsets.
                If Not Transacao_Iniciar(Formulario) Then Exit Function

                ' Client-side cursors make RecordCount report the real number of rows, which the
                ' "> 0" checks and the status counter below depend on.
                Rst_Usuarios = New ADODB.Recordset With {.ActiveConnection = ConexaoBd.CnBanco, .CursorLocation = CursorLocationEnum.adUseClient}
                Rst_Filiais = New ADODB.Recordset With {.ActiveConnection = ConexaoBd.CnBanco, .CursorLocation = CursorLocationEnum.adUseClient}
                Rst_Permissoes = New ADODB.Recordset With {.ActiveConnection = ConexaoBd.CnBanco, .CursorLocation = CursorLocationEnum.adUseClient}
                Dim Rst_Grupos As New ADODB.RecordsetClass With {.ActiveConnection = ConexaoBd.CnBanco, .CursorLocation = CursorLocationEnum.adUseClient}

                Dim Cod_Usuario As String = ""
                Dim Cod_Filial As String = ""
                Dim Contador As Long = 1
                Dim Registros_Total As Long = 1
                Dim Cmd_Sql = ""

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Usuários."
                Application.DoEvents()

                ' The first phase has no filter, so every row of TBL_USUARIOS is processed.
                Cmd_Sql = "SELECT CD_CODUSUARIO FROM DBO.TBL_USUARIOS"

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst_Usuarios, Cmd_Sql)

                Cmd_Sql = String.Empty
                If Rst_Usuarios.RecordCount > 0 Then
                    Do While Not Rst_Usuarios.EOF

                        Cod_Usuario = Rst_Usuarios.Fields("CD_CODUSUARIO").Value

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filiais."
                        Application.DoEvents()

                        ' The branch recordset is reopened for every user, so the branch list is
                        ' read once per user. State 1 is adStateOpen, and the recordset must be
                        ' closed before Abrir_RecordSet can open it again.
                        If Rst_Filiais.State = 1 Then Rst_Filiais.Close()

                        ' Branch code 0 is excluded, so no per-branch copies are made for it.
                        Cmd_Sql = "SELECT CD_FILIAL, CD_EMPRESA FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL > 0"

                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst_Filiais, Cmd_Sql)

                        Cmd_Sql = String.Empty
                        If Rst_Filiais.RecordCount > 0 Then
                            Do While Not Rst_Filiais.EOF

                                Cod_Filial = Rst_Filiais.Fields("CD_FILIAL").Value

                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Permissões de Usuários."
                                Application.DoEvents()

                                If Rst_Permissoes.State = 1 Then Rst_Permissoes.Close()

                                ' This query depends only on the user, not on the branch. The same
                                ' rows are read again for each branch, and they serve only to
                                ' check that there is something to copy and to give the count
                                ' shown in the status bar.
                                Cmd_Sql = "SELECT * FROM DBO.TBL_USUARIOS_PERMISSOES WHERE CD_FILIAL IS NULL AND CD_CODUSUARIO = " & Rst_Usuarios.Fields("CD_CODUSUARIO").Value

                                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst_Permissoes, Cmd_Sql)

                                Cmd_Sql = String.Empty
                                If Rst_Permissoes.RecordCount > 0 Then

                                    Registros_Total = Rst_Permissoes.RecordCount
                                    Contador = 0

                                    ' Example: user 7, branch 3 and 12 source rows show
                                    ' "Aguarde... Permissão 000000-000012 Usuário - 007 Filial -
                                    ' 003". If CDbl meets a non-numeric code it throws, and the
                                    ' Catch block rolls back the whole run.
                                    frm_Principal.st_Status.Text = "Aguarde... Permissão " & Format(Contador, "000000") & "-" & Format(Registros_Total, "000000") & " Usuário - " & Format(CDbl(Cod_Usuario), "000") & " Filial - " & Format(CDbl(Cod_Filial), "000")
                                    Application.DoEvents()

                                    ' One INSERT ... SELECT copies all of the user's rows that
                                    ' have no branch, and writes the current branch's CD_EMPRESA
                                    ' and CD_FILIAL as literal values. The NOT IN subquery skips
                                    ' forms this user already has for the same branch and company,
                                    ' so a second run adds only the missing forms and creates no
                                    ' duplicates.
                                    ConexaoBd.CnBanco.Execute(" INSERT INTO DBO.TBL_USUARIOS_PERMISSOES_FILIAIS ( " & _
                                                                          "CD_CODUSUARIO, " & _
                                                                          "CD_FORMULARIO, " & _
                                                                          "X_ACESSO, " & _
                                                                          "X_VISUALIZAR, " & _
                                                                          "X_EXCLUIR, " & _
                                                                          "X_ALTERAR, " & _
                                                                          "X_INCLUIR, " & _
                                                                          "X_OCULTA_PESQUISA, " & _
                                                                          "X_METODO, " & _
                                                                          "CD_CAMPO, " & _
                                                                          "X_HABILITA_CAMPOS, " & _
                                                                          "NR_DIAS_ALTERAR_DADOS, " & _
                                                                          "DS_CAMPO_ORDENAR, " & _
                                                                          "CD_EMPRESA, " & _
                                                                          "CD_FILIAL) " & _
                                                                      "SELECT " & _
                                                                          "CD_CODUSUARIO, " & _
                                                                          "CD_FORMULARIO, " & _
                                                                          "X_ACESSO, " & _
                                                                          "X_VISUALIZAR, " & _
                                                                          "X_EXCLUIR, " & _
                                                                          "X_ALTERAR, " & _
                                                                          "X_INCLUIR, " & _
                                                                          "X_OCULTA_PESQUISA, " & _
                                                                          "X_METODO, " & _
                                                                          "CD_CAMPO, " & _
                                                                          "X_HABILITA_CAMPOS, " & _
                                                                          "NR_DIAS_ALTERAR_DADOS, " & _
                                                                          "DS_CAMPO_ORDENAR, " & _
                                                                              Rst_Filiais.Fields("CD_EMPRESA").Value & ", " & _
                                                                              Rst_Filiais.Fields("CD_FILIAL").Value & " FROM DBO.TBL_USUARIOS_PERMISSOES " & _
                                                                             " WHERE CD_FILIAL IS NULL AND CD_CODUSUARIO = " & Rst_Usuarios.Fields("CD_CODUSUARIO").Value & _
                                                                               " AND CD_FORMULARIO NOT IN (SELECT CD_FORMULARIO FROM DBO.TBL_USUARIOS_PERMISSOES_FILIAIS WHERE CD_CODUSUARIO = " & Rst_Usuarios.Fields("CD_CODUSUARIO").Value & " AND (CD_FILIAL = " & Rst_Filiais.Fields("CD_FILIAL").Value & " ) AND (CD_EMPRESA = " & Rst_Filiais.Fields("CD_EMPRESA").Value & "))", , )

                                    ' The permission rows are not walked one by one, because the
                                    ' INSERT above has already copied all of them in a single
                                    ' statement.
                                    Rst_Permissoes.MoveNext()
                                    Contador += 1

                                End If

                                ' The branch cursor moves forward outside the If, so branches
                                ' whose user has nothing to copy are still passed over rather than
                                ' looped on.
                                Rst_Filiais.MoveNext()

                            Loop
                        End If

                        Rst_Usuarios.MoveNext()

                    Loop
                End If

                ' The second phase repeats the same copy for user groups. It reuses Rst_Usuarios
                ' and Cod_Usuario to hold group codes read from TBL_USUARIOS_GRUPO.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Usuários."
                Application.DoEvents()

                If Rst_Usuarios.State = 1 Then Rst_Usuarios.Close()

                Cmd_Sql = "SELECT CD_GRUPO FROM DBO.TBL_USUARIOS_GRUPO"

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst_Usuarios, Cmd_Sql)

                Cmd_Sql = String.Empty
                If Rst_Usuarios.RecordCount > 0 Then
                    Do While Not Rst_Usuarios.EOF

                        Cod_Usuario = Rst_Usuarios.Fields("CD_GRUPO").Value

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filiais."
                        Application.DoEvents()

                        If Rst_Filiais.State = 1 Then Rst_Filiais.Close()

                        Cmd_Sql = "SELECT CD_FILIAL, CD_EMPRESA FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL > 0"

                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst_Filiais, Cmd_Sql)

                        Cmd_Sql = String.Empty
                        If Rst_Filiais.RecordCount > 0 Then
                            Do While Not Rst_Filiais.EOF

                                Cod_Filial = Rst_Filiais.Fields("CD_FILIAL").Value

                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Permissões de Usuários."
                                Application.DoEvents()

                                If Rst_Permissoes.State = 1 Then Rst_Permissoes.Close()

                                ' Reads the group's permission rows that have no branch. As in the
                                ' user phase, they are used only to check that rows exist and to
                                ' count them.
                                Cmd_Sql = "SELECT * FROM DBO.TBL_USUARIOS_GRUPO_PERMISSOES WHERE CD_FILIAL IS NULL AND CD_GRUPO = " & Rst_Usuarios.Fields("CD_GRUPO").Value

                                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst_Permissoes, Cmd_Sql)

                                Cmd_Sql = String.Empty
                                If Rst_Permissoes.RecordCount > 0 Then

                                    Registros_Total = Rst_Permissoes.RecordCount
                                    Contador = 0

                                    ' Same status format as the user phase, with "Grupo" in place
                                    ' of "Usuário". For example, group 2 on branch 5 shows "Grupo
                                    ' - 002 Filial - 005".
                                    frm_Principal.st_Status.Text = "Aguarde... Permissão " & Format(Contador, "000000") & "-" & Format(Registros_Total, "000000") & " Grupo - " & Format(CDbl(Cod_Usuario), "000") & " Filial - " & Format(CDbl(Cod_Filial), "000")
                                    Application.DoEvents()

                                    ' Group version of the copy, keyed by CD_GRUPO. The same NOT
                                    ' IN guard skips forms the group already has for that branch
                                    ' and company.
                                    ConexaoBd.CnBanco.Execute(" INSERT INTO DBO.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS ( " & _
                                                                          "CD_GRUPO, " & _
                                                                          "CD_FORMULARIO, " & _
                                                                          "X_ACESSO, " & _
                                                                          "X_VISUALIZAR, " & _
                                                                          "X_EXCLUIR, " & _
                                                                          "X_ALTERAR, " & _
                                                                          "X_INCLUIR, " & _
                                                                          "X_OCULTA_PESQUISA, " & _
                                                                          "X_METODO, " & _
                                                                          "CD_CAMPO, " & _
                                                                          "X_HABILITA_CAMPOS, " & _
                                                                          "NR_DIAS_ALTERAR_DADOS, " & _
                                                                          "DS_CAMPO_ORDENAR, " & _
                                                                          "CD_EMPRESA, " & _
                                                                          "CD_FILIAL) " & _
                                                                      "SELECT " & _
                                                                          "CD_GRUPO, " & _
                                                                          "CD_FORMULARIO, " & _
                                                                          "X_ACESSO, " & _
                                                                          "X_VISUALIZAR, " & _
                                                                          "X_EXCLUIR, " & _
                                                                          "X_ALTERAR, " & _
                                                                          "X_INCLUIR, " & _
                                                                          "X_OCULTA_PESQUISA, " & _
                                                                          "X_METODO, " & _
                                                                          "CD_CAMPO, " & _
                                                                          "X_HABILITA_CAMPOS, " & _
                                                                          "NR_DIAS_ALTERAR_DADOS, " & _
                                                                          "DS_CAMPO_ORDENAR, " & _
                                                                              Rst_Filiais.Fields("CD_EMPRESA").Value & ", " & _
                                                                              Rst_Filiais.Fields("CD_FILIAL").Value & " FROM DBO.TBL_USUARIOS_GRUPO_PERMISSOES " & _
                                                                             " WHERE CD_FILIAL IS NULL AND CD_GRUPO = " & Rst_Usuarios.Fields("CD_GRUPO").Value & _
                                                                               " AND CD_FORMULARIO NOT IN (SELECT CD_FORMULARIO FROM DBO.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS WHERE CD_GRUPO = " & Rst_Usuarios.Fields("CD_GRUPO").Value & " AND (CD_FILIAL = " & Rst_Filiais.Fields("CD_FILIAL").Value & " ) AND (CD_EMPRESA = " & Rst_Filiais.Fields("CD_EMPRESA").Value & "))", , )

                                    Rst_Permissoes.MoveNext()
                                    Contador += 1

                                End If

                                Rst_Filiais.MoveNext()

                            Loop
                        End If

                        Rst_Usuarios.MoveNext()

                    Loop
                End If

                ' Both phases are committed together here. If finalizing fails, the function
                ' returns False and the success message is never shown.
                If Not Transacao_Finalizar(Formulario) Then Exit Function

                Loading_Fim(False)

                Retorno = True

                MsgBox("PERMISSÃO POR FILIAL HABILITADAS COM SUCESSO!", vbInformation + vbOKOnly, My.Application.Info.Title)

            End If

        Catch ex As Exception

            ' The nested Try swallows any failure raised while cancelling, so that the original
            ' exception still reaches Trata_Erros.
            Try

                Transacao_Cancelar(Formulario)

            Catch

            End Try

            ' The reported message adds the method name, obtained through reflection, after the
            ' exception text.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, Nothing)

        Finally

            ' Runs on every path, including the declined prompt, where these recordsets were never
            ' opened.
            Fechar_Recordset(Rst_Usuarios)
            Fechar_Recordset(Rst_Filiais)
            Fechar_Recordset(Rst_Permissoes)

        End Try

        Return Retorno

    End Function

    ''' <summary>
    ''' Makes sure the form is registered and that the current login has a permission row for it. It
    ''' then sets full rights for user code 0 on that form, in per-branch mode only for the current
    ''' company and branch.
    ''' </summary>
    Public Sub Verifica_Modulo(ByVal Formulario As Form, ByVal Cod_Modulo As Long)

        Try

            Dim Cod_Formulario As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Verificando Cadastro do Módulo."
            Application.DoEvents()

            ' The form is looked up by its Name, and any non-numeric result is treated as "not
            ' registered yet".
            Cod_Formulario = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = '" & Formulario.Name & "'", "", "")

            If Not IsNumeric(Cod_Formulario) Then
                frm_Principal.st_Status.Text = "Aguarde... Gravando Novo Módulo."
                Application.DoEvents()

                ' Single quotes in the form's Text are doubled so the SQL literal stays valid. The
                ' current user is stored as both creator and last updater, and both dates come
                ' from the server's GETDATE().
                Dim SqlFORMULARIOS = "INSERT DBO.TBL_FORMULARIOS (" & _
                                         "CD_USUARIO, " & _
                                         "CD_USUARIOAT, " & _
                                         "CD_MODULO, " & _
                                         "DS_FORMULARIO, " & _
                                         "DS_NOMEFORM, " & _
                                         "DT_CADASTRO, " & _
                                         "DT_ATUALIZACAO) " & _
                                     "VALUES " & _
                                         "(" & Codigo_Usuario & ", " & _
                                         "" & Codigo_Usuario & ", " & _
                                         "" & Cod_Modulo & ", " & _
                                         "'" & Replace(Formulario.Text, "'", "''") & "', " & _
                                         "'" & Formulario.Name & "', " & _
                                         "GETDATE(), " & _
                                         "  GETDATE())"

                ConexaoBd.CnBanco.Execute(SqlFORMULARIOS)

                ' The generated key is fetched here so that the later UPDATE targets the newly
                ' inserted form.
                Cod_Formulario = Busca_Identity("TBL_FORMULARIOS")
            Else

                ' This branch is reached only when the lookup found an existing form code, so a
                ' form registered just above gets no permission row here.
                If Not X_Permissoes_Usuario_por_Filial Then

                    ' A numeric group code takes precedence, so the permission row goes to the
                    ' group table. The user table is used only when no group code is set.
                    If IsNumeric(Cod_Grupo_Usuario) Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Permissão Usuário."
                        Application.DoEvents()
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_USUARIOS_GRUPO_PERMISSOES (CD_GRUPO, CD_FORMULARIO) VALUES (" & Cod_Grupo_Usuario & ", " & Cod_Formulario & ")")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Permissão Usuário."
                        Application.DoEvents()
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_USUARIOS_PERMISSOES (CD_CODUSUARIO, CD_FORMULARIO) VALUES (" & Codigo_Usuario & ", " & Cod_Formulario & ")")
                    End If

                Else
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filiais/Permissões."
                    Application.DoEvents()
                    Dim Rst_Clientes As New ADODB.Recordset
                    Dim Sql_Rst As String = ""

                    With Rst_Clientes

                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' Unlike Permissoes_Filial, there is no CD_FILIAL > 0 filter, so one row
                        ' is inserted for every company/branch pair in the table.
                        Sql_Rst = "SELECT CD_EMPRESA, CD_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS"

                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Rst_Clientes, Sql_Rst)

                        Sql_Rst = String.Empty
                        ' If the table is empty, the loop body never runs and no per-branch rows
                        ' are inserted.
                        Do While Not .EOF
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Permissão Usuário/Filial."
                            Application.DoEvents()
                            If IsNumeric(Cod_Grupo_Usuario) Then
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS (CD_GRUPO, CD_FORMULARIO, CD_EMPRESA,  CD_FILIAL) VALUES (" & Cod_Grupo_Usuario & ", " & Cod_Formulario & ", " & .Fields("CD_EMPRESA").Value & ", " & .Fields("CD_FILIAL").Value & ")")
                            Else
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_USUARIOS_PERMISSOES_FILIAIS (CD_CODUSUARIO, CD_FORMULARIO, CD_EMPRESA,  CD_FILIAL) VALUES (" & Codigo_Usuario & ", " & Cod_Formulario & ", " & .Fields("CD_EMPRESA").Value & ", " & .Fields("CD_FILIAL").Value & ")")
                            End If

                            .MoveNext()

                        Loop
                        .Close()

                    End With

                    Rst_Clientes = Nothing
                End If

            End If
            ' This step runs for both new and existing forms, as long as a numeric form code was
            ' obtained.
            frm_Principal.st_Status.Text = "Aguarde... Gerando Permissão USuário Master."
            Application.DoEvents()
            If IsNumeric(Cod_Formulario) Then
                If Not X_Permissoes_Usuario_por_Filial Then
                    ' User code 0 gets all five flags set to 1 for this form. Because this is an
                    ' UPDATE, nothing changes if user 0 has no row for the form.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1, X_VISUALIZAR = 1, X_EXCLUIR = 1, X_ALTERAR = 1, X_INCLUIR = 1 WHERE CD_CODUSUARIO = 0 AND CD_FORMULARIO = " & Cod_Formulario)
                Else

                    ' In per-branch mode the grant is limited to the current Codigo_Empresa and
                    ' Codigo_Filial, so user 0's rows for other branches keep their flags.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1, X_VISUALIZAR = 1, X_EXCLUIR = 1, X_ALTERAR = 1, X_INCLUIR = 1 WHERE CD_CODUSUARIO = 0 AND CD_FORMULARIO = " & Cod_Formulario & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")")

                End If
            End If

        Catch ex As Exception

            ' Errors are reported with an empty form name, because this routine passes no form
            ' name to Trata_Erros.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Recursively visits the control tree under obj and attaches ComboHandler to each ComboBox
    ''' found. Calling it twice on the same tree attaches the handler twice.
    ''' </summary>
    Public Sub BloquearScrollMouseEmComboBox(ByVal obj As Object)

        ' Controls is accessed late-bound through Object, so obj must expose a Controls collection
        ' at run time.
        For Each ctrl As Object In obj.Controls
            If TypeOf ctrl Is ComboBox Then
                AddHandler CType(ctrl, ComboBox).MouseWheel, AddressOf ComboHandler
            Else
                ' Every non-combo control is searched for nested controls, and a control with no
                ' children simply ends the recursion. The children of a ComboBox are not searched.
                BloquearScrollMouseEmComboBox(ctrl)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Setting Handled to True on the HandledMouseEventArgs that WinForms passes with MouseWheel
    ''' stops the combo box from changing its selection when the wheel turns.
    ''' </summary>
    Private Sub ComboHandler(ByVal sender As Object, ByVal e As EventArgs)
        DirectCast(e, HandledMouseEventArgs).Handled = True
    End Sub

End Module
