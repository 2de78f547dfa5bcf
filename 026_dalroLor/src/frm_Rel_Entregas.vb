' Builds and opens a delivery report for the current user from a set of filter fields: pickup
' dates, company, branch, customer entity, driver, pickup point, delivery status and layout model.
' Load fills defaults from the session and the main form's period. Each code field looks its code
' up in the database on validation and shows the description beside it. The Executar button and
' the print key both reach Relatorio through KeyDown. Relatorio empties this user's rows in
' TMP_RELATORIO_ENTREGA, refills them from SEL_RELATORIO_ENTREGA through the built WHERE text, and
' then opens the chosen layout with a formula limited to this user's rows.
Imports ADODB
Imports System.Text
Imports Ninject
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
Imports Mivorio.Empresarial.Negocios
Public Class frm_Rel_Entregas

  ''' <summary>
  ''' Recordset handed to Get_Permissao_Usuario during Load together with this form; nothing else in
  ''' this form reads it.
  ''' </summary>
  Dim TbPermissoes As New Recordset

#Region "Objetos"
  ''' <summary>
  ''' Both objects are resolved in Load, one from the IoC kernel and one from
  ''' RepositorioBaseEmpresarial.ObterInstancia. The pickup-point lookups below query through
  ''' _contextoIoc, so it must be set before any pickup-point event runs.
  ''' </summary>
  Private _contextoIoc As BancoContexto
  Private _contextoRepositorio As IRepositorioBase
#End Region

#Region "Carregamento da Imagens"
  ''' <summary>
  ''' Takes icons by index from the main form's shared image list, so the menu bar matches the rest
  ''' of the application. A failure, such as an index outside the list, goes to Trata_Erros with
  ''' this method's name, and the form still loads.
  ''' </summary>
  Private Sub Carrega_Imagens()
    Try
      Me.bar_Menu.ImageList = frm_Principal.img_Menus
      Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
      Me.btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)
      Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
      Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
    Catch e As Exception
      Call Trata_Erros(e.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub
#End Region

#Region "Carregamento do Relatório Gerencial de Entregas"
  ''' <summary>
  ''' Turns a semicolon-separated list of codes into the inside of an OR chain. Each piece is
  ''' trimmed, parsed as a Long with the invariant culture and written back as plain digits. For
  ''' example, "5; 12" with Campo "CD_EMPRESA" gives "5 OR CD_EMPRESA = 12", and the caller wraps it
  ''' into "(CD_EMPRESA = 5 OR CD_EMPRESA = 12)". An empty or non-numeric piece, such as the one
  ''' after a trailing ";", makes Long.Parse throw. Relatorio's Catch then reports the error and no
  ''' report is produced.
  ''' </summary>
  Private Function Lista_Codigos(ByVal Texto As String, ByVal Campo As String) As String
    Dim Codigos As New System.Collections.Generic.List(Of String)
    For Each Codigo As String In Texto.Split(";"c)
      Codigos.Add(Long.Parse(Trim(Codigo), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture))
    Next
    Return String.Join(" OR " & Campo & " = ", Codigos)
  End Function

  ''' <summary>
  ''' Fills the temporary report table for the current user and opens the selected layout. The order
  ''' matters. The filters are built first, then the user's old rows are deleted, then the new rows
  ''' are inserted, then the print globals are set and the report is called. The report formula and
  ''' the inserted rows share the same CD_USUARIO value, so the report shows only what this run
  ''' wrote.
  ''' </summary>
  Private Sub Relatorio()
    Try
      ' Starts with a space, and every filter below appends its own leading " AND ...". The text
      ' can therefore follow "CD_LANCAMENTO <> 0" at the end of the INSERT unchanged. With no
      ' filters, only that base condition applies.
      Dim Where As String = " "

      '------------------------ DATA ---------------------------------------------------------------
      If IsDate(txt_DataInicial.Text) And IsDate(txt_DataFinal.Text) Then
        ' Index 1 of the date combo filters on the load's forecast delivery date; any other index
        ' filters on DT_EMISSAO. Both dates are written as yyyy-MM-dd so the SQL text does not
        ' depend on the workstation's date format.
        If cmb_FiltroData.SelectedIndex = 1 Then ' Previsão de entrega
          Where = Where & " AND TBL_CARGA.DT_PREVISAO_ENTREGA BETWEEN CONVERT(DATETIME, '" & _
                  Format(CDate(txt_DataInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & _
                  "CONVERT(DATETIME, '" & _
                  Format(CDate(txt_DataFinal.Text), "yyyy-MM-dd") & "', 102)" & vbCrLf
        Else ' Data de Emissão
          ' Emission-date branch. It runs for every combo index except 1, including index 0, which
          ' Load selects by default.
          Where = Where & " AND DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & _
                  Format(CDate(txt_DataInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & _
                  "CONVERT(DATETIME, '" & _
                  Format(CDate(txt_DataFinal.Text), "yyyy-MM-dd") & "', 102)" & vbCrLf
        End If
      ElseIf IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
        ' Used only when either date field fails IsDate. The range then comes from the main form's
        ' period text, taking the first 10 characters as the start and the text from position 14
        ' as the end. It always filters on DT_EMISSAO, whatever the combo says. If these fail
        ' IsDate too, no date filter is added at all.
        Where = Where & " AND DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & _
                Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102)" & " AND " & _
                "CONVERT(DATETIME, '" & _
                Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102)" & vbCrLf
      End If

      '------------------------ EMPRESA -----------------------------------------------------------
      If Trim(ed_Empresa.Text) <> "" Then
        ' Each code filter is added only when its field has non-blank text. Lista_Codigos lets the
        ' field hold several codes separated by ";", which are ORed together inside parentheses so
        ' they bind as one AND term.
        Where = Where & " AND (CD_EMPRESA = " & Lista_Codigos(ed_Empresa.Text, "CD_EMPRESA") & ")"
      End If

      '------------------------ FILIAL -------------------------------------------------------------
      If Trim(ed_Filial.Text) <> "" Then
        Where = Where & " AND (CD_FILIAL = " & Lista_Codigos(ed_Filial.Text, "CD_FILIAL") & ")"
      End If

      '------------------------ ENTIDADE -----------------------------------------------------------
      If Trim(txt_Entidade.Text) <> "" Then
        ' The entity field is matched against CD_CLIENTE in the view.
        Where = Where & " AND (CD_CLIENTE = " & Lista_Codigos(txt_Entidade.Text, "CD_CLIENTE") & ")"
      End If

      '------------------------ MOTORISTA -----------------------------------------------------------
      If Trim(txt_Motorista.Text) <> "" Then
        ' Several driver codes may be given here, the same list form that txt_Motorista_Validating
        ' accepts.
        Where = Where & " AND (CD_MOTORISTA = " & Lista_Codigos(txt_Motorista.Text, "CD_MOTORISTA") & ")"
      End If

      '------------------------ PONTO RETIRADA -----------------------------------------------------------
      If Trim(txt_PontoRetirada.Text) <> "" Then
        ' Pickup-point codes go through the same list parsing as the other code filters.
        Where = Where & " AND (CD_PONTO_RETIRADA = " & Lista_Codigos(txt_PontoRetirada.Text, "CD_PONTO_RETIRADA") & ")"
      End If

      '------------------------ STATUS ENTREGA -----------------------------------------------------------
      If Trim(cmb_FiltroStatusEntrega.Text) = "Entrega Pendente" Then
        ' The status combo's text maps to STATUS_ENTREGA_ITEM as follows: "Entrega Pendente" is 1,
        ' "Entrega Finalizada" is 2, "Entrega em Trânsito (Parcial)" is 3 and "Entrega em
        ' Trânsito" is 4. Any other text adds no status filter. The comparisons are exact, so
        ' renaming a combo item means changing the matching string here.
        Where = Where & " AND STATUS_ENTREGA_ITEM = 1 "
      ElseIf Trim(cmb_FiltroStatusEntrega.Text) = "Entrega Finalizada" Then
        Where = Where & " AND STATUS_ENTREGA_ITEM = 2 "
      ElseIf Trim(cmb_FiltroStatusEntrega.Text) = "Entrega em Trânsito (Parcial)" Then
        Where = Where & " AND STATUS_ENTREGA_ITEM = 3"
      ElseIf Trim(cmb_FiltroStatusEntrega.Text) = "Entrega em Trânsito" Then
        Where = Where & " AND STATUS_ENTREGA_ITEM = 4 "
      End If

      ' Removes only this user's previous rows, so runs by other users are untouched. This must
      ' happen before the INSERT, or the new rows would be added to the old ones and the report
      ' would show both.
      ConexaoBd.CnBanco.Execute(String.Format("DELETE FROM DBO.TMP_RELATORIO_ENTREGA WHERE (CD_USUARIO = {0})", Codigo_Usuario))
      Dim stSQL = New StringBuilder
      ' The INSERT column list and the SELECT list below are matched by position, so a column
      ' added or moved in one must be added or moved at the same place in the other.
      stSQL.AppendLine("INSERT INTO TMP_RELATORIO_ENTREGA (CD_MOTORISTA, MOTORISTA, CD_VEICULO, VEICULO, DT_PREVISAO_ENTREGA, NR_DOCUMENTO, DS_ENDERECO, NR_TELEFONE, CD_CIDADE, DS_CIDADE, ")
      stSQL.AppendLine(" DS_OBS_ITEM, DS_OBS, CD_CLIENTE, CLIENTE, DS_OBS_ITEM_ENTREGA,CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, DS_MATERIAL, ")
      stSQL.AppendLine(" NR_QUANTIDADE, NR_QUANTIDADE_VENDA, NR_QUANTIDADE_ENTREGUE, NR_QUANTIDADE_TRANSITO, " +
                       " SALDO, " + " NR_QUANTIDADE_DISPONIVEL_CARGA, ")
      stSQL.AppendLine(" STATUS_ENTREGA_ITEM, CD_USUARIO, " +
                       "CD_FILIAL, CD_EMPRESA, CD_PONTO_RETIRADA, DS_PONTO_RETIRADA, DT_EMISSAO, NR_QUANTIDADE_DEVOLVIDO ) ")
      stSQL.AppendLine(" (SELECT ")

      ' Each CASE has no ELSE, so it yields NULL when the code is 0 or less. For example, a row
      ' with CD_MOTORISTA = 0 is stored with both CD_MOTORISTA and MOTORISTA as NULL. The vehicle
      ' columns below work the same way with CD_VEICULO.
      stSQL.AppendLine(" CASE")
      stSQL.AppendLine(" WHEN CD_MOTORISTA > 0 Then CD_MOTORISTA ")
      stSQL.AppendLine(" END As CD_MOTORISTA, ")

      stSQL.AppendLine(" CASE")
      stSQL.AppendLine(" WHEN CD_MOTORISTA > 0 Then MOTORISTA ")
      stSQL.AppendLine(" END As MOTORISTA, ")

      stSQL.AppendLine(" CASE")
      stSQL.AppendLine(" WHEN CD_VEICULO > 0 Then CD_VEICULO ")
      stSQL.AppendLine(" End As CD_VEICULO, ")

      stSQL.AppendLine(" CASE")
      stSQL.AppendLine(" WHEN CD_VEICULO > 0 Then VEICULO ")
      stSQL.AppendLine(" END As VEICULO, ")

      stSQL.AppendLine(" DT_PREVISAO_ENTREGA, NR_DOCUMENTO, DS_ENDERECO, NR_TELEFONE, CD_CIDADE, DS_CIDADE,")
      stSQL.AppendLine(" DS_OBS_ITEM, DS_OBS, CD_CLIENTE,  CLIENTE, DS_OBS_ITEM_ENTREGA,")
      stSQL.AppendLine(" CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, DS_MATERIAL,")
      stSQL.AppendLine(" NR_QUANTIDADE, NR_QUANTIDADE_VENDA,  NR_QUANTIDADE_ENTREGUE," +
                       " NR_QUANTIDADE_TRANSITO, SALDO, NR_QUANTIDADE_DISPONIVEL_CARGA, ")
      ' The current user's code is selected as a constant column, which tags every inserted row
      ' for the later delete and for the report formula.
      stSQL.AppendLine(String.Format(" STATUS_ENTREGA_ITEM,  {0} AS CD_USUARIO , CD_FILIAL, CD_EMPRESA, " +
                                     " CD_PONTO_RETIRADA, DS_PONTO_RETIRADA, DT_EMISSAO, NR_QUANTIDADE_DEVOLVIDO", Codigo_Usuario))
      stSQL.AppendLine(" FROM SEL_RELATORIO_ENTREGA")
      ' The closing parenthesis here closes the "(SELECT" opened above. Where is placed after the
      ' base condition CD_LANCAMENTO <> 0.
      stSQL.AppendLine(String.Format(" WHERE CD_LANCAMENTO <> 0 {0} )", Where))
      ConexaoBd.CnBanco.Execute(stSQL.ToString())

      ' frm_Chamou, the print-settings form and Ds_Formula_Relatorio are all set before
      ' Centra_Relatorio is called. The formula limits the report to rows whose CD_USUARIO equals
      ' the value tagged at insert time.
      frm_Chamou = Me.Name
      Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
      Ds_Formula_Relatorio = "{TMP_RELATORIO_ENTREGA.CD_USUARIO} = " & Codigo_Usuario

      ' DoEvents lets the status bar repaint the message before the report setup, which may take a
      ' while.
      frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
      Application.DoEvents()

      ' The model combo picks the layout file and title. Text that matches none of the three cases
      ' opens nothing, even though the temporary table was already filled.
      Select Case Me.cmb_Modelo.Text
        Case "Modelo 1"
          Call Centra_Relatorio("rel_Entregas_Gerencial_Modelo1.lay", Me.Text, "Relatório Gerencial de Entregas.")
        Case "Modelo 2"
          Call Centra_Relatorio("rel_Entregas_Gerencial_Modelo2.lay", Me.Text, "Relatório Gerencial de Entregas - Modelo 2.")
        Case "Modelo 3"
          Call Centra_Relatorio("rel_Entregas_Gerencial_Modelo3.lay", Me.Text, "Relatório Gerencial de Entregas - Modelo 3.")
      End Select
    Catch e As Exception
      Call Trata_Erros(e.Message & vbCrLf & _
                       "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub
#End Region

#Region "Teclas de Atalho"
  ''' <summary>
  ''' Reacts only when Shift is not held. The close key closes the form and the print key runs
  ''' Relatorio. The Sair and Executar buttons send these same keys, so both the buttons and the
  ''' keyboard end up here. e.Handled is left False, so the key is not marked as consumed.
  ''' </summary>
  Private Sub frm_Rel_Entregas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Try
      If e.KeyCode = Cd_Sair And e.Shift = False Then
        e.Handled = False
        Me.Close()
      ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
        e.Handled = False
        Call Relatorio()
      End If
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub
#End Region

#Region "Utilizar Enter como TAB"
  ''' <summary>
  ''' Passes every form-level key press to Enter_Tab.
  ''' </summary>
  Private Sub frm_Rel_Entregas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    Try
      Call Enter_Tab(Me, e)
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub
#End Region

#Region "Carregamento do Formulário"
  ''' <summary>
  ''' Resolves the data contexts first, because the pickup-point handlers depend on them. It then
  ''' applies permissions, images, menu hints and saved configuration, and finally fills the default
  ''' filter values. Any exception goes to Trata_Erros, and the form stays open.
  ''' </summary>
  Private Sub frm_Rel_Entregas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      _contextoIoc = IoC.Kernel.Get(Of BancoContexto)()
      _contextoRepositorio = RepositorioBaseEmpresarial.ObterInstancia

      Call Get_Permissao_Usuario(TbPermissoes, Me)
      Call Carrega_Imagens()
      Call Dicas_BarraMenu(Me, Me.bar_Menu)
      Call Carrega_Configuracoes_Formulario(Me)

      ' Carrega Data Inicial e Data Final do período de trabalho
      Me.txt_DataInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)
      ' The final date is taken from position 14 of the main form's period text, the same
      ' positions Relatorio falls back to.
      Me.txt_DataFinal.Text = Mid(frm_Principal.st_Periodo.Text, 14, 24)

      ' Company and branch default to the session codes. The company description is looked up only
      ' when the code is numeric. The branch lookup is nested inside that check because its query
      ' needs both the branch and the company code.
      Me.ed_Empresa.Text = Codigo_Empresa
      Me.ed_Filial.Text = Codigo_Filial
      If IsNumeric(Me.ed_Empresa.Text) Then
        Me.lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & ed_Empresa.Text)
        If IsNumeric(Me.ed_Filial.Text) Then
          Me.lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & ed_Empresa.Text)
        End If
      End If

      ' Index 0 of the date combo means Relatorio filters by emission date unless the user changes
      ' it.
      Me.cmb_FiltroData.SelectedIndex = 0
      Me.cmb_Modelo.SelectedIndex = 0
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub
#End Region

#Region "Botão Sair"
  ' Fecha o formulário.
  Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
    Try
      ' Sends the close key as keystrokes instead of closing directly, so closing goes through the
      ' KeyDown handler. Busca_Descricao_Tecla supplies the key name that goes inside the braces.
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub
#End Region

#Region " Empresa "
  ''' <summary>
  ''' The focus handlers pass the hint text shown while the field is active. The key handler
  ''' replaces each typed character with what Numeros returns for its code.
  ''' </summary>
  Private Sub ed_Empresa_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ed_Empresa.GotFocus
    Call ComFocus(Me, ed_Empresa, "Código da Empresa.", 1)
  End Sub

  Private Sub ed_Empresa_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ed_Empresa.LostFocus
    Call SemFocus(Me, ed_Empresa, 1)
  End Sub

  Private Sub ed_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Empresa.KeyPress
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  Private Sub ed_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ed_Empresa.KeyDown
    Try

      ' The search key opens the same company search as the button.
      If e.KeyCode = Cd_Campo_Pesq Then
        Call btn_Empresa_Click(sender, e)
      End If
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub

  Private Sub ed_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Empresa.Validating
    Try
      ' Skips the lookup when the text equals the global txt_DescCampo. A numeric code is queried
      ' in TBL_EMPRESAS. When no row matches, the error icon is set and e.Cancel keeps focus in
      ' the field. Non-numeric text, including empty text or a ";" list, only clears the label and
      ' the icon.
      If ed_Empresa.Text = txt_DescCampo Then
        Exit Sub
      ElseIf IsNumeric(ed_Empresa.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
        Application.DoEvents()

        Dim Rst As New Recordset
        Dim stSQL As String

        With Rst
          .ActiveConnection = ConexaoBd.CnBanco
          .CursorLocation = CursorLocationEnum.adUseClient
        End With
        stSQL = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & ed_Empresa.Text
        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, stSQL)
        stSQL = String.Empty

        With Rst
          If .RecordCount = 0 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            lbl_Empresa.Text = .Fields.Item("DS_EMPRESA").Value
            Call Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
          End If
          ' The recordset is closed and released in both outcomes, so nothing stays open after
          ' validation.
          .Close()
        End With

        Rst = Nothing
      Else
        lbl_Empresa.Text = ""
        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
      End If
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub

  Private Sub btn_Empresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
    Try
      ' frm_Nome is set to the first 15 characters of the form name before the search opens.
      ' "frm_Rel_Entregas" has 16 characters, so the value is "frm_Rel_Entrega".
      frm_Nome = Mid(Me.Name, 1, 15)
      Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub
#End Region

#Region " Filial "
  Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
    Try
      frm_Nome = Mid(Me.Name, 1, 15)
      ' Sets the same truncated name as the company search, then opens the branch search.
      Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub
#End Region

#Region " Entidade "
  Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Entidade.GotFocus
    Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
  End Sub

  Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Entidade.LostFocus
    Call SemFocus(Me, txt_Entidade, 1)
  End Sub

  Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
    Try
      If e.KeyCode = Cd_Campo_Pesq Then
        Call btn_Entidade_Click(sender, e)
      End If
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub

  Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
    Try
      ' Works like the company check, except that Get_Filtro_Entidade_Filial appends its clause
      ' right after the code comparison in the entity query.
      If txt_Entidade.Text = txt_DescCampo Then
        Exit Sub
      ElseIf IsNumeric(txt_Entidade.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
        Application.DoEvents()

        Dim Rst As New Recordset
        Dim stSQL As String

        With Rst
          .ActiveConnection = ConexaoBd.CnBanco
          .CursorLocation = CursorLocationEnum.adUseClient
        End With
        stSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text & Get_Filtro_Entidade_Filial(Me)
        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, stSQL)
        stSQL = String.Empty

        With Rst
          If .RecordCount = 0 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            lbl_Entidade.Text = .Fields.Item("DS_ENTIDADE").Value
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
          End If
          .Close()
        End With

        Rst = Nothing
      Else
        lbl_Entidade.Text = ""
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
      End If
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub

  Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
    Try
      ' The entity and driver searches both open frm_PesqEntidades. They differ only in the suffix
      ' added to frm_Nome ("_Entidade" or "_Motorista") and in the second argument.
      frm_Nome = Me.Name & "_Entidade"
      Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub
#End Region

#Region " Botão Executar "
  Private Sub btn_Executar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
    Try
      ' Sends the print key, so the report runs through the KeyDown handler like the keyboard
      ' shortcut.
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub
#End Region

#Region " Data Inicial"
  Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DataInicial.GotFocus
    Call ComFocus(Me, txt_DataInicial, "Data Inicial.", 0)
  End Sub

  Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DataInicial.LostFocus
    Call SemFocus(Me, txt_DataInicial, 1)
  End Sub

  Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DataInicial.KeyPress
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DataInicial.Validating
    Try
      ' Exactly empty text shows the required-field icon but does not cancel, so focus may still
      ' leave. Otherwise, a failing Format_Data cancels, and a final date that is not a date
      ' receives the initial date. Whitespace-only text, such as "  ", is not "" but trims to "",
      ' so it reaches the last branch and clears the final date.
      If txt_DataInicial.Text = "" Then
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DataInicial, "A Data Inicial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Exit Sub
      ElseIf Trim(txt_DataInicial.Text) <> "" Then
        If Format_Data(txt_DataInicial, txt_DataInicial.Text) = False Then
          e.Cancel = True
          Exit Sub
        ElseIf Not IsDate(txt_DataFinal.Text) Then
          txt_DataFinal.Text = txt_DataInicial.Text
        End If
      ElseIf Trim(txt_DataInicial.Text) = "" Then
        txt_DataFinal.Text = ""
      End If
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub
#End Region

#Region " Data Final "
  Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DataFinal.GotFocus
    Call ComFocus(Me, txt_DataFinal, "Data Final.", 0)
  End Sub

  Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DataFinal.LostFocus
    Call SemFocus(Me, txt_DataFinal, 1)
  End Sub

  Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DataFinal.KeyPress
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DataFinal.Validating
    Try
      ' Same pattern as the initial date. Exactly empty text only shows the icon. Whitespace-only
      ' text reaches the last branch and gets the initial date copied into it.
      If txt_DataFinal.Text = "" Then
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DataFinal, "A Data Final é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Exit Sub
      ElseIf Trim(txt_DataFinal.Text) <> "" Then
        If Format_Data(txt_DataFinal, txt_DataFinal.Text) = False Then
          e.Cancel = True
          Exit Sub
        End If
      ElseIf Trim(txt_DataFinal.Text) = "" Then
        txt_DataFinal.Text = txt_DataInicial.Text
      End If
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub
#End Region

#Region " Motorista "
  Private Sub txt_Motorista_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Motorista.GotFocus
    Call ComFocus(Me, txt_Motorista, "Código do Motorista.", 1)
  End Sub

  Private Sub txt_Motorista_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Motorista.LostFocus
    Call SemFocus(Me, txt_Motorista, 1)
  End Sub

  Private Sub txt_Motorista_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Motorista.KeyPress
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  ''' <summary>
  ''' Clears the icon first, then checks each ";" segment on its own. A numeric segment must match a
  ''' TBL_ENTIDADES row with X_FUNCIONARIO = 1. A non-numeric segment, including the single "" that
  ''' Split returns for empty text, blanks the label. The label and icon reflect the last segment
  ''' processed. Once e.Cancel is set to True, the loop never resets it.
  ''' </summary>
  Private Sub txt_Motorista_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Motorista.Validating
    Try
      Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motorista, "", ErrorIconAlignment.MiddleLeft)
      frm_Principal.st_Status.Text = "Aguarde... Pesquisando Motorista."
      Application.DoEvents()
      Dim Codigos As String() = txt_Motorista.Text.Split(";"c)

      For Each Codigo As String In Codigos
        'se o campo não estiver vazio, verifica se a string é numérica.
        If IsNumeric(Codigo) Then
          Application.DoEvents()

          Dim Rst As New Recordset
          Dim stSQL As String

          With Rst
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = CursorLocationEnum.adUseClient
          End With
          ' Only entities with X_FUNCIONARIO = 1 count as drivers here. An existing entity without
          ' that flag is reported as not found.
          stSQL = String.Format("SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = {0} AND X_FUNCIONARIO = 1", Codigo)

          Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, stSQL)
          stSQL = String.Empty

          'se o recordset estiver vazio é porque o código não existe
          With Rst
            If .RecordCount = 0 Then
              Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motorista, "Nenhum motorista com este Código", ErrorIconAlignment.MiddleLeft)
              e.Cancel = True
            Else
              ' When more than one segment was typed, the label shows a fixed multi-selection text
              ' instead of a single name. For example, "3;8" with both found shows "SELEÇÃO
              ' MULTIPLA".
              If Codigos.Count > 1 Then
                Me.lbl_Motorista.Text = "SELEÇÃO MULTIPLA"
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motorista, "", ErrorIconAlignment.MiddleLeft)
              Else
                Me.lbl_Motorista.Text = .Fields.Item("DS_ENTIDADE").Value
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motorista, "", ErrorIconAlignment.MiddleLeft)
              End If

            End If
            .Close()
          End With

          Rst = Nothing
        Else
          lbl_Motorista.Text = ""
        End If
      Next
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub

  Private Sub btn_Motorista_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Motorista.Click
    Try
      frm_Nome = Me.Name & "_Motorista"
      Call Centra_Pesquisa(frm_PesqEntidades, "frm_Motorista")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub

  Private Sub txt_Motorista_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Motorista.KeyDown
    Try
      ' The search key opens the driver search, like the button.
      If e.KeyCode = Cd_Campo_Pesq Then
        Call btn_Motorista_Click(sender, e)
      End If
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub
#End Region

#Region " Filial "
  Private Sub ed_Filial_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ed_Filial.GotFocus
    Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
  End Sub

  Private Sub ed_Filial_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ed_Filial.LostFocus
    Call SemFocus(Me, ed_Filial, 1)
  End Sub

  Private Sub ed_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  Private Sub ed_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
    Try
      ' The branch is checked against the session's Codigo_Empresa, not the text in ed_Empresa. A
      ' branch valid only under another typed company is therefore rejected. Unlike the company
      ' check, non-numeric text clears the label but leaves any existing error icon in place.
      If ed_Filial.Text = txt_DescCampo Then
        Exit Sub
      ElseIf IsNumeric(ed_Filial.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
        Application.DoEvents()

        Dim Rst As New Recordset
        Dim stSQL As String

        With Rst
          .ActiveConnection = ConexaoBd.CnBanco
          .CursorLocation = CursorLocationEnum.adUseClient
        End With
        stSQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & _
                " AND CD_EMPRESA = " & Codigo_Empresa
        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, stSQL)
        stSQL = String.Empty

        With Rst
          If .RecordCount = 0 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            lbl_Filial.Text = .Fields.Item("DS_FILIAL").Value
            Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
          End If
          .Close()
        End With

        Rst = Nothing
      Else
        lbl_Filial.Text = ""
      End If
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub
#End Region

#Region " Informações "
  Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
    Try
      ' Passes the temporary table and the source view that Relatorio uses to Informacao_Tabelas.
      Call Informacao_Tabelas(Me, "TMP_RELATORIO_ENTREGA", "SEL_RELATORIO_ENTREGA")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub
#End Region

#Region "Local retirada"

  Private Sub txt_LocalRetirada_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_PontoRetirada.KeyDown
    Try
      ' The search key runs the same search-and-fill logic as the pickup-point button.
      If e.KeyCode = Cd_Campo_Pesq Then
        Call btn_LocalRetirada_Click(sender, e)
      End If
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub

  Private Sub txt_LocalRetirada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PontoRetirada.KeyPress
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  Private Sub txt_LocalRetirada_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PontoRetirada.Validating
    Try
      Call Provider_Erro(frm_Principal.ErrorProvider, txt_PontoRetirada, String.Empty, ErrorIconAlignment.MiddleLeft)

      ' Blank text clears both the field and the label. Otherwise the code is converted with CDbl
      ' and matched against the session company's pickup points. A match rewrites the field with
      ' the stored code and shows its description. No match clears the field and shows an error
      ' but does not cancel, so focus can leave with the field empty. Text CDbl cannot convert,
      ' such as "1;2", raises an error that goes to Trata_Erros, and the field stays as typed.
      If Not String.IsNullOrWhiteSpace(txt_PontoRetirada.Text) Then
        Dim local = _contextoIoc.BuscarTodosRegistros(Of PontoRetirada)() _
                                .Where(Function(x) (x.CodigoLancamento = CDbl(txt_PontoRetirada.Text)) _
                                       And (x.CodigoEmpresa = Codigo_Empresa)).FirstOrDefault()
        If Not IsNothing(local) Then
          txt_PontoRetirada.Text = local.CodigoLancamento
          lbl_PontoRetirada.Text = local.Descricao
          Call Provider_Erro(frm_Principal.ErrorProvider, txt_PontoRetirada, String.Empty, ErrorIconAlignment.MiddleLeft)
        Else
          txt_PontoRetirada.Text = String.Empty
          lbl_PontoRetirada.Text = String.Empty
          Call Provider_Erro(frm_Principal.ErrorProvider, txt_PontoRetirada, "Ponto de Retirada não encontrado.", ErrorIconAlignment.MiddleLeft)
        End If
      Else
        txt_PontoRetirada.Text = String.Empty
        lbl_PontoRetirada.Text = String.Empty
      End If
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub

  Private Sub btn_LocalRetirada_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PontoRetirada.Click
    Try
      ' The dialog leaves the chosen code in Codigo_Pesquisado, and a value above 0 means
      ' something was picked. The code is looked up again for the session company. The global is
      ' then reset to 0, so a later cancelled search cannot reuse this value.
      GerarTelaPesquisaPontoRetirada()

      If Codigo_Pesquisado > 0 Then
        Dim local = _contextoIoc.BuscarTodosRegistros(Of PontoRetirada)() _
                                .Where(Function(x) (x.CodigoLancamento = Codigo_Pesquisado) _
                                       And (x.CodigoEmpresa = Codigo_Empresa)).FirstOrDefault()
        If Not IsNothing(local) Then
          txt_PontoRetirada.Text = local.CodigoLancamento
          lbl_PontoRetirada.Text = local.Descricao
          Call Provider_Erro(frm_Principal.ErrorProvider, txt_PontoRetirada, String.Empty, ErrorIconAlignment.MiddleLeft)
        Else
          txt_PontoRetirada.Text = String.Empty
          lbl_PontoRetirada.Text = String.Empty
          Call Provider_Erro(frm_Principal.ErrorProvider, txt_PontoRetirada, "Ponto de Retirada não encontrado.", ErrorIconAlignment.MiddleLeft)
        End If
      End If
      Codigo_Pesquisado = 0
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub

  ''' <summary>
  ''' Sets up and opens the modal pickup-point search. frm_Nome is set and Codigo_Pesquisado is
  ''' zeroed before opening. The title includes the session branch. The query lists the session
  ''' company's pickup points and shows the transfer flag as 'NÃO' when 0 and 'SIM' otherwise.
  ''' </summary>
  Private Sub GerarTelaPesquisaPontoRetirada()
    frm_Nome = Me.Name
    Codigo_Pesquisado = 0
    Dim parametrosPesquisa As ParametrosPesquisa = New ParametrosPesquisa With {
          .tituloFormulario = $"Pesquisa de Ponto de Retirada [filial: {Codigo_Filial}]",
          .tabelaPesquisa = "TBL_PONTO_RETIRADA",
          .sqlPesquisa = "SELECT CD_LANCAMENTO, " +
                          "DS_DESCRICAO, " +
                          "CASE WHEN X_TRANSFERENCIA_AUTOMATICA = 0 THEN 'NÃO' ELSE 'SIM' END AS X_TRANSFERENCIA_AUTOMATICA, " +
                          "CD_FILIAL_ORIGEM_TRANSFERENCIA " +
                      $"FROM TBL_PONTO_RETIRADA WHERE CD_EMPRESA = {Codigo_Empresa}"
          }
    ' Only the code, description and transfer columns are added to the grid.
    parametrosPesquisa.AdicionarColunaGrid("Código", "CD_LANCAMENTO", False, 100, True, False, DataGridViewContentAlignment.NotSet)
    parametrosPesquisa.AdicionarColunaGrid("Descrição", "DS_DESCRICAO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
    parametrosPesquisa.AdicionarColunaGrid("Transferência", "X_TRANSFERENCIA_AUTOMATICA", False, 300, False, False, DataGridViewContentAlignment.NotSet)

    ' ShowDialog blocks until the search closes, so btn_LocalRetirada_Click reads
    ' Codigo_Pesquisado only after the user has chosen or cancelled.
    Dim telaPesquisa As frmPesquisaPadraoPraticagem = New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
    telaPesquisa.ShowDialog()
  End Sub
#End Region


End Class
