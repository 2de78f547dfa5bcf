' A report filter screen for registration records collects a date range, entity, user,
' salesperson, status and layout, and turns them into a Crystal Reports selection formula. The
' print key is handled in frm_Rel_Cadastros_KeyDown, and the Executar button also sends that key.
' The handler picks a builder by the text of cmb_Relatorio. The Usuarios and Contatos builders
' flag bad dates on frm_Principal.ErrorProvider, store their formula in the shared
' Ds_Formula_Relatorio and only then call Relatorio. Code boxes look their value up in
' TBL_ENTIDADES while validating and show the name in a label, and the search buttons set frm_Nome
' before opening frm_PesqEntidades.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Rel_Cadastros
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Builds the users report formula and runs it. The base clause CD_CODUSUARIO &gt; 0 is always
  ''' present, so every optional filter can be appended with a leading AND.
  ''' </summary>
  Sub Usuarios()

    Try

      frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
      Application.DoEvents()

      ' Each check marks its own box on the shared ErrorProvider rather than leaving at once, so
      ' all problems are flagged in one pass before Verifica_ErrorProvider decides.
      If Not IsDate(txt_DtInicial.Text) Then
        Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
      End If
      If Not IsDate(txt_DtFinal.Text) Then
        Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
      End If
      ' The order comparison runs only when both texts parse as dates, so CDate never receives
      ' unparsable text here. The non-short-circuit And merely evaluates both IsDate calls.
      If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
        If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
          Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
        End If
      End If

      ' When a flagged error is pending, the user gets an exclamation box (style 48), focus moves
      ' to the flagged control, and no formula is built.
      If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
        MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", 48, My.Application.Info.Title)
        Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
        Exit Sub
      End If
      Dim Ds_Formula As String = ""

      Ds_Formula = "{SEL_USUARIOS.CD_CODUSUARIO} > 0"

      ' With entity 15 and user 3, the formula becomes "{SEL_USUARIOS.CD_CODUSUARIO} > 0 AND
      ' {SEL_USUARIOS.CD_ENTIDADE} = 15 AND {SEL_USUARIOS.CD_CODUSUARIO} = 3".
      If Trim(txt_Entidade.Text) <> "" Then
        Ds_Formula = Ds_Formula & " AND {SEL_USUARIOS.CD_ENTIDADE} = " & txt_Entidade.Text
      End If

      If Trim(txt_Usuario_Compromisso.Text) <> "" Then
        Ds_Formula = Ds_Formula & " AND {SEL_USUARIOS.CD_CODUSUARIO} = " & txt_Usuario_Compromisso.Text
      End If

      ' Index 0 keeps only active users and index 1 only inactive ones. Any other index, including
      ' -1 with nothing selected, adds no X_ATIVO clause, so both kinds appear.
      Select Case cmb_Status.SelectedIndex
        Case 0
          Ds_Formula = Ds_Formula & " AND {SEL_USUARIOS.X_ATIVO} = TRUE"
        Case 1
          Ds_Formula = Ds_Formula & " AND {SEL_USUARIOS.X_ATIVO} = FALSE"
      End Select

      ' Relatorio reads the formula from the shared Ds_Formula_Relatorio, so the assignment has to
      ' come before the call.
      Ds_Formula_Relatorio = Ds_Formula
      Ds_Formula = String.Empty

      Relatorio()

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Builds the contacts report formula. It runs the same date checks as Usuarios, optionally
  ''' filters by a list of entities, and adds a birthday window for the birthday layout.
  ''' </summary>
  Private Sub Contatos()

    Try

      frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
      Application.DoEvents()

      If Not IsDate(txt_DtInicial.Text) Then
        Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
      End If
      If Not IsDate(txt_DtFinal.Text) Then
        Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
      End If
      If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
        If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
          Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
        End If
      End If

      If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
        MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", 48, My.Application.Info.Title)
        Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
        Exit Sub
      End If
      Dim Ds_Formula As String = ""

      Ds_Formula = "{SEL_ENTIDADES_CONTATOS.CD_ENTIDADE} > 0"

      If Trim(txt_Entidade.Text) <> "" Then
        ' Semicolons become OR alternatives inside one parenthesised group: "5;9" yields " AND
        ' ({SEL_ENTIDADES_CONTATOS.CD_ENTIDADE} = 5 OR {SEL_ENTIDADES_CONTATOS.CD_ENTIDADE} = 9)".
        ' A single code yields one comparison.
        Ds_Formula = Ds_Formula & " AND (" & "{SEL_ENTIDADES_CONTATOS.CD_ENTIDADE} = " & Replace(txt_Entidade.Text, ";", " OR " & "{SEL_ENTIDADES_CONTATOS.CD_ENTIDADE} = ") & ")"
      End If

      ' Only the birthday layout uses the dates. It compares month and day and ignores the year,
      ' taking the day from characters 0-1 and the month from characters 3-4 of each date text.
      Select Case cmb_Layout.Text
        Case "Aniversário - Contatos"
          ' For an initial day 10 and month 03, the lower bound reads "MONTH(...) > 03 OR
          ' (MONTH(...) = 03 AND DAY(...) >= 10)". The upper bound mirrors it with < and <=
          ' against the final date, and the two are joined by AND.
          Ds_Formula = Ds_Formula & " AND (MONTH({SEL_ENTIDADES_CONTATOS.DT_NASCIMENTO}) > " & txt_DtInicial.Text.Substring(3, 2) & " OR (MONTH({SEL_ENTIDADES_CONTATOS.DT_NASCIMENTO}) = " & txt_DtInicial.Text.Substring(3, 2) & " AND DAY({SEL_ENTIDADES_CONTATOS.DT_NASCIMENTO}) >= " & txt_DtInicial.Text.Substring(0, 2) & "))"
          Ds_Formula = Ds_Formula & " AND (MONTH({SEL_ENTIDADES_CONTATOS.DT_NASCIMENTO}) < " & txt_DtFinal.Text.Substring(3, 2) & " OR (MONTH({SEL_ENTIDADES_CONTATOS.DT_NASCIMENTO}) = " & txt_DtFinal.Text.Substring(3, 2) & " AND DAY({SEL_ENTIDADES_CONTATOS.DT_NASCIMENTO}) <= " & txt_DtFinal.Text.Substring(0, 2) & "))"
      End Select

      Ds_Formula_Relatorio = Ds_Formula
      Ds_Formula = String.Empty

      Relatorio()

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Central shortcut handler. The exit key closes the form, and the print key runs the builder
  ''' chosen in cmb_Relatorio under a wait cursor.
  ''' </summary>
  Private Sub frm_Rel_Cadastros_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Try

      ' e.Shift is a Boolean compared to 0, so these shortcuts fire only while Shift is not held.
      If e.KeyCode = Cd_Sair And e.Shift = 0 Then
        e.Handled = False
        Close()

      ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
        e.Handled = False
        Try

          Cursor.Current = Cursors.WaitCursor
          Application.DoEvents()

          ' The builder is chosen by the combo's displayed text, so these literals must match its
          ' items exactly. Text with no matching case prints nothing.
          Select Case cmb_Relatorio.Text
            Case "Entidades"
              Entidades()
            Case "Usuários"
              Usuarios()
            Case "Materiais"

            Case "Contatos"
              Contatos()
          End Select

          Cursor.Current = Cursors.Default
          Application.DoEvents()

        Catch ex As Exception
          Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

      End If
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Every key press on the form passes through Enter_Tab.
  ''' </summary>
  Private Sub frm_Rel_Cadastros_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    Try

      Enter_Tab(Me, e)

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Startup order: permissions, images, menu hints and saved form settings come first. Then the
  ''' custom report name, the default dates and the configuration flag are read.
  ''' </summary>
  Private Sub frm_Rel_Cadastros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try

      Get_Permissao_Usuario(TbPermissoes, Me)
      Carrega_Imagens()
      Dicas_BarraMenu(Me, bar_Menu)
      Carrega_Configuracoes_Formulario(Me)

      Ds_Nome_Relatorio = Get_Relatorio_Personalizado_Geral(Me)

      ' The main form's period text is split by position: characters 1-10 give the initial date,
      ' characters 11-13 are skipped, and up to 24 characters from position 14 give the final
      ' date.
      txt_DtInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)
      txt_DtFinal.Text = Mid(frm_Principal.st_Periodo.Text, 14, 24)

      ' Both combos start disabled here, so whatever enables them must run before a report can be
      ' chosen.
      cmb_Layout.Enabled = False
      cmb_Relatorio.Enabled = False

      ' Reads X_VALIDAR_CLIENTES_FILIAL from the system defaults table as a Boolean into
      ' validarFiliaisCarteiraPagamento.
      validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
    Try
      ' Sends the key named for Cd_Sair, so closing follows the same path as the keyboard shortcut
      ' handled in frm_Rel_Cadastros_KeyDown.
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
    ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
  End Sub

  Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
    SemFocus(Me, txt_Entidade, 1)
  End Sub

  Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
    ' Each typed character is replaced by whatever Numeros returns for its character code. The
    ' same filter is used on the date and salesperson boxes.
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
    Try
      If e.KeyCode = Cd_Campo_Pesq Then
        btn_Entidade_Click(sender, e)
      End If
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Resolves a typed entity code to its name. A code with no match keeps focus in the box by
  ''' cancelling validation.
  ''' </summary>
  Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
    Try

      ' When the box holds txt_DescCampo, no lookup is done and the label and error state are left
      ' as they are.
      If Me.txt_Entidade.Text = txt_DescCampo Then
        Exit Sub
      End If

      ' Non-numeric text, including an empty box, clears the name label and any error instead of
      ' querying.
      If IsNumeric(Me.txt_Entidade.Text) Then

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
        Application.DoEvents()

        Dim TbTemp As New Recordset
        Dim Ds_Sql As String
        With TbTemp

          .ActiveConnection = CnBanco
          ' A client-side cursor lets RecordCount below report the real number of fetched rows.
          .CursorLocation = CursorLocationEnum.adUseClient

          ' Whatever Get_Filtro_Entidade_Filial returns for this form is appended after the code
          ' condition.
          Ds_Sql = "SELECT CD_ENTIDADE, " & _
                   "DS_ENTIDADE " & _
                   "FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text & Get_Filtro_Entidade_Filial(Me)
          Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTemp, Ds_Sql)

          Ds_Sql = String.Empty

          ' An empty result sets the error and cancels. A match shows DS_ENTIDADE and clears the
          ' error by setting an empty message.
          If .RecordCount = 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            Me.lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
          End If

          .Close()

        End With

        TbTemp = Nothing

      Else
        Me.lbl_Entidade.Text = ""
        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
    Try
      ' "frm_Rel_Cadastros" is 17 characters long, so Mid keeps the whole form name. It is stored
      ' in frm_Nome before the shared search form opens.
      frm_Nome = Mid(Me.Name, 1, 17)
      Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Executar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' The layout combo is configured first, then the filters, each time the report type changes.
  ''' </summary>
  Private Sub cmb_Relatorio_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Relatorio.SelectedIndexChanged
    Configura_Layout_Combo_Relatorios()
    Configura_Filtros()
  End Sub

  Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus
    Try
      ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
    Try
      SemFocus(Me, txt_DtInicial, 1)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
    Try

      ' An empty date is flagged but not cancelled, so focus may leave. The Usuarios and Contatos
      ' builders still stop on the flag.
      If txt_DtInicial.Text = "" Then
        Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "A Data Inicial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
      Else
        ' Text made only of spaces is not "", yet it trims to "", so it gets neither an error nor
        ' a format check.
        If Trim(txt_DtInicial.Text) <> "" Then
          ' Format_Data receives both the box and its text; a False result cancels validation and
          ' keeps focus on the box.
          If Not Format_Data(txt_DtInicial, txt_DtInicial.Text) Then
            e.Cancel = True
          End If
        End If
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
    Try
      ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
    Try
      SemFocus(Me, txt_DtFinal, 1)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
    Try

      If txt_DtFinal.Text = "" Then
        Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final é Obrigatório.", ErrorIconAlignment.MiddleLeft)
      Else
        If Trim(txt_DtFinal.Text) <> "" Then
          If Not Format_Data(txt_DtFinal, txt_DtFinal.Text) Then
            e.Cancel = True
          End If
        End If
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_Vendedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus
    ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 1)
  End Sub

  Private Sub txt_Vendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus
    SemFocus(Me, txt_Vendedor, 1)
  End Sub

  Private Sub txt_Vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
    Try
      If e.KeyCode = Cd_Campo_Pesq Then
        btn_Vendedor_Click(sender, e)
      End If
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  ''' <summary>
  ''' Works like the entity lookup, but accepts only entities marked as salespeople.
  ''' </summary>
  Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating

    Try

      If Me.txt_Vendedor.Text = txt_DescCampo Then
        Exit Sub
      End If

      If IsNumeric(Me.txt_Vendedor.Text) Then

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
        Application.DoEvents()

        Dim TbTemp As New Recordset
        Dim Ds_Sql As String

        With TbTemp

          .ActiveConnection = CnBanco
          .CursorLocation = CursorLocationEnum.adUseClient

          ' X_VENDEDOR = 1 restricts the match to salesperson entities, so a valid entity that is
          ' not a salesperson reports no record.
          Ds_Sql = "SELECT CD_ENTIDADE, " & _
                   "DS_ENTIDADE " & _
                   "FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)
          Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTemp, Ds_Sql)

          Ds_Sql = String.Empty

          If .RecordCount = 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            Me.lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
          End If

          .Close()

        End With

        TbTemp = Nothing

      Else
        Me.lbl_Vendedor.Text = ""
        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub btn_Vendedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Vendedor.Click
    Try
      ' The "_Vendedor" suffix gives the search form a frm_Nome value that differs from the one
      ' set by the entity button.
      frm_Nome = Mid(Me.Name, 1, 17) & "_Vendedor"
      Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
    Try
      ' Only the Entidades report passes a table and view pair to Informacao_Tabelas.
      Select Case cmb_Relatorio.Text
        Case "Entidades"
          Informacao_Tabelas(Me, "TBL_ENTIDADES", "SEL_ENTIDADES")
        Case "Usuários"

        Case "Materiais"

      End Select
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' The type box shows its hint on focus and calls SemFocus on leaving, in the same way as the
  ''' entity and salesperson boxes.
  ''' </summary>
  Private Sub txt_Tipo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo.GotFocus
    ComFocus(Me, txt_Tipo, "Código do Tipo de Entidade.", 1)
  End Sub

  Private Sub txt_Tipo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo.LostFocus
    SemFocus(Me, txt_Tipo, 1)
  End Sub
End Class
