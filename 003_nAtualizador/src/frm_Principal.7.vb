' Two routines of the updater's main form work through the shared ADODB connection CnBanco and
' report progress in st_Status, calling DoEvents so the form repaints during database work.
' Set_MD5 reads the ADM user row and brings its two MD5 hash columns in line with fixed values, or
' inserts an ADM row when none exists. Verifica_Personalizacao_Modulos scans selected
' v_server_admin rows and may tick the X_Mivorio_Empresarial_PDV option. Both send any exception
' to Trata_Erros with the method name instead of letting it propagate.
Imports ADODB

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each hash column is compared and written on its own, so a row with one stale column gets one
    ''' UPDATE and an up-to-date row gets none.
    ''' </summary>
    Sub Set_MD5()
        Dim Rst_MD5 As Recordset = Nothing
        Try
            st_Status.Text = "Configura senha como MD5... "
            System.Windows.Forms.Application.DoEvents()
            Rst_MD5 = New Recordset
            Dim StrSql As String = ""
            Dim strMD5 As String
            Dim strMD5_ValdaNix As String

            strMD5 = "<HASH_MD5_SENHA_ADM>"
            strMD5_ValdaNix = "<HASH_MD5_SENHA_SUPORTE>"
            With Rst_MD5

                .ActiveConnection = CnBanco
                ' CursorLocation 3 selects a client-side cursor, which makes RecordCount return
                ' the real row count instead of -1; the RecordCount test below depends on that.
                .CursorLocation = 3
                'CursorType = adOpenDynamic, adOpenStatic, adOpenForwardOnly, adOpenUnspecified
                StrSql = "SELECT TOP 1 Login, u_senha_md5, s_senha_md5 from Usuarios WHERE LOGIN = 'ADM'"
                .Open(StrSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                StrSql = String.Empty
                ' Only the ADM row is read, and every UPDATE below targets the same
                ' ADM login. A NULL hash counts as different and is overwritten.
                If .RecordCount > 0 Then
                    If Not IsDBNull(.Fields("u_senha_md5").Value) Then
                        If strMD5 <> .Fields("u_senha_md5").Value Then
                            st_Status.Text = "Atualiza senha de acesso ... "
                            System.Windows.Forms.Application.DoEvents()
                            CnBanco.Execute("UPDATE Usuarios SET u_senha_md5 = '" & strMD5 & "' WHERE LOGIN = 'ADM'")
                        End If
                    Else
                        st_Status.Text = "Atualiza senha de acesso ... "
                        System.Windows.Forms.Application.DoEvents()
                        CnBanco.Execute("UPDATE Usuarios SET u_senha_md5 = '" & strMD5 & "' WHERE LOGIN = 'ADM'")
                    End If
                    If Not IsDBNull(.Fields("s_senha_md5").Value) Then
                        If strMD5_ValdaNix <> .Fields("s_senha_md5").Value Then
                            st_Status.Text = "Atualiza senha de acesso ... "
                            System.Windows.Forms.Application.DoEvents()
                            CnBanco.Execute("UPDATE Usuarios SET s_senha_md5 = '" & strMD5_ValdaNix & "' WHERE LOGIN = 'ADM'")
                        End If
                    Else
                        st_Status.Text = "Atualiza senha de acesso ... "
                        System.Windows.Forms.Application.DoEvents()
                        CnBanco.Execute("UPDATE Usuarios SET s_senha_md5 = '" & strMD5_ValdaNix & "' WHERE LOGIN = 'ADM'")
                    End If
                Else
                    st_Status.Text = "Insere novos usuários no sistema ..."
                    System.Windows.Forms.Application.DoEvents()
                    ' With no ADM row, one INSERT writes both hashes, the fixed access list,
                    ' GETDATE() as the registration date and fixed flag values.
                    CnBanco.Execute("INSERT INTO Usuarios (Login, U_SENHA_MD5, ACESSOS, MastSenha, S_SENHA_MD5, U_DATACADASTRO, U_SEXO, U_RESTRINGE_CADPRODUTO, U_RESTRINGE_FIDELIDADE) Values ('ADM', '" & strMD5 & "', 'BUC-BM-BC-IS-MF-EP-OL-CL-UN-BD-FI-PA-ME-AA-CF-VP-CP-OS-CE-BA-BS', 'A', '" & strMD5_ValdaNix & "', GETDATE(), '1', 1, 1)")
                End If
                ' Closing here only covers the success path; if anything above throws, the Catch
                ' block closes the recordset instead.
                .Close()
                Rst_MD5 = Nothing
            End With
            ' The status text is cleared only on success, so after an error it keeps the last
            ' progress message.
            st_Status.Text = String.Empty
        Catch ex As Exception
            ' Errors are reported, not rethrown, so the updater carries on. The recordset is
            ' closed on this path.
            If Rst_MD5 IsNot Nothing AndAlso Rst_MD5.State = ObjectStateEnum.adStateOpen Then Rst_MD5.Close()
            Trata_Erros(ex.Message & " SUB: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub

    ''' <summary>
    ''' The option is ticked only when every condition holds: AutoAtuali.exe sits in the application
    ''' folder, the last four characters of the decrypted pass equal the fixed marker, Senha_Secreta
    ''' differs from its literal, and the box is not already checked. The method never unchecks it.
    ''' </summary>
    Private Sub Verifica_Personalizacao_Modulos()
        Dim rst As Recordset = Nothing
        Try

            st_Status.Text = "Personalizando os modulos a serem instalados."
            System.Windows.Forms.Application.DoEvents()
            rst = New Recordset
            Dim StrSql = ""
            Dim Senha_Crypt As String

            With rst
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                StrSql = "select * from v_server_admin where v_server_admin_cod in (1,3,20)"
                .Open(StrSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                StrSql = String.Empty
                If .RecordCount > 0 Then

                    ' One Cryptografia instance is reused for every row.
                    Dim objCript As New Cryptografia
                    st_Status.Text = "Executando previsão de instalação de módulo(s) e Empresa Instalável e Aplicação PDV ... "
                    System.Windows.Forms.Application.DoEvents()
                    While Not .EOF
                        Senha_Crypt = ""
                        Dim DirTmp As String = ""
                        Dim Servidor As String = ""
                        If Not IsDBNull(.Fields("v_server_admin_pass").Value) Then
                            ' Strings.Right returns the whole string when the result of clsCrypto
                            ' is shorter than four characters.
                            Senha_Crypt = Strings.Right(objCript.clsCrypto(.Fields("v_server_admin_pass").Value, False), 4)
                        Else
                            ' A NULL pass gets a five-character fallback, which can never equal a
                            ' four-character marker, so such rows never tick the option.
                            Senha_Crypt = "DKJVN"
                        End If
                        If IO.File.Exists(My.Application.Info.DirectoryPath & "\AutoAtuali.exe") Then
                            If Senha_Crypt = "SECR" Then
                                If Senha_Secreta <> "<SENHA_SECRETA>" Then
                                    If X_Mivorio_Empresarial_PDV.Checked = False Then
                                        X_Mivorio_Empresarial_PDV.Checked = True
                                    End If
                                End If
                            End If
                        End If
                        ' Without MoveNext the loop would never reach EOF.
                        .MoveNext()
                    End While
                End If
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & " SUB: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        Finally
            ' Finally closes the recordset on both the success and the error path; the State check
            ' avoids closing one that never opened.
            If rst IsNot Nothing AndAlso rst.State = ObjectStateEnum.adStateOpen Then rst.Close()
        End Try
    End Sub

End Class
