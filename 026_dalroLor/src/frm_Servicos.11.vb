' Event handlers for the input boxes of a services form. They filter keystrokes, pass focus
' changes to shared Procedures routines, and check typed codes against the database. The tax-rate
' and minimum-value boxes filter keys through Funcoes.NumerosD and call Formata_Campos when
' validated. The city, unit and cost-centre boxes look up their code with a client-side ADODB
' recordset on ConexaoBd.CnBanco. They then either show the description in a matching label or set
' a message on frm_Principal.ErrorProvider. A key equal to Variaveis.Cd_Campo_Pesq, or a click on
' a lookup button, first writes this form's name, sometimes with a suffix, to Variaveis.frm_Nome
' or Variaveis.frm_Chamou, and only then opens a search form, so that shared value is always set
' before the search form is shown.
Imports System.ComponentModel
Imports Mivorio.Modelo
Imports nMivorio.Modelo

Partial Public Class frm_Servicos
    Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' The typed character code and the box's current text go to Funcoes.NumerosD, and the returned
  ''' code replaces the key, so the box only receives what that function hands back.
  ''' Me.ActiveControl is the box that has focus while it takes the key, which is why its text is
  ''' read instead of naming the box.
  ''' </summary>
  Private Sub txt_Vl_Minimo_Ret_ISS_PF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vl_Minimo_Ret_ISS_PF.KeyPress
    e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
  End Sub

  ''' <summary>
  ''' On leaving the box, the form, the box and the flag 1 go to Procedures.SemFocus. Every
  ''' LostFocus handler below passes 1, while the GotFocus handlers pass a hint text and their own
  ''' flag to Procedures.ComFocus.
  ''' </summary>
  Private Sub txt_Vl_Minimo_Ret_ISS_PF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vl_Minimo_Ret_ISS_PF.LostFocus
    Call Procedures.SemFocus(Me, txt_Vl_Minimo_Ret_ISS_PF, 1)
  End Sub

  Private Sub txt_Vl_Minimo_Ret_ISS_PF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vl_Minimo_Ret_ISS_PF.Validating
    Try
      ' When the text equals Variaveis.txt_DescCampo, formatting is skipped. e.Cancel is never set
      ' in this handler, so focus can always leave the box.
      If txt_Vl_Minimo_Ret_ISS_PF.Text = Variaveis.txt_DescCampo Then Exit Sub
      Call Formata_Campos()
    Catch Ex As Exception
      ' Any exception goes to Procedures.Trata_Erros with its message, the handler name read by
      ' reflection and the form name. The exception is not rethrown, so the focus change goes
      ' ahead.
      Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' The hint text passed here is the IRRF rate for legal entities. The flag is 0, as for most
  ''' boxes in this form.
  ''' </summary>
  Private Sub txt_IRRF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_IRRF.GotFocus
    Call Procedures.ComFocus(Me, txt_IRRF, "Alíquota de IRRF PJ.", 0)
  End Sub

  Private Sub txt_IRRF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_IRRF.KeyPress
    e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
  End Sub

  Private Sub txt_IRRF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_IRRF.LostFocus
    Call Procedures.SemFocus(Me, txt_IRRF, 1)
  End Sub

  Private Sub txt_IRRF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_IRRF.Validating
    Try
      ' Same rule as the other rate boxes: the shared text in Variaveis.txt_DescCampo skips
      ' Formata_Campos, and any other value reformats the fields.
      If txt_IRRF.Text = Variaveis.txt_DescCampo Then Exit Sub
      Call Formata_Campos()
    Catch Ex As Exception
      Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub


  Private Sub txt_Cidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cidade.GotFocus
    ' City and management-account boxes pass 1 as the last ComFocus argument, where the rate, rule
    ' and observation boxes pass 0.
    Call Procedures.ComFocus(Me, txt_Cidade, "Código da Cidade do Serviço.", 1)
  End Sub

  Private Sub txt_Cidade_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Cidade.KeyDown
    Try
      ' Pressing the key stored in Variaveis.Cd_Campo_Pesq acts like clicking the city button; any
      ' other key does nothing here.
      If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
        Call btn_Cidade_Click(sender, e)
      End If
    Catch Ex As Exception
      Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_Cidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade.KeyPress
    ' Unlike the numeric boxes, this one filters through Funcoes.Letras with True. That lets a
    ' non-numeric text reach Validating, which then sends it to the city search.
    e.KeyChar = Funcoes.Letras(e.KeyChar, True)
  End Sub

  Private Sub txt_Cidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cidade.LostFocus
    Call Procedures.SemFocus(Me, txt_Cidade, 1)
  End Sub

  Private Sub txt_Cidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade.Validating
    Try
      If txt_Cidade.Text = Variaveis.txt_DescCampo Then Exit Sub
      ' Numeric text is treated as a city code and looked up directly. Any other text, such as
      ' "abc", goes to the search form as search text instead.
      If IsNumeric(txt_Cidade.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade."
        ' The status text is set and DoEvents is called, so the message can repaint before the
        ' blocking query runs.
        Application.DoEvents()
        Dim RcAux As New ADODB.Recordset
        With RcAux
          .ActiveConnection = ConexaoBd.CnBanco
          ' With a client-side cursor, ADO reports the real row count, which the RecordCount test
          ' below depends on. A server-side forward-only cursor would report -1.
          .CursorLocation = ADODB.CursorLocationEnum.adUseClient

          Dim StSql As String
          StSql = "SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM DBO.SEL_ENDERECO_CIDADES WHERE CD_CIDADE = " & txt_Cidade.Text
          ' Procedures.Abrir_RecordSet opens RcAux with this SQL and gets the handler and form
          ' names along with it.
          Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RcAux, StSql)
          StSql = String.Empty

          ' If no row is found, the error icon is shown and e.Cancel keeps focus in the box until
          ' a valid code or another value is entered.
          If .RecordCount = 0 Then
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            ' The label shows city and state joined by a slash. For example, DS_CIDADE "X" with
            ' DS_UF "SP" gives "X/SP".
            lbl_Cidade.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
            ' An empty message removes any earlier error icon on the box.
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
          End If
          ' The recordset is closed and the reference dropped on both branches, so nothing stays
          ' open against ConexaoBd.CnBanco.
          .Close()
          RcAux = Nothing
        End With
      Else

        ' Non-empty, non-numeric text is stored in frm_PesqCidade.valorPesquisar and this form's
        ' name in Variaveis.frm_Nome before the search opens, with "frm_Servicos" as the second
        ' argument.
        If txt_Cidade.Text <> "" Then
          Variaveis.frm_Nome = Me.Name
          frm_PesqCidade.valorPesquisar = txt_Cidade.Text
          Call Procedures.Centra_Pesquisa(frm_PesqCidade, "frm_Servicos", False, False)
        End If

        ' The text is tested again after Centra_Pesquisa returns. If it still is not numeric, the
        ' box, the label and the error icon are cleared. An empty box also ends up here without an
        ' error, so the city may be left blank.
        If Not IsNumeric(txt_Cidade.Text) Then
          txt_Cidade.Text = ""
          lbl_Cidade.Text = ""
          Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
        End If
      End If
    Catch Ex As Exception
      Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Cidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cidade.Click
    Try
      Variaveis.frm_Nome = Me.Name
      ' The button path passes "frm_Cidade" as the second argument, while the Validating path
      ' passes "frm_Servicos". Both set Variaveis.frm_Nome to Me.Name.
      Call Procedures.Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)
    Catch Ex As Exception
      Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_INSS_Servico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_INSS_Servico.GotFocus
    ' The INSS rate box, the two IRRF minimum boxes and the ISS minimum box share the NumerosD
    ' filter, SemFocus and the Formata_Campos validation. They differ only in the hint text passed
    ' here.
    Call Procedures.ComFocus(Me, txt_INSS_Servico, "Alíquota de INSS Sobre o Serviço.", 0)
  End Sub

  Private Sub txt_INSS_Servico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_INSS_Servico.KeyPress
    e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
  End Sub

  Private Sub txt_INSS_Servico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_INSS_Servico.LostFocus
    Call Procedures.SemFocus(Me, txt_INSS_Servico, 1)
  End Sub

  Private Sub txt_INSS_Servico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_INSS_Servico.Validating
    Try
      ' Formata_Campos runs for the whole form, not just this box, whenever any rate or minimum
      ' box is validated.
      If txt_INSS_Servico.Text = Variaveis.txt_DescCampo Then Exit Sub
      Call Formata_Campos()
    Catch Ex As Exception
      Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_Vl_Minimo_Ret_IRRF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vl_Minimo_Ret_IRRF.GotFocus
    ' Hint for the minimum withholding value of IRRF for legal entities; the handler below uses
    ' the same pattern for individuals.
    Call Procedures.ComFocus(Me, txt_Vl_Minimo_Ret_IRRF, "Valor Minimo Retenção de IRRF PJ.", 0)
  End Sub

  Private Sub txt_Vl_Minimo_Ret_IRRF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vl_Minimo_Ret_IRRF.KeyPress
    e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
  End Sub

  Private Sub txt_Vl_Minimo_Ret_IRRF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vl_Minimo_Ret_IRRF.LostFocus
    Call Procedures.SemFocus(Me, txt_Vl_Minimo_Ret_IRRF, 1)
  End Sub

  Private Sub txt_Vl_Minimo_Ret_IRRF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vl_Minimo_Ret_IRRF.Validating
    Try
      If txt_Vl_Minimo_Ret_IRRF.Text = Variaveis.txt_DescCampo Then Exit Sub
      Call Formata_Campos()
    Catch Ex As Exception
      Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_Vl_Minimo_Ret_IRRF_PF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vl_Minimo_Ret_IRRF_PF.GotFocus
    Call Procedures.ComFocus(Me, txt_Vl_Minimo_Ret_IRRF_PF, "Valor Minimo Retenção de IRRF PF.", 0)
  End Sub

  Private Sub txt_Vl_Minimo_Ret_IRRF_PF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vl_Minimo_Ret_IRRF_PF.KeyPress
    e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
  End Sub

  Private Sub txt_Vl_Minimo_Ret_IRRF_PF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vl_Minimo_Ret_IRRF_PF.LostFocus
    Call Procedures.SemFocus(Me, txt_Vl_Minimo_Ret_IRRF_PF, 1)
  End Sub

  Private Sub txt_Vl_Minimo_Ret_IRRF_PF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vl_Minimo_Ret_IRRF_PF.Validating
    Try
      ' Text equal to Variaveis.txt_DescCampo again skips formatting for the individual-rate IRRF
      ' minimum.
      If txt_Vl_Minimo_Ret_IRRF_PF.Text = Variaveis.txt_DescCampo Then Exit Sub
      Call Formata_Campos()
    Catch Ex As Exception
      Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' The rule boxes have no KeyPress or Validating handlers here. Their values are chosen through
  ''' frm_Regra, opened by the matching button.
  ''' </summary>
  Private Sub txt_Regra_Base_Calculo_ISS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Base_Calculo_ISS.GotFocus
    Call Procedures.ComFocus(Me, txt_Regra_Base_Calculo_ISS, "Regra Base de Cálculo ISS.", 0)
  End Sub

  Private Sub txt_Regra_Base_Calculo_ISS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Base_Calculo_ISS.LostFocus
    Call Procedures.SemFocus(Me, txt_Regra_Base_Calculo_ISS, 1)
  End Sub

  Private Sub btn_Regra_Base_Calculo_ISS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Regra_Base_Calculo_ISS.Click
    ' Variaveis.frm_Chamou holds the form name plus a rule suffix. With a Name of frm_Servicos,
    ' this gives "frm_Servicos_Regra_Base_Calculo_ISS". This handler has no Try block, so an
    ' exception is not routed to Trata_Erros.
    Variaveis.frm_Chamou = Me.Name & "_Regra_Base_Calculo_ISS"
    Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
  End Sub

  Private Sub txt_Regra_Valor_ISS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Valor_ISS.GotFocus
    Call Procedures.ComFocus(Me, txt_Regra_Valor_ISS, "Regra Valor do ISS.", 0)
  End Sub

  Private Sub txt_Regra_Valor_ISS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Valor_ISS.LostFocus
    Call Procedures.SemFocus(Me, txt_Regra_Valor_ISS, 1)
  End Sub

  Private Sub btn_Regra_Valor_ISS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Regra_Valor_ISS.Click
    ' Same as the other rule buttons, with the suffix "_Regra_Valor_ISS" written to
    ' Variaveis.frm_Chamou before frm_Regra opens.
    Variaveis.frm_Chamou = Me.Name & "_Regra_Valor_ISS"
    Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
  End Sub

  Private Sub txt_Regra_Valor_INSS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Valor_INSS.GotFocus
    Call Procedures.ComFocus(Me, txt_Regra_Valor_INSS, "Regra Valor do INSS.", 0)
  End Sub

  Private Sub txt_Regra_Valor_INSS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Valor_INSS.LostFocus
    Call Procedures.SemFocus(Me, txt_Regra_Valor_INSS, 1)
  End Sub

  Private Sub btn_Regra_Valor_INSS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Regra_Valor_INSS.Click
    ' The suffix "_Regra_Valor_INSS" distinguishes this call from the other rule buttons that open
    ' the same frm_Regra.
    Variaveis.frm_Chamou = Me.Name & "_Regra_Valor_INSS"
    Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
  End Sub

  Private Sub txt_Regra_Base_Calculo_INSS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Base_Calculo_INSS.GotFocus
    Call Procedures.ComFocus(Me, txt_Regra_Base_Calculo_INSS, "Regra Base de Cálculo INSS.", 0)
  End Sub

  Private Sub txt_Regra_Base_Calculo_INSS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Base_Calculo_INSS.LostFocus
    Call Procedures.SemFocus(Me, txt_Regra_Base_Calculo_INSS, 1)
  End Sub

  Private Sub btn_Regra_Base_Calculo_INSS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Regra_Base_Calculo_INSS.Click
    ' The suffix "_Regra_Base_Calculo_INSS" is stored before opening frm_Regra without maximizing
    ' it.
    Variaveis.frm_Chamou = Me.Name & "_Regra_Base_Calculo_INSS"
    Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
  End Sub

  Private Sub txt_Regra_Observacao_Servico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Observacao_Servico.GotFocus
    ' Hint for the rule that supplies the service observation on the invoice.
    Call Procedures.ComFocus(Me, txt_Regra_Observacao_Servico, "Regra Observação Serviço NF.", 0)
  End Sub

  Private Sub txt_Regra_Observacao_Servico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Observacao_Servico.LostFocus
    Call Procedures.SemFocus(Me, txt_Regra_Observacao_Servico, 1)
  End Sub

  Private Sub btn_PesqRegra_Custo_Final_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PesqRegra_Custo_Final.Click
    ' The suffix stored here is "_Regra_OBS_Impostos", which does not match this button's own
    ' name.
    Variaveis.frm_Chamou = Me.Name & "_Regra_OBS_Impostos"
    Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
  End Sub

  Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
    ' Free-text observation box: only focus hints are handled, with no key filter or validation.
    Call Procedures.ComFocus(Me, txt_OBS, "Observações Gerais do Serviço.", 0)
  End Sub

  Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
    Call Procedures.SemFocus(Me, txt_OBS, 1)
  End Sub

  Private Sub txt_Unidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Unidade.GotFocus
    Call Procedures.ComFocus(Me, txt_Unidade, "Código da Unidade.", 0)
  End Sub

  Private Sub txt_Unidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Unidade.LostFocus
    Call Procedures.SemFocus(Me, txt_Unidade, 1)
  End Sub

  Private Sub txt_Unidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Unidade.KeyDown
    Try
      ' Pressing the key in Variaveis.Cd_Campo_Pesq opens the unit search, the same as the button.
      If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
        Call btn_Unidade_Click(sender, e)
      End If
    Catch Ex As Exception
      Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_Unidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Unidade.KeyPress
    ' Funcoes.Numeros gets only the key code, not the current text as NumerosD does.
    e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  Private Sub txt_Unidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Unidade.Validating
    Try
      ' An empty unit shows the required-field message and clears the label. e.Cancel is not set,
      ' so focus still leaves the box. This check comes before the txt_DescCampo comparison.
      If txt_Unidade.Text = "" Then
        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "Código da Unidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        lbl_Unidade.Text = ""
        Exit Sub
      End If
      If txt_Unidade.Text = Variaveis.txt_DescCampo Then Exit Sub
      If IsNumeric(txt_Unidade.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Unidade."
        Application.DoEvents()
        Dim RcAux As New ADODB.Recordset
        With RcAux
          .ActiveConnection = ConexaoBd.CnBanco
          .CursorLocation = ADODB.CursorLocationEnum.adUseClient

          Dim StSql As String
          ' The unit code is looked up in TBL_MATERIAIS_UNIDADE, and only its description is read
          ' back.
          StSql = "SELECT DS_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE CD_UNIDADE = " & txt_Unidade.Text
          Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RcAux, StSql)
          StSql = String.Empty

          ' If no unit matches the code, the error is shown and e.Cancel keeps focus in the box.
          If .RecordCount = 0 Then
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "Nenhuma Unidade com este Código.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            ' On a match, the label shows DS_UNIDADE and the error icon is cleared.
            lbl_Unidade.Text = .Fields("DS_UNIDADE").Value
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "", ErrorIconAlignment.MiddleLeft)
          End If
          .Close()
          RcAux = Nothing
        End With
      Else
        ' Non-numeric text clears the label and shows the required message, again without
        ' cancelling.
        lbl_Unidade.Text = ""
        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "Código da Unidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
      End If
    Catch Ex As Exception
      Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Unidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Unidade.Click
    Try
      ' The suffix "_Unidade" is added to Variaveis.frm_Nome, and the three-column search form
      ' opens with "frm_Materiais_Unidade".
      Variaveis.frm_Nome = Me.Name & "_Unidade"
      Call Procedures.Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Unidade", False, False)
    Catch Ex As Exception
      Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_Centro_Custo_Venda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Centro_Custo_Venda.GotFocus
    ' Cost-centre box: numeric keys only, with a search key and a database check on validation.
    Call Procedures.ComFocus(Me, txt_Centro_Custo_Venda, "Código do Centro de Custos de Venda.", 0)
  End Sub

  Private Sub txt_Centro_Custo_Venda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Centro_Custo_Venda.LostFocus
    Call Procedures.SemFocus(Me, txt_Centro_Custo_Venda, 1)
  End Sub

  Private Sub txt_Centro_Custo_Venda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo_Venda.KeyPress
    e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  Private Sub txt_Centro_Custo_Venda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Centro_Custo_Venda.KeyDown
    Try
      ' The search key opens the cost-centre search, the same as btn_Centro_Custo_Venda.
      If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
        Call btn_Centro_Custo_Venda_Click(sender, e)
      End If
    Catch Ex As Exception
      Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_Centro_Custo_Venda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo_Venda.Validating
    Try
      If txt_Centro_Custo_Venda.Text = Variaveis.txt_DescCampo Then Exit Sub
      ' There is no empty check here. Empty text is not numeric, so it falls to the Else branch,
      ' which clears the label and error, and the cost centre is optional.
      If IsNumeric(txt_Centro_Custo_Venda.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
        Application.DoEvents()
        Dim RcAux As New ADODB.Recordset
        With RcAux
          .ActiveConnection = ConexaoBd.CnBanco
          .CursorLocation = ADODB.CursorLocationEnum.adUseClient

          Dim StSql As String
          ' Besides the code, rows must belong to Variaveis.Codigo_Empresa and have X_ATIVO = 1.
          ' For example, a code 10 that exists only with X_ATIVO 0 returns no rows, shows "Nenhum
          ' Registro com este Código." and cancels leaving the box.
          StSql = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo_Venda.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND X_ATIVO = 1"
          Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RcAux, StSql)
          StSql = String.Empty

          If .RecordCount = 0 Then
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Venda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            ' On a match, the label takes DS_CENTRO_CUSTO and the error icon is cleared.
            lbl_Centro_Custo_Venda.Text = .Fields("DS_CENTRO_CUSTO").Value
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Venda, "", ErrorIconAlignment.MiddleLeft)
          End If
          .Close()
          RcAux = Nothing
        End With
      Else
        ' Non-numeric text clears the label and the error without cancelling.
        lbl_Centro_Custo_Venda.Text = ""
        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Venda, "", ErrorIconAlignment.MiddleLeft)
      End If
    Catch Ex As Exception
      Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Centro_Custo_Venda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Centro_Custo_Venda.Click
    Try
      ' The suffix "_Venda" is added to Variaveis.frm_Nome before frm_PesqCentro_Custos opens with
      ' "frm_Centro_Custos".
      Variaveis.frm_Nome = Me.Name & "_Venda"
      Call Procedures.Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
    Catch Ex As Exception
      Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_Conta_Gerencial_Saida_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Gerencial_Saida.GotFocus
    ' The management-account box uses flag 1 in ComFocus, like the city box.
    Call Procedures.ComFocus(Me, txt_Conta_Gerencial_Saida, "Código da Conta Gerencial.", 1)
  End Sub

  Private Sub txt_Conta_Gerencial_Saida_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Gerencial_Saida.LostFocus
    Call Procedures.SemFocus(Me, txt_Conta_Gerencial_Saida, 1)
  End Sub

  Private Sub txt_Conta_Gerencial_Saida_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial_Saida.KeyDown
    Try
      ' The search key calls btn_Conta_Gerencial_Saida_Click with the same sender and event
      ' arguments.
      If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
        Call btn_Conta_Gerencial_Saida_Click(sender, e)
      End If
    Catch Ex As Exception
      Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_Conta_Gerencial_Saida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial_Saida.KeyPress
    ' Only the key code goes to Funcoes.Numeros, and its returned code replaces the typed
    ' character.
    e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

End Class
