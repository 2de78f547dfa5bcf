' Decides whether the point-of-sale module is on for the current company and branch, and prepares
' forms with a shared icon, key handling and a focus text box. Get_Personalizacao_PDV reads the
' company CNPJ and loads its personalization row. It checks the clsCrypto output of the X_PDV
' column against that CNPJ, then lets a semicolon list of excluded branches override the result,
' showing progress in the frm_Principal status bar. Carrega_Configuracoes_Formulario wires each
' form's key events, including Key_UP.
Imports Mivorio.Empresarial.ConexaoBd
Imports Mivorio.Empresarial.Funcoes
Imports Mivorio.Empresarial.Variaveis
Partial Module Procedures

    Public Function Get_Personalizacao_PDV() As Boolean
        ' Starts False, so any path that never reaches the record check reports the PDV as
        ' disabled.
        Dim Estado_X_Pdv As Boolean : Estado_X_Pdv = False
        Dim X_PDV As String
        Try
            X_PDV = "False"
            ' When the state shown in the status bar is TO, every lookup is skipped and False is
            ' returned.
            If frm_Principal.st_UF.Text <> "TO" Then
                Dim vCrypto As Cryptografia : vCrypto = New Cryptografia
                Dim vRs As ADODB.Recordset
                Dim SQL As String : SQL = ""
                Dim Cnpj_Empresa As String
                frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Empresa Atual."
                ' DoEvents lets the status text repaint before the blocking database calls.
                Application.DoEvents()
                Cnpj_Empresa = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "NR_CNPJCPF", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Personalização Sistema."
                Application.DoEvents()
                vRs = New ADODB.Recordset
                With vRs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Quotes in the CNPJ are doubled so it stays inside the SQL literal; the inner
                    ' join keeps only rows whose CNPJ also exists in TBL_EMPRESAS.
                    SQL = "SELECT DBO.TBL_CONFIGURACOES_PERSONALIZACAO.X_PDV AS X_PDV " _
                        & "FROM DBO.TBL_CONFIGURACOES_PERSONALIZACAO " _
                        & "INNER JOIN DBO.TBL_EMPRESAS ON DBO.TBL_CONFIGURACOES_PERSONALIZACAO.NR_CNPJCPF = DBO.TBL_EMPRESAS.NR_CNPJCPF " _
                        & "WHERE (dbo.TBL_CONFIGURACOES_PERSONALIZACAO.NR_CNPJCPF = '" & Replace(Cnpj_Empresa, "'", "''") & "')"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, vRs, SQL)
                    SQL = String.Empty
                    ' No matching row leaves the result False.
                    If .RecordCount > 0 Then
                        frm_Principal.st_Status.Text = "Aguarde... Verificando Personalização PDV."
                        Application.DoEvents()
                        If IsDBNull(vRs.Fields("X_PDV").Value) = False Then
                            ' Keeps the last four characters: a value ending in True matches
                            ' exactly, while one ending in False yields alse, which is normalised
                            ' next.
                            X_PDV = Right(vCrypto.clsCrypto(vRs.Fields("X_PDV").Value, False), 4)
                            If Trim(X_PDV) = "alse" Then
                                X_PDV = "False"
                            End If
                            ' The record only counts when the first 18 characters of the clsCrypto
                            ' result equal the CNPJ passed through the same call and characters 25
                            ' to 27 read PDV; otherwise the PDV is forced off.
                            If vCrypto.clsCrypto(Cnpj_Empresa, False) <> Mid(vCrypto.clsCrypto(vRs.Fields("X_PDV").Value, False), 1, 18) Or Mid(vCrypto.clsCrypto(vRs.Fields("X_PDV").Value, False), 25, 3) <> "PDV" Then
                                X_PDV = "False"
                            End If
                        Else
                            X_PDV = "False"
                        End If
                        ' Only the exact text True enables the PDV.
                        Estado_X_Pdv = (X_PDV = "True")
                    End If
                End With

                ' Runs after the record check, so a listed branch always wins: with list 2;5 and
                ' branch 5, the PDV is disabled even for a valid record.
                If Trim(Ds_Filial_Nao_Utiliza_PDV) <> "" Then
                    Dim Filiais() As String
                    Filiais = Split(Ds_Filial_Nao_Utiliza_PDV, ";")
                    If Filiais.Length > 0 Then
                        Dim Ln As Long
                        For Ln = 0 To Filiais.Length - 1
                            If Codigo_Filial = Filiais(Ln) Then
                                Estado_X_Pdv = False
                            End If
                        Next
                    End If
                End If
            End If
            frm_Principal.st_Status.Text = "Pronto."
            Return Estado_X_Pdv
        Catch Ex As Exception
            ' The error is reported and the value reached so far is returned.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return Estado_X_Pdv
        End Try
    End Function

    ''' <summary>
    ''' Adds a 100 by 10 text box named txt_Foco to the form's controls at the default position.
    ''' </summary>
    Public Sub Cria_TxtFoco(ByVal Formulario As Form)
        Try
            Dim txt_Foco As New TextBox
            txt_Foco = New TextBox
            With txt_Foco
                .Tag = "txt_Foco"
                .Name = "txt_Foco"
                .Size = New Size(100, 10)
                Formulario.Controls.Add(txt_Foco)
            End With
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    Public Sub Carrega_Configuracoes_Formulario(ByVal Formulario As Form)
        Try
            Formulario.Icon = frm_Principal.Icon
            ' 16/02/2016 mudar forma que o sistema emula a tecla tab
            Formulario.KeyPreview = True
            AddHandler Formulario.KeyUp, AddressOf Key_UP
            AddHandler Formulario.KeyDown, AddressOf Key_Down_Extra
            Call Type_Cast(Formulario)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    Private Sub Key_UP(sender As Object, e As KeyEventArgs)
        Try
            ' Only the release of PrintScreen is handled; other keys are ignored here.
            If e.KeyCode = Keys.PrintScreen Then
                Clipboard.SetText("Mivorio Empresarial") ' Always there is value to Clipboard
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

End Module
