' Registers materials from the import declarations and products selected in two grids.
' ImportarProdutos checks the required fields, gets a supplier code for each declaration through
' ObterCodigoFornecedor and CriarEntidade, then creates units, materials, supplier links and FCP
' records through viewModel. The lot and warehouse boxes check typed codes against the database
' through ADODB recordsets and set or clear marks on frm_Principal.ErrorProvider, which the import
' inspects before it writes anything. Carrega_Configuracoes_Filial fills the warehouse with the
' branch default. The code shares the CnBanco connection, Codigo_Empresa and Codigo_Filial, and
' the status bar of frm_Principal.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports calviFen.DeclaracaoImportacao.Entities
Imports dalroLor.ControleSigamNewPraticagemNegocios
Imports Mivorio.Empresarial.DeclaracaoImportacao
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class DeclaracaoImportacaoImportarView
  Inherits Form

  ''' <summary>
  ''' Every selected declaration is paired with every selected product. A product's Codigo is
  ''' overwritten with its new code once it is created, so later declarations in the same run skip
  ''' it and each product is created at most once per call.
  ''' </summary>
  Private Sub ImportarProdutos()
    Dim declaracoes As List(Of calviFen.DeclaracaoImportacao.Entities.DeclaracaoImportacao)
    Dim mercadoriass As List(Of calviFen.DeclaracaoImportacao.Entities.Mercadoria)

    Dim Retorno As Integer
    Dim Codigo_Ncm_Exterior As Integer
    Dim Codigo_Ncm_Nacional As Integer

    Try
      ' Only the selected rows of the declaration grid and of the product grid are used.
      declaracoes = dgvPesquisa.SelectedRows().Cast(Of DataGridViewRow)().Select(Function(row) CType(row.DataBoundItem, calviFen.DeclaracaoImportacao.Entities.DeclaracaoImportacao)).ToList()
      mercadoriass = dgvProdutos.SelectedRows().Cast(Of DataGridViewRow)().Select(Function(row) CType(row.DataBoundItem, calviFen.DeclaracaoImportacao.Entities.Mercadoria)).ToList()
      If declaracoes.Count > 0 Then
        If mercadoriass.Count > 0 Then
          frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
          Application.DoEvents()

          ' Every check runs before the test below, so all missing fields are marked at once. Lot
          ' and warehouse are required only while their boxes are enabled.
          If Not IsNumeric(txtSubGrupo.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtSubGrupo, "Código do SubGrupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
          End If
          If Not IsNumeric(txtTipoItem.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtTipoItem, "Código do Tipo de Item é Obrigatório.", ErrorIconAlignment.MiddleLeft)
          End If
          If txtLote.Enabled AndAlso Not IsNumeric(txtLote.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtLote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
          End If
          If txtAlmoxarifado.Enabled AndAlso Not IsNumeric(txtAlmoxarifado.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtAlmoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
          End If

          ' The marks set above and those left by the Validating handlers are passed to
          ' Verifica_ErrorProvider; a True result aborts before anything is created.
          If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não foram validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
          End If

          ' Maps the combo position to an origin code: index 0 gives 1 and any other selected
          ' index gives 6, so index 2 gives 6. With no selection the index stays -1.
          Dim codigoOrigemMercadoria As Integer = cmbOrigemMercadoria.SelectedIndex
          If codigoOrigemMercadoria >= 0 Then
            codigoOrigemMercadoria = If(codigoOrigemMercadoria = 0, 1, 6)
          End If
          ' Only the -1 case changes here: Math.Max turns it into 0.
          codigoOrigemMercadoria = Math.Max(codigoOrigemMercadoria, 0)

          ' TryParse leaves 0 in the target when the text is empty or not a whole number, so these
          ' codes are passed as 0 instead of raising an error.
          Integer.TryParse(txtCMEFUF.Text, Codigo_Ncm_Exterior)
          Integer.TryParse(txtCMEDUF.Text, Codigo_Ncm_Nacional)
          Integer.TryParse(txtGradeTributaria.Text, Retorno)

          ' Paired with Loading_Fim in the Finally block, which also runs on the early exits
          ' below.
          Loading_Inicia(False)
          ' Cache, for this call only, from unit code to upper-case unit name, so each unit name
          ' is looked up or created once per import.
          Dim unidades As New Dictionary(Of Integer, String)()
          For Each decImp As calviFen.DeclaracaoImportacao.Entities.DeclaracaoImportacao In declaracoes
            Dim declaracaoImportacaoItem = decImp
            Dim codigoEntidade = ObterCodigoFornecedor(declaracaoImportacaoItem)
            ' A 0 means the user declined to register the supplier. The whole import stops with no
            ' success message, and materials created for earlier declarations remain.
            If codigoEntidade <= 0 Then
              Exit Sub
            End If

            For Each mercadoria In mercadoriass
              If (mercadoria.Codigo <= 0) Then
                ' First throws if this declaration has no addition with the item's addition number. The
                ' Catch below then stops the import, and materials already created stay created.
                Dim adicao = declaracaoImportacaoItem.Adicoes.First(Function(ad) ad.NumeroAdicao = mercadoria.NumeroAdicao)
                Dim codigoUnidade As Integer
                ' FirstOrDefault yields 0 for an Integer key when the name is not cached yet,
                ' which sends the name to the lookup below.
                codigoUnidade = unidades.Where(Function(x) x.Value = mercadoria.UnidadeMedida.ToUpper()).Select(Function(u) u.Key).FirstOrDefault()
                If (codigoUnidade <= 0) Then
                  ' A result of 0 or less means no such unit exists, so it is created.
                  codigoUnidade = viewModel.ObterUnidade(mercadoria.UnidadeMedida.ToUpper())
                  If codigoUnidade <= 0 Then
                    codigoUnidade = viewModel.CriarUnidade(mercadoria.UnidadeMedida.ToUpper())
                  End If
                  unidades.Add(codigoUnidade, mercadoria.UnidadeMedida.ToUpper())
                End If

                ' Line breaks are removed and the cleaned description is stored back on the
                ' product; accents are removed only from the copies sent to the two calls below.
                mercadoria.DescricaoMercadoria = Funcoes.RemoveQuebraDeLinha(mercadoria.DescricaoMercadoria)
                ' The full NCM code is passed, along with its first two characters as an integer:
                ' an NCM of "84713012" gives 84. If those characters are not numeric, CInt throws
                ' and the Catch ends the import. The CInt calls on the two text boxes rely on the
                ' IsNumeric checks above.
                mercadoria.Codigo = viewModel.CriarMaterial(CInt(txtSubGrupo.Text), CInt(txtTipoItem.Text), Codigo_Ncm_Exterior, Codigo_Ncm_Nacional, Retorno, codigoOrigemMercadoria, codigoUnidade, UtilitarioTexto.RemoverAcentos(mercadoria.DescricaoMercadoria, Nothing), adicao.DadosMercadoriaCodigoNcm, CInt(Mid(adicao.DadosMercadoriaCodigoNcm, 1, 2)), adicao.PercentualFcpIcms)

                ' Links the new material to this declaration's supplier under the same accent-free
                ' description.
                viewModel.CriarMaterialFornecedor(mercadoria.Codigo, codigoEntidade, UtilitarioTexto.RemoverAcentos(mercadoria.DescricaoMercadoria, Nothing))


                ' An FCP record is written only for a positive percentage on the matching
                ' addition.
                If IsNumeric(adicao.PercentualFcpIcms) AndAlso adicao.PercentualFcpIcms > 0 Then
                  viewModel.CriarMaterialDifalFCP(mercadoria.Codigo, adicao.PercentualFcpIcms)
                End If
              End If
            Next
          Next

          ' Redraws column 1 of every product row so that values changed on the bound items appear
          ' without reloading the grid.
          For Each teste As DataGridViewRow In dgvProdutos.Rows
            dgvProdutos.UpdateCellValue(1, teste.Index)
          Next

          MsgBox("Produtos Cadastrados com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
        Else
          MsgBox("Nenhum Produto selecionado para cadastrar!", MsgBoxStyle.Information, My.Application.Info.Title)
        End If
      Else
        MsgBox("Nenhuma DI selecionada para importação!", MsgBoxStyle.Information, My.Application.Info.Title)
      End If
    Catch ex As Exception
      ' Failures are reported through Trata_Erros with this method's name. Whatever was created
      ' before the failure stays created.
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
    Finally
      Loading_Fim(False)
    End Try
  End Sub

  ''' <summary>
  ''' Looks the supplier up by name. When it is not found, the user is asked, with No as the default
  ''' button; No returns 0. A Yes sets the ByRef flag to False, so a caller that passes its own
  ''' variable is not asked again. ImportarProdutos uses the default value, so it asks once for each
  ''' declaration whose supplier is missing.
  ''' </summary>
  Private Function ObterCodigoFornecedor(declaracao As calviFen.DeclaracaoImportacao.Entities.DeclaracaoImportacao, Optional ByRef isConfirmarCadastro As Boolean = True) As Integer
    Try
      Dim Retorno As Integer
      Retorno = viewModel.ObterEntidade(declaracao.FornecedorNome, True)
      If Retorno <= 0 Then
        If isConfirmarCadastro Then
          If MsgBox("Deseja cadastrar o fornecedor: " & declaracao.FornecedorNome & "", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Confirma Novo Cadastro?") = MsgBoxResult.No Then
            Return 0
          End If
          isConfirmarCadastro = False
        End If

        Retorno = CriarEntidade(declaracao, True)
      End If

      Return Retorno
    Catch ex As Exception
      ' Rethrows with the original stack, so the caller's Catch reports the error.
      Throw
    End Try

  End Function

  ''' <summary>
  ''' Uses the declaration's Fornecedor when isFornecedor is True; otherwise it builds a placeholder
  ''' from the carrier data. Country, state and city are resolved in that order because each lookup
  ''' or creation needs the code found just before it. The entity is then created under the
  ''' resulting city code.
  ''' </summary>
  Private Function CriarEntidade(declaracao As calviFen.DeclaracaoImportacao.Entities.DeclaracaoImportacao, Optional isFornecedor As Boolean = True) As Integer
    Try
      Dim retorno As Integer
      Dim fornecedorEntidade As calviFen.DeclaracaoImportacao.Entities.Fornecedor
      If isFornecedor Then
        fornecedorEntidade = declaracao.Fornecedor
      Else
        fornecedorEntidade = New calviFen.DeclaracaoImportacao.Entities.Fornecedor() 'Entidade padrão para caso ela não seja fornecedor
        fornecedorEntidade.RazaoSocial = declaracao.ViaTransporteNomeTransportador
        fornecedorEntidade.NomeFantasia = declaracao.ViaTransporteNomeTransportador
        fornecedorEntidade.Bairro = "N/I"
        fornecedorEntidade.Endereco = "N/I"
        fornecedorEntidade.Cnpj = "00.000.000/0000-00"
        fornecedorEntidade.Cep = "00000-000"
        fornecedorEntidade.InscEstadual = "ISENTO"
        fornecedorEntidade.PaisBacen = declaracao.ViaTransportePaisTransportadorCodigo
        fornecedorEntidade.PaisNome = declaracao.ViaTransportePaisTransportadorNome
        ' The state takes the carrier's country name and the city is "EXTERIOR", so the lookups
        ' below find or create them under that country.
        fornecedorEntidade.Estado = declaracao.ViaTransportePaisTransportadorNome
        fornecedorEntidade.Cidade = "EXTERIOR"
      End If

      'Verifica se existe o pais
      Dim codigoPais As Integer
      codigoPais = viewModel.ObterPais(fornecedorEntidade.PaisBacen)
      If codigoPais <= 0 Then
        codigoPais = viewModel.CriarPais(fornecedorEntidade.PaisNome, fornecedorEntidade.PaisBacen)
      End If

      'Verifica se existe o estado
      Dim codigoEstado As Integer
      codigoEstado = viewModel.ObterEstado(fornecedorEntidade.Estado, codigoPais)
      If codigoEstado <= 0 Then
        codigoEstado = viewModel.CriarEstado(fornecedorEntidade.Estado, codigoPais)
      End If

      'Verifica se existe a cidade
      Dim codigoCidade As Integer
      codigoCidade = viewModel.ObterCidade(fornecedorEntidade.Cidade, codigoEstado)
      If codigoCidade <= 0 Then
        codigoCidade = viewModel.CriarCidade(fornecedorEntidade.Cidade, codigoEstado)
      End If

      retorno = viewModel.CriarEntidade(fornecedorEntidade, codigoCidade, isFornecedor)

      Return retorno
    Catch ex As Exception
      Throw
    End Try
  End Function

  ''' <summary>
  ''' With a numeric code, the lot name is fetched into the label. A code with no match keeps an
  ''' error mark and sets e.Cancel, which holds the focus in the box. Non-numeric or empty text
  ''' clears both the label and the mark, leaving the required check to ImportarProdutos.
  ''' </summary>
  Private Sub txtLote_Validating(sender As Object, e As CancelEventArgs) Handles txtLote.Validating
    Try

      If IsNumeric(txtLote.Text) Then

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
        Application.DoEvents()

        Dim RdLocal As New ADODB.Recordset
        Dim Cmd As String
        With RdLocal
          .ActiveConnection = CnBanco
          ' A client-side cursor lets RecordCount below report the actual number of rows returned.
          .CursorLocation = ADODB.CursorLocationEnum.adUseClient

          Cmd = "SELECT DS_LOTE FROM DBO.TBL_LOTES WHERE CD_LOTE = " & txtLote.Text
          Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, RdLocal, Cmd)

          Cmd = String.Empty
          If .RecordCount = 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txtLote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            lblLoteNome.Text = .Fields("DS_LOTE").Value
            Provider_Erro(frm_Principal.ErrorProvider, txtLote, "", ErrorIconAlignment.MiddleLeft)
          End If

          .Close()
          RdLocal = Nothing
        End With
      Else
        lblLoteNome.Text = ""
        Provider_Erro(frm_Principal.ErrorProvider, txtLote, "", ErrorIconAlignment.MiddleLeft)
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
    End Try
  End Sub

  Private Sub txtLote_KeyDown(sender As Object, e As KeyEventArgs) Handles txtLote.KeyDown
    Try
      ' The key held in Cd_Campo_Pesq opens the lot search, just as the button does.
      If e.KeyCode = Cd_Campo_Pesq Then
        btnLote_Click(sender, e)
      End If
    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
    End Try
  End Sub

  Private Sub txtLote_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLote.KeyPress
    ' Each typed character is replaced by the character code that Numeros returns for it; the
    ' warehouse box uses the same filter.
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  Private Sub btnLote_Click(sender As Object, e As EventArgs) Handles btnLote.Click
    Try
      frm_Nome = Me.Name
      Centra_Pesquisa_Sem_Maximizar(frm_PesqLotes)
    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
    End Try
  End Sub

  Private Sub txtAlmoxarifado_Validating(sender As Object, e As CancelEventArgs) Handles txtAlmoxarifado.Validating
    Try
      ' Empty text returns at once and leaves the label and any earlier mark unchanged. Other
      ' non-numeric text clears both.
      If txtAlmoxarifado.Text = String.Empty Then
        Exit Sub
      End If
      If IsNumeric(txtAlmoxarifado.Text) Then

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
        Application.DoEvents()

        Dim RdLocal As New ADODB.Recordset
        Dim Cmd As String = ""
        With RdLocal
          .ActiveConnection = CnBanco
          .CursorLocation = ADODB.CursorLocationEnum.adUseClient

          ' A warehouse code is accepted only if it belongs to the current company and branch.
          Cmd = "SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = " & txtAlmoxarifado.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"
          Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, RdLocal, Cmd)

          Cmd = String.Empty
          If .RecordCount = 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txtAlmoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            lblAlmoxarifadoNome.Text = .Fields("DS_ALMOXARIFADO").Value
            Provider_Erro(frm_Principal.ErrorProvider, txtAlmoxarifado, "", ErrorIconAlignment.MiddleLeft)
          End If

          .Close()
          RdLocal = Nothing
        End With
      Else
        lblAlmoxarifadoNome.Text = ""
        Provider_Erro(frm_Principal.ErrorProvider, txtAlmoxarifado, "", ErrorIconAlignment.MiddleLeft)
      End If
    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
    End Try
  End Sub

  Private Sub txtAlmoxarifado_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAlmoxarifado.KeyDown
    Try
      If e.KeyCode = Cd_Campo_Pesq Then
        btn_Almoxarifado_Click(sender, e)
      End If
    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
    End Try
  End Sub

  Private Sub txtAlmoxarifado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAlmoxarifado.KeyPress
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  ''' <summary>
  ''' Opens the shared search form on the warehouse table, limited to the current company and
  ''' branch, with multiple selection enabled. The sale flag is shown as NÃO or SIM instead of 0 or
  ''' 1. After the dialog closes, codigoSelecionados is copied into the box only when
  ''' SelecionouRegistroPesquisa is set.
  ''' </summary>
  Private Sub btn_Almoxarifado_Click(sender As Object, e As EventArgs) Handles btnAlmoxarifado.Click
    Dim parametros = New ParametrosPesquisa()
    Dim sql As New StringBuilder
    Try

      parametros.tituloFormulario = "Pesquisa Amoxaridado"
      parametros.AdicionarColunaGrid("Código", "CD_ALMOXARIFADO", False, 120, True, False, DataGridViewContentAlignment.NotSet)
      parametros.AdicionarColunaGrid("Almoxarifado", "DS_ALMOXARIFADO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
      parametros.AdicionarColunaGrid("Observação", "DS_OBS", False, 300, False, False, DataGridViewContentAlignment.NotSet)
      parametros.AdicionarColunaGrid("Permitir Vender", "X_PERMITE_VENDER", False, 160, False, False, DataGridViewContentAlignment.NotSet)

      parametros.tabelaPesquisa = "TBL_MATERIAIS_ALMOXARIFADO"
      sql.AppendLine("SELECT CD_ALMOXARIFADO,")
      sql.AppendLine("       DS_ALMOXARIFADO,")
      sql.AppendLine("       DS_OBS,")
      sql.AppendLine("       CASE X_PERMITE_VENDER")
      sql.AppendLine("           WHEN 0 THEN 'NÃO'")
      sql.AppendLine("           WHEN 1 THEN 'SIM'")
      sql.AppendLine("       END AS X_PERMITE_VENDER")
      sql.AppendLine("FROM DBO.TBL_MATERIAIS_ALMOXARIFADO")
      parametros.sqlPesquisa = sql.ToString()

      parametros.filtroSqlPesquisa = $"CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}"

      parametros.orderBy = "CD_ALMOXARIFADO"
      parametros.habilitaMultSelecao = True

      Dim frm = New frmPesquisaPadraoPraticagem(parametros, 0)
      frm.ShowDialog()

      If SelecionouRegistroPesquisa Then
        txtAlmoxarifado.Text = frm.codigoSelecionados
      End If


    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Fills the warehouse box and label with the branch's default warehouse, but only when a row
  ''' exists and its code is numeric; otherwise both keep their current values.
  ''' </summary>
  Private Sub Carrega_Configuracoes_Filial()
    Try
      frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
      Application.DoEvents()

      Dim RdLocal As New ADODB.Recordset
      Dim Cmd As String = ""
      With RdLocal
        .ActiveConnection = CnBanco
        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

        Cmd = "SELECT CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
        Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, RdLocal, Cmd)

        Cmd = String.Empty
        If (.RecordCount > 0 AndAlso IsNumeric(.Fields("CD_ALMOXARIFADO_PADRAO").Value)) Then
          txtAlmoxarifado.Text = .Fields("CD_ALMOXARIFADO_PADRAO").Value
          lblAlmoxarifadoNome.Text = .Fields("DS_ALMOXARIFADO_PADRAO").Value
        End If

        .Close()
        RdLocal = Nothing
      End With
    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Name, Nothing)
    End Try
  End Sub

End Class
