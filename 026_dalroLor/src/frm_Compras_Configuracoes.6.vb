' Handles the configuration form's lookup fields for service-order status, service type and the
' suggested-quantity rule, plus a button that opens the group permissions form. Each numeric code
' box checks its code on Validating by running a one-column SELECT over the shared connection
' CnBanco. A match copies the description into the paired label; no match shows an ErrorProvider
' message and cancels the event. The lookup key in Cd_Campo_Pesq and the search buttons open
' another form after storing a caller tag in frm_Nome or frm_Chamou. Handlers with a Try pass
' failures to Trata_Erros with the message and the method name.
Imports System.ComponentModel

Partial Public Class frm_Compras_Configuracoes
    Inherits System.Windows.Forms.Form

    ' Mode passed to ComFocus/SemFocus: lookup hint / white back colour.
    Private Enum TpAcao As Byte
        ''' <summary>
        ''' Holds 1, the same number the Tipo de Atendimento focus handlers pass as a literal.
        ''' </summary>
        Memorizar = 1
    End Enum

#Region "SITUAÇÃO ORDEM DE SERVIÇO"
    Private Sub txt_Status_Situacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Status_Situacao.Validating
        Try
            ' When the text equals txt_DescCampo, the handler leaves without querying, so the
            ' label, the error icon and e.Cancel stay as they were.
            If txt_Status_Situacao.Text = txt_DescCampo Then Exit Sub

            ' Only numeric text reaches the query, and it is concatenated straight into the WHERE
            ' clause; typing 5 yields "... WHERE CD_STATUS = 5".
            If IsNumeric(txt_Status_Situacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                ' Lets the status bar message paint before the query blocks the UI thread.
                Application.DoEvents()

                Dim rst_Pesquisa As New ADODB.Recordset
                Dim sSql As String
                With rst_Pesquisa
                    .ActiveConnection = CnBanco
                    ' 3 is ADO's adUseClient; a client-side cursor makes RecordCount below report
                    ' the real row count instead of -1.
                    .CursorLocation = 3

                    sSql = "SELECT DS_STATUS" &
                           " FROM DBO.TBL_STATUS_ORDEM_SERVICO" &
                           " WHERE CD_STATUS = " & txt_Status_Situacao.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_Pesquisa, sSql)
                    sSql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling Validating keeps focus in the box until a matching code or
                        ' non-numeric text is entered.
                        e.Cancel = True
                    Else
                        ' Only the first returned row's description is shown.
                        lbl_Status_Situacao.Text = .Fields("DS_STATUS").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rst_Pesquisa = Nothing
                End With
            Else
                ' Non-numeric text, including an empty box, clears the label and any error icon
                ' but keeps the text and lets focus leave.
                lbl_Status_Situacao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Status_Situacao_Click(sender As Object, e As System.EventArgs) Handles btn_Status_Situacao.Click
        Try
            ' The tag is assigned before the search form is opened; for example, a form named X
            ' gets "X_Status_Situacao_OS".
            frm_Nome = Me.Name & "_Status_Situacao_OS"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Status_Situacao", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "TIPO DE ATENDIMENTO"
    Private Sub txt_Tipo_Atendimento_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Atendimento.GotFocus
        ComFocus(Me, txt_Tipo_Atendimento, "Tipo de Atendimento.", 1)
    End Sub
    Private Sub txt_Tipo_Atendimento_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Atendimento.LostFocus
        SemFocus(Me, txt_Tipo_Atendimento, 1)
    End Sub
    Private Sub txt_Tipo_Atendimento_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Atendimento.KeyDown
        Try
            ' The configured lookup key acts like a click on the search button; the KeyEventArgs
            ' is passed on as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tipo_Atendimento_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Tipo_Atendimento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Atendimento.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' typed character's code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Tipo_Atendimento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Atendimento.Validating
        Try
            ' This is the same early exit as the status box, taken when the text equals
            ' txt_DescCampo.
            If txt_Tipo_Atendimento.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Tipo_Atendimento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Atendimento."
                Application.DoEvents()

                Dim rst_Pesquisa As New ADODB.Recordset
                Dim sSql As String
                With rst_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' This is the same lookup as the status box, run against TBL_TIPO_ATENDIMENTO;
                    ' entering 12 sends "... WHERE CD_TIPO_ATENDIMENTO = 12".
                    sSql = "SELECT DS_TIPO_ATENDIMENTO" &
                           " FROM DBO.TBL_TIPO_ATENDIMENTO" &
                           " WHERE CD_TIPO_ATENDIMENTO = " & txt_Tipo_Atendimento.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_Pesquisa, sSql)
                    sSql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Atendimento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Here too, a missing row keeps focus in the box.
                        e.Cancel = True
                    Else
                        lbl_Tipo_Atendimento.Text = .Fields("DS_TIPO_ATENDIMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Atendimento, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rst_Pesquisa = Nothing
                End With
            Else
                ' Unlike the status box, non-numeric text is wiped and flagged as required, yet
                ' e.Cancel is not set, so focus still moves on.
                txt_Tipo_Atendimento.Text = ""
                lbl_Tipo_Atendimento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Atendimento, "Código do Tipo de Atendimento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Tipo_Atendimento_Click(sender As Object, e As System.EventArgs) Handles btn_Tipo_Atendimento.Click
        Try
            ' This tag ends in "_Tipo_Atendimento" and is assigned before frm_PesqPadrao is
            ' opened.
            frm_Nome = Me.Name & "_Tipo_Atendimento"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Atendimento", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "REGRA QUANTIDADE SUGERIDA"
    Private Sub txt_RegraQuantidadeSugerida_GotFocus(sender As Object, e As EventArgs) Handles txt_RegraQuantidadeSugerida.GotFocus
        ComFocus(Me, txt_RegraQuantidadeSugerida, "Regra da Quantidade Sugerida.", 1)
    End Sub

    Private Sub txt_RegraQuantidadeSugerida_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_RegraQuantidadeSugerida.KeyDown
        ' There is no Try here because ExibirFormularioRegra catches its own errors.
        If e.KeyCode = Cd_Campo_Pesq Then
            ExibirFormularioRegra()
        End If
    End Sub

    Private Sub txt_RegraQuantidadeSugerida_LostFocus(sender As Object, e As EventArgs) Handles txt_RegraQuantidadeSugerida.LostFocus
        ' Passes TpAcao.Memorizar, which has the same value the Tipo de Atendimento handler writes
        ' as the literal 1.
        SemFocus(Me, txt_RegraQuantidadeSugerida, TpAcao.Memorizar)
    End Sub

    Private Sub btn_RegraQuantidadeSugerida_Click(sender As Object, e As EventArgs) Handles btn_RegraQuantidadeSugerida.Click
        ExibirFormularioRegra()
    End Sub

    ''' <summary>
    ''' Both the lookup key and the button call this method. It stores the caller tag in frm_Chamou,
    ''' not frm_Nome, and opens frm_Regra through Centra_Pesquisa_Sem_Maximizar instead of
    ''' Centra_Pesquisa.
    ''' </summary>
    Private Sub ExibirFormularioRegra()
        Try
            frm_Chamou = $"{Me.Name}_Regra_Quantidade_Sugerida"
            Centra_Pesquisa_Sem_Maximizar(frm_Regra)
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "PERMISSÕES / GRUPOS DE USUÁRIOS"
    Private Sub BtnPermissaoGrupos_Click(sender As Object, e As EventArgs) Handles BtnPermissaoGrupos.Click
        Try
            ' Here frm_Nome is just the form's own name with no suffix, set before
            ' Centra_Detalhamento opens the permissions form with 0.
            frm_Nome = Me.Name
            Centra_Detalhamento(frmComprasConfiguracoesPermissoesGrupos, 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
