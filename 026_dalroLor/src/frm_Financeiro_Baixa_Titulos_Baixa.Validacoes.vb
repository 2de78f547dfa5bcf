' The settlement screen runs these two Validating handlers on its current account and ledger
' history boxes. Each handler first clears the description label, then flags an empty code as
' required and quietly stops on non-numeric text. Otherwise it looks the code up and either marks
' it as unknown or shows its description and clears the error icon. Neither handler sets e.Cancel,
' so focus can leave a box that still shows an error.
Imports System.Reflection

''' <summary>
''' The settlement's current account and ledger history checks (as the multiple settlement screen
''' has them): the code's description goes to the label, an unknown code is marked, and the
''' advance screens call them again after filling the codes.
''' </summary>
Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa

    Private Sub txt_Conta_Corrente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try
            ' The label is cleared before any check, so an earlier description never stays beside
            ' an empty, non-numeric or unknown code.
            lbl_Conta_Corrente.Text = ""
            If Trim(txt_Conta_Corrente.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código do Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Non-numeric text leaves the error provider untouched, so whatever icon the box
            ' already had stays as it was.
            If Not IsNumeric(txt_Conta_Corrente.Text) Then Exit Sub
            ' The account is looked up only within the current branch and company, so a code that
            ' exists only under another branch is reported as unknown.
            Dim Rs = Executar_Consulta("SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = ? AND CD_FILIAL = ? AND CD_EMPRESA = ?",
                                       CLng(txt_Conta_Corrente.Text), Codigo_Filial, Codigo_Empresa)
            If Rs.EOF Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
            Else
                lbl_Conta_Corrente.Text = Texto_Campo(Rs, "DS_CONTA_CORRENTE")
                ' An empty message removes the error icon that an earlier failed check may have
                ' set.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
            End If
            Rs.Close()
        Catch ex As Exception
            ' A numeric text too large for Long makes CLng throw, and that error lands here with
            ' the handler's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating
        Try
            lbl_Historico.Text = ""
            If Trim(txt_Historico.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If Not IsNumeric(txt_Historico.Text) Then Exit Sub
            ' Only active histories (X_ATIVO = 1) are found, so an inactive code is reported as
            ' unknown.
            Dim Rs = Executar_Consulta("SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = ? AND X_ATIVO = 1", CLng(txt_Historico.Text))
            If Rs.EOF Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
            Else
                lbl_Historico.Text = Texto_Campo(Rs, "DS_HISTORICO")
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
            End If
            Rs.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
