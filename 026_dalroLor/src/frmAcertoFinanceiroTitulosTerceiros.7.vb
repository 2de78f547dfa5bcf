' Loads one third-party-title settlement record into the form, starts a blank record, builds
' display text for the client and the settlement bank account, and opens the lookup forms used by
' several fields. Localizar takes Codigo_Pesquisado and _codigoAcertoFinanceiro and reads one
' joined row through ADODB on CnBanco. It puts the codes in text boxes and the descriptions in
' labels, then calls ObterDescricaoCliente, FormatarCampos, CarregarDadosOperacao and
' ControlarBotoes(4) in that order. Novo may call Gravar before it resets the form. The Pesquisar
' methods set the shared frm_Nome before calling Centra_Pesquisa, and some of them read
' SelecionouRegistroPesquisa once the lookup returns.
Imports System.Text
Imports ADODB

Partial Public Class frmAcertoFinanceiroTitulosTerceiros
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Fills the form from the record whose CD_ID equals Codigo_Pesquisado inside the current
  ''' settlement _codigoAcertoFinanceiro.
  ''' </summary>
  Private Sub Localizar()
    ' A zero code means no record was picked, so the method returns before it touches the status
    ' bar or the fields.
    If Codigo_Pesquisado = 0 Then
      Exit Sub
    End If

    Type_Cast(Me)
    frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
    ' DoEvents lets the status text repaint before the query blocks the UI thread.
    Application.DoEvents()

    Loading_Inicia(False)

    ' The inner joins cover filial, carteira, settlement account, payment form, both users and the
    ' operation, so a record missing any of them returns no row. The left joins leave optional
    ' descriptions as DBNull. The three plan-of-accounts joins also filter on Codigo_Empresa, so
    ' an account from another company gives a null description but the row is still returned.
    Dim Ssql As New StringBuilder
    Ssql.Append("SELECT ACERTO_FINANCEIRO_TITULOS_TERCEIROS.*, ")
    Ssql.Append("       AVALISTAS.DS_ENTIDADE AS DS_AVALISTA, CARTEIRA.DS_CARTEIRA, CONTA_CORRENTE_BAIXA.DS_CONTA_CORRENTE AS DS_CONTA_CORRENTE_BAIXA, ")
    Ssql.Append("       CONTA_CREDITO.DS_CONTA AS DS_CONTA_CREDITO, CONTA_DEBITO.DS_CONTA AS DS_CONTA_DEBITO, CONTA_GERENCIAL.DS_CONTA_GERENCIAL, ")
    Ssql.Append("       FILIAIS.DS_FILIAL, FORMAS_PAGAMENTO.DS_FORMA_PAGAMENTO, HISTORICO.DS_HISTORICO, MOEDAS.DS_MOEDA, TABELA_CONTABIL.DS_TABELA_CONTABIL, ")
    Ssql.Append("       USUARIO_CADASTRO.DS_LOGIN, USUARIO_ATUALIZACAO.DS_USUARIO AS DS_LOGINAT, VENDEDORES.DS_ENTIDADE AS DS_VENDEDOR, TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO, TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.DS_DESCRICAO as DS_OPERACAO  ")
    Ssql.Append("FROM dbo.TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS ACERTO_FINANCEIRO_TITULOS_TERCEIROS ")
    Ssql.Append("JOIN dbo.TBL_EMPRESAS_FILIAIS FILIAIS ON ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_FILIAL = FILIAIS.CD_FILIAL ")
    Ssql.Append("JOIN dbo.TBL_FINANCEIRO_CARTEIRA CARTEIRA ON ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_CARTEIRA = CARTEIRA.CD_CARTEIRA ")
    Ssql.Append("JOIN dbo.TBL_FINANCEIRO_CONTA_CORRENTE CONTA_CORRENTE_BAIXA ON ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_CONTA_CORRENTE_BAIXA = CONTA_CORRENTE_BAIXA.CD_CONTA_CORRENTE ")
    Ssql.Append("JOIN dbo.TBL_FINANCEIRO_FORMAS_PAGAMENTO FORMAS_PAGAMENTO ON ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_FORMA_PAGAMENTO = FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO ")
    Ssql.Append("JOIN dbo.TBL_USUARIOS USUARIO_ATUALIZACAO ON ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_USUARIOAT = USUARIO_ATUALIZACAO.CD_CODUSUARIO ")
    Ssql.Append("JOIN dbo.TBL_USUARIOS USUARIO_CADASTRO ON ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_USUARIO = USUARIO_CADASTRO.CD_CODUSUARIO ")
    Ssql.Append("LEFT JOIN dbo.TBL_FINANCEIRO_MOEDAS MOEDAS ON ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_MOEDA = MOEDAS.CD_MOEDA ")
    Ssql.Append("LEFT JOIN dbo.TBL_CONTABIL_TABELA_CONTABIL TABELA_CONTABIL ON ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_TABELA_CONTABIL = TABELA_CONTABIL.CD_TABELA_CONTABIL ")
    Ssql.Append("LEFT JOIN dbo.TBL_CONTABIL_HISTORICO HISTORICO ON ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_HISTORICO = HISTORICO.CD_HISTORICO ")
    Ssql.Append("LEFT JOIN dbo.TBL_ENTIDADES VENDEDORES ON ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_VENDEDOR = VENDEDORES.CD_ENTIDADE ")
    Ssql.Append("LEFT JOIN dbo.TBL_ENTIDADES AVALISTAS ON ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_AVALISTA = AVALISTAS.CD_ENTIDADE ")
    Ssql.Append("INNER JOIN TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO ON TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO = ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_OPERACAO ")
    Ssql.Append("LEFT JOIN dbo.TBL_CONTABIL_PLANO_CONTAS CONTA_CREDITO ON ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_CONTA_CREDITO = CONTA_CREDITO.CD_CONTA AND ")
    Ssql.Append(String.Format("             CONTA_CREDITO.CD_EMPRESA = {0} ", Codigo_Empresa))
    Ssql.Append("LEFT JOIN dbo.TBL_CONTABIL_PLANO_CONTAS CONTA_DEBITO ON ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_CONTA_DEBITO = CONTA_DEBITO.CD_CONTA AND ")
    Ssql.Append(String.Format("                                                       CONTA_DEBITO.CD_EMPRESA = {0} ", Codigo_Empresa))
    Ssql.Append("LEFT JOIN dbo.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL CONTA_GERENCIAL ON ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_CONTA_GERENCIAL = CONTA_GERENCIAL.CD_CONTA_GERENCIAL AND ")
    Ssql.Append(String.Format("                                                                     CONTA_GERENCIAL.CD_EMPRESA = {0} ", Codigo_Empresa))
    ' Both CD_ID and CD_ACERTO_FINANCEIRO must match, so the same id under another settlement is
    ' not found.
    Ssql.Append(String.Format("WHERE ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_ID = {0} AND ", Codigo_Pesquisado))
    Ssql.Append(String.Format("      ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_ACERTO_FINANCEIRO = {0}", _codigoAcertoFinanceiro))

    Dim oRs As New Recordset

    Try
      With oRs
        .ActiveConnection = CnBanco
        ' A client-side cursor gives a real RecordCount. With a server cursor ADO may report -1,
        ' and the check below would then skip a row that exists.
        .CursorLocation = CursorLocationEnum.adUseClient

        .Open(Ssql.ToString, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

        If .RecordCount > 0 Then
          ' These columns are assigned with no null check. A DBNull that reaches a Text property
          ' raises an error, which the Catch below reports.
          txt_Codigo.Text = .Fields("CD_ID").Value
          lbl_Cod.Text = .Fields("CD_ID").Value
          txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
          txt_Cliente.Text = .Fields("CD_CLIENTE").Value
          txt_Filial.Text = .Fields("CD_FILIAL").Value
          txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
          lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
          lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
          txt_DtEmissao.Text = .Fields("DT_EMISSAO").Value
          txt_DtLancamento.Text = .Fields("DT_LANCAMENTO").Value
          txt_VlCotacao.Text = .Fields("VL_COTACAO").Value
          txt_VlTitulo.Text = .Fields("VL_TITULO").Value
          txt_VlTitulo_Moeda.Text = .Fields("VL_TITULO_MOEDA").Value

          txtContaCorrenteBaixa.Text = .Fields("CD_CONTA_CORRENTE_BAIXA").Value

          ' Optional codes are written only when they are numeric. Otherwise the text box keeps
          ' whatever it already held.
          If IsNumeric(.Fields("CD_AVALISTA").Value) Then
            txt_Avalista.Text = .Fields("CD_AVALISTA").Value
          End If

          If IsNumeric(.Fields("CD_CONTA_CREDITO").Value) Then
            txt_Conta_Credito.Text = .Fields("CD_CONTA_CREDITO").Value
          End If

          If IsNumeric(.Fields("CD_CONTA_DEBITO").Value) Then
            txt_Conta_Debito.Text = .Fields("CD_CONTA_DEBITO").Value
          End If

          If IsNumeric(.Fields("CD_CONTA_GERENCIAL").Value) Then
            txt_Cta_Gerencial.Text = .Fields("CD_CONTA_GERENCIAL").Value
          End If

          If IsNumeric(.Fields("CD_HISTORICO").Value) Then
            txt_Historico.Text = .Fields("CD_HISTORICO").Value
          End If

          If IsNumeric(.Fields("CD_MOEDA").Value) Then
            txt_Moeda.Text = .Fields("CD_MOEDA").Value
          End If

          If IsNumeric(.Fields("CD_VENDEDOR").Value) Then
            txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
          End If

          If IsNumeric(.Fields("CD_TABELA_CONTABIL").Value) Then
            txt_TabelaContabil.Text = .Fields("CD_TABELA_CONTABIL").Value
          End If

          If Not IsDBNull(.Fields("NR_DOCUMENTO").Value) Then
            txt_Documento.Text = .Fields("NR_DOCUMENTO").Value
          End If

          If Not IsDBNull(.Fields("DS_OBS").Value) Then
            txt_OBS.Text = .Fields("DS_OBS").Value
          End If

          If Not IsDBNull(.Fields("DS_REFERENTE").Value) Then
            txt_Referente.Text = .Fields("DS_REFERENTE").Value
          End If

          ' Only the month and the four-digit year are shown; the day of the stored date is
          ' dropped.
          If IsDate(.Fields("DT_COMPETENCIA").Value) Then
            txt_DtCompetencia.Text = Format(CType(.Fields("DT_COMPETENCIA").Value, Date), "MM/yyyy")
          End If

          frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
          Application.DoEvents()

          ' These descriptions come from the inner joins, so they are read without null checks.
          lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
          lbl_Filial.Text = .Fields("DS_FILIAL").Value
          lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
          lbl_Usuario.Text = .Fields("DS_LOGIN").Value
          lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value


          If Not IsDBNull(.Fields("DS_AVALISTA").Value) Then
            lbl_Avalista.Text = .Fields("DS_AVALISTA").Value
          End If

          If Not IsDBNull(.Fields("DS_CONTA_CORRENTE_BAIXA").Value) Then
            lblContaCorrenteBaixa.Text = .Fields("DS_CONTA_CORRENTE_BAIXA").Value
          End If

          If Not IsDBNull(.Fields("DS_CONTA_CREDITO").Value) Then
            lbl_Conta_Credito.Text = .Fields("DS_CONTA_CREDITO").Value
          End If

          If Not IsDBNull(.Fields("DS_CONTA_DEBITO").Value) Then
            lbl_Conta_Debito.Text = .Fields("DS_CONTA_DEBITO").Value
          End If

          If Not IsDBNull(.Fields("DS_CONTA_GERENCIAL").Value) Then
            lbl_Cta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
          End If

          If Not IsDBNull(.Fields("DS_HISTORICO").Value) Then
            lbl_Historico.Text = .Fields("DS_HISTORICO").Value
          End If

          If Not IsDBNull(.Fields("DS_MOEDA").Value) Then
            lbl_Moeda.Text = .Fields("DS_MOEDA").Value
          End If

          If Not IsDBNull(.Fields("DS_TABELA_CONTABIL").Value) Then
            lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
          End If

          If Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then
            lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value
          End If

          ' CD_OPERACAO is guarded against DBNull, but DS_OPERACAO is assigned directly.
          txtOperacao.Text = If(IsDBNull(.Fields("CD_OPERACAO").Value), "", .Fields("CD_OPERACAO").Value)
          lblOperacao.Text = .Fields("DS_OPERACAO").Value

          ' This has to run after txt_Cliente is filled, because ObterDescricaoCliente parses the
          ' client code from that text box.
          lbl_Cliente.Text = ObterDescricaoCliente()

          ' Formatting runs after every field is set. Button mode 4 is used after a load, while
          ' Novo uses mode 1.
          FormatarCampos()
          CarregarDadosOperacao()
          ControlarBotoes(4)

          ' "Pronto." is set only when a row was found. With no row the status bar keeps the
          ' searching message and the form is left unchanged.
          frm_Principal.st_Status.Text = "Pronto."
        End If
      End With
    Catch ex As Exception
      ' The error text joins the exception message with the current method name before it goes to
      ' Trata_Erros along with the form name.
      Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbNewLine, Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
    Finally
      ' The recordset is closed only if Open succeeded. A failed Open leaves it closed, and Close
      ' would then raise an error.
      If oRs.State = ADODB.ObjectStateEnum.adStateOpen Then
        oRs.Close()
      End If
      oRs = Nothing
    End Try
  End Sub

  ''' <summary>
  ''' Puts the form into new-record state. It can first offer to save the record being edited.
  ''' </summary>
  Private Sub Novo(ValidarSalvarRegistro As Boolean)
    frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
    Application.DoEvents()

    ' With validation on, a disabled btn_Novo ends the method with no reset and leaves the status
    ' text as is. With btn_Novo enabled and btn_Editar disabled, the user is asked to save: Yes
    ' runs Gravar, and either answer goes on to clear the form. With validation off, the form is
    ' cleared at once.
    If ValidarSalvarRegistro Then
      If btn_Novo.Enabled Then
        If Not btn_Editar.Enabled Then
          If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
            Gravar()
          End If
        End If
      Else
        Exit Sub
      End If
    End If

    ' FormatarCampos runs after Type_Cast, and ControlarBotoes(1) sets the buttons for a new
    ' record.
    Type_Cast(Me)
    FormatarCampos()
    ControlarBotoes(1)
    frm_Principal.st_Status.Text = "Pronto."
  End Sub

  ''' <summary>
  ''' Builds one line of client text from name, CPF/CNPJ, state registration, city and state,
  ''' limited to active client entities.
  ''' </summary>
  Private Function ObterDescricaoCliente() As String
    Dim CodigoCliente As Long
    ' If the text is not a number, TryParse leaves CodigoCliente at 0 and the query looks up
    ' entity 0.
    Long.TryParse(txt_Cliente.Text, CodigoCliente)

    Dim SQL As New StringBuilder
    ' Only NR_IE is wrapped in ISNULL. With SQL Server's default null concatenation, a null in any
    ' other column makes the whole description null.
    SQL.Append("SELECT DS_ENTIDADE + '  CNPJ: ' + NR_CPFCNPJ + '  INSC. ESTADUAL: ' + ISNULL(NR_IE,'') + '  -  ' + DS_CIDADE + '/' + DS_UF ")
    SQL.Append("  FROM SEL_ENTIDADES ")
    SQL.Append(String.Format("WHERE CD_ENTIDADE = {0} ", CodigoCliente))
    SQL.Append("   AND X_CLIENTE = 1 ")
    SQL.Append("   AND X_ATIVO = 1 ")
    ' The filial filter from Get_Filtro_Entidade_Filial is appended after the fixed AND clauses,
    ' so its text must fit at the end of a WHERE clause.
    SQL.Append(Get_Filtro_Entidade_Filial(Me))
    Return retornarValorConsulta(Of String)(SQL.ToString, "", False)
  End Function

  ''' <summary>
  ''' Returns the settlement account description, followed by its ledger account when one exists.
  ''' Every branch requires an active account of the current filial and company, and the branches
  ''' differ only in who may see the account.
  ''' </summary>
  Private Function ObterDescricaoContaCorrenteBaixa(CodigoContaCorrente As Long) As String
    Dim SQL As String

    ' A user code of 0 matches only accounts of the current filial, with no per-user access table.
    If Codigo_Usuario = 0 Then
      SQL = String.Format("SELECT DS_CONTA_CORRENTE " &
                          "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " &
                          "WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = {0}) AND " &
                          "(CD_FILIAL = {1}) AND (CD_EMPRESA = {2})",
        CodigoContaCorrente, _codigoFilial, Codigo_Empresa)
    Else
      ' When _controlarContaCorrente is set, accounts marked X_EXIBIR_TODAS_FILIAIS = 1 also match
      ' from any filial.
      If _controlarContaCorrente Then
        SQL = String.Format("SELECT DS_CONTA_CORRENTE " &
                            "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " &
                            "WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = {0}) AND " &
                            "(CD_FILIAL = {1} OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = {2})",
          CodigoContaCorrente, _codigoFilial, Codigo_Empresa)
      Else
        ' Otherwise access is checked through the user's group when Cod_Grupo_Usuario is numeric,
        ' and through the per-user access table when it is not.
        If IsNumeric(Cod_Grupo_Usuario) Then
          SQL = String.Format("SELECT dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " &
                              "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE " &
                              "ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                              "WHERE (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND " &
                              "(dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = {0}) AND " &
                              "(dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = {1}) AND " &
                              "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = {2}) AND " &
                              "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = {3})", Cod_Grupo_Usuario, CodigoContaCorrente, _codigoFilial, Codigo_Empresa)
        Else
          SQL = String.Format("SELECT dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " &
                              "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE " &
                              "ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                              "WHERE (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND " &
                              "(dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = {0}) AND " &
                              "(dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = {1}) AND " &
                              "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = {2}) AND " &
                              "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = {3})", Codigo_Usuario, CodigoContaCorrente, _codigoFilial, Codigo_Empresa)
        End If
      End If
    End If

    ' When X_Permitir_Baixar_Adto is False, " AND (X_CONTA_ADIANTAMENTO_CLIENTE = 0)" is added
    ' after the last condition, so client-advance accounts are excluded. When it is True, nothing
    ' is added.
    Dim DS_CONTA_CORRENTE As String = retornarValorConsulta(Of String)(String.Format("{0}{1}", SQL, IIf(X_Permitir_Baixar_Adto, "", " AND (X_CONTA_ADIANTAMENTO_CLIENTE = 0)")), "", False)

    If Not String.IsNullOrEmpty(DS_CONTA_CORRENTE) Then
      ' A second lookup by account code alone gets the ledger code, turned into text of up to 12
      ' characters, and the ledger name as "code: name".
      Dim DS_CONTA_CONTABIL As String = retornarValorConsulta(Of String)(String.Format("SELECT CONVERT(VARCHAR(12), CD_CONTA_CTB) + ': ' + DS_CONTA FROM SEL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = {0}", CodigoContaCorrente), "", False)

      If Not String.IsNullOrEmpty(DS_CONTA_CONTABIL) Then
        ' The result has the form "account - code: name". Without a ledger match only the account
        ' description is returned, and with no account match the lookup's result is returned
        ' unchanged.
        Return String.Format("{0} - {1}", DS_CONTA_CORRENTE, DS_CONTA_CONTABIL)
      End If
    End If

    Return DS_CONTA_CORRENTE
  End Function

  ''' <summary>
  ''' Avalista and client both open frm_PesqEntidades with "frm_Clientes" and differ only in the
  ''' suffix added to frm_Nome.
  ''' </summary>
  Private Sub PesquisarAvalista()
    frm_Nome = String.Format("{0}Avalista", Name)
    Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
  End Sub

  Private Sub PesquisarCarteira()
    frm_Nome = String.Format("{0}Carteira", Name)
    Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
  End Sub

  Private Sub PesquisarCliente()
    frm_Nome = String.Format("{0}Cliente", Name)
    Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

    ' SelecionouRegistroPesquisa is read after the lookup closes. Client defaults load first, then
    ' the debit account, then the duplicate-title check.
    If SelecionouRegistroPesquisa Then
      CarregarDadosPadroesCliente()
      CarregarContaDebitoCliente()
      VerificarTituloDuplicado()
    End If
  End Sub

  Private Sub PesquisarContaCorrenteBaixa()
    ' The settlement account and management account lookups set frm_Nome to the bare form name,
    ' with no suffix.
    frm_Nome = Name
    Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
  End Sub

  Private Sub PesquisarContaGerencial()
    frm_Nome = Name
    ' Unlike the other lookups, this one passes an empty string as the second argument.
    Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)

    ' Management-account defaults load only when the user picked a record in the lookup.
    If SelecionouRegistroPesquisa Then
      CarregarDadosPadroesContaGerencial()
    End If
  End Sub

End Class
