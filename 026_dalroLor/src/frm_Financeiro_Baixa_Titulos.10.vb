' Supports the search side of the title-settlement form: it checks whether any search filter is
' filled, marks every grid row for settlement and totals the marked rows, opens lookup screens,
' and validates the branch, entity and date fields. Each lookup button first sets the shared
' frm_Nome value, with a suffix that differs per button, and then calls Centra_Pesquisa with the
' search form and the screen name. The branch and entity Validating handlers query the database
' through a client-side ADODB recordset. When nothing matches, they show a message through
' Provider_Erro and set e.Cancel, so focus stays on the field.
#Region "Namespaces"
Imports ADODB
Imports Microsoft.VisualBasic
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.UI

#End Region

Partial Public Class frm_Financeiro_Baixa_Titulos
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Returns True when at least one text box tagged with AccessibleDescription "isFiltro" holds
  ''' text. The initial and final value fields take part in this check only when they hold a nonzero
  ''' amount. For example, with both value fields at "0,00" and no other tagged box filled, both
  ''' fields are blanked, nothing is found, both are set back to "0,00" and the result is False.
  ''' </summary>
  Private Function ValidarCamposFiltroBusca() As Boolean

    ' Keeps the original texts so they can be put back after the zero amounts are blanked below.
    Dim lValorInicial As String = txt_VlInicial.Text
    Dim lValorFinal As String = txt_VlFinal.Text
    Dim lCollectionControlesPainelFiltro As Control.ControlCollection = Me.Panel_Filtros_Busca.Controls

    ' A zero amount is blanked so that a default "0,00" is not counted as a filled filter by the
    ' scan below.
    If Convert.ToDouble(txt_VlInicial.Text) = 0 Then txt_VlInicial.Text = ""
    If Convert.ToDouble(txt_VlFinal.Text) = 0 Then txt_VlFinal.Text = ""

    ' Checks only the children of each control inside the panel, two levels down. A text box
    ' placed directly in Panel_Filtros_Busca is not examined.
    For lInd1 As Integer = 0 To lCollectionControlesPainelFiltro.Count - 1
      For lInd2 As Integer = 0 To lCollectionControlesPainelFiltro(lInd1).Controls.Count - 1
        If lCollectionControlesPainelFiltro(lInd1).Controls(lInd2).GetType().Name.Contains("TextBox") AndAlso
            lCollectionControlesPainelFiltro(lInd1).Controls(lInd2).Text <> "" AndAlso
            lCollectionControlesPainelFiltro(lInd1).Controls(lInd2).AccessibleDescription = "isFiltro" Then
          ' On a match, both value fields get their original text back, including a zero amount
          ' that was blanked above.
          txt_VlInicial.Text = lValorInicial
          txt_VlFinal.Text = lValorFinal
          Return True
        End If
      Next
    Next

    ' When no filter is filled, both value fields end as "0,00", whatever they held on entry.
    txt_VlInicial.Text = "0,00"
    txt_VlFinal.Text = "0,00"
    Return False

  End Function

#Region "Botoes e Campos de CPF/CNPJ"

  Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
    Try
      ' Wraps the key name returned for Cd_Sair in braces, the SendKeys syntax for named keys, so
      ' exiting runs through the same key handling as the keyboard shortcut.
      SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Sair) & "}")

    Catch ex As Exception
      ' The error text adds the name of the running handler, found by reflection, as the event
      ' description.
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_SituacaoTitulos_Click(sender As Object, e As EventArgs) Handles btn_SituacaoTitulos.Click

    Try

      ' Tests the receivables grid whichever tab is open. When it is empty, the toggle is
      ' unchecked again and the update-status group is left as it was.
      If dgv_Contas_AReceber.RowCount <= 0 Then
        btn_SituacaoTitulos.Checked = False
        Exit Sub
      End If

      ControlarExibicaoGrupoAtualizarSituacaoTitulos(btn_SituacaoTitulos.Checked)

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' Marks every row of the grid on the visible tab for settlement and recomputes the selection
  ''' totals shown in the labels.
  ''' </summary>
  Private Sub btn_Todos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Todos.Click

    Try

      Dim lValorRecebido As Decimal = 0
      Dim lVlSaldoTotal As Decimal = 0
      Dim lVlJuros As Decimal = 0
      Dim lVlMulta As Decimal = 0
      Dim lVlSaldoTudo As Decimal = 0
      ' Holds "lancamento-parcela" keys. Balance, interest and fine are added once per key, while
      ' the received or paid amount is added for every row. For example, two rows keyed "10-1",
      ' each with balance 100, interest 5, fine 2 and received 30, give balance 100, interest 5,
      ' fine 2, total 107 and received 60.
      Dim lListaDeRegistros As List(Of String) = New List(Of String)()

      Loading_Inicia(False)

      ' Chooses the branch by the tab's caption text. Any other caption leaves every total at
      ' zero, and those zeros are still written to the labels.
      Select Case tab_Titulos.SelectedTab.Text
        Case "Contas a Receber"
          For lInd = 0 To dgv_Contas_AReceber.RowCount - 1
            dgv_Contas_AReceber.Rows(lInd).Cells("X_BAIXAR").Value = 1

            ' The key joins the entry code and the installment number with a hyphen, so rows of
            ' the same installment collapse into one key.
            Dim lChave = $"{dgv_Contas_AReceber.Rows(lInd).Cells("_CD_LANCAMENTO").Value}-{dgv_Contas_AReceber.Rows(lInd).Cells("NR_PARCELA").Value}"

            If Not lListaDeRegistros.Contains(lChave) Then
              lVlSaldoTotal += CDbl(dgv_Contas_AReceber.Rows(lInd).Cells("VL_SALDO").Value)
              lVlJuros += CDbl(dgv_Contas_AReceber.Rows(lInd).Cells("_VL_JUROS_MENSAL").Value)
              lVlMulta += CDbl(dgv_Contas_AReceber.Rows(lInd).Cells("VL_MULTA_MENSAL").Value)
              lVlSaldoTudo += CDbl(dgv_Contas_AReceber.Rows(lInd).Cells("VL_SALDO").Value) + CDbl(dgv_Contas_AReceber.Rows(lInd).Cells("_VL_JUROS_MENSAL").Value) + CDbl(dgv_Contas_AReceber.Rows(lInd).Cells("VL_MULTA_MENSAL").Value)
            End If

            ' The key is added even when it is already present. Contains only tests whether the
            ' key exists, so duplicates in the list do no harm.
            lListaDeRegistros.Add(lChave)

            lValorRecebido += CDbl(dgv_Contas_AReceber.Rows(lInd).Cells("VL_RECEBIDO").Value)
          Next
        ' The payables grid has no fine column, so lVlMulta stays zero and the overall total is
        ' balance plus interest only. The paid amount goes into the same received total.
        Case "Contas a Pagar"
          For Each lLinha As DataGridViewRow In dgv_Contas_APagar.Rows
            lLinha.Cells("X_BAIXAR_CP").Value = 1

            Dim lCodigoLancamento As String = lLinha.Cells("_CD_LANCAMENTO_CP").Value.ToString
            Dim lParcela As String = lLinha.Cells("NR_PARCELA_CP").Value.ToString

            Dim lChave = $"{lCodigoLancamento}-{lParcela}"

            If Not lListaDeRegistros.Contains(lChave) Then
              Dim lValorSaldo As Double = CDbl(lLinha.Cells("VL_SALDO_CP").Value)
              Dim lValorJuros As Double = CDbl(lLinha.Cells("VL_JURO_CP").Value)

              lVlSaldoTotal += CDbl(lValorSaldo)
              lVlJuros += CDbl(lValorJuros)
              lVlSaldoTudo += CDbl((lValorSaldo + lValorJuros))
            End If

            lListaDeRegistros.Add(lChave)

            lValorRecebido += CDbl(lLinha.Cells("VL_PAGAMENTO_CP").Value)
          Next
      End Select

      ' The labels first get plain CStr text of the decimals. Formata_Campos runs afterwards.
      lbl_VlSaldo_Selecionado.Text = CStr(lVlSaldoTotal)
      lbl_VlJuros_Selecionado.Text = CStr(lVlJuros)
      lbl_VlMulta_Selecionado.Text = CStr(lVlMulta)
      lbl_VlSaldo_Total_Selecionado.Text = CStr(lVlSaldoTudo)
      lbl_VlBaixado.Text = CStr(lValorRecebido)

      Formata_Campos()

      frm_Principal.st_Status.Text = "Pronto."
      ' Lets the status text repaint before Loading_Fim ends the loading display started by
      ' Loading_Inicia.
      Application.DoEvents()

      Loading_Fim(False)

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' Opens column configuration for the grid on the visible tab, chosen by caption like btn_Todos.
  ''' This handler has no Try block, unlike the others here.
  ''' </summary>
  Private Sub btnConfigurarColunasGrid_Click(sender As Object, e As EventArgs) Handles btnConfigurarColunasGrid.Click

    Select Case tab_Titulos.SelectedTab.Text
      Case "Contas a Receber"
        Call ConfigurarColunasGrid(Me.Name, dgv_Contas_AReceber, False)
      Case "Contas a Pagar"
        Call ConfigurarColunasGrid(Me.Name, dgv_Contas_APagar, False)
    End Select

  End Sub

  Private Sub btn_Carteira_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
    Try
      ' frm_PesqPadrao serves several lookups. They differ only by the frm_Nome suffix and the
      ' screen name passed to Centra_Pesquisa.
      frm_Nome = Me.Name & "_Carteira"
      Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Conta_Corrente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Conta_Corrente.Click
    Try
      frm_Nome = Me.Name
      Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Conta_Corrente_Baixa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Conta_Corrente_Baixa.Click
    Try
      ' Opens the same current-account search as btn_Conta_Corrente. Only the "_Baixa_Coletiva"
      ' suffix on frm_Nome differs.
      frm_Nome = Me.Name & "_Baixa_Coletiva"
      Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Convenio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Convenio.Click
    Try
      frm_Nome = Me.Name
      Centra_Pesquisa(frm_PesqFinanceiro_Boletos_Convenios, "frm_Financeiro_Boletos_Convenios", False, False)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Convenio_Empresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Convenio_Empresa.Click
    Try
      frm_Nome = Me.Name
      Centra_Pesquisa(frm_PesqConvenios, "frm_Convenios", False, False)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Has no Handles clause and is reached through txt_Entidade_KeyDown. After the lookup, the
  ''' credit-limit text from Get_Limite_Credito_Extenso is appended to the entity label, and then
  ''' the entity defaults are loaded.
  ''' </summary>
  Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      frm_Nome = Me.Name

      Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
      lbl_Entidade.Text = lbl_Entidade.Text & Funcoes.Get_Limite_Credito_Extenso(txt_Entidade.Text)
      Get_Dados_Padrao_Entidade()

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Has no Handles clause and is reached through txt_Filial_KeyDown when the lookup key is
  ''' pressed.
  ''' </summary>
  Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      frm_Nome = Me.Name
      Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
    Try
      frm_Nome = Me.Name & "_FrPagto"
      Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Grupo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Grupo.Click
    Try
      frm_Nome = Me.Name & "_Grupos"
      Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Grupos", False, False)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Historico_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico.Click
    Try
      frm_Nome = Me.Name & "_Historicos"
      Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Moeda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Moeda.Click
    Try
      frm_Nome = Me.Name & "_Moeda"
      Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
    ComFocus(Me, txt_Filial, "Código da Filial.", 1)
  End Sub

  Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
    SemFocus(Me, txt_Filial, 1)
  End Sub

  Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
    ' Each typed character goes through Funcoes.NumerosP by its character code, and the returned
    ' code replaces the key.
    e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
  End Sub

  Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
    Try
      ' The key stored in Cd_Campo_Pesq opens the branch lookup, like clicking the search button.
      If e.KeyCode = Cd_Campo_Pesq Then
        btn_Filial_Click(sender, e)
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
    Try
      ' Skips validation when the field text equals txt_DescCampo.
      If txt_Filial.Text = txt_DescCampo Then Exit Sub

      ' Numeric text is looked up in the database. Any other text, empty included, clears the
      ' branch label and the error icon without cancelling.
      If IsNumeric(txt_Filial.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
        Application.DoEvents()

        Dim lComando As String
        Dim lRsDescricao As New ADODB.Recordset
        With lRsDescricao
          .ActiveConnection = ConexaoBd.CnBanco
          .CursorLocation = CursorLocationEnum.adUseClient
          ' Matches the branch code within the current company given by Codigo_Empresa.
          lComando = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
          Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, lRsDescricao, lComando)
          lComando = String.Empty

          ' With no matching row, an error icon is set and e.Cancel keeps focus on the field. On a
          ' match, the label takes DS_FILIAL and the icon is cleared.
          If .RecordCount = 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            lbl_Filial.Text = .Fields("DS_FILIAL").Value
            Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
          End If

          ' The recordset is closed and released on every validation, so no connection state is
          ' kept between calls.
          .Close()
        End With
        lRsDescricao = Nothing
      Else
        lbl_Filial.Text = ""
        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
    ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
  End Sub

  Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
    SemFocus(Me, txt_Entidade, 1)
  End Sub

  Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
    ' Each character goes through Funcoes.Letras, and its result replaces the typed key.
    e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
  End Sub

  Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
    Try
      If e.KeyCode = Cd_Campo_Pesq Then
        btn_Entidade_Click(sender, e)
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Numeric text is matched either as an entity code or as an unformatted CPF/CNPJ, with the
  ''' branch filter added by Get_Filtro_Entidade_Filial. On a match, the field is rewritten with
  ''' CD_ENTIDADE, so an entered CPF/CNPJ becomes the entity code.
  ''' </summary>
  Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
    Try
      If txt_Entidade.Text = txt_DescCampo Then Exit Sub

      If IsNumeric(txt_Entidade.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
        Application.DoEvents()

        Dim lComando As String
        Dim lRsDescricao As New ADODB.Recordset
        With lRsDescricao
          .ActiveConnection = ConexaoBd.CnBanco
          .CursorLocation = CursorLocationEnum.adUseClient
          ' The same text fills both placeholders, which is how one field accepts either a code or
          ' a document number.
          lComando = String.Format("SELECT CD_ENTIDADE, DS_ENTIDADE, VL_LIMITE, DS_OBS, NR_DDD, NR_TELEFONE FROM DBO.SEL_ENTIDADES WHERE (CD_ENTIDADE = {0} OR NR_CPFCNPJ_SEM_FORMATO = '{1}') {2}", txt_Entidade.Text, txt_Entidade.Text, Funcoes.Get_Filtro_Entidade_Filial(Me))
          Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, lRsDescricao, lComando)
          lComando = String.Empty

          If .RecordCount = 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            txt_Entidade.Text = .Fields("CD_ENTIDADE").Value
            lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
            Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            Get_Dados_Padrao_Entidade()
          End If

          .Close()
        End With
        lRsDescricao = Nothing
      Else
        ' Non-numeric text that is not empty opens the entity search. If the field is still not
        ' numeric afterwards, it is cleared. Get_Dados_Padrao_Entidade runs in both cases.
        If txt_Entidade.Text <> "" Then
          frm_Nome = Me.Name
          Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

          If IsNumeric(txt_Entidade.Text) = False Then
            txt_Entidade.Text = ""
            lbl_Entidade.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
          Else
            lbl_Entidade.Text = lbl_Entidade.Text
          End If

          Get_Dados_Padrao_Entidade()
        Else
          lbl_Entidade.Text = ""
          Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
        End If
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

#End Region

#Region "Datas"

  '------------------------| DATA INICIAL |------------------------
  Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus
    ' Calls ComFocus with 0 as its last argument, while the branch and entity fields pass 1.
    ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
  End Sub

  Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
    SemFocus(Me, txt_DtInicial, 1)
  End Sub

  Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
    e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  ''' <summary>
  ''' An empty initial date also clears the final date. An initial date rejected by
  ''' Funcoes.Format_Data cancels the focus change. A valid initial date is copied into an empty
  ''' final date.
  ''' </summary>
  Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
    Try
      If Trim(txt_DtInicial.Text) <> "" Then
        If Funcoes.Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then
          e.Cancel = True
          Exit Sub
        End If

        If Trim(txt_DtFinal.Text) = "" Then
          txt_DtFinal.Text = txt_DtInicial.Text
        Else
          ' When a final date exists, the same CancelEventArgs is passed on, so the final-date
          ' check decides cancellation. The handler returns before the error-clearing lines below.
          txt_DtFinal_Validating(Me, e)
          Exit Sub
        End If
      Else
        txt_DtFinal.Text = ""
      End If

      ' Reached only when the final date was empty or the initial date was cleared, so both error
      ' icons can be removed.
      Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
      Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  '------------------------| DATA FINAL |------------------------
  Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
    ComFocus(Me, txt_DtFinal, "Data Final.", 0)
  End Sub

  Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
    SemFocus(Me, txt_DtFinal, 1)
  End Sub

  Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
    ' Uses Funcoes.Numeros, as the initial date does, rather than the NumerosP filter used by the
    ' branch field.
    e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

#End Region

End Class
