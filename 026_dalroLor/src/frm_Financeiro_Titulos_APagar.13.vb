' Looks up a management account code typed on the payables form and fills in the linked credit
' account, debit account and history fields. The lookup runs in the Validating handler, which
' TextChanged also calls on each numeric edit. The search button opens a separate picker instead.
' Whenever the row lacks an account, or the field is emptied, the Conta_Gerencial *_Cadastro codes
' are used as defaults and pushed through the account fields' own Validating handlers so their
' labels refresh.
Imports ADODB

Partial Public Class frm_Financeiro_Titulos_APagar
    Inherits System.Windows.Forms.Form

    Private Sub txt_Cta_Gerencial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cta_Gerencial.Validating
        ' Starts as Nothing so the catch block can pass it even when the failure happens before
        ' the recordset is created.
        Dim Rst_Geral As ADODB.Recordset = Nothing
        Try

            ' A text equal to txt_DescCampo skips the lookup; if that text is also empty,
            ' Provider_Erro is called with an empty message.
            If txt_Cta_Gerencial.Text = txt_DescCampo Then

                If String.IsNullOrEmpty(txt_Cta_Gerencial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                End If
                Exit Sub

            ElseIf IsNumeric(txt_Cta_Gerencial.Text) Then
                'Início do Bloco de Critica
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                ' Lets the status text repaint before the blocking query runs.
                Application.DoEvents()

                Rst_Geral = New ADODB.Recordset
                Dim MySql As String

                With Rst_Geral
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' check below relies on; a server-side forward-only cursor would report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Only active rows with X_TIPO = 0 in the current company match, and only if they
                ' carry at least one accounting account, so an account with neither credit nor
                ' debit counts as not found.
                MySql = "SELECT CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO, CD_CONTA_CTB_CREDITO, DS_CONTA_CTB_CREDITO, CD_CONTA_CTB_DEBITO, DS_CONTA_CTB_DEBITO, DS_HISTORICO, CD_HISTORICO FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & txt_Cta_Gerencial.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND (X_ATIVO = 1) AND (X_TIPO = 0) AND (CD_CONTA_CTB_CREDITO IS NOT NULL OR CD_CONTA_CTB_DEBITO IS NOT NULL)"

                Call Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Geral, MySql)

                MySql = String.Empty

                If Rst_Geral.RecordCount > 0 Then

                    ' Null codes are stored as "", so the ElseIf branches below run whenever the
                    ' row has no account of that kind.
                    Conta_Gerencial.Cd_Cta_Credito_Gerencial = If(IsDBNull(Rst_Geral.Fields("CD_CONTA_CTB_CREDITO").Value), "", Rst_Geral.Fields("CD_CONTA_CTB_CREDITO").Value)
                    Conta_Gerencial.Cd_Cta_Debito_Gerencial = If(IsDBNull(Rst_Geral.Fields("CD_CONTA_CTB_DEBITO").Value), "", Rst_Geral.Fields("CD_CONTA_CTB_DEBITO").Value)

                    lbl_Cta_Gerencial.Text = Rst_Geral.Fields("DS_CONTA_GERENCIAL").Value

                    ' A row's own credit account wins. Otherwise the field is cleared and filled
                    ' from Cd_Cta_Credito_Cadastro if there is one, then validated as if the user
                    ' had typed it.
                    If Not IsDBNull(Rst_Geral.Fields("CD_CONTA_CTB_CREDITO").Value) Then
                        txt_Conta_Credito.Text = If(IsDBNull(Rst_Geral.Fields("CD_CONTA_CTB_CREDITO").Value), "", Rst_Geral.Fields("CD_CONTA_CTB_CREDITO").Value)
                        lbl_Conta_Credito.Text = If(IsDBNull(Rst_Geral.Fields("DS_CONTA_CTB_CREDITO").Value), "", Rst_Geral.Fields("DS_CONTA_CTB_CREDITO").Value)
                    ElseIf String.IsNullOrEmpty(Conta_Gerencial.Cd_Cta_Credito_Gerencial) Then
                        txt_Conta_Credito.Text = ""
                        lbl_Conta_Credito.Text = ""

                        If Not String.IsNullOrEmpty(Conta_Gerencial.Cd_Cta_Credito_Cadastro) Then
                            txt_Conta_Credito.Text = Conta_Gerencial.Cd_Cta_Credito_Cadastro
                            txt_Conta_Credito_Validating(Me, New System.ComponentModel.CancelEventArgs)
                        End If
                    End If

                    ' Same precedence for the debit side: the row's account first, then the
                    ' Cd_Cta_Debito_Cadastro default.
                    If Not IsDBNull(Rst_Geral.Fields("CD_CONTA_CTB_DEBITO").Value) Then
                        txt_Conta_Debito.Text = If(IsDBNull(Rst_Geral.Fields("CD_CONTA_CTB_DEBITO").Value), "", Rst_Geral.Fields("CD_CONTA_CTB_DEBITO").Value)
                        lbl_Conta_Debito.Text = If(IsDBNull(Rst_Geral.Fields("DS_CONTA_CTB_DEBITO").Value), "", Rst_Geral.Fields("DS_CONTA_CTB_DEBITO").Value)
                    ElseIf String.IsNullOrEmpty(Conta_Gerencial.Cd_Cta_Debito_Gerencial) Then
                        txt_Conta_Debito.Text = ""
                        lbl_Conta_Debito.Text = ""

                        If Not String.IsNullOrEmpty(Conta_Gerencial.Cd_Cta_Debito_Cadastro) Then
                            txt_Conta_Debito.Text = Conta_Gerencial.Cd_Cta_Debito_Cadastro
                            txt_Conta_Debito_Validating(Me, New System.ComponentModel.CancelEventArgs)
                        End If
                    End If

                    ' History is only overwritten when the row has one, so an earlier history
                    ' stays in place otherwise.
                    If Not IsDBNull(Rst_Geral.Fields("CD_HISTORICO").Value) Then
                        txt_Historico.Text = Rst_Geral.Fields("CD_HISTORICO").Value
                        lbl_Historico.Text = Rst_Geral.Fields("DS_HISTORICO").Value
                    End If

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cta_Gerencial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    lbl_Cta_Gerencial.Text = ""
                End If

                Rst_Geral.Close()
                Rst_Geral = Nothing
            Else
                ' Non-numeric input clears the description and passes an empty message, so it is
                ' not flagged as not found.
                lbl_Cta_Gerencial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Fechar_Recordset(Rst_Geral)
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cta_Gerencial_Click(sender As Object, e As EventArgs) Handles btn_Cta_Gerencial.Click
        Try
            ' Records this form's name in the shared frm_Nome before opening the account picker.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cta_Gerencial_TextChanged(sender As Object, e As EventArgs) Handles txt_Cta_Gerencial.TextChanged
        Try
            ' Emptying the field undoes the account's effect: each side goes back to its
            ' *_Cadastro default, validated, or is blanked when no default exists.
            If String.IsNullOrEmpty(txt_Cta_Gerencial.Text) Then
                lbl_Cta_Gerencial.Text = ""
                txt_Cta_Gerencial.Text = ""

                If Not String.IsNullOrEmpty(Conta_Gerencial.Cd_Cta_Credito_Cadastro) Then
                    txt_Conta_Credito.Text = Conta_Gerencial.Cd_Cta_Credito_Cadastro
                    txt_Conta_Credito_Validating(Me, New System.ComponentModel.CancelEventArgs)
                Else
                    txt_Conta_Credito.Text = ""
                    lbl_Conta_Credito.Text = ""
                End If

                If Not String.IsNullOrEmpty(Conta_Gerencial.Cd_Cta_Debito_Cadastro) Then
                    txt_Conta_Debito.Text = Conta_Gerencial.Cd_Cta_Debito_Cadastro
                    txt_Conta_Debito_Validating(Me, New System.ComponentModel.CancelEventArgs)
                Else
                    txt_Conta_Debito.Text = ""
                    lbl_Conta_Debito.Text = ""
                End If

                ' The empty message goes to the label, not to the text box that the Validating
                ' handler uses.
                Call Provider_Erro(frm_Principal.ErrorProvider, lbl_Cta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
            ElseIf (Not String.IsNullOrEmpty(txt_Cta_Gerencial.Text)) And (IsNumeric(txt_Cta_Gerencial.Text)) Then
                ' Runs the full lookup on every numeric change. Typing "12" queries code 1 and
                ' then code 12, so the fields may briefly show account 1's data.
                Call txt_Cta_Gerencial_Validating(sender, New ComponentModel.CancelEventArgs)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
