' Wires up the code lookup boxes on this form. Each box filters typed characters through Numeros,
' opens a search form when the Cd_Campo_Pesq key is pressed, and on Validating looks the code up
' over CnBanco so its description appears in the matching label. GotFocus and LostFocus pass the
' box to ComFocus and SemFocus. Each Click handler writes a caller tag into the shared frm_Nome
' before calling Centra_Pesquisa. A code that is not found raises frm_Principal.ErrorProvider and
' sets e.Cancel, while every exception goes to Trata_Erros with the handler's own name appended.
Partial Public Class frm_PDV_Impressoras
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Keyboard shortcut for the history search: when the pressed key equals Cd_Campo_Pesq, the
  ''' button's Click handler runs directly, receiving this KeyEventArgs where it expects EventArgs.
  ''' </summary>
  Private Sub txt_Historico_PDV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico_PDV.KeyDown

    Try
      If e.KeyCode = Cd_Campo_Pesq Then
        Call btn_Historico_PDV_Click(sender, e)
      End If

    Catch ex As Exception
      ' The handler name is read by reflection at run time, so the message always names the method
      ' that failed; Nothing is passed as the third argument in every handler of this form.
      Call Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub txt_Historico_PDV_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico_PDV.KeyPress

    ' The typed character is converted to its code, passed through Numeros, and the returned code
    ' replaces the keystroke, so the box receives whatever Numeros maps the key to. Pasted text
    ' does not pass through KeyPress, which is why Validating checks IsNumeric again.
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

  End Sub

  ''' <summary>
  ''' Turns the typed history code into its description when focus tries to leave the box. Example:
  ''' text "15" builds SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = 15
  ''' AND X_ATIVO = 1. One row fills lbl_Historico_PDV and clears the error icon. No row shows the
  ''' error and sets e.Cancel, so focus stays in the box.
  ''' </summary>
  Private Sub txt_Historico_PDV_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico_PDV.Validating

    Try
      ' When the text equals txt_DescCampo the handler returns before any query, leaving the
      ' label, the error icon and e.Cancel as they were.
      If txt_Historico_PDV.Text = txt_DescCampo Then
        Exit Sub
      End If

      ' Text that IsNumeric rejects, including an empty box, skips the database. The Else branch
      ' clears both the label and the error, so leaving the field blank is accepted.
      If IsNumeric(txt_Historico_PDV.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil PDV."
        ' DoEvents lets the status bar repaint with the wait message before the query blocks the
        ' UI thread.
        Application.DoEvents()

        Dim RecordSet As New ADODB.RecordSet

        With RecordSet
          .ActiveConnection = CnBanco
          ' A client-side cursor makes ADO fill RecordCount with the real row count. The
          ' RecordCount = 0 test below depends on this, because a server-side forward-only cursor
          ' can report -1, which would be read as a found row.
          .CursorLocation = ADODB.CursorLocationEnum.adUseClient

          ' The code text is spliced into the SQL unquoted, so it is compared as a number. The
          ' X_ATIVO = 1 filter makes an inactive history count as not found.
          Dim sSql As String = "SELECT DS_HISTORICO" & _
                               " FROM DBO.TBL_CONTABIL_HISTORICO" & _
                               " WHERE CD_HISTORICO = " & txt_Historico_PDV.Text & _
                               " AND X_ATIVO = 1"

          ' Abrir_RecordSet opens the recordset with this SQL and also receives this handler's
          ' name and the form name, the same pair the Catch passes to Trata_Erros.
          Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RecordSet, sSql)

          sSql = String.Empty

          If .RecordCount = 0 Then
            ' Zero rows means the code is unknown or inactive. The message is attached beside the
            ' box, and e.Cancel keeps focus there until the text changes to something that passes.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_PDV, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            ' Only the first row's description is read. An empty message passed to Provider_Erro
            ' removes any error icon left by an earlier failed attempt.
            lbl_Historico_PDV.Text = .Fields("DS_HISTORICO").Value
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_PDV, "", ErrorIconAlignment.MiddleLeft)
          End If

          ' The recordset is closed on both branches. The Catch below does not set e.Cancel, so a
          ' query that throws lets focus leave the box with the label unchanged.
          .Close()

          RecordSet = Nothing

        End With

      Else
        ' Clearing the label stops it from still showing the description of a code that is no
        ' longer in the box.
        lbl_Historico_PDV.Text = ""
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_PDV, "", ErrorIconAlignment.MiddleLeft)
      End If

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' Both history buttons call Centra_Pesquisa with frm_PesqPadrao and "frm_Contabil_Historicos".
  ''' The suffix written to frm_Nome is the only difference between the two callers.
  ''' </summary>
  Private Sub btn_Historico_PDV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_PDV.Click

    Try
      ' frm_Nome lives outside this form and is overwritten by each search button. It must be set
      ' before Centra_Pesquisa runs, since that call carries nothing else identifying this field.
      frm_Nome = Me.Name & "_Historico_PDV_Historicos"

      Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub txt_Conta_Contabil_Suprimento_PDV_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil_Suprimento_PDV.GotFocus

    ' Code boxes pass 0 as ComFocus's last argument, and every box passes 1 to SemFocus on
    ' leaving.
    Call ComFocus(Me, txt_Conta_Contabil_Suprimento_PDV, "Código do Histórico de Recebimentos à Vista.", 0)

  End Sub

  Private Sub txt_Conta_Contabil_Suprimento_PDV_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil_Suprimento_PDV.LostFocus

    Call SemFocus(Me, txt_Conta_Contabil_Suprimento_PDV, 1)

  End Sub

  Private Sub txt_Conta_Contabil_Suprimento_PDV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Contabil_Suprimento_PDV.KeyDown

    Try
      ' Same search-key shortcut as the history box, routed to the supply account button.
      If e.KeyCode = Cd_Campo_Pesq Then
        Call btn_Conta_Contabil_Suprimento_PDV_Click(sender, e)
      End If

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub txt_Conta_Contabil_Suprimento_PDV_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Contabil_Suprimento_PDV.KeyPress

    ' Same keystroke filter through Numeros as the other code boxes.
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

  End Sub

  ''' <summary>
  ''' Looks the code up in the accounts table for the current company. Example: code 310 with
  ''' Codigo_Empresa 2 builds WHERE CD_CONTA = 310 AND CD_EMPRESA = 2 AND X_TIPO = 0. An account
  ''' with that number under another company, or with any other X_TIPO, counts as not found.
  ''' </summary>
  Private Sub txt_Conta_Contabil_Suprimento_PDV_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil_Suprimento_PDV.Validating

    Try
      If txt_Conta_Contabil_Suprimento_PDV.Text = txt_DescCampo Then
        Exit Sub
      End If

      If IsNumeric(txt_Conta_Contabil_Suprimento_PDV.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil PDV."
        Application.DoEvents()

        Dim RecordSet As New ADODB.RecordSet

        With RecordSet
          .ActiveConnection = CnBanco
          ' Client cursor again, so the RecordCount test below sees a real count.
          .CursorLocation = ADODB.CursorLocationEnum.adUseClient

          Dim sSql As String = "SELECT DS_CONTA" & _
                               " FROM DBO.TBL_CONTABIL_PLANO_CONTAS" & _
                               " WHERE CD_CONTA = " & txt_Conta_Contabil_Suprimento_PDV.Text & _
                               " AND CD_EMPRESA = " & Codigo_Empresa & _
                               " AND X_TIPO = 0"

          Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RecordSet, sSql)

          sSql = String.Empty

          ' Same rule as the history lookup: no row shows the error and cancels validation,
          ' keeping focus here.
          If .RecordCount = 0 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Suprimento_PDV, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            ' Description comes from DS_CONTA of the first matching row.
            lbl_Conta_Contabil_Suprimento_PDV.Text = .Fields("DS_CONTA").Value
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Suprimento_PDV, "", ErrorIconAlignment.MiddleLeft)
          End If

          .Close()

          RecordSet = Nothing

        End With

      Else
        ' Non-numeric or empty text clears the account label and its error, so the field may be
        ' left blank.
        lbl_Conta_Contabil_Suprimento_PDV.Text = ""
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Suprimento_PDV, "", ErrorIconAlignment.MiddleLeft)
      End If

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' Opens the dedicated account search form with an empty second argument. Both account buttons
  ''' share frm_PesqContabil_Plano_Contas and differ only by the suffix in frm_Nome.
  ''' </summary>
  Private Sub btn_Conta_Contabil_Suprimento_PDV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Contabil_Suprimento_PDV.Click

    Try
      frm_Nome = Me.Name & "_Conta_Contabil_Suprimento_PDV"

      Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub txt_Conta_Contabil_Sangria_PDV_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil_Sangria_PDV.GotFocus

    ' Same ComFocus and SemFocus pairing as the other code boxes, with a message for the
    ' withdrawal account.
    Call ComFocus(Me, txt_Conta_Contabil_Sangria_PDV, "Código da Conta Contábil - Sangria/Saídas PDV.", 0)

  End Sub

  Private Sub txt_Conta_Contabil_Sangria_PDV_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil_Sangria_PDV.LostFocus

    Call SemFocus(Me, txt_Conta_Contabil_Sangria_PDV, 1)

  End Sub

  Private Sub txt_Conta_Contabil_Sangria_PDV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Contabil_Sangria_PDV.KeyDown

    Try
      ' Search key routed to the withdrawal account button.
      If e.KeyCode = Cd_Campo_Pesq Then
        Call btn_Conta_Contabil_Sangria_PDV_Click(sender, e)
      End If

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub txt_Conta_Contabil_Sangria_PDV_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Contabil_Sangria_PDV.KeyPress

    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

  End Sub

  ''' <summary>
  ''' Same query shape as the supply account lookup, including the CD_EMPRESA and X_TIPO = 0
  ''' filters, so both account boxes accept exactly the same codes; the result goes to the
  ''' withdrawal label.
  ''' </summary>
  Private Sub txt_Conta_Contabil_Sangria_PDV_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil_Sangria_PDV.Validating

    Try
      If txt_Conta_Contabil_Sangria_PDV.Text = txt_DescCampo Then
        Exit Sub
      End If

      If IsNumeric(txt_Conta_Contabil_Sangria_PDV.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Sangria PDV."
        Application.DoEvents()

        Dim RecordSet As New ADODB.RecordSet

        With RecordSet
          .ActiveConnection = CnBanco
          .CursorLocation = ADODB.CursorLocationEnum.adUseClient

          Dim sSql As String = "SELECT DS_CONTA" & _
                               " FROM DBO.TBL_CONTABIL_PLANO_CONTAS" & _
                               " WHERE CD_CONTA = " & txt_Conta_Contabil_Sangria_PDV.Text & _
                               " AND CD_EMPRESA = " & Codigo_Empresa & _
                               " AND X_TIPO = 0"

          Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RecordSet, sSql)

          sSql = String.Empty

          ' A missing account cancels validation and shows the not-found message beside this box.
          If .RecordCount = 0 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Sangria_PDV, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            lbl_Conta_Contabil_Sangria_PDV.Text = .Fields("DS_CONTA").Value
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Sangria_PDV, "", ErrorIconAlignment.MiddleLeft)
          End If

          .Close()

          RecordSet = Nothing

        End With

      Else
        lbl_Conta_Contabil_Sangria_PDV.Text = ""
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Sangria_PDV, "", ErrorIconAlignment.MiddleLeft)
      End If

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub btn_Conta_Contabil_Sangria_PDV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Contabil_Sangria_PDV.Click

    Try
      ' The suffix here differs from the supply account button's, which is how the shared account
      ' search form's two callers stay apart.
      frm_Nome = Me.Name & "_Conta_Contabil_Sangria_PDV"

      Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub txt_Conta_Corrente_Sangria_PDV_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente_Sangria_PDV.GotFocus

    ' Checking-account box, focus handling identical to the other code boxes.
    Call ComFocus(Me, txt_Conta_Corrente_Sangria_PDV, "Código da Conta Corrente de Sangria/Saídas PDV.", 0)

  End Sub

  Private Sub txt_Conta_Corrente_Sangria_PDV_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente_Sangria_PDV.LostFocus

    Call SemFocus(Me, txt_Conta_Corrente_Sangria_PDV, 1)

  End Sub

  Private Sub txt_Conta_Corrente_Sangria_PDV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente_Sangria_PDV.KeyDown

    Try
      ' Search key routed to the checking-account button.
      If e.KeyCode = Cd_Campo_Pesq Then
        Call btn_Conta_Corrente_Sangria_PDV_Click(sender, e)
      End If

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub txt_Conta_Corrente_Sangria_PDV_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente_Sangria_PDV.KeyPress

    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

  End Sub

  ''' <summary>
  ''' Checking-account lookup in TBL_FINANCEIRO_CONTA_CORRENTE with no company or status filter.
  ''' Example: code 7 builds WHERE CD_CONTA_CORRENTE = 7, and any existing row with that code is
  ''' accepted.
  ''' </summary>
  Private Sub txt_Conta_Corrente_Sangria_PDV_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente_Sangria_PDV.Validating

    Try
      If txt_Conta_Corrente_Sangria_PDV.Text = txt_DescCampo Then
        Exit Sub
      End If

      If IsNumeric(txt_Conta_Corrente_Sangria_PDV.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente Sangria PDV."
        Application.DoEvents()

        Dim RecordSet As New ADODB.RecordSet

        With RecordSet
          .ActiveConnection = CnBanco
          .CursorLocation = ADODB.CursorLocationEnum.adUseClient

          Dim sSql As String = "SELECT DS_CONTA_CORRENTE" & _
                               " FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE" & _
                               " WHERE CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Sangria_PDV.Text

          Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RecordSet, sSql)

          sSql = String.Empty

          ' Zero rows cancels validation; otherwise DS_CONTA_CORRENTE fills the label and the
          ' error is cleared.
          If .RecordCount = 0 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Sangria_PDV, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            lbl_Conta_Corrente_Sangria_PDV.Text = .Fields("DS_CONTA_CORRENTE").Value
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Sangria_PDV, "", ErrorIconAlignment.MiddleLeft)
          End If

          .Close()

          RecordSet = Nothing

        End With

      Else
        ' Non-numeric or empty input clears the label, so no stale description remains.
        lbl_Conta_Corrente_Sangria_PDV.Text = ""
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Sangria_PDV, "", ErrorIconAlignment.MiddleLeft)
      End If

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub btn_Conta_Corrente_Sangria_PDV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Corrente_Sangria_PDV.Click

    Try
      frm_Nome = Me.Name & "_Conta_Corrente_Sangria_PDV"

      ' This box has its own search form, frm_PesqFinanceiro_Conta_Corrente, with an empty second
      ' argument like the account searches.
      Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "", False, False)

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub txt_Historico_Sangria_PDV_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Historico_Sangria_PDV.GotFocus

    ' History box for withdrawals, with the same focus handling as the PDV history box.
    Call ComFocus(Me, txt_Historico_Sangria_PDV, "Código do Histórico de Sangria/Saída PDV.", 0)

  End Sub

  Private Sub txt_Historico_Sangria_PDV_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Historico_Sangria_PDV.LostFocus

    Call SemFocus(Me, txt_Historico_Sangria_PDV, 1)

  End Sub

  Private Sub txt_Historico_Sangria_PDV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico_Sangria_PDV.KeyDown

    Try
      ' Search key routed to the withdrawal history button.
      If e.KeyCode = Cd_Campo_Pesq Then
        Call btn_Historico_Sangria_PDV_Click(sender, e)
      End If

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub txt_Historico_Sangria_PDV_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico_Sangria_PDV.KeyPress

    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

  End Sub

  ''' <summary>
  ''' Same query as the PDV history lookup, including X_ATIVO = 1, so both history boxes accept
  ''' exactly the same codes and differ only in which label they fill.
  ''' </summary>
  Private Sub txt_Historico_Sangria_PDV_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico_Sangria_PDV.Validating

    Try
      If txt_Historico_Sangria_PDV.Text = txt_DescCampo Then
        Exit Sub
      End If

      If IsNumeric(txt_Historico_Sangria_PDV.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil Sangria PDV."
        Application.DoEvents()

        Dim RecordSet As New ADODB.RecordSet

        With RecordSet
          .ActiveConnection = CnBanco
          .CursorLocation = ADODB.CursorLocationEnum.adUseClient

          Dim sSql As String = "SELECT DS_HISTORICO" & _
                               " FROM DBO.TBL_CONTABIL_HISTORICO" & _
                               " WHERE CD_HISTORICO = " & txt_Historico_Sangria_PDV.Text & _
                               " AND X_ATIVO = 1"

          Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RecordSet, sSql)

          sSql = String.Empty

          ' An unknown or inactive history cancels validation here as well.
          If .RecordCount = 0 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Sangria_PDV, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            lbl_Historico_Sangria_PDV.Text = .Fields("DS_HISTORICO").Value
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Sangria_PDV, "", ErrorIconAlignment.MiddleLeft)
          End If

          .Close()

          RecordSet = Nothing

        End With

      Else
        lbl_Historico_Sangria_PDV.Text = ""
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Sangria_PDV, "", ErrorIconAlignment.MiddleLeft)
      End If

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub btn_Historico_Sangria_PDV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Sangria_PDV.Click

    Try
      ' Suffix distinct from the PDV history button; both open frm_PesqPadrao with
      ' "frm_Contabil_Historicos".
      frm_Nome = Me.Name & "_Historico_Sangria_PDV_Historicos"

      Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub txt_Mensagem_DPV_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Mensagem_DPV.GotFocus

    ' The message box passes 1 to ComFocus where the numeric code boxes pass 0.
    Call ComFocus(Me, txt_Mensagem_DPV, "Mensagem Promocional PDV.", 1)

  End Sub

  Private Sub txt_Mensagem_DPV_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Mensagem_DPV.LostFocus

    Call SemFocus(Me, txt_Mensagem_DPV, 1)

  End Sub

  Private Sub txt_Mensagem_DPV_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Mensagem_DPV.KeyPress

    ' Free text is filtered by Letras with False instead of Numeros. This box has no search
    ' shortcut or Validating lookup, so nothing is checked against the database.
    e.KeyChar = Letras(e.KeyChar, False)

  End Sub

  Private Sub txt_Lote_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Lote.GotFocus

    ' Lot box, with the same 0 and 1 focus values as the other code boxes.
    Call ComFocus(Me, txt_Lote, "Código do Lote Padrão.", 0)

  End Sub

  Private Sub txt_Lote_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Lote.LostFocus

    Call SemFocus(Me, txt_Lote, 1)

  End Sub

  Private Sub txt_Lote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Lote.KeyDown

    Try
      ' Search key routed to btn_Lote_Click.
      If e.KeyCode = Cd_Campo_Pesq Then
        Call btn_Lote_Click(sender, e)
      End If

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub txt_Lote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lote.KeyPress

    ' Same Numeros filter as the other code boxes.
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

  End Sub

  ''' <summary>
  ''' Lot lookup in TBL_LOTES with no extra filter. Example: code 3 builds WHERE CD_LOTE = 3. Its
  ''' not-found message reads differently from the other boxes, but it cancels validation in the
  ''' same way.
  ''' </summary>
  Private Sub txt_Lote_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Lote.Validating

    Try
      If txt_Lote.Text = txt_DescCampo Then
        Exit Sub
      End If

      If IsNumeric(txt_Lote.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
        Application.DoEvents()

        Dim RecordSet As New ADODB.RecordSet

        With RecordSet
          .ActiveConnection = CnBanco
          ' Client cursor so RecordCount below reflects the actual number of lots returned.
          .CursorLocation = ADODB.CursorLocationEnum.adUseClient

          Dim sSql As String = "SELECT DS_LOTE" & _
                               " FROM DBO.TBL_LOTES" & _
                               " WHERE CD_LOTE = " & txt_Lote.Text

          Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RecordSet, sSql)

          sSql = String.Empty

          If .RecordCount = 0 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            ' DS_LOTE of the first row becomes the label text, and the error icon is cleared.
            lbl_Lote.Text = .Fields("DS_LOTE").Value
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
          End If

          .Close()

          RecordSet = Nothing

        End With

      Else
        ' Non-numeric or empty input clears the lot label and its error without a query, so the
        ' lot may be left unset.
        lbl_Lote.Text = ""
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
      End If

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

End Class
