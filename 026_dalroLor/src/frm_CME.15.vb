' Drives the tax-rule and code-lookup fields of this form. Each rule text box for ICMS, ICMS ST,
' IPI, PIS, PIS/Cofins revenue and Cofins shows a hint on focus and filters typed characters. Its
' button opens the shared frm_Regra picker after writing the calling field's key into frm_Chamou.
' The IPI enquadramento and ISS situação tributária boxes are checked on Validating: a match fills
' the description label, and no match sets an error icon and cancels the focus change. When
' _configuracaoNfse.UtilizaApi is 3, the ISS code is checked against a fixed in-memory code table
' instead of the database, and picked from it through a generic search dialog. Shared globals
' (frm_Chamou, frm_Nome, Codigo_Pesquisado) carry context between this form and the lookup forms,
' so they must be set before a lookup opens.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Entities.Configuracoes

Partial Public Class frm_CME
    Inherits System.Windows.Forms.Form

#Region "Declaraçoes"
#End Region

    ''' <summary>
    ''' Each rule box uses the same set of handlers: GotFocus passes the hint text to ComFocus,
    ''' KeyPress filters through Funcoes.Letras, LostFocus calls SemFocus, and the button opens
    ''' frm_Regra.
    ''' </summary>
    Private Sub txt_Regra_OBS_Item_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_OBS_Item.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Regra_OBS_Item, "Regra para Observação do Item Emissão Nota Fiscal.", 0)
    End Sub

    Private Sub txt_Regra_OBS_Item_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_OBS_Item.KeyPress
        ' Whatever Funcoes.Letras returns replaces the typed character, so the box only receives
        ' that function's output.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_OBS_Item_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_OBS_Item.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Regra_OBS_Item, 1)
    End Sub

    Private Sub btn_Regra_OBS_Item_Click(sender As Object, e As EventArgs) Handles btn_Regra_OBS_Item.Click
        ' frm_Chamou is a shared global read by the picker to decide which box gets the chosen
        ' rule. It must be set before the picker opens. The key is the form name plus a field
        ' suffix, for example frm_CME_Regra_OBS_Item when Me.Name is frm_CME.
        frm_Chamou = Me.Name & "_Regra_OBS_Item"
        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub txt_Regra_Base_ICMS_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Base_ICMS.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Regra_Base_ICMS, "Regra para Cálculo da Base do ICMS.", 0)
    End Sub

    Private Sub txt_Regra_Base_ICMS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Base_ICMS.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_Base_ICMS_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Base_ICMS.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Regra_Base_ICMS, 1)
    End Sub

    Private Sub btn_Regra_Base_ICMS_Click(sender As Object, e As EventArgs) Handles btn_Regra_Base_ICMS.Click
        ' Each button writes its own suffix, so suffixes must stay unique per box or the picker
        ' would fill the wrong field.
        frm_Chamou = Me.Name & "_Regra_Base_ICMS"
        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub txt_Regra_Base_ICMSST_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Base_ICMSST.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Regra_Base_ICMSST, "Regra para Cálculo da Base do ICMS ST.", 0)
    End Sub

    Private Sub txt_Regra_Base_ICMSST_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Base_ICMSST.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_Base_ICMSST_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Base_ICMSST.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Regra_Base_ICMSST, 1)
    End Sub

    Private Sub btn_Regra_Base_ICMSST_Click(sender As Object, e As EventArgs) Handles btn_Regra_Base_ICMSST.Click
        frm_Chamou = Me.Name & "_Regra_Base_ICMSST"
        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub txt_Regra_Valor_ICMS_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_ICMS.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Regra_Valor_ICMS, "Regra para Valor do ICMS.", 0)
    End Sub

    Private Sub txt_Regra_Valor_ICMS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Valor_ICMS.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_Valor_ICMS_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_ICMS.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Regra_Valor_ICMS, 1)
    End Sub

    Private Sub btn_Regra_Valor_ICMS_Click(sender As Object, e As EventArgs) Handles btn_Regra_Valor_ICMS.Click
        frm_Chamou = Me.Name & "_Regra_Valor_ICMS"
        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub txt_Regra_Valor_ICMSST_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_ICMSST.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Regra_Valor_ICMSST, "Regra para Valor do ICMS ST.", 0)
    End Sub

    Private Sub txt_Regra_Valor_ICMSST_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Valor_ICMSST.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_Valor_ICMSST_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_ICMSST.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Regra_Valor_ICMSST, 1)
    End Sub

    Private Sub btn_Regra_Valor_ICMSST_Click(sender As Object, e As EventArgs) Handles btn_Regra_Valor_ICMSST.Click
        frm_Chamou = Me.Name & "_Regra_Valor_ICMSST"
        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub txt_Regra_Base_IPI_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Base_IPI.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Regra_Base_IPI, "Regra para Base de Cálculo do IPI.", 0)
    End Sub

    Private Sub txt_Regra_Base_IPI_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Base_IPI.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_Base_IPI_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Base_IPI.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Regra_Base_IPI, 1)
    End Sub

    Private Sub btn_Regra_Base_IPI_Click(sender As Object, e As EventArgs) Handles btn_Regra_Base_IPI.Click
        frm_Chamou = Me.Name & "_Regra_Base_IPI"
        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub txtEnquadramentoIPI_GotFocus(sender As Object, e As EventArgs) Handles txtEnquadramentoIPI.GotFocus
        Call Procedures.ComFocus(Me, Me.txtEnquadramentoIPI, "Código do Enquadramento.", 0)
    End Sub

    Private Sub txtEnquadramentoIPI_LostFocus(sender As Object, e As EventArgs) Handles txtEnquadramentoIPI.LostFocus
        Call Procedures.SemFocus(Me, Me.txtEnquadramentoIPI, 1)
    End Sub

    Private Sub txtEnquadramentoIPI_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEnquadramentoIPI.KeyDown
        Try
            ' Pressing the key held in the shared Cd_Campo_Pesq opens the same search as the
            ' button. The KeyEventArgs is passed on as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btnEnquadramentoIPI_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtEnquadramentoIPI_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEnquadramentoIPI.KeyPress
        ' The character is turned into its code, filtered by Funcoes.Numeros, and turned back into
        ' a character, so only what Numeros returns reaches the box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtEnquadramentoIPI_Validating(sender As Object, e As CancelEventArgs) Handles txtEnquadramentoIPI.Validating
        Try
            ' When the box holds the txt_DescCampo value, validation is skipped and nothing is
            ' queried.
            If txtEnquadramentoIPI.Text = txt_DescCampo Then Exit Sub
            ' Only non-blank text is looked up; blank input clears the description and the error
            ' icon in the Else branch.
            If Trim(txtEnquadramentoIPI.Text) <> "" Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Enquadramento IPI."
                ' DoEvents lets the status bar repaint before the blocking query runs.
                Application.DoEvents()
                Dim rsDados As New Recordset
                Dim SQL As String
                Try
                With rsDados
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real row count, which the
                    ' zero-row test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Single quotes are doubled so the code fits inside the SQL string literal.
                    ' For example, typed text 12'3 becomes '12''3'.
                    SQL = "SELECT DS_OBS FROM DBO.TBL_IPI_ENQUADRAMENTO WHERE CD_ENQUADRAMENTO = '" & Replace(txtEnquadramentoIPI.Text, "'", "''") & "'"
                    Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsDados, SQL)
                    SQL = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtEnquadramentoIPI, "Nenhum Enquadramento com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling Validating keeps focus in the box until a code that exists is
                        ' entered or the box is emptied.
                        e.Cancel = True
                    Else
                        ' Only the first matching row's DS_OBS is shown in the label.
                        Me.lblEnquadramentoIPI.Text = .Fields("DS_OBS").Value
                        ' An empty message clears any error icon left by an earlier failed
                        ' attempt.
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtEnquadramentoIPI, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    ' The recordset is closed and released here on the normal path. If an
                    ' exception occurs, the Finally block closes it before Trata_Erros runs.
                    rsDados = Nothing
                End With
                Finally
                    Fechar_Recordset(rsDados)
                End Try
            Else
                ' Clearing the code also clears the old description, so the label never describes
                ' a code that is gone.
                lblEnquadramentoIPI.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtEnquadramentoIPI, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnEnquadramentoIPI_Click(sender As Object, e As EventArgs) Handles btnEnquadramentoIPI.Click
        Try
            ' Enquadramento and ISS lookups pass their context through frm_Nome, unlike the rule
            ' pickers, which use frm_Chamou.
            frm_Nome = Me.Name & "_EnquadramentoIPI"
            Call Procedures.Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Regra_Valor_IPI_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_IPI.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Regra_Valor_IPI, "Regra para Base de Cálculo do IPI.", 0)
    End Sub

    Private Sub txt_Regra_Valor_IPI_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Valor_IPI.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_Valor_IPI_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_IPI.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Regra_Valor_IPI, 1)
    End Sub

    Private Sub btn_Regra_Valor_IPI_Click(sender As Object, e As EventArgs) Handles btn_Regra_Valor_IPI.Click
        frm_Chamou = Me.Name & "_Regra_Valor_IPI"
        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub txt_Regra_Base_PIS_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Base_PIS.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Regra_Base_PIS, "Regra para Base de Cálculo do PIS.", 0)
    End Sub

    Private Sub txt_Regra_Base_PIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Base_PIS.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_Base_PIS_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Base_PIS.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Regra_Base_PIS, 1)
    End Sub

    Private Sub btn_Regra_Base_PIS_Click(sender As Object, e As EventArgs) Handles btn_Regra_Base_PIS.Click
        frm_Chamou = Me.Name & "_Regra_Base_PIS"
        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub txt_Regra_Valor_PIS_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_PIS.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Regra_Valor_PIS, "Regra para Base de Cálculo do PIS.", 0)
    End Sub

    Private Sub txt_Regra_Valor_PIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Valor_PIS.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_Valor_PIS_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_PIS.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Regra_Valor_PIS, 1)
    End Sub

    Private Sub btn_Regra_Valor_PIS_Click(sender As Object, e As EventArgs) Handles btn_Regra_Valor_PIS.Click
        frm_Chamou = Me.Name & "_Regra_Valor_PIS"
        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub txt_Regra_Receita_PIS_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Receita_PIS_Cofins.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Regra_Receita_PIS_Cofins, "Regra para Receita do PIS/Cofins.", 0)
    End Sub

    Private Sub txt_Regra_Receita_PIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Receita_PIS_Cofins.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_Receita_PIS_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Receita_PIS_Cofins.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Regra_Receita_PIS_Cofins, 1)
    End Sub

    Private Sub btn_Regra_Receita_PIS_Click(sender As Object, e As EventArgs) Handles btn_Regra_Receita_PIS_Cofins.Click
        frm_Chamou = Me.Name & "_Regra_Receita_PIS_Cofins"
        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub txt_Regra_Base_Cofins_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Base_Cofins.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Regra_Base_Cofins, "Regra para Base de Cálculo do Cofins.", 0)
    End Sub

    Private Sub txt_Regra_Base_Cofins_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Base_Cofins.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_Base_Cofins_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Base_Cofins.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Regra_Base_Cofins, 1)
    End Sub

    Private Sub btn_Regra_Base_Cofins_Click(sender As Object, e As EventArgs) Handles btn_Regra_Base_Cofins.Click
        frm_Chamou = Me.Name & "_Regra_Base_Cofins"
        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub txt_Regra_Valor_Cofins_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_Cofins.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Regra_Valor_Cofins, "Regra para Base de Cálculo do Cofins.", 0)
    End Sub

    Private Sub txt_Regra_Valor_Cofins_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Valor_Cofins.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_Valor_Cofins_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_Cofins.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Regra_Valor_Cofins, 1)
    End Sub

    Private Sub btn_Regra_Valor_Cofins_Click(sender As Object, e As EventArgs) Handles btn_Regra_Valor_Cofins.Click
        frm_Chamou = Me.Name & "_Regra_Valor_Cofins"
        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub txt_SitTributaria_ISS_GotFocus(sender As Object, e As EventArgs) Handles txt_SitTributaria_ISS.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_SitTributaria_ISS, "Código da Situação Tributária ISS.", 0)
    End Sub

    Private Sub txt_SitTributaria_ISS_LostFocus(sender As Object, e As EventArgs) Handles txt_SitTributaria_ISS.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_SitTributaria_ISS, 1)
    End Sub

    Private Sub txt_SitTributaria_ISS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SitTributaria_ISS.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_SitTributaria_ISS_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SitTributaria_ISS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SitTributaria_ISS.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SitTributaria_ISS_Validating(sender As Object, e As CancelEventArgs) Handles txt_SitTributaria_ISS.Validating
        ' The recordset is created before Try so the Catch block can still close it.
        Dim rsDados As New Recordset
        Try
            ' Blank input clears the description and returns before either the API-mode table or
            ' the database is consulted.
            If String.IsNullOrWhiteSpace(txt_SitTributaria_ISS.Text) Then
                lbl_SitTributaria_ISS.Text = String.Empty
                Exit Sub
            End If

            ' With UtilizaApi equal to 3, the code is checked only against the fixed table from
            ' RetornarDadosSituacaoTributariaTecnospeed, and every path in this branch exits
            ' before the database query.
            If Not IsNothing(_configuracaoNfse) AndAlso _configuracaoNfse.UtilizaApi = 3 Then

                Dim dadosTributacao = RetornarDadosSituacaoTributariaTecnospeed()
                ' The dictionary keys are Integer, so the box text is converted for the
                ' comparison. For example, "15" matches key 15 and validates, while "11" has no
                ' key and keeps focus with the error icon.
                If dadosTributacao.Select(Function(x) x.Key).ToList().Contains(txt_SitTributaria_ISS.Text) Then
                    ' Find on the pair list returns the matching entry; its Value becomes the
                    ' label text.
                    lbl_SitTributaria_ISS.Text = dadosTributacao.ToList.Find(Function(x) x.Key = txt_SitTributaria_ISS.Text).Value
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_ISS, "", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                Else
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_ISS, "Nenhuma Situação Tributária com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                    Exit Sub
                End If

            End If

            ' The txt_DescCampo skip is reached only outside API mode 3.
            If txt_SitTributaria_ISS.Text = txt_DescCampo Then Exit Sub
            ' The code goes into the query without quotes, so the query runs only when IsNumeric
            ' accepts the text.
            If IsNumeric(Me.txt_SitTributaria_ISS.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação Tributária ISS."
                Application.DoEvents()
                Dim SQL As String
                With rsDados
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT DS_SITTRIBUTARIA_ISS FROM DBO.TBL_MATERIAIS_SITTRIBUTARIA_ISS WHERE CD_SITTRIBUTARIA_ISS = " & txt_SitTributaria_ISS.Text
                    Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsDados, SQL)
                    SQL = String.Empty
                    ' No matching row shows the error icon and cancels the focus change, the same
                    ' as the enquadramento lookup.
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_ISS, "Nenhuma Situação Tributária com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_SitTributaria_ISS.Text = .Fields("DS_SITTRIBUTARIA_ISS").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_ISS, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rsDados = Nothing
                End With
            Else
                ' Non-numeric text clears the label and the error icon without cancelling, so
                ' focus is allowed to leave.
                Me.lbl_SitTributaria_ISS.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_ISS, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' The recordset is closed here only on the exception path; the normal path closes it
            ' inside the With block.
            Fechar_Recordset(rsDados)
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the fixed ISS code table used in API mode 3, with codes 0 to 10 and 15. A new
    ''' dictionary is built on each call. Validation, the search dialog and the label lookup all
    ''' read this one table, so changing it here changes all three.
    ''' </summary>
    Private Function RetornarDadosSituacaoTributariaTecnospeed() As Dictionary(Of Integer, String)

        Dim tcpTributacoes = New Dictionary(Of Integer, String) From _
        {
            {0, "Tributada Integralmente (TI)"},
            {1, "Tributada Integralmente com ISSRF (TIRF)"},
            {2, "Tributada Integralmente e sujeita à Substituição Tributária (TIST)"},
            {3, "Tributada com redução da base de cálculo (TRBC)"},
            {4, "Tributada com redução da base de cálculo com ISSRF (TRBCRF)"},
            {5, "Tributada com redução da base de cálculo e sujeita à Substituição Tributária (TRBCST)"},
            {6, "Isenta(ISE)"},
            {7, "Imune(IMU)"},
            {8, "Não Tributada - ISS regime Fixo (NTIFix)"},
            {9, "Não Tributada - ISS regime Estimativa (NTIEs)"},
            {10, "Não Tributada - ISS Construção Civil recolhido antecipadamente (NTICc)"},
            {15, "Não Tributada - Ato Cooperado (NTAC)"}
        }

        Return tcpTributacoes

    End Function

    Private Sub PequisaSituacaoTributariaTecnoSpeed()

        Dim sqlTributacoesFiltro As String
        Dim tcpTributacoes = RetornarDadosSituacaoTributariaTecnospeed()
        Dim sbTrib = New Text.StringBuilder()
        ' Each entry becomes one SELECT with CODIGO and Descricao columns, chained by UNION ALL.
        ' For example, keys 0 and 1 give "SELECT 0 AS CODIGO, CONVERT(VARCHAR, 'Tributada
        ' Integralmente (TI)') AS Descricao UNION ALL SELECT 1 ...". Descriptions go inside single
        ' quotes without escaping, so they must not contain a quote.
        tcpTributacoes.ToList.ForEach(Sub(x) sbTrib.Append("SELECT " & x.Key.ToString & " AS CODIGO		," & "	CONVERT(VARCHAR,  '" & x.Value & "')AS Descricao  UNION ALL "))
        ' Cuts the last 13 characters so the statement does not end on a dangling UNION ALL. With
        ' UNION ALL, result column names come from the first SELECT only.
        sbTrib.Remove(sbTrib.Length - 13, 13)
        sqlTributacoesFiltro = sbTrib.ToString()

        frm_Nome = Me.Name
        ' Codigo_Pesquisado is reset to 0 before the dialog. If the dialog leaves it unchanged,
        ' code 0 is written back with its description.
        Codigo_Pesquisado = 0
        Dim pp As New ParametrosPesquisa
        pp.tituloFormulario = "Pesquisa de Situação Tributária"
        pp.AdicionarColunaGrid("Código", "Codigo", False, 200, True, False, DataGridViewContentAlignment.NotSet)
        pp.AdicionarColunaGrid("Descrição", "Descricao", True, 800, True, True, DataGridViewContentAlignment.NotSet)
        pp.tabelaPesquisa = "TBL_MATERIAIS_SITTRIBUTARIA_ISS"
        pp.sqlPesquisa = sqlTributacoesFiltro.ToString
        ' ShowDialog is modal, so the lines below run only after the search form closes.
        Dim _frmPesquisaPadraoPraticagem As New frmPesquisaPadraoPraticagem(pp, 0)
        _frmPesquisaPadraoPraticagem.ShowDialog()

        ' The Integer code is converted to text implicitly when assigned to the box.
        txt_SitTributaria_ISS.Text = Codigo_Pesquisado
        ' Looks up the description in the same table the dialog listed; when the key is absent,
        ' Find returns an empty pair and the label gets Nothing.
        lbl_SitTributaria_ISS.Text = tcpTributacoes.ToList.Find(Function(x) x.Key = Codigo_Pesquisado).Value

    End Sub

    Private Sub btn_SitTributaria_ISS_Click(sender As Object, e As EventArgs) Handles btn_SitTributaria_ISS.Click
        Try

            ' API mode 3 bypasses the database-backed frm_PesqPadrao and searches the in-memory
            ' table instead, mirroring the branch in Validating.
            If Not IsNothing(_configuracaoNfse) AndAlso _configuracaoNfse.UtilizaApi = 3 Then
                PequisaSituacaoTributariaTecnoSpeed()
                Return
            End If

            ' frm_Nome tells the shared search form which field requested it before
            ' Centra_Pesquisa opens it.
            frm_Nome = Me.Name & "_SitTributaria_ISS"
            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' These handlers are named for CFOP but are bound to txt_CME_Devolucao by their Handles
    ''' clauses, which decide what they respond to.
    ''' </summary>
    Private Sub txt_CFOP_Devolucao_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_Devolucao.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_CME_Devolucao, "Código da Natureza para Devolução.", 1)
    End Sub

    Private Sub txt_CFOP_Devolucao_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_Devolucao.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_CME_Devolucao, 1)
    End Sub

    Private Sub txt_CFOP_Devolucao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME_Devolucao.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CFOP_Devolucao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME_Devolucao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key opens the same devolução lookup as its button.
                Call btn_CFOP_Devolucao_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
