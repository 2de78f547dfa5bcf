' Backs the maintenance screen for financial portfolios (carteiras), including its toolbar,
' field-level validation against the database and the checks made when the form closes. Toolbar
' buttons never act directly; they send the keystroke configured for each action, so a click and a
' keyboard shortcut take the same path. Load sets up permissions, configuration, the shared
' TbCarteira recordset and a blank record, in that order; Shown may then load a record chosen
' elsewhere. Code fields look up the database on Validating, fill their description labels and
' report problems through the main form's ErrorProvider. Closing reads that ErrorProvider to
' decide whether the form may close.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design

Partial Public Class frm_Carteira
  Inherits System.Windows.Forms.Form

  Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
    Try
      ' Looks up the key description for the configured print code and sends it in braces, the
      ' SendKeys syntax for a named key, so the form handles it as if the key had been pressed.
      ' The other toolbar handlers below work the same way, each with its own code from Variaveis.
      SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")

    Catch ex As Exception
      ' Every handler reports failures with the exception message plus the running method's name,
      ' read through reflection, so the log shows which event failed.
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub
  Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
    Try
      SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
    Try
      SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub
  Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
    Try
      SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub
  Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
    Try
      SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub
  Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
    Try
      SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub

  ''' <summary>
  ''' The 0 and 1 passed to ComFocus and SemFocus are flags read by those shared procedures; each
  ''' field on this form uses the same GotFocus/LostFocus pair.
  ''' </summary>
  Private Sub txt_Abreviacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Abreviacao.GotFocus
    Try
      Call Procedures.ComFocus(Me, txt_Abreviacao, "Abreviação da Carteira.", 0)

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub
  Private Sub txt_Abreviacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Abreviacao.KeyPress
    ' Each key is replaced by what Funcoes.Letras returns, so this box only receives characters
    ' that filter lets through.
    e.KeyChar = Funcoes.Letras(e.KeyChar, False)

  End Sub
  Private Sub frm_Carteira_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    Try
      ' A record is loaded automatically only when another screen set frm_Nome to
      ' "CHAMOU_CADASTRO" and left a positive code in Codigo_Pesquisado; any other caller gets the
      ' blank record prepared in Load.
      Select Case Variaveis.frm_Nome
        Case "CHAMOU_CADASTRO"
          If Variaveis.Codigo_Pesquisado > 0 Then
            Call Localizar()

          End If

      End Select

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub
  Private Sub txt_Abreviacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Abreviacao.LostFocus
    Try
      Call Procedures.SemFocus(Me, txt_Abreviacao, 1)

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub

  Private Sub frm_Carteira_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Try
      ' Permissions are read first because TbPermissoes is used later, for example in FormClosing,
      ' to decide whether unsaved changes must be checked.
      Call Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
      Call Procedures.Dicas_BarraMenu(Me, bar_Menu)
      Call Carrega_Imagens()
      Call Procedures.Carrega_Configuracoes_Formulario(Me)
      Call Procedures.Cria_TxtFoco(Me)
      ' The system-wide flag is read before ValidarFiliaisCarteira runs, since that method works
      ' from exibeFiliaisPermitidas.
      exibeFiliaisPermitidas = Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
      ValidarFiliaisCarteira()

      Me.WindowState = FormWindowState.Maximized

      ' TbCarteira must have its connection and client-side cursor before Novo(0) runs at the end
      ' of Load.
      TbCarteira.ActiveConnection = ConexaoBd.CnBanco
      TbCarteira.CursorLocation = CursorLocationEnum.adUseClient

      lbl_DescricaoContaCorrenteFluxo.Text = ""

      Call Novo(0)

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub
  Private Sub frm_Carteira_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    Try
      ' Only users allowed to change records are asked about unsaved data; for others the form
      ' always closes.
      If TbPermissoes.Fields("X_Alterar").Value = True Then
        ' A disabled Edit button is taken to mean a record is being entered or edited and not yet
        ' saved.
        If btn_Editar.Enabled = False Then
          Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
            ' Cancel keeps the form open and leaves at once, skipping the error check below.
            Case MsgBoxResult.Cancel
              e.Cancel = True
              Exit Sub
            Case MsgBoxResult.Yes
              Call Gravar(0)
            Case MsgBoxResult.No
              frm_Principal.ErrorProvider.Clear()

              ' When the MDI parent is closing, the form is disposed here after the user discards
              ' the changes.
              If e.CloseReason = CloseReason.MdiFormClosing Then
                Me.Dispose()

              End If
          End Select

        End If

        ' Runs after Yes or No and also when no prompt was shown: if the ErrorProvider still holds
        ' errors for this form, closing is cancelled, so saving with invalid fields keeps the form
        ' open.
        e.Cancel = Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

      End If

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub

  Private Sub txt_Abreviacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Abreviacao.Validating
    Try
      ' When the box holds the text in Variaveis.txt_DescCampo, validation is skipped; every
      ' Validating handler in this form starts with this test.
      If txt_Abreviacao.Text = Variaveis.txt_DescCampo Then
        Exit Sub

      End If

      ' Blank or spaces-only text sets the required-field error; any other text clears the error
      ' for this box.
      If Trim(txt_Abreviacao.Text) = "" Then
        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Abreviacao, _
                                      "Descrição da Abreviação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
      Else
        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Abreviacao, "", ErrorIconAlignment.MiddleLeft)
      End If

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub

  Private Sub txt_Convenio_GotFocus(sender As Object, e As EventArgs) Handles txt_Convenio.GotFocus
    Call Procedures.ComFocus(Me, txt_Convenio, "Código da Convênio.", 0)

  End Sub
  Private Sub txt_Convenio_LostFocus(sender As Object, e As EventArgs) Handles txt_Convenio.LostFocus
    Call Procedures.SemFocus(Me, txt_Convenio, 1)

  End Sub
  Private Sub txt_Convenio_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Convenio.KeyDown
    Try
      ' The configured search key opens the agreement lookup, the same as clicking its button.
      If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
        Call btn_Convenio_Click(sender, e)

      End If

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub
  Private Sub txt_Convenio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Convenio.KeyPress
    ' The key code goes through Funcoes.Numeros and the result replaces the typed character, so
    ' only what that filter returns reaches the box.
    e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

  End Sub
  Private Sub txt_Convenio_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Convenio.Validating
    Try
      If txt_Convenio.Text = Variaveis.txt_DescCampo Then
        Exit Sub

      End If

      ' Non-numeric text, including an empty box, skips the lookup and clears both the description
      ' and the error, so the field is optional.
      If IsNumeric(txt_Convenio.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
        Application.DoEvents()

        Dim TbConvenio As New ADODB.Recordset
        Dim sql As String

        With TbConvenio
          .ActiveConnection = ConexaoBd.CnBanco
          .CursorLocation = CursorLocationEnum.adUseClient

          ' The agreement must be active and belong to the current company's account; the typed
          ' code passes through ValorNumericoSql so it reaches the SQL as a plain
          ' invariant-culture number.
          sql = "SELECT DS_CONVENIO, NR_NOSSO_NUMERO_INI FROM DBO.SEL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = " & ValorNumericoSql(txt_Convenio.Text) & " AND (CD_EMPRESA_CONTA_CORRENTE = " & Variaveis.Codigo_Empresa & ") AND (X_ATIVO = 1)"
          Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbConvenio, sql)

          sql = String.Empty

          If .RecordCount = 0 Then
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, _
                                          "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
            ' Cancelling the Validating event keeps focus in the box until a valid agreement is
            ' typed or the text is cleared.
            e.Cancel = True

          Else
            lbl_Convenio.Text = .Fields("DS_CONVENIO").Value
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "", ErrorIconAlignment.MiddleLeft)

          End If

          ' The recordset is closed inside the With block and then released, so no lookup stays
          ' open between validations.
          .Close()

        End With

        TbConvenio = Nothing

      Else
        lbl_Convenio.Text = ""
        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "", ErrorIconAlignment.MiddleLeft)
      End If

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub
  Private Sub btn_Convenio_Click(sender As Object, e As EventArgs) Handles btn_Convenio.Click
    Try
      ' Storing this form's name tells the search form which screen called it.
      Variaveis.frm_Nome = Me.Name

      Call Procedures.Centra_Pesquisa(frm_PesqFinanceiro_Boletos_Convenios, "frm_Financeiro_Boletos_Convenios", False, False)

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub

  Private Sub txt_VlMinimo_Pedidos_GotFocus(sender As Object, e As EventArgs) Handles txt_VlMinimo_Pedidos.GotFocus
    Call Procedures.ComFocus(Me, txt_VlMinimo_Pedidos, "Valor Minimo na Emissão de Pedidos.", 0)

  End Sub
  Private Sub txt_VlMinimo_Pedidos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlMinimo_Pedidos.KeyPress
    ' Unlike Numeros, NumerosD also receives the current text of the focused box along with the
    ' key code.
    e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

  End Sub
  Private Sub txt_VlMinimo_Pedidos_LostFocus(sender As Object, e As EventArgs) Handles txt_VlMinimo_Pedidos.LostFocus
    Call Procedures.SemFocus(Me, txt_VlMinimo_Pedidos, 1)

  End Sub
  Private Sub txt_VlMinimo_Pedidos_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlMinimo_Pedidos.Validating
    Try
      If txt_VlMinimo_Pedidos.Text = Variaveis.txt_DescCampo Then
        Exit Sub

      End If

      ' Both minimum-value boxes rely on Formata_Campos to reformat their contents after input.
      Call Formata_Campos()

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub
  Private Sub txt_VlMinimo_Orcamentos_GotFocus(sender As Object, e As EventArgs) Handles txt_VlMinimo_Orcamentos.GotFocus
    Call Procedures.ComFocus(Me, txt_VlMinimo_Orcamentos, "Valor Minimo na Emissão de Orçamentos.", 0)

  End Sub
  Private Sub txt_VlMinimo_Orcamentos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlMinimo_Orcamentos.KeyPress
    e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

  End Sub
  Private Sub txt_VlMinimo_Orcamentos_LostFocus(sender As Object, e As EventArgs) Handles txt_VlMinimo_Orcamentos.LostFocus
    Call Procedures.SemFocus(Me, txt_VlMinimo_Orcamentos, 1)

  End Sub
  Private Sub txt_VlMinimo_Orcamentos_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlMinimo_Orcamentos.Validating
    Try
      If txt_VlMinimo_Orcamentos.Text = Variaveis.txt_DescCampo Then
        Exit Sub

      End If

      Call Formata_Campos()

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub
  Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
    ' History is only opened when lbl_Cod holds a number, meaning a saved record is loaded.
    If IsNumeric(lbl_Cod.Text) Then
      Variaveis.frm_Nome = Me.Name

      Call Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

    End If
  End Sub

  Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
    Call Procedures.ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)

  End Sub
  Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
    e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

  End Sub

  Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
    Call Procedures.SemFocus(Me, txt_Codigo, 1)

  End Sub
  Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
    Try
      If txt_Codigo.Text = Variaveis.txt_DescCampo Then
        Exit Sub

      End If

      ' Non-numeric text does nothing here, but the status bar is still reset to "Pronto." below.
      If IsNumeric(txt_Codigo.Text) Then
        Dim TbLocaliza As New ADODB.Recordset

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
        Application.DoEvents()

        Dim sSQL As String

        With TbLocaliza
          .ActiveConnection = ConexaoBd.CnBanco
          .CursorLocation = CursorLocationEnum.adUseClient

          sSQL = "SELECT CD_CARTEIRA" & _
                 " FROM DBO.TBL_FINANCEIRO_CARTEIRA" & _
                 " WHERE (CD_CARTEIRA = " & ValorNumericoSql(txt_Codigo.Text) & ")"
          Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbLocaliza, sSQL)

          sSQL = String.Empty

          ' A found code becomes Codigo_Pesquisado, the same shared value Shown uses, and
          ' Localizar loads the record from it.
          If TbLocaliza.RecordCount > 0 Then
            Variaveis.Codigo_Pesquisado = TbLocaliza.Fields("CD_CARTEIRA").Value
            Call Localizar()

          Else
            MsgBox("Nenhum Registro Localizado!" & vbCrLf & _
                   "O Código Digitado é Utilizado Apenas para Pesquisa.", _
                   MsgBoxStyle.Exclamation, My.Application.Info.Title)

            ' After the message, focus goes to txt_Carteira when it is enabled, the search code is
            ' cleared and a blank record is started, so a failed search never leaves old data on
            ' screen.
            If txt_Carteira.Enabled = True Then
              txt_Carteira.Focus()

            End If

            txt_Codigo.Text = ""

            Call Novo(0)

          End If

          .Close()

        End With

        TbLocaliza = Nothing

      End If

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub
  Private Sub btn_Detalhamento_Itens_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Itens.Click
    ' The linked payment-method detail only opens for a loaded record, using the same lbl_Cod test
    ' as the history button.
    If IsNumeric(lbl_Cod.Text) Then
      Call Procedures.Centra_Detalhamento(frm_Carteira_Forma_Pagamento_Vinculada, 2)

    End If
  End Sub

  Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.GotFocus
    Call Procedures.ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)

  End Sub
  Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.LostFocus
    Call Procedures.SemFocus(Me, txt_Conta_Corrente, 1)

  End Sub
  Private Sub txt_Conta_Corrente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
    Try
      ' The search key opens the current-account lookup through btn_Conta_Corrente_Click.
      If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
        Call btn_Conta_Corrente_Click(sender, e)

      End If

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub
  Private Sub txt_Conta_Corrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
    e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

  End Sub

  ''' <summary>
  ''' Joins the current account to its central-bank entry and returns its bank number; with no
  ''' matching row or a non-numeric code the query's default 0 is returned.
  ''' </summary>
  Public Function ObterCodigoBanco() As Integer
    Return Funcoes.retornarValorConsulta(Of Integer)(String.Format("SELECT CONTA_CORRENTE_BACEN.NR_BANCO FROM TBL_FINANCEIRO_CONTA_CORRENTE CONTA_CORRENTE JOIN TBL_FINANCEIRO_CONTA_CORRENTE_BACEN CONTA_CORRENTE_BACEN ON CONTA_CORRENTE.CD_BACEN = CONTA_CORRENTE_BACEN.CD_BACEN WHERE CONTA_CORRENTE.CD_CONTA_CORRENTE = {0}", ValorNumericoSql(txt_Conta_Corrente.Text)), 0, False)
  End Function

  ''' <summary>
  ''' Turns a user-typed code into SQL text: non-numeric input becomes NULL, which under standard
  ''' SQL comparison matches no row, and numbers are rewritten with the invariant culture. A value
  ''' parsed by CDec as one and a half is written as 1.5 whatever the machine's decimal separator.
  ''' </summary>
  Private Function ValorNumericoSql(texto As String) As String
    If Not IsNumeric(texto) Then
      Return "NULL"
    End If
    Return CDec(texto).ToString(System.Globalization.CultureInfo.InvariantCulture)
  End Function

  Private Sub txt_Conta_Corrente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating
    Try
      If txt_Conta_Corrente.Text = Variaveis.txt_DescCampo Then
        Exit Sub

      End If

      If IsNumeric(txt_Conta_Corrente.Text) Then
        Dim CodigoBancoBradesco = 237
        ' The movement-code list is enabled only for accounts whose bank number equals the
        ' constant above; for any other bank it is disabled and set back to its first item, so no
        ' stale choice is kept.
        If ObterCodigoBanco() = CodigoBancoBradesco Then
          cboCodigoMovimento.Enabled = True
        Else
          cboCodigoMovimento.Enabled = False
          cboCodigoMovimento.SelectedIndex = 0
        End If

        Dim sql As String

        ' The account must be active and belong to both the current branch and company; these
        ' filters are appended to the SELECT below.
        sql = "CD_CONTA_CORRENTE = " & ValorNumericoSql(txt_Conta_Corrente.Text) & " AND " & _
          "(CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND " & _
          "(CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND " & _
          "(X_ATIVO = 1) "
        Dim TbContaCorrente As New ADODB.Recordset
        Dim sSQL As String = ""

        With TbContaCorrente
          .ActiveConnection = ConexaoBd.CnBanco
          .CursorLocation = CursorLocationEnum.adUseClient

          sSQL = "SELECT DS_CONTA_CORRENTE" & _
                " FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE " & sql

          Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbContaCorrente, sSQL)

          sSQL = String.Empty

          If .RecordCount = 0 Then
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
            ' As with the agreement field, an unknown or inactive account keeps focus in the box.
            e.Cancel = True

          Else
            lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)

          End If

          .Close()

        End With

        TbContaCorrente = Nothing

      Else
        ' An empty or non-numeric entry clears the description and the error, leaving the field
        ' optional.
        lbl_Conta_Corrente.Text = ""
        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
      End If

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub

  Private Sub txt_Tipo_Servico_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Servico.GotFocus
    Call Procedures.ComFocus(Me, txt_Tipo_Servico, "Tipo do Serviço.", 0)
  End Sub

  Private Sub txt_Tipo_Servico_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Servico.LostFocus
    Call Procedures.SemFocus(Me, txt_Tipo_Servico, 1)
  End Sub

  Private Sub txt_Tipo_Servico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_Servico.KeyPress
    e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  Private Sub btn_Conta_Corrente_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente.Click
    Try
      ' The "_DDA" suffix on the caller name lets the account search form tell this call apart
      ' from a plain call from this screen.
      Variaveis.frm_Nome = Me.Name & "_DDA"

      Call Procedures.Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

    Catch ex As Exception
      Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

    End Try
  End Sub
  Private Sub txtFilial_GotFocus(sender As Object, e As EventArgs) Handles txtFilial.GotFocus
    Call Procedures.ComFocus(Me, txtFilial, "Código da Filial.", 1)
  End Sub

  Private Sub txtFilial_LostFocus(sender As Object, e As EventArgs) Handles txtFilial.LostFocus
    Call Procedures.SemFocus(Me, txtFilial, 1)
  End Sub

  Private Sub txtFilial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFilial.Validating

  End Sub

  ''' <summary>
  ''' Only runs when a portfolio code has been typed, and only replaces the branch box when the
  ''' service returns non-empty text, so an empty reply keeps what is already shown.
  ''' </summary>
  Private Sub BuscarFiliaisCarteira()
    If txt_Codigo.Text <> "" Then
      Dim servico As New Mivorio.Empresarial.Servico.Carteira()
      Dim retorno As String = servico.BuscarFiliaisCarteira(CInt(txt_Codigo.Text))
      If retorno <> "" Then
        txtFilial.Text = retorno
      End If
    End If
  End Sub

End Class
