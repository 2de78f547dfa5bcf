' Drives the input side of a sales-price simulator form. Validating a numeric product code loads
' the product through _materialServico and fills the description, margins, tax grade and current
' sale value. It then fills the calculation cost, the last-purchase tax figures and the taxes, in
' that order. The percentage and cost boxes share one pattern: ComFocus on entry, NumerosD
' filtering keystrokes, SemFocus on exit, and Formata_Campos(True) on Validating unless the text
' equals Variaveis.txt_DescCampo. The CME and UF boxes open search forms on the Cd_Campo_Pesq key,
' and the CME code is checked against TBL_CME through an ADODB recordset on cnBanco.
Imports ADODB
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Negocios.Fiscal
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Simulador_Venda
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Runs when focus leaves the product box, and btn_Produto_Click also calls it directly. A
  ''' numeric code that matches nothing sets e.Cancel so focus stays in the box. Non-numeric text,
  ''' empty included, clears the description and shows the "required" error but does not cancel, so
  ''' the user can still leave the box.
  ''' </summary>
  Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
    Try
      If IsNumeric(txt_Produto.Text) Then

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
        ' DoEvents lets the status bar repaint before the blocking service lookup.
        Application.DoEvents()

        '''''''''''''''''''''''''''''''''''''''''''''''''
        '  MATERIA SERVICO - LEVANTAR TODAS AS INFORMAÇÕES P\ PREENCHER OS CAMPOS DO SIMULADOR 
        '''''''''''''''''''''''''''''''''''''''''''''''''
        _produto = _materialServico.BuscarDadosMateriaisSimuladorVenda(txt_Produto.Text, Variaveis.Codigo_Filial)


        If Not _produto Is Nothing Then

          ' Each freshly loaded product starts with manual entry of the suggested value switched
          ' off.
          cbInsercaoManualValorSugerido.Checked = False

          lbl_Produto.Text = _produto.DescricaoMaterial
          txt_PrDespesaAlocada.Text = _produto.PorcentagemDespesaAlocadaMarkup

          ' When the grade code is not numeric, the grade box keeps whatever it showed before.
          If IsNumeric(_produto.CodigoGradeTributaria) Then
            txt_Grade_Tributaria.Text = _produto.CodigoGradeTributaria.Value
          End If
          If Not IsDBNull(_produto.DescricaoGradeTributaria) Then
            lbl_Grade_Tributaria.Text = _produto.DescricaoGradeTributaria
          End If
          ' A product estimate that is not above zero falls back to the subgroup estimate: for
          ' example, a product value of 0 with a subgroup value of 25 puts 25 in the margin box.
          If Convert.ToDouble(_produto.NumeroLucroEstimado) > 0 Then
            txt_PrMargem_Lucro.Text = _produto.NumeroLucroEstimado
          Else
            txt_PrMargem_Lucro.Text = _produto.NumeroLucroEstimadoSubgrupo
          End If
          ' Same fallback rule as the margin above, applied to the minimum margin.
          If Convert.ToDouble(_produto.NumeroLucroMinimoEstimado) > 0 Then
            txt_PrMargem_Lucro_Minimo.Text = _produto.NumeroLucroMinimoEstimado
          Else
            txt_PrMargem_Lucro_Minimo.Text = _produto.NumeroLucroMinimoEstimadoSubgrupo
          End If
          txt_VlVenda_Atual.Text = _produto.ValorVenda
          ' Stored in a field so other members of this form can read the unit abbreviation of the
          ' current product.
          _descricaoUnidadeMedida = _produto.DescricaoAbreviatura
          ' These three fills run after the product fields are set. Get_Valor_Custo_Calculo and
          ' ObterDadosUltimaCompra read txt_Produto.Text themselves, while Get_Impostos receives
          ' the code as an argument.
          Get_Valor_Custo_Calculo()
          ObterDadosUltimaCompra()
          Get_Impostos(txt_Produto.Text)

          ' An empty message clears any error icon left from an earlier failed lookup.
          Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Else
          Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
          ' When btn_Produto_Click makes this call, the CancelEventArgs is a throwaway instance,
          ' so this cancel has no effect there.
          e.Cancel = True
        End If

      Else
        lbl_Produto.Text = ""
        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
      End If
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Copies the base, value and rate for ICMS, ICMS ST, PIS, COFINS and IPI, plus the quantity and
  ''' unit value, from the last purchase of the material into the form. With no purchase found,
  ''' every one of these boxes keeps its current text. There is no Try here, so exceptions reach the
  ''' caller's Catch.
  ''' </summary>
  Private Sub ObterDadosUltimaCompra()
    Dim itemUltimaCompra = _compraServico.ObterUltimaCompraMaterial(Me.txt_Produto.Text)

    If Not itemUltimaCompra Is Nothing Then
      Me.txt_ValorBaseIcms.Text = itemUltimaCompra.ValorBaseIcms
      Me.txt_ValorIcms.Text = itemUltimaCompra.ValorIcms
      Me.txtAliquotaIcms.Text = itemUltimaCompra.AliquotaIcms

      Me.txt_ValorBIcmsSub.Text = itemUltimaCompra.ValorBaseIcmsSt
      Me.txt_ValorIcmsSubs.Text = itemUltimaCompra.ValorIcmsSt
      Me.txtAliquotaIcmsSubs.Text = itemUltimaCompra.AliquotaIcmsSt

      ' The PIS base comes from ValorBasePisCofins, while COFINS uses its own ValorBaseCofins.
      Me.txt_ValorBasePis.Text = itemUltimaCompra.ValorBasePisCofins
      Me.txt_ValorPis.Text = itemUltimaCompra.ValorPis
      Me.txtAliquotaPis.Text = itemUltimaCompra.AliquotaPis

      Me.txt_ValorBaseCofins.Text = itemUltimaCompra.ValorBaseCofins
      Me.txt_ValorCofins.Text = itemUltimaCompra.ValorCofins
      Me.txtAliquotaCofins.Text = itemUltimaCompra.AliquotaCofins

      Me.txt_ValorBaseIpi.Text = itemUltimaCompra.ValorBaseIpi
      Me.txt_ValorIpi.Text = itemUltimaCompra.ValorIpi
      Me.txtAliquotaIpi.Text = itemUltimaCompra.AliquotaIpi

      Me.txt_Quantidade.Text = itemUltimaCompra.Quantidade
      Me.txt_ValorProdutos.Text = itemUltimaCompra.ValorUnitario

    End If
  End Sub

  ''' <summary>
  ''' Sets txt_VlCusto_Calculo from the cost basis chosen in cmb_Preco_Sugerido. Any exception here
  ''' is reported through Trata_Erros.
  ''' </summary>
  Private Sub Get_Valor_Custo_Calculo()
    ' Created outside the Try so the Catch can still hand it to Fechar_Recordset.
    Dim myrs As New ADODB.Recordset
    Try
      ' Leaves before anything is opened, so no cleanup is needed on this path.
      If Not IsNumeric(txt_Produto.Text) Then
        Exit Sub
      End If

      frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Custo Calcular."
      Application.DoEvents()

      Dim filtro As String = ""
      With myrs
        .ActiveConnection = cnBanco
        .CursorLocation = CursorLocationEnum.adUseClient

        ' The same text is matched both as a numeric material code and as a quoted barcode, so
        ' either kind of code finds the row.
        filtro = "SELECT VL_CUSTO_FINAL, VL_CUSTO_REPOSICAO FROM DBO.TBL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "')"
        abrir_Recordset(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, myrs, filtro)
        filtro = ""
        ' When no row is found, txt_VlCusto_Calculo keeps its previous value.
        If .RecordCount > 0 Then
          ' The average cost is fetched whenever the row exists, whatever basis is selected.
          Vl_Custo_Medio = Busca_CustoMedio(txt_Produto.Text, Codigo_Filial)
          ' Index 0 uses the average cost, 1 the replacement cost, 2 the final cost, 3 the last
          ' purchase through Get_Valor_Ultima_Compra, and 4 sets zero. Any other index, such as -1
          ' with nothing selected, leaves the box untouched. Index 4 is also the case that
          ' ed_VlCusto_Medio_Validating skips.
          Select Case cmb_Preco_Sugerido.SelectedIndex
            Case 0
              txt_VlCusto_Calculo.Text = Vl_Custo_Medio
            Case 1
              ' A NULL column value cannot convert to String, so it raises here and ends up in the
              ' Catch.
              txt_VlCusto_Calculo.Text = .Fields("VL_CUSTO_REPOSICAO").Value
            Case 2
              txt_VlCusto_Calculo.Text = .Fields("VL_CUSTO_FINAL").Value
            Case 3
              Get_Valor_Ultima_Compra()
            Case 4
              ' Implicit conversion stores the text "0".
              txt_VlCusto_Calculo.Text = 0
          End Select
        End If
        .Close()
      End With
      myrs = Nothing
    Catch Excecao As Exception
      ' Closes the recordset on the error path, since the .Close above is skipped when an
      ' exception is thrown.
      Fechar_Recordset(myrs)
      Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Opens the material search with this form's name recorded in Variaveis.frm_Nome. If the product
  ''' box then holds a numeric code, the lookup is rerun directly, because no Validating event fires
  ''' here.
  ''' </summary>
  Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
    Try
      Variaveis.frm_Nome = Me.Name
      Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
      If IsNumeric(txt_Produto.Text) Then
        txt_Produto_Validating(Me, New System.ComponentModel.CancelEventArgs)
        ' After the reset, Validating handlers that compare against txt_DescCampo skip only when
        ' their box is empty.
        Variaveis.txt_DescCampo = ""
      End If
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' All six percentage boxes below use the same four handlers. The last argument is 0 for ComFocus
  ''' and 1 for SemFocus throughout.
  ''' </summary>
  Private Sub txt_PrCusto_Financeiro_GotFocus(sender As Object, e As EventArgs) Handles txt_PrCusto_Financeiro.GotFocus
    ComFocus(Me, txt_PrCusto_Financeiro, "Percental Custo Financeiro.", 0)
  End Sub

  Private Sub txt_PrCusto_Financeiro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrCusto_Financeiro.KeyPress
    ' NumerosD gets the key code and the current text of the focused control, and its return value
    ' replaces the keystroke. This reads ActiveControl rather than sender, so it relies on this
    ' box having focus.
    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
  End Sub

  Private Sub txt_PrCusto_Financeiro_LostFocus(sender As Object, e As EventArgs) Handles txt_PrCusto_Financeiro.LostFocus
    SemFocus(Me, txt_PrCusto_Financeiro, 1)
  End Sub

  Private Sub txt_PrCusto_Financeiro_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrCusto_Financeiro.Validating
    Try
      ' Skips the recalculation when the text equals Variaveis.txt_DescCampo.
      If txt_PrCusto_Financeiro.Text = Variaveis.txt_DescCampo Then Exit Sub
      ' Every percentage box and the cost box funnel into Formata_Campos(True).
      Formata_Campos(True)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_PrFrete_GotFocus(sender As Object, e As EventArgs) Handles txt_PrFrete.GotFocus
    ComFocus(Me, txt_PrFrete, "Percentual de Frete.", 0)
  End Sub

  Private Sub txt_PrFrete_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrFrete.KeyPress
    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
  End Sub

  Private Sub txt_PrFrete_LostFocus(sender As Object, e As EventArgs) Handles txt_PrFrete.LostFocus
    SemFocus(Me, txt_PrFrete, 1)
  End Sub

  Private Sub txt_PrFrete_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrFrete.Validating
    Try
      If txt_PrFrete.Text = Variaveis.txt_DescCampo Then Exit Sub
      ' Same skip rule and recalculation as the financial-cost percentage.
      Formata_Campos(True)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_PrOutros_GotFocus(sender As Object, e As EventArgs) Handles txt_PrOutros.GotFocus
    ComFocus(Me, txt_PrOutros, "Percentual de Outros Valores.", 0)
  End Sub

  Private Sub txt_PrOutros_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrOutros.KeyPress
    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
  End Sub

  Private Sub txt_PrOutros_LostFocus(sender As Object, e As EventArgs) Handles txt_PrOutros.LostFocus
    SemFocus(Me, txt_PrOutros, 1)
  End Sub

  Private Sub txt_PrOutros_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrOutros.Validating
    Try
      If txt_PrOutros.Text = Variaveis.txt_DescCampo Then Exit Sub
      Formata_Campos(True)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_PrComissao_GotFocus(sender As Object, e As EventArgs) Handles txt_PrComissao.GotFocus
    ComFocus(Me, txt_PrComissao, "Percentual de Comissão.", 0)
  End Sub

  Private Sub txt_PrComissao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrComissao.KeyPress
    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
  End Sub

  Private Sub txt_PrComissao_LostFocus(sender As Object, e As EventArgs) Handles txt_PrComissao.LostFocus
    SemFocus(Me, txt_PrComissao, 1)
  End Sub

  Private Sub txt_PrComissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrComissao.Validating
    Try
      If txt_PrComissao.Text = Variaveis.txt_DescCampo Then Exit Sub
      Formata_Campos(True)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' The product lookup fills this box with the product or subgroup estimate, and an edit by the
  ''' user goes through Formata_Campos like the other percentages.
  ''' </summary>
  Private Sub txt_PrMargem_Lucro_GotFocus(sender As Object, e As EventArgs) Handles txt_PrMargem_Lucro.GotFocus
    ComFocus(Me, txt_PrMargem_Lucro, "Percental Margem de Lucro.", 0)
  End Sub

  Private Sub txt_PrMargem_Lucro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrMargem_Lucro.KeyPress
    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
  End Sub

  Private Sub txt_PrMargem_Lucro_LostFocus(sender As Object, e As EventArgs) Handles txt_PrMargem_Lucro.LostFocus
    SemFocus(Me, txt_PrMargem_Lucro, 1)
  End Sub

  Private Sub txt_PrMargem_Lucro_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrMargem_Lucro.Validating
    Try
      If txt_PrMargem_Lucro.Text = Variaveis.txt_DescCampo Then Exit Sub
      Formata_Campos(True)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' The product lookup also prefills this box, with the same subgroup fallback.
  ''' </summary>
  Private Sub txt_PrMargem_Lucro_Minimo_GotFocus(sender As Object, e As EventArgs) Handles txt_PrMargem_Lucro_Minimo.GotFocus
    ComFocus(Me, txt_PrMargem_Lucro_Minimo, "Percentual Margem de Lucro Minimo.", 0)
  End Sub

  Private Sub txt_PrMargem_Lucro_Minimo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrMargem_Lucro_Minimo.KeyPress
    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
  End Sub

  Private Sub txt_PrMargem_Lucro_Minimo_LostFocus(sender As Object, e As EventArgs) Handles txt_PrMargem_Lucro_Minimo.LostFocus
    SemFocus(Me, txt_PrMargem_Lucro_Minimo, 1)
  End Sub

  Private Sub txt_PrMargem_Lucro_Minimo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrMargem_Lucro_Minimo.Validating
    Try
      If txt_PrMargem_Lucro_Minimo.Text = Variaveis.txt_DescCampo Then Exit Sub
      Formata_Campos(True)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Neither suggested-price box has a Validating handler here, so editing them does not call
  ''' Formata_Campos from this form.
  ''' </summary>
  Private Sub txt_PrPreco_Sugerido_GotFocus(sender As Object, e As EventArgs) Handles txt_PrPreco_Sugerido.GotFocus
    ComFocus(Me, txt_PrPreco_Sugerido, "Percentual do Preço Sugerido.", 0)
  End Sub

  Private Sub txt_PrPreco_Sugerido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrPreco_Sugerido.KeyPress
    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
  End Sub

  Private Sub txt_PrPreco_Sugerido_LostFocus(sender As Object, e As EventArgs) Handles txt_PrPreco_Sugerido.LostFocus
    SemFocus(Me, txt_PrPreco_Sugerido, 1)
    If IsNumeric(txt_PrPreco_Sugerido.Text) Then
      ' The "Standard" format adds group separators and two decimals, so 1234.5 becomes 1,234.50
      ' under an en-US culture. Non-numeric text is left as typed.
      txt_PrPreco_Sugerido.Text = Format(CDbl(txt_PrPreco_Sugerido.Text), "Standard")
    End If
  End Sub

  Private Sub txt_PrPreco_Minimo_Sugerido_GotFocus(sender As Object, e As EventArgs) Handles txt_PrPreco_Minimo_Sugerido.GotFocus
    ComFocus(Me, txt_PrPreco_Minimo_Sugerido, "Preço Mínimo Sugerido.", 0)
  End Sub

  Private Sub txt_PrPreco_Minimo_Sugerido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrPreco_Minimo_Sugerido.KeyPress
    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
  End Sub

  Private Sub txt_PrPreco_Minimo_Sugerido_LostFocus(sender As Object, e As EventArgs) Handles txt_PrPreco_Minimo_Sugerido.LostFocus
    SemFocus(Me, txt_PrPreco_Minimo_Sugerido, 1)
    If IsNumeric(txt_PrPreco_Minimo_Sugerido.Text) Then
      ' Same two-decimal formatting as the suggested percentage, applied after SemFocus.
      txt_PrPreco_Minimo_Sugerido.Text = Format(CDbl(txt_PrPreco_Minimo_Sugerido.Text), "Standard")
    End If
  End Sub

  ''' <summary>
  ''' The ed_VlCusto_Medio handlers are wired through Handles to txt_VlCusto_Calculo, the box that
  ''' Get_Valor_Custo_Calculo fills.
  ''' </summary>
  Private Sub ed_VlCusto_Medio_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCusto_Calculo.GotFocus
    ComFocus(Me, txt_VlCusto_Calculo, "Valor Unitário em Moeda.", 0)
  End Sub

  Private Sub ed_VlCusto_Medio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCusto_Calculo.KeyPress
    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
  End Sub

  Private Sub ed_VlCusto_Medio_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCusto_Calculo.LostFocus
    SemFocus(Me, txt_VlCusto_Calculo, 1)
  End Sub

  Private Sub ed_VlCusto_Medio_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlCusto_Calculo.Validating
    Try
      If txt_VlCusto_Calculo.Text = Variaveis.txt_DescCampo Then Exit Sub
      ' Desconsidera os cálculos quando a seleção for igual a manual sugerido.
      If cmb_Preco_Sugerido.SelectedIndex <> 4 Then
        ' The round trip through CDbl drops leading and trailing zeros, so 0012.50 is stored as
        ' 12.5 under a dot-decimal culture.
        If (IsNumeric(txt_VlCusto_Calculo.Text)) Then
          ' Only normalized when the typed text parses. Non-numeric text is left for
          ' Formata_Campos.
          txt_VlCusto_Calculo.Text = CDbl(txt_VlCusto_Calculo.Text)
        End If
      End If
      ' Runs for every selection, including index 4.
      Formata_Campos(True)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_CME_Saidas_FUF_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_Saidas_FUF.GotFocus
    ComFocus(Me, txt_CME_Saidas_FUF, "Código da Natureza de Estoque.", 0)
  End Sub

  Private Sub txt_CME_Saidas_FUF_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_Saidas_FUF.LostFocus
    SemFocus(Me, txt_CME_Saidas_FUF, 1)
  End Sub

  ''' <summary>
  ''' The configured search key opens the same search form as the button.
  ''' </summary>
  Private Sub txt_CME_Saidas_FUF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_Saidas_FUF.KeyDown
    Try
      If e.KeyCode = Cd_Campo_Pesq Then
        btn_CME_Saidas_FUF_Click(sender, e)
      End If
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_CME_Saidas_FUF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_Saidas_FUF.KeyPress
    ' Numeros takes no current text, unlike NumerosD in the percentage boxes.
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  ''' <summary>
  ''' A numeric code must exist in TBL_CME for the current Codigo_Empresa with the fixed transaction
  ''' and billing filters in the query. Otherwise focus is held in the box.
  ''' </summary>
  Private Sub txt_CME_Saidas_FUF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME_Saidas_FUF.Validating
    Try
      If txt_CME_Saidas_FUF.Text = Variaveis.txt_DescCampo Then Exit Sub
      If IsNumeric(txt_CME_Saidas_FUF.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Fora UF."
        Application.DoEvents()
        Dim rstCME As New ADODB.Recordset
        Dim Tabela As String
        With rstCME
          .ActiveConnection = cnBanco
          .CursorLocation = CursorLocationEnum.adUseClient
          ' The code is concatenated unquoted and has passed IsNumeric just above.
          Tabela = "SELECT DS_CME FROM DBO.TBL_CME WHERE (CD_CME = " & txt_CME_Saidas_FUF.Text & ") AND (CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
          abrir_Recordset(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rstCME, Tabela)
          Tabela = ""
          If .RecordCount = 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Saidas_FUF, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            ' The label shows the CME description only after a successful match.
            lbl_CME_Saidas_FUF.Text = .Fields("DS_CME").Value
            Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Saidas_FUF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
          End If
          .Close()
        End With
        rstCME = Nothing
      Else
        ' Non-numeric text, empty included, clears both the label and the error and does not
        ' cancel, so this field may be left blank, unlike the product code.
        lbl_CME_Saidas_FUF.Text = ""
        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Saidas_FUF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
      End If
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Unlike btn_Produto_Click, this does not revalidate the box after the search closes.
  ''' </summary>
  Private Sub btn_CME_Saidas_FUF_Click(sender As Object, e As EventArgs) Handles btn_CME_Saidas_FUF.Click
    Try
      Variaveis.frm_Nome = Me.Name
      Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_UF_GotFocus(sender As Object, e As EventArgs) Handles txt_UF.GotFocus
    ' Unlike the other boxes in this file, ComFocus receives 1 here as its last argument.
    ComFocus(Me, txt_UF, "Código do Estado/UF de Origem.", 1)
  End Sub

  Private Sub txt_UF_LostFocus(sender As Object, e As EventArgs) Handles txt_UF.LostFocus
    SemFocus(Me, txt_UF, 1)
  End Sub

  ''' <summary>
  ''' Same search-key shortcut as the CME box.
  ''' </summary>
  Private Sub txt_UF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_UF.KeyDown
    Try
      If e.KeyCode = Cd_Campo_Pesq Then
        btn_UF_Click(sender, e)
      End If
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_UF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UF.KeyPress
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub
End Class
