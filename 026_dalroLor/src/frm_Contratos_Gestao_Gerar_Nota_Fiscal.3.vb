' Loads the button images, checks the user's permissions and configuration flags, fills the
' client's default sales data and works out the INSS, IRRF, CSLL and ISS rates for a contract
' invoice. Every lookup opens an ADODB recordset through Abrir_RecordSet on the shared
' ConexaoBd.CnBanco connection, using SQL built by string concatenation. Results go into form
' controls and into form fields such as Al_INSS, Al_IRRF, Al_CSLL, Al_ISS, X_Altera_CME and
' Usa_Controle_Natureza_Estoque. Get_Aliquota_Impostos enables the CME controls from whatever
' X_Altera_CME holds when it runs, so Carrega_Configuracoes_Usuario has to run first for the
' user's flag to apply. Each method catches its own exceptions and passes them to Trata_Erros
' along with its method name.
Imports System.ComponentModel
Imports ADODB
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Contratos_Gestao_Gerar_Nota_Fiscal
    Inherits System.Windows.Forms.Form

  ' Variáveis Locais.

  ' Efetua Carregamento Imagens.
  Private Sub Carrega_Imagens()

    ' Images are picked by position in frm_Principal.img_Menus. If an index is past the end of
    ' that list, the exception jumps to the Catch, and every button after it is left without an
    ' image.
    Try

      '________________________________________
      ' Carrega Imagens Botões Menu.
      nav_Bar.ImageList = frm_Principal.img_Menus

      ' Carrega Imagens Botões Forms.
      btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
      btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
      btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)
      btn_Limpar.Image = frm_Principal.img_Menus.Images.Item(23)
      btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
      btn_Todos.Image = frm_Principal.img_Menus.Images.Item(58)
      btn_Nenhum.Image = frm_Principal.img_Menus.Images.Item(17)
      '________________________________________

    Catch Excpt As Exception
      ' The message carries the method name from reflection, so the error report shows which
      ' loader failed.
      Call Trata_Erros(Excpt.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  ' Efetua Carregamento Permissões Usuário.
  Private Function Get_Permissao_User_OLD() As Byte

    Try

      ' DoEvents lets the status bar repaint before the synchronous query blocks the UI thread.
      frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
      System.Windows.Forms.Application.DoEvents()

      ' TbPermissoes is a form-level recordset, so it is configured here rather than created
      ' locally.
      With TbPermissoes
        .ActiveConnection = ConexaoBd.CnBanco
        .CursorLocation = CursorLocationEnum.adUseClient
      End With

      ' The filter matches this form's Name and the current user code. The row is therefore per
      ' form and per user.
      Dim strSQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" + Me.Name + "') AND (CD_CODUSUARIO = " + CStr(Codigo_Usuario) + ")"
      Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, strSQL)
      strSQL = String.Empty

      ' The form becomes read-only only when include, delete and alter are all False. When no row
      ' matches, reading fields at EOF raises an error that ends in Trata_Erros, and the title is
      ' left unchanged.
      If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
        Me.Text += " - SOMENTE LEITURA"
      End If

    Catch Excpt As Exception
      Call Trata_Erros(Excpt.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Function

  ' Procura os Dados Padrão do Cliente Cadastrado.
  Private Sub Get_Dados_Padrao_Cliente()

    Try
      ' A non-numeric entity code leaves every field as it was, and no query is sent.
      If Not IsNumeric(txt_Entidade.Text) Then
        Exit Sub
      End If

      frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão Entidade."
      System.Windows.Forms.Application.DoEvents()

      Dim strSQL As String = ""

      Dim ObjDados As New Recordset
      Dim AdoDados As Recordset = ObjDados
      With AdoDados
        .ActiveConnection = ConexaoBd.CnBanco
        .CursorLocation = CursorLocationEnum.adUseClient
      End With
      ' Procura Informações de Frete.
      strSQL = "SELECT CD_FRETE, CD_CARTEIRA, DS_CARTEIRA, CD_VENDEDOR, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DS_OBS FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE  = " + txt_Entidade.Text
      ' This one query returns freight, portfolio, seller, payment method and observation for the
      ' entity.
      Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, ObjDados, strSQL)
      strSQL = String.Empty

      ' When the client has no row, every control keeps its previous content, and neither the
      ' seller lookup nor the freight validation runs.
      If AdoDados.RecordCount > 0 Then
        ' IsNumeric is False for DBNull, so a null code clears the text box instead of failing in
        ' CStr.
        If IsNumeric(AdoDados.Fields("CD_VENDEDOR").Value) Then
          txt_Vendedor.Text = CStr(AdoDados.Fields("CD_VENDEDOR").Value)
        Else
          txt_Vendedor.Text = ""
        End If

        If IsNumeric(AdoDados.Fields("CD_CARTEIRA").Value) Then
          txt_Carteira.Text = CStr(AdoDados.Fields("CD_CARTEIRA").Value)
        Else
          txt_Carteira.Text = ""
        End If
        If Not IsDBNull(AdoDados.Fields("DS_CARTEIRA").Value) Then
          lbl_Carteira.Text = CStr(AdoDados.Fields("DS_CARTEIRA").Value)
        Else
          lbl_Carteira.Text = ""
        End If

        If IsNumeric(AdoDados.Fields("CD_FORMA_PAGAMENTO").Value) Then
          txt_FrPagto.Text = CStr(AdoDados.Fields("CD_FORMA_PAGAMENTO").Value)
        Else
          txt_FrPagto.Text = ""
        End If
        If Not IsDBNull(AdoDados.Fields("DS_FORMA_PAGAMENTO").Value) Then
          lbl_FrPagto.Text = CStr(AdoDados.Fields("DS_FORMA_PAGAMENTO").Value)
        Else
          lbl_FrPagto.Text = ""
        End If
        If Not IsDBNull(AdoDados.Fields("DS_OBS").Value) Then
          ' Any non-null observation is shown in a blocking message box before the remaining
          ' fields are filled.
          MsgBox(AdoDados.Fields("DS_OBS").Value, vbInformation, My.Application.Info.Title)
        End If

        If IsNumeric(AdoDados.Fields("CD_FRETE").Value) Then
          txt_Frete.Text = AdoDados.Fields("CD_FRETE").Value
        Else
          ' When the client has no numeric freight code, freight type 1 is used as the default.
          txt_Frete.Text = 1
        End If

        ' This reads the seller code just written to txt_Vendedor, so the seller lookup always
        ' matches the client's current default.
        If IsNumeric(txt_Vendedor.Text) Then
          frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Vendedor."
          System.Windows.Forms.Application.DoEvents()

          Dim ObjDados_Ven As New Recordset
          Dim AdoDados_Ven As Recordset = ObjDados_Ven
          With AdoDados_Ven
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = CursorLocationEnum.adUseClient
          End With
          ' Procura Informações do Vendedor.
          strSQL = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " + txt_Vendedor.Text + ") AND (X_VENDEDOR = 1)"
          ' Only entities flagged with X_VENDEDOR = 1 count as sellers. Any other code returns no
          ' row.
          Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, ObjDados_Ven, strSQL)
          strSQL = String.Empty

          ' When no seller row is found, lbl_Vendedor keeps whatever text it had before.
          If AdoDados_Ven.RecordCount > 0 Then
            If Not IsDBNull(AdoDados_Ven.Fields("DS_ENTIDADE").Value) Then
              lbl_Vendedor.Text = CStr(AdoDados_Ven.Fields("DS_ENTIDADE").Value)

              ' An empty message clears any error icon previously set on txt_Vendedor.
              Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            Else
              lbl_Vendedor.Text = ""
            End If
          End If
          ' Fecha e Destroi Objeto da Memória.
          AdoDados_Ven.Close()
          ObjDados_Ven = Nothing
          AdoDados_Ven = Nothing
        Else
          lbl_Vendedor.Text = ""
        End If

        ' Supri DESC_CAMPO de Frete Para Possibilitar Validação.
        txt_DescCampo = ""

        frm_Principal.st_Status.Text = "Definindo Tipo de Frete."

        ' The Validating handler is called directly with a new CancelEventArgs, so the freight
        ' description is re-derived from the loaded code. Whatever the handler sets in e.Cancel is
        ' not checked afterwards.
        Dim e As New CancelEventArgs
        Call txt_Frete_Validating(Me, e)

      End If
      ' Fecha e Destroi Objeto da Memória.
      AdoDados.Close()
      ' The recordset is closed only on the normal path. An exception before this line skips the
      ' Close.
      ObjDados = Nothing
      AdoDados = Nothing

    Catch Excpt As Exception
      Call Trata_Erros(Excpt.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' Loads the per-user flag that decides whether the CME code can be edited on this form.
  ''' </summary>
  Private Sub Carrega_Configuracoes_Usuario()
    Try
      ' Carrega as Configurações do Usuário.
      Dim ObjDados As New Recordset
      Dim AdoDados As Recordset = ObjDados
      With AdoDados
        .ActiveConnection = ConexaoBd.CnBanco
        .CursorLocation = CursorLocationEnum.adUseClient
      End With

      Dim strSQL As String
      ' Three flags are selected, but only X_ALTERAR_CME is read below.
      strSQL = "SELECT X_COMISSAO_NF, X_ALTERAR_CME, X_ALTERAR_ICMS FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & CStr(Codigo_Usuario)
      Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, ObjDados, strSQL)
      strSQL = String.Empty

      ' A missing user row or a null flag leaves X_Altera_CME at its previous value (False at
      ' start).
      If AdoDados.RecordCount > 0 AndAlso Not IsDBNull(AdoDados.Fields("X_ALTERAR_CME").Value) Then
        Me.X_Altera_CME = CBool(AdoDados.Fields("X_ALTERAR_CME").Value)
      End If

      AdoDados.Close()
      ObjDados = Nothing
      AdoDados = Nothing

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub Carrega_Configuracoes_Empresa()

    Try
      frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
      System.Windows.Forms.Application.DoEvents()

      Dim ObjDados As New Recordset
      Dim AdoDados As Recordset = ObjDados
      With AdoDados
        .ActiveConnection = ConexaoBd.CnBanco
        .CursorLocation = CursorLocationEnum.adUseClient
      End With

      Dim strSQL As String = ""
      ' Reads whether the company controls stock nature per user.
      strSQL = "SELECT X_NATUREZA_ESTOQUE_USUARIO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & CStr(Codigo_Empresa)
      Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, ObjDados, strSQL)
      strSQL = String.Empty

      ' When the company has no row, reading the field raises an error that goes to Trata_Erros,
      ' and Usa_Controle_Natureza_Estoque keeps its earlier value.
      If AdoDados.Fields("X_NATUREZA_ESTOQUE_USUARIO").Value = True Then
        ' The flag is stored as 1 or 0 rather than as a Boolean.
        Usa_Controle_Natureza_Estoque = 1
      Else
        Usa_Controle_Natureza_Estoque = 0
      End If

      AdoDados.Close()
      ObjDados = Nothing

    Catch Excpt As Exception
      Call Trata_Erros(Excpt.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Sets the withholding rates from the CME, the company and the service, then the ISS rate from
  ''' the contract's city. codigoLancamento is only passed on when the city is assigned.
  ''' </summary>
  Private Sub Get_Aliquota_Impostos(ByVal Cod_Entidade As String, ByVal Cod_Servico As String, ByVal Cod_CME As String, ByVal Cod_Contrato As String, Optional ByVal codigoLancamento As Integer = 0)
    Try
      Dim x_INSS As Boolean = False
      Dim x_CSLL As Boolean = False
      Dim x_IRRF As Boolean = False

      ' When Cod_CME is not numeric, the whole INSS/IRRF/CSLL block is skipped, and Al_INSS,
      ' Al_IRRF and Al_CSLL keep their previous values.
      If IsNumeric(Cod_CME) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Calculo Natureza Estoque."
        System.Windows.Forms.Application.DoEvents()

        '--------------------------------------------------------------------------------
        ' Verifica o Tipo de Cálculo Natureza de Estoque.
        Dim ObjDados As New Recordset
        Dim AdoDados As Recordset = ObjDados
        With AdoDados
          .ActiveConnection = ConexaoBd.CnBanco
          .CursorLocation = CursorLocationEnum.adUseClient
        End With

        Dim strSQL As String = ""
        strSQL = "SELECT X_INSS, X_CSLL, X_IRRF FROM DBO.TBL_CME WHERE CD_CME = " + Cod_CME
        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, ObjDados, strSQL)
        strSQL = String.Empty

        ' The CME flags decide which withholdings apply. When the CME has no row, none of them
        ' apply.
        If AdoDados.RecordCount > 0 Then
          x_INSS = CBool(AdoDados.Fields("X_INSS").Value)
          x_CSLL = CBool(AdoDados.Fields("X_CSLL").Value)
          x_IRRF = CBool(AdoDados.Fields("X_IRRF").Value)
        Else
          x_INSS = False
          x_CSLL = False
          x_IRRF = False
        End If

        ' Destroi Objeto da Memória.
        AdoDados.Close()
        ObjDados = Nothing
        AdoDados = Nothing
        '-------------------------------------------------------------------------------

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquotas dos Impostos."
        System.Windows.Forms.Application.DoEvents()

        Dim ObjDados_Imp As New Recordset
        Dim AdoDados_Imp As Recordset = ObjDados_Imp
        With AdoDados_Imp
          .ActiveConnection = ConexaoBd.CnBanco
          .CursorLocation = CursorLocationEnum.adUseClient
        End With
        ' Procura Informações de Impostos.
        strSQL = "SELECT PR_INSS_SERVICO, PR_IRRF_SERVICO, PR_CSSL_SERVICO FROM DBO.TBL_IMPOSTOS WHERE CD_EMPRESA = " + CStr(Codigo_Empresa)
        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, ObjDados_Imp, strSQL)
        strSQL = String.Empty

        ' When the company has no tax row, all three rates become "0", whatever the CME flags say.
        If AdoDados_Imp.RecordCount > 0 Then

          Dim dataSet As New Data.DataSet
          ' This fetches the contract service's own rates, which can override the company-wide
          ' INSS and IRRF.
          dataSet = Get_Configuracoes_Materiais_Servicos_Contrato(Cod_Servico)

          '---- INSS ----
          If Not x_INSS Then
            Al_INSS = CStr(0)
          Else
            Al_INSS = CStr(AdoDados_Imp.Fields("PR_INSS_SERVICO").Value)

            If dataSet.Tables.Count > 0 Then
              If dataSet.Tables(0).Rows.Count > 0 Then
                ' The service rate replaces the company rate only when it is numeric and above
                ' zero. For example, a company rate of 11 with a service rate of 3.5 gives "3.5",
                ' while a service rate of 0 leaves "11".
                If IsNumeric(dataSet.Tables(0).Rows(0)("PR_INSS").ToString()) AndAlso CDbl(dataSet.Tables(0).Rows(0)("PR_INSS").ToString()) > 0 Then
                  Al_INSS = CStr(dataSet.Tables(0).Rows(0)("PR_INSS").ToString())
                End If
              End If
            End If
          End If

          '---- IRRF ----
          If Not x_IRRF Then
            Al_IRRF = CStr(0)
          Else
            Al_IRRF = CStr(AdoDados_Imp.Fields("PR_IRRF_SERVICO").Value)

            If dataSet.Tables.Count > 0 Then
              If dataSet.Tables(0).Rows.Count > 0 Then
                ' Same override rule as INSS: a positive numeric service PR_IRRF wins over
                ' PR_IRRF_SERVICO.
                If IsNumeric(dataSet.Tables(0).Rows(0)("PR_IRRF").ToString()) AndAlso CDbl(dataSet.Tables(0).Rows(0)("PR_IRRF").ToString()) > 0 Then
                  Al_IRRF = CStr(dataSet.Tables(0).Rows(0)("PR_IRRF").ToString())
                End If
              End If
            End If
          End If

          '---- CSSL ----
          If Not x_CSLL Then
            Al_CSLL = CStr(0)
          Else
            ' CSLL has no service-level override, so it always comes from the company table when
            ' it applies.
            Al_CSLL = CStr(AdoDados_Imp.Fields("PR_CSSL_SERVICO").Value)
          End If

        Else
          Al_INSS = CStr(0)
          Al_IRRF = CStr(0)
          Al_CSLL = CStr(0)
        End If

        ' Fecha e Destroi Objeto da Memória.
        AdoDados_Imp.Close()
        ObjDados_Imp = Nothing
        AdoDados_Imp = Nothing
      End If


      ' CInt throws on a non-numeric Cod_Contrato. The Catch then skips the ISS rate and the CME
      ' control settings.
      Dim contratoGestao As ContratoGestao = New GestaoContrato(Procedures.GetConnectionString()).BuscarContrato(CInt(Cod_Contrato))
      ' This Control is never shown. It only holds the ISS rate that Get_Aliquota_ISS writes into
      ' its Text.
      Dim txtCodCidade As Control = New Control

      If Not IsNothing(contratoGestao) Then
        If Not IsNothing(contratoGestao.cdCidade) Then
          ' Records the contract's city as the service municipality for the given lancamento
          ' before the ISS rate is looked up for that city.
          Call New GestaoContrato(Procedures.GetConnectionString()).AtribuirMunicipioServico(contratoGestao.cdCidade.Value, codigoLancamento)
          Call Get_Aliquota_ISS(txtCodCidade, Cod_Servico, Cod_Entidade, CStr(contratoGestao.cdCidade.Value))
        Else
          Call Get_Aliquota_ISS(txtCodCidade, Cod_Servico, Cod_Entidade, "")
        End If
      End If

      ' With no contract found, or an empty result, the ISS rate falls back to "0".
      Al_ISS = IIf(txtCodCidade.Text <> "", txtCodCidade.Text, "0")

      '----------------------------------------------------------------------
      ' CONTROLE POR FORMULÁRIO
      If X_Altera_CME = True Then
        txt_CME.Enabled = True
      Else
        txt_CME.Enabled = False
      End If

      If X_Altera_CME = True Then
        btn_CME.Enabled = True
      Else
        btn_CME.Enabled = False
      End If

      frm_Principal.st_Status.Text = "Pronto."

    Catch Excpt As Exception
      Call Trata_Erros(Excpt.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

End Class
