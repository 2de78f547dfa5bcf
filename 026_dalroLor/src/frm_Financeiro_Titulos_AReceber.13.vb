' Validates and looks up fields on a receivables form: a competence month/year box and a
' managerial account code. A numeric account code is queried against the managerial
' chart-of-accounts view for the current company. The found row fills the credit account, debit
' account and history. When the row has no account, the defaults held in Conta_Gerencial fill that
' account instead. Emptying the code restores those defaults, and typing a numeric code reruns the
' lookup from TextChanged. Problems are flagged per control through the main form's ErrorProvider,
' and exceptions go to Trata_Erros with the handler's name.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.IntegracaoDeskManager

Partial Public Class frm_Financeiro_Titulos_AReceber
    Inherits System.Windows.Forms.Form

#Region "Eventos de Validação da Tela"

    ''' <summary>
    ''' Rewrites the competence as MM/YYYY. Slashes are stripped first, so text that is already
    ''' formatted passes again unchanged: "03/2024" becomes "032024" and then "03/2024" again.
    ''' </summary>
    Private Sub txt_DtCompetencia_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtCompetencia.Validating
        Try
            txt_DtCompetencia.Text = txt_DtCompetencia.Text.Replace("/", "")
            If Not Trim(txt_DtCompetencia.Text) = "" Then
                ' The first two characters must form a month from 1 to 12. CDbl on non-digit text
                ' throws, which ends in the Catch below instead of setting an error icon.
                If CDbl(txt_DtCompetencia.Text.Substring(0, 2)) > 12 OrElse CDbl(txt_DtCompetencia.Text.Substring(0, 2)) < 1 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "Mês inválido", ErrorIconAlignment.MiddleLeft)
                Else
                    ' A four-character entry is taken as MMYY with a year in the 2000s, so "0725"
                    ' becomes "07/2025".
                    If txt_DtCompetencia.Text.Length = 4 Then
                        txt_DtCompetencia.Text = String.Format("{0}/20{1}", txt_DtCompetencia.Text.Substring(0, 2), txt_DtCompetencia.Text.Substring(2, 2))
                        ' Every successful branch calls Provider_Erro with an empty message. A
                        ' failing branch passes the message to show.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "", ErrorIconAlignment.MiddleLeft)
                    ElseIf txt_DtCompetencia.Text.Length = 6 Then
                        ' A six-character entry is taken as MMYYYY, so "072025" becomes "07/2025".
                        ' Any other length, such as five digits, keeps the slash-less text and is
                        ' flagged.
                        txt_DtCompetencia.Text = String.Format("{0}/{1}", txt_DtCompetencia.Text.Substring(0, 2), txt_DtCompetencia.Text.Substring(2, 4))
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "Formato inválido", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Cta_Gerencial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cta_Gerencial.GotFocus
        Call ComFocus(Me, txt_Cta_Gerencial, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Cta_Gerencial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cta_Gerencial.LostFocus
        Call SemFocus(Me, txt_Cta_Gerencial, 1)
    End Sub

    Private Sub txt_Cta_Gerencial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cta_Gerencial.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same search as the lookup button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Cta_Gerencial_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cta_Gerencial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cta_Gerencial.Validating
        Try

            ' Text equal to txt_DescCampo means no code was entered, so no query runs. The icon is
            ' reset only when that text is also empty.
            If txt_Cta_Gerencial.Text = txt_DescCampo Then
                If String.IsNullOrEmpty(txt_Cta_Gerencial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Only numeric text reaches the query, because the code is concatenated straight
                ' into the SQL as a number.
                If IsNumeric(txt_Cta_Gerencial.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                    Application.DoEvents()

                    Dim Rst As New Recordset
                    Dim Sql As String
                    With Rst
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes RecordCount hold the real row count below. An
                        ' ADO server-side forward-only cursor reports -1 instead.
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' Keeps only rows for the current company with X_ATIVO = 1 and X_TIPO = 0
                        ' that have at least one of the credit and debit accounting accounts.
                        Sql = "SELECT CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO, CD_CONTA_CTB_CREDITO, DS_CONTA_CTB_CREDITO, CD_CONTA_CTB_DEBITO, DS_CONTA_CTB_DEBITO, DS_HISTORICO, CD_HISTORICO" &
                              " FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL" &
                              " WHERE CD_CONTA_GERENCIAL = " & txt_Cta_Gerencial.Text &
                              " AND CD_EMPRESA = " & Codigo_Empresa &
                              " AND (X_ATIVO = 1) AND (X_TIPO = 0)" &
                              " AND (CD_CONTA_CTB_CREDITO IS NOT NULL OR CD_CONTA_CTB_DEBITO IS NOT NULL)"

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                        Sql = String.Empty

                        If .RecordCount > 0 Then

                            ' NULL accounts are stored as empty strings, so the credit and debit
                            ' branches below can test them with IsNullOrEmpty.
                            Conta_Gerencial.Cd_Cta_Credito_Gerencial = If(IsDBNull(Rst.Fields("CD_CONTA_CTB_CREDITO").Value), "", Rst.Fields("CD_CONTA_CTB_CREDITO").Value)
                            Conta_Gerencial.Cd_Cta_Debito_Gerencial = If(IsDBNull(Rst.Fields("CD_CONTA_CTB_DEBITO").Value), "", Rst.Fields("CD_CONTA_CTB_DEBITO").Value)


                            lbl_Cta_Gerencial.Text = Rst.Fields("DS_CONTA_GERENCIAL").Value

                            'Conta crédito'
                            If Not IsDBNull(Rst.Fields("CD_CONTA_CTB_CREDITO").Value) Then
                                txt_Conta_Credito.Text = If(IsDBNull(Rst.Fields("CD_CONTA_CTB_CREDITO").Value), "", Rst.Fields("CD_CONTA_CTB_CREDITO").Value)
                                lbl_Conta_Credito.Text = If(IsDBNull(Rst.Fields("DS_CONTA_CTB_CREDITO").Value), "", Rst.Fields("DS_CONTA_CTB_CREDITO").Value)
                            Else
                                ' When the row has no credit account, Cd_Cta_Credito_Gerencial was
                                ' just set to "" above, so this branch runs. The fields are
                                ' cleared, then refilled from the registration default if there is
                                ' one.
                                If String.IsNullOrEmpty(Conta_Gerencial.Cd_Cta_Credito_Gerencial) Then
                                    txt_Conta_Credito.Text = ""
                                    lbl_Conta_Credito.Text = ""
                                    If Not String.IsNullOrEmpty(Conta_Gerencial.Cd_Cta_Credito_Cadastro) Then
                                        txt_Conta_Credito.Text = Conta_Gerencial.Cd_Cta_Credito_Cadastro
                                        ' Calls the credit box's Validating handler directly so
                                        ' the default code is processed as if the user had left
                                        ' the box.
                                        Call txt_Conta_Credito_Validating(Me, New System.ComponentModel.CancelEventArgs())
                                    End If
                                End If
                            End If

                            'Conta débito'
                            If Not IsDBNull(Rst.Fields("CD_CONTA_CTB_DEBITO").Value) Then
                                txt_Conta_Debito.Text = If(IsDBNull(Rst.Fields("CD_CONTA_CTB_DEBITO").Value), "", Rst.Fields("CD_CONTA_CTB_DEBITO").Value)
                                lbl_Conta_Debito.Text = If(IsDBNull(Rst.Fields("DS_CONTA_CTB_DEBITO").Value), "", Rst.Fields("DS_CONTA_CTB_DEBITO").Value)
                            Else
                                ' The debit side follows the same rule as the credit side: the
                                ' row's account wins, and the registration default fills in
                                ' otherwise.
                                If String.IsNullOrEmpty(Conta_Gerencial.Cd_Cta_Debito_Gerencial) Then
                                    txt_Conta_Debito.Text = ""
                                    lbl_Conta_Debito.Text = ""
                                    If Not String.IsNullOrEmpty(Conta_Gerencial.Cd_Cta_Debito_Cadastro) Then
                                        txt_Conta_Debito.Text = Conta_Gerencial.Cd_Cta_Debito_Cadastro
                                        Call txt_Conta_Debito_Validating(Me, New System.ComponentModel.CancelEventArgs())
                                    End If
                                End If
                            End If


                            'Histórico'
                            If Not IsDBNull(Rst.Fields("CD_HISTORICO").Value) Then
                                ' History is overwritten only when the row has one, so a history
                                ' already on screen stays when the account defines none.
                                txt_Historico.Text = Rst.Fields("CD_HISTORICO").Value
                                lbl_Historico.Text = Rst.Fields("DS_HISTORICO").Value
                            End If

                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            ' No matching row means the code fails one of the filters or does not
                            ' exist. The description is blanked so an earlier lookup's text does
                            ' not remain.
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cta_Gerencial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                            lbl_Cta_Gerencial.Text = ""
                        End If
                        .Close()
                    End With
                    Rst = Nothing
                Else
                    ' Non-numeric text blanks the description without an error icon.
                    lbl_Cta_Gerencial.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botões"

    Private Sub btn_Cta_Gerencial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cta_Gerencial.Click
        Try
            ' Records this form's name in Variaveis.frm_Nome before opening the managerial account
            ' search form.
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Runs the lookup as the text changes, not only on Validating, so codes set by code or by the
    ''' search form are resolved too.
    ''' </summary>
    Private Sub txt_Cta_Gerencial_TextChanged(sender As Object, e As EventArgs) Handles txt_Cta_Gerencial.TextChanged
        Try
            If String.IsNullOrEmpty(txt_Cta_Gerencial.Text) Then
                lbl_Cta_Gerencial.Text = ""
                txt_Cta_Gerencial.Text = ""
                ' Clearing the managerial code sends each account back to its registration
                ' default, or blanks it when there is none.
                If Not String.IsNullOrEmpty(Conta_Gerencial.Cd_Cta_Credito_Cadastro) Then
                    txt_Conta_Credito.Text = Conta_Gerencial.Cd_Cta_Credito_Cadastro
                    Call txt_Conta_Credito_Validating(Me, New System.ComponentModel.CancelEventArgs())
                Else
                    txt_Conta_Credito.Text = ""
                    lbl_Conta_Credito.Text = ""
                End If

                If Not String.IsNullOrEmpty(Conta_Gerencial.Cd_Cta_Debito_Cadastro) Then
                    txt_Conta_Debito.Text = Conta_Gerencial.Cd_Cta_Debito_Cadastro
                    Call txt_Conta_Debito_Validating(Me, New System.ComponentModel.CancelEventArgs())
                Else
                    txt_Conta_Debito.Text = ""
                    lbl_Conta_Debito.Text = ""
                End If

                ' Unlike the Validating handler, this call targets lbl_Cta_Gerencial rather than
                ' the text box.
                Call Provider_Erro(frm_Principal.ErrorProvider, lbl_Cta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
            ElseIf Not String.IsNullOrEmpty(txt_Cta_Gerencial.Text) And IsNumeric(txt_Cta_Gerencial.Text) = True Then
                Call txt_Cta_Gerencial_Validating(sender, New System.ComponentModel.CancelEventArgs())
            End If
        Catch erro As Exception
            Call Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
