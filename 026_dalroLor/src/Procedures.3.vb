' Copies permissions that have no branch (CD_FILIAL IS NULL) into per-branch permission tables,
' first for one user and then for every user group, inside one database transaction.
' setPermissoesFilial starts the transaction and walks each user or group against every branch
' with a positive code. For each pair it runs a single INSERT...SELECT that stamps the branch and
' company codes onto the copied rows. Progress goes to the main form's status bar, with DoEvents
' so it repaints. An exception cancels the transaction and is reported through Trata_Erros, and
' the three recordsets are closed on every path.
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Empresarial.Utilitarios

Partial Public Module Procedures

    ''' <summary>
    ''' Returns True only when X_Permissao_Filial is set and both transaction calls succeed. With
    ''' the flag False nothing is touched and False is returned. Exit Function from the transaction
    ''' checks returns False but still runs the Finally block.
    ''' </summary>
    Public Function setPermissoesFilial(ByVal Formulario As System.Windows.Forms.Form, ByVal Cd_CodUsuario As String, X_Permissao_Filial As Boolean) As Boolean
        Dim r_Retorno As Boolean = False
        Dim Sql As String = ""
        Dim Rst_Usuario As ADODB.Recordset = Nothing
        Dim Rst_Filial As ADODB.Recordset = Nothing
        Dim Rst_PermissoesUsuario As ADODB.Recordset = Nothing

        Try

            If X_Permissao_Filial Then

                Call Loading_Inicia(False)

                ' If the transaction cannot start, the function leaves before any insert and
                ' returns False.
                If Not Transacao_Iniciar(Formulario) Then
                    Exit Function
                End If

                ' Client-side cursors make RecordCount report the real row count, which the > 0
                ' checks below rely on. A server-side forward-only cursor would report -1.
                Rst_Usuario = New ADODB.Recordset With {.ActiveConnection = ConexaoBd.CnBanco, .CursorLocation = CursorLocationEnum.adUseClient}
                Rst_Filial = New ADODB.Recordset With {.ActiveConnection = ConexaoBd.CnBanco, .CursorLocation = CursorLocationEnum.adUseClient}
                Rst_PermissoesUsuario = New ADODB.Recordset With {.ActiveConnection = ConexaoBd.CnBanco, .CursorLocation = CursorLocationEnum.adUseClient}

                Dim Rst_Auxiliar1 As New ADODB.RecordsetClass With {.ActiveConnection = ConexaoBd.CnBanco, .CursorLocation = CursorLocationEnum.adUseClient}

                Dim Cd_Usuario As String = ""
                Dim Cd_Filial As String = ""

                Dim N_Permissao As Long = 1
                Dim N_PermissoesTotal As Long = 1

                Dim N_CodUsuario As Long = 0
                ' A code that doesn't parse leaves N_CodUsuario at 0, so the user query then looks
                ' for code 0 instead of failing. Because the value is a Long, only a number is
                ' concatenated into the SQL.
                Long.TryParse(Cd_CodUsuario, N_CodUsuario)

                Sql = ""
                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Usuários."
                ' DoEvents lets the status bar repaint while these loops run on the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Sql = "SELECT CD_CODUSUARIO FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & N_CodUsuario
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst_Usuario, Sql)
                Sql = String.Empty

                If Rst_Usuario.RecordCount > 0 Then

                    Do While Not Rst_Usuario.EOF

                        Cd_Usuario = Rst_Usuario.Fields("CD_CODUSUARIO").Value

                        My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filiais."
                        System.Windows.Forms.Application.DoEvents()

                        ' The branch list is reopened for each user so the inner loop always
                        ' starts from the first branch. Closing first is needed because opening a
                        ' recordset that is still open (State 1) raises an error.
                        If Rst_Filial.State = 1 Then Rst_Filial.Close()

                        Sql = "SELECT CD_FILIAL, CD_EMPRESA FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL > 0"
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst_Filial, Sql)
                        Sql = String.Empty

                        If Rst_Filial.RecordCount > 0 Then

                            Do While Not Rst_Filial.EOF

                                Cd_Filial = Rst_Filial.Fields("CD_FILIAL").Value

                                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Permissões de Usuários."
                                System.Windows.Forms.Application.DoEvents()

                                If Rst_PermissoesUsuario.State = 1 Then Rst_PermissoesUsuario.Close()

                                ' This query only checks whether the user has any branch-less
                                ' permissions and supplies the count for the status text. The copy
                                ' itself is done by the single INSERT below.
                                Sql = "SELECT * FROM DBO.TBL_USUARIOS_PERMISSOES WHERE CD_FILIAL IS NULL AND CD_CODUSUARIO = " & Rst_Usuario.Fields("CD_CODUSUARIO").Value
                                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst_PermissoesUsuario, Sql)
                                Sql = String.Empty

                                If Rst_PermissoesUsuario.RecordCount > 0 Then

                                    N_PermissoesTotal = Rst_PermissoesUsuario.RecordCount
                                    N_Permissao = 0

                                    ' Codes are zero-padded. For example, user 7 at branch 12 with
                                    ' 45 rows shows "Permissão 000000-000045 Usuário - 007 Filial
                                    ' - 012".
                                    My.Forms.frm_Principal.st_Status.Text = "Aguarde... Permissão " + Format(CDbl(N_Permissao), "000000") + "-" + Format(CDbl(N_PermissoesTotal), "000000") + " Usuário - " + Format(CDbl(Cd_Usuario), "000") + " Filial - " + Format(CDbl(Cd_Filial), "000")
                                    System.Windows.Forms.Application.DoEvents()

                                    ' One set-based statement copies all of the user's NULL-branch
                                    ' rows for this branch, appending CD_EMPRESA and CD_FILIAL.
                                    ' The NOT IN filter skips forms already present for the same
                                    ' user, branch and company, so a rerun adds only missing forms
                                    ' and never duplicates them.
                                    ConexaoBd.CnBanco.Execute(" INSERT INTO DBO.TBL_USUARIOS_PERMISSOES_FILIAIS ( CD_CODUSUARIO, CD_FORMULARIO, X_ACESSO, X_VISUALIZAR, X_EXCLUIR, X_ALTERAR, X_INCLUIR, X_OCULTA_PESQUISA, X_METODO, CD_CAMPO, X_HABILITA_CAMPOS, NR_DIAS_ALTERAR_DADOS, DS_CAMPO_ORDENAR, CD_EMPRESA, CD_FILIAL)" & _
                                                    " SELECT CD_CODUSUARIO, CD_FORMULARIO, X_ACESSO, X_VISUALIZAR, X_EXCLUIR, X_ALTERAR, X_INCLUIR, X_OCULTA_PESQUISA, X_METODO, CD_CAMPO, X_HABILITA_CAMPOS, NR_DIAS_ALTERAR_DADOS, DS_CAMPO_ORDENAR, " & Rst_Filial.Fields("CD_EMPRESA").Value & ", " & Rst_Filial.Fields("CD_FILIAL").Value & " FROM DBO.TBL_USUARIOS_PERMISSOES " & _
                                                    " WHERE CD_FILIAL IS NULL AND CD_CODUSUARIO = " & Rst_Usuario.Fields("CD_CODUSUARIO").Value & _
                                                    " AND CD_FORMULARIO NOT IN (SELECT CD_FORMULARIO FROM DBO.TBL_USUARIOS_PERMISSOES_FILIAIS WHERE CD_CODUSUARIO = " & Rst_Usuario.Fields("CD_CODUSUARIO").Value & " AND (CD_FILIAL = " & Rst_Filial.Fields("CD_FILIAL").Value & " ) AND (CD_EMPRESA = " & Rst_Filial.Fields("CD_EMPRESA").Value & "))")

                                    ' Only one step is taken here per branch, because the INSERT
                                    ' has already handled every row.
                                    Rst_PermissoesUsuario.MoveNext()
                                    N_Permissao = N_Permissao + 1

                                End If

                                Rst_Filial.MoveNext()
                            Loop

                        End If

                        ' Advancing the outer and inner cursors is what ends the nested loops;
                        ' without either MoveNext the loop would never finish.
                        Rst_Usuario.MoveNext()
                    Loop

                End If

                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Usuários."
                System.Windows.Forms.Application.DoEvents()

                ' Rst_Usuario is closed and reused for the group pass. From here on, Cd_Usuario
                ' and this recordset hold group codes, not user codes.
                If Rst_Usuario.State = 1 Then Rst_Usuario.Close()

                ' Unlike the user pass, every group in the table is processed, not only groups
                ' tied to Cd_CodUsuario.
                Sql = "SELECT CD_GRUPO FROM DBO.TBL_USUARIOS_GRUPO"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst_Usuario, Sql)
                Sql = String.Empty

                If Rst_Usuario.RecordCount > 0 Then

                    Do While Not Rst_Usuario.EOF

                        Cd_Usuario = Rst_Usuario.Fields("CD_GRUPO").Value

                        My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filiais."
                        System.Windows.Forms.Application.DoEvents()

                        If Rst_Filial.State = 1 Then Rst_Filial.Close()

                        Sql = "SELECT CD_FILIAL, CD_EMPRESA FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL > 0"
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst_Filial, Sql)
                        Sql = String.Empty

                        If Rst_Filial.RecordCount > 0 Then

                            Do While Not Rst_Filial.EOF

                                Cd_Filial = Rst_Filial.Fields("CD_FILIAL").Value

                                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Permissões de Usuários."
                                System.Windows.Forms.Application.DoEvents()

                                If Rst_PermissoesUsuario.State = 1 Then Rst_PermissoesUsuario.Close()

                                ' Same existence check and count as the user pass, read from the
                                ' group permission table.
                                Sql = "SELECT * FROM DBO.TBL_USUARIOS_GRUPO_PERMISSOES WHERE CD_FILIAL IS NULL AND CD_GRUPO = " & Rst_Usuario.Fields("CD_GRUPO").Value
                                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst_PermissoesUsuario, Sql)
                                Sql = String.Empty

                                If Rst_PermissoesUsuario.RecordCount > 0 Then

                                    N_PermissoesTotal = Rst_PermissoesUsuario.RecordCount
                                    N_Permissao = 0

                                    My.Forms.frm_Principal.st_Status.Text = "Aguarde... Permissão " + Format(CDbl(N_Permissao), "000000") + "-" + Format(CDbl(N_PermissoesTotal), "000000") + " Grupo - " + Format(CDbl(Cd_Usuario), "000") + " Filial - " + Format(CDbl(Cd_Filial), "000")
                                    System.Windows.Forms.Application.DoEvents()

                                    ' Same copy and skip rule as the user pass, keyed on CD_GRUPO
                                    ' and written into the group branch table.
                                    ConexaoBd.CnBanco.Execute(" INSERT INTO DBO.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS ( CD_GRUPO, CD_FORMULARIO, X_ACESSO, X_VISUALIZAR, X_EXCLUIR, X_ALTERAR, X_INCLUIR, X_OCULTA_PESQUISA, X_METODO, CD_CAMPO, X_HABILITA_CAMPOS, NR_DIAS_ALTERAR_DADOS, DS_CAMPO_ORDENAR, CD_EMPRESA, CD_FILIAL)" & _
                                                    " SELECT CD_GRUPO, CD_FORMULARIO, X_ACESSO, X_VISUALIZAR, X_EXCLUIR, X_ALTERAR, X_INCLUIR, X_OCULTA_PESQUISA, X_METODO, CD_CAMPO, X_HABILITA_CAMPOS, NR_DIAS_ALTERAR_DADOS, DS_CAMPO_ORDENAR, " & Rst_Filial.Fields("CD_EMPRESA").Value & ", " & Rst_Filial.Fields("CD_FILIAL").Value & " FROM DBO.TBL_USUARIOS_GRUPO_PERMISSOES " & _
                                                    " WHERE CD_FILIAL IS NULL AND CD_GRUPO = " & Rst_Usuario.Fields("CD_GRUPO").Value & _
                                                    " AND CD_FORMULARIO NOT IN (SELECT CD_FORMULARIO FROM DBO.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS WHERE CD_GRUPO = " & Rst_Usuario.Fields("CD_GRUPO").Value & " AND (CD_FILIAL = " & Rst_Filial.Fields("CD_FILIAL").Value & " ) AND (CD_EMPRESA = " & Rst_Filial.Fields("CD_EMPRESA").Value & "))")

                                    Rst_PermissoesUsuario.MoveNext()
                                    N_Permissao = N_Permissao + 1

                                End If

                                Rst_Filial.MoveNext()
                            Loop

                        End If

                        Rst_Usuario.MoveNext()
                    Loop

                End If

                ' Both passes run inside the one transaction opened above. If finishing it fails,
                ' the function returns False without calling Loading_Fim.
                If Not Transacao_Finalizar(Formulario) Then
                    Exit Function
                End If

                Loading_Fim(False)

                r_Retorno = True
            End If

        Catch Exception As Exception

            Try
                ' The cancel has its own Try so that a failure while cancelling does not stop the
                ' original error from being reported below.
                Call Transacao_Cancelar(Formulario)
            Catch

            End Try

            Call Trata_Erros(Exception.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, Nothing)

        Finally

            ' Runs on success, on exception and on early Exit Function alike, so these recordsets
            ' are released on every path.
            Fechar_Recordset(Rst_Usuario)
            Fechar_Recordset(Rst_Filial)
            Fechar_Recordset(Rst_PermissoesUsuario)

        End Try

        Return r_Retorno

    End Function

End Module
