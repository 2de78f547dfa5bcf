' Checks the management account code typed on the company form against the active accounts of the
' current company, and also opens a company search dialog and returns its selection.
' ValidarContaGerencial shows a status message, queries the account, rejects unknown or synthetic
' ones, and may fill the cost center before calling VerificarCentroCusto. Errors are shown through
' the main form's ErrorProvider.
Imports ADODB
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Empresa
    Inherits System.Windows.Forms.Form

    Private Function ValidarContaGerencial() As Boolean
        Dim rsContaGerencial As Recordset
        Dim strMsg As String = ""

        If IsNumeric(txt_ContaGerencial.Text) = True Then
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
            ' Lets the status bar repaint before the blocking query runs.
            Application.DoEvents()

            rsContaGerencial = New Recordset
            rsContaGerencial.ActiveConnection = ConexaoBd.CnBanco
            rsContaGerencial.CursorLocation = CursorLocationEnum.adUseClientBatch

            ' CDbl plus the invariant "R" format always writes a dot as the decimal separator,
            ' whatever the user's culture, so the SQL literal stays valid; "150" becomes 150.
            Dim strSqlConta As String = $"SELECT DS_CONTA_GERENCIAL, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, CD_CONTA_CTB, X_TIPO_CONTA FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = {CDbl(txt_ContaGerencial.Text).ToString("R", System.Globalization.CultureInfo.InvariantCulture)} AND CD_EMPRESA = {Variaveis.Codigo_Empresa} AND X_ATIVO = 1"

            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsContaGerencial, strSqlConta)

            ' An empty result is checked first; otherwise the first row's type is read, and "S"
            ' (synthetic) is refused.
            If rsContaGerencial.RecordCount = 0 Then
                strMsg = "Nenhum Registro com este Código"
            ElseIf rsContaGerencial.Fields("X_TIPO_CONTA").Value = "S" Then
                strMsg = "Não é Possível Selecionar Conta do Tipo Sintética!"
            End If

            If strMsg.Equals("") = True Then
                lbl_ContaGerencial.Text = rsContaGerencial.Fields("DS_CONTA_GERENCIAL").Value

                ' The cost center is copied from the account only when the box has no number, so a
                ' code the user entered is kept.
                If IsNumeric(txtCentroCusto.Text) = False Then
                    If IsNumeric(rsContaGerencial.Fields("CD_CENTRO_CUSTO").Value) = True Then
                        txtCentroCusto.Text = rsContaGerencial.Fields("CD_CENTRO_CUSTO").Value
                    End If

                    If Not IsDBNull(rsContaGerencial.Fields("DS_CENTRO_CUSTO").Value) Then
                        lblCentroCusto.Text = rsContaGerencial.Fields("DS_CENTRO_CUSTO").Value
                    End If
                End If

                ' Runs after the autofill so the cost-center rule sees any value just filled in.
                VerificarCentroCusto()
            End If

            rsContaGerencial.Close()
            rsContaGerencial = Nothing
            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Else
            ' A blank or non-numeric code leaves strMsg empty, so the function returns True and
            ' clears the error icon.
            lbl_ContaGerencial.Text = ""
        End If

        If strMsg.Equals("") = True Then
            Call Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_ContaGerencial, "", ErrorIconAlignment.MiddleLeft)
            Return True
        Else
            Call Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_ContaGerencial, strMsg, ErrorIconAlignment.MiddleLeft)
            lbl_ContaGerencial.Text = ""
            Return False
        End If
    End Function

    Private Sub VerificarCentroCusto()
        ' A cost center is required only once a numeric account code is present.
        If IsNumeric(txt_ContaGerencial.Text) = True AndAlso
           IsNumeric(txtCentroCusto.Text) = False Then
            Call Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtCentroCusto, "Centro de Custo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            Call Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtCentroCusto, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Public Function ChamarFormularioPesquisa() As String
        Variaveis.frm_Nome = Me.Name
        ' Clears the shared search state before the dialog opens.
        Variaveis.Codigo_Pesquisado = 0

        Dim parametrosPesquisa As New ParametrosPesquisa

        With parametrosPesquisa
            .tituloFormulario = "Pesquisa de Empresas"
            .AdicionarColunaGrid("Código", "CD_EMPRESA", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            .AdicionarColunaGrid("Nome", "DS_EMPRESA", True, 400, True, True, DataGridViewContentAlignment.NotSet)
            .tabelaPesquisa = "TBL_EMPRESAS"
            .sqlPesquisa = "SELECT CD_EMPRESA, DS_EMPRESA FROM TBL_EMPRESAS"
            .habilitaMultSelecao = True
        End With

        Dim frmSub As frmPesquisaPadraoPraticagem
        frmSub = New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
        frmSub.ShowDialog()

        ' The selection is read before Dispose, because the form's fields are no longer used after
        ' that.
        Dim strSelecionados As String = frmSub.codigoSelecionados
        frmSub.Dispose()
        Return strSelecionados
    End Function
End Class
