' Holds the Load, FormClosing and service-code field handlers of the services billing form. Load
' reads branch and billing settings and builds the repositories and services that share one
' resolved database context. FormClosing offers to save an unfinished edit. The service-code
' Validating handler looks up the material and checks whether the customer may use it. It then
' fills the item fields and runs a fixed chain of price, tax, commission, discount and currency
' steps, where each step can overwrite the value set by the one before it.
Imports System.ComponentModel
Imports Ninject
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Negocios.Contabilidade

Partial Public Class frm_Notas_Faturamento_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any exception is passed to Trata_Erros with the method name, so a failure at any step skips
    ''' every later step, including creation of the repositories and services.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Servicos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim codigoDigitadoOrdemTela As TabOrderManager.TabScheme
        Dim tabOrder As New TabOrderManager(Me) 'Criando o objeto para reordenar os TAB da ordem da tela.

        Try
            codigoDigitadoOrdemTela = TabOrderManager.TabScheme.AcrossFirst
            tabOrder.SetTabOrder(codigoDigitadoOrdemTela)

            ' Captured before anything else runs, because the Validating handler later sets
            ' frm_Nome to this form's Name before opening the cubic-metre calculator.
            frm_Detalhamento = frm_Nome

            Dim Ds_Config As New DataSet
            Ds_Config = Get_Configuracoes_Filial()
            If Ds_Config.Tables.Count > 0 Then
                If Ds_Config.Tables(0).Rows.Count > 0 Then
                    ' Only the first row of the first table is read. When the query returns no
                    ' rows, NumeroRegimeApuracaoCusto keeps whatever value it already held.
                    NumeroRegimeApuracaoCusto = Ds_Config.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString
                End If
            End If

            ' Regimes 0 and 2 disable the costs button. Any other value leaves the button in its
            ' designer state.
            If NumeroRegimeApuracaoCusto = 0 Or NumeroRegimeApuracaoCusto = 2 Then
                btnCustos.Enabled = False
            End If

            Dim Ds_Config_Fat As New DataSet
            Ds_Config_Fat = Get_Configuracoes_Faturamento()
            If Ds_Config_Fat.Tables.Count > 0 Then
                If Ds_Config_Fat.Tables(0).Rows.Count > 0 Then
                    ' The text value goes through CBool, so "True", "False" or numeric text
                    ' convert. An empty value makes CBool throw, and the Catch then skips the
                    ' remaining setup.
                    X_Reprocessar_IRRF_NF = CBool(Ds_Config_Fat.Tables(0).Rows(0).Item("X_REPROCESSAR_IRRF_NF").ToString)
                End If
            End If

            ' The context comes from the Ninject kernel. It is passed to the search, tax-reform,
            ' classification and entity services so they all work on the same instance, while the
            ' two repositories use RepositorioBaseEmpresarial.ObterInstancia instead.
            _contexto = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)()

            _financeiroRepositorio = New Mivorio.Empresarial.Repositorio.Financeiro.FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

            _faturamentoRepositorio = New FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _faturamentoServicoBusca = New FaturamentoServicoBusca(_contexto)
            _reformaTributariaServico = New ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, _contexto)
            _classificacaoTributariaServico = New ClassificacaoTributariaServico(_contexto)
            _entidadeServico = New Mivorio.Empresarial.Negocios.Cadastros.BuscaEntidadeServico(_contexto)

            ' Salesperson field and lookup button are both enabled or disabled by the same flag.
            txt_Vendedor.Enabled = X_Permite_Alterar_Vendedor
            btn_Vendedor.Enabled = X_Permite_Alterar_Vendedor

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The prompt only runs when the user's permissions allow alteration. An enabled Edit button
    ''' means no edit is in progress, so the code jumps straight to the error-provider check.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Servicos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim iResp As Integer

        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    System.Windows.Forms.Application.DoEvents()
                Else
                    GoTo Sair
                End If

                ' DefaultButton3 makes Cancel the default answer, so pressing Enter keeps the form
                ' open.
                iResp = MsgBox(Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question, My.Application.Info.Title)

                Select Case iResp
                    Case MsgBoxResult.Yes
                        ' After saving, execution continues to Sair, so remaining error-provider
                        ' entries can still block the close.
                        Gravar(0)
                    Case MsgBoxResult.No
                        frm_Principal.ErrorProvider.Clear()
                        ' Explicit disposal only happens when the MDI parent is closing.
                        If e.CloseReason = CloseReason.MdiFormClosing Then
                            Me.Dispose()
                        End If
                    Case MsgBoxResult.Cancel
                        e.Cancel = True
                        ' Exit Try skips Sair, so the cancel set here is not overwritten by
                        ' Verifica_ErrorProvider.
                        Exit Try
                End Select
Sair:
                ' The result of Verifica_ErrorProvider decides whether the close goes ahead.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Servico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Servico.GotFocus
        ' Shows the hint text for the service code while the field has focus. SemFocus below
        ' restores the field on leave.
        ComFocus(Me, txt_Servico, "Código do Serviço.", 0)
    End Sub

    Private Sub txt_Servico_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Servico.LostFocus
        SemFocus(Me, txt_Servico, 1)
    End Sub

    Private Sub txt_Servico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Servico.KeyDown
        Try
            ' The configured search key opens the same lookup as the product button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Servico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Servico.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Reloads every item field for the typed service code. Setting e.Cancel keeps focus in the
    ''' field when the code is unknown or not authorised. Parent-form values are read from
    ''' frm_Notas_Faturamento or frm_Notas_Faturamento_NFSe according to _NomeTelaChamou.
    ''' </summary>
    Private Sub txt_Servico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim Sql As String
        Dim Tb_Servico As ADODB.Recordset = Nothing

        Dim DadosResultadoCondicaoEspecial
        Dim _codigoTipoFrPagto As String
        Dim DadosResultadoIndiceValor As Mivorio.Empresarial.Entities.Financeiro.RetornoValoresIndice

        Try
            ' Defaults the calling-screen name, which later chooses the parent form that supplies
            ' the customer, payment method and entry code.
            If _NomeTelaChamou = "" Then _NomeTelaChamou = frm_Chamou

            ' An empty code only flags the error and clears the description. It does not cancel,
            ' so focus can still leave the field.
            If txt_Servico.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Código do Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Servico.Text = ""
                Exit Try
            Else
                ' When the text equals txt_DescCampo, nothing is reloaded.
                If txt_Servico.Text = txt_DescCampo Then Exit Try
            End If

            lbl_Tabela_Preco.Text = ""
            lbl_Tabela_Preco.Text = ""
            lbl_Tabela_Preco_Nome.Text = ""

            If IsNumeric(txt_Servico.Text) = False Then
                lbl_Servico.Text = ""
                lbl_Unidade.Text = ""
                txt_VlUnitario.Text = "0,00"
                Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Tb_Servico = New ADODB.Recordset

                With Tb_Servico
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' X_SERVICO = 1 is added only when service stock is not controlled. The branch
                    ' filter accepts NULL or a semicolon-separated list. For branch 3 it matches
                    ' "3", "1;3", "3;5" and "1;3;5", but not "13".
                    Sql = "SELECT CD_MATERIAL, DS_MATERIAL AS DS_SERVICO, CD_CENTRO_CUSTO_SAIDA, CD_CONTA_GERENCIAL_SAIDA, DS_ABREVIATURA, NR_PERCENTUAL_COMISSAO, VL_VENDA, DS_OBS, NR_PERCENTUAL_RED_ISS, PR_IRRF, X_CALCULA_METRO_CUBICO, X_CALCULA_METRO_QUADRADO " & _
                          "FROM DBO.SEL_MATERIAIS " & _
                          "WHERE CD_MATERIAL > 0 " & IIf(Not Variaveis.X_Controlar_Estoque_Servicos, "AND X_SERVICO = 1", "") & " AND CD_MATERIAL = " & Me.txt_Servico.Text & " " & _
                            "AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                    ' The client-side cursor set above lets RecordCount report the real row count
                    ' checked next.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Servico, Sql)
                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Dim codigoEntidade As Long
                        ' Authorisation applies only when the header entity code parses and that
                        ' entity has at least one authorised-service row. For example, entity 50
                        ' with rows for services 10 and 12 rejects 11, while an entity with no
                        ' rows accepts any service.
                        If Long.TryParse(Trim(Dados_Cabecalho.Cod_Entidade.Text), codigoEntidade) AndAlso Busca_Count("TBL_ENTIDADES_SERVICOS_AUTORIZADOS", "CD_ENTIDADE = " & codigoEntidade.ToString(System.Globalization.CultureInfo.InvariantCulture)) > 0 Then
                            If Busca_Count("TBL_ENTIDADES_SERVICOS_AUTORIZADOS", "CD_SERVICO = " & txt_Servico.Text & " AND CD_ENTIDADE = " & codigoEntidade.ToString(System.Globalization.CultureInfo.InvariantCulture)) <= 0 Then
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Serviço não Autorizado para Entidade Atual!" & vbCrLf & "Verifique os Serviços Autorizados do Cliente!", ErrorIconAlignment.MiddleLeft)
                                e.Cancel = True
                                Exit Try
                            End If
                        End If

                        lbl_Servico.Text = .Fields("DS_SERVICO").Value
                        lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value
                        txt_VlUnitario.Text = .Fields("VL_VENDA").Value

                        Dim aliquotaFilial As Decimal = ObterPorcentagemAliquotaIssFilial()
                        ' A positive branch ISS rate takes priority over the material's reduction
                        ' percentage.
                        txt_PrRed_ISS.Text = If(aliquotaFilial > 0, aliquotaFilial, .Fields("NR_PERCENTUAL_RED_ISS").Value)

                        ' The material's commission replaces the field only when it is positive.
                        ' The salesperson adjustment further down can still change it.
                        If CDbl(.Fields("NR_PERCENTUAL_COMISSAO").Value) > 0 Then
                            txt_PrComissao.Text = .Fields("NR_PERCENTUAL_COMISSAO").Value
                        End If

                        ' The material note is appended with a space to any existing text, so
                        ' validating the same service again appends it once more.
                        If IsDBNull(.Fields("DS_OBS").Value) = False Then
                            If Trim(.Fields("DS_OBS").Value) <> "" Then
                                If Trim(txt_OBS.Text) <> "" Then
                                    txt_OBS.Text = txt_OBS.Text & " " & .Fields("DS_OBS").Value
                                Else
                                    txt_OBS.Text = .Fields("DS_OBS").Value
                                End If
                            End If
                        End If

                        ' Filling the cost centre and then calling its Validating handler reuses
                        ' that field's lookup. The fresh CancelEventArgs is not inspected, so a
                        ' rejected cost centre does not cancel this field.
                        If IsNumeric(.Fields("CD_CENTRO_CUSTO_SAIDA").Value) Then
                            Dim CancelarValidacao As New System.ComponentModel.CancelEventArgs

                            txt_Centro_Custo_Venda.Text = .Fields("CD_CENTRO_CUSTO_SAIDA").Value
                            txt_Centro_Custo_Venda_Validating(Me, CancelarValidacao)
                        End If

                        If IsNumeric(.Fields("CD_CONTA_GERENCIAL_SAIDA").Value) Then
                            Dim CancelarValidacao As New System.ComponentModel.CancelEventArgs

                            txt_Conta_Gerencial_Saida.Text = .Fields("CD_CONTA_GERENCIAL_SAIDA").Value
                            txt_Conta_Gerencial_Saida_Validating(Me, CancelarValidacao)
                        End If

                        ' An empty message clears the earlier error icon on the service field.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)

                        ' The nature lookup runs only while the CME field is disabled.
                        If txt_CME.Enabled = False Then
                            Busca_Natureza()
                        End If

                        ' Price resolution: the material's VL_VENDA is fed into the branch price
                        ' table. A numeric header price table then recalculates from that result.
                        ' A special condition and the payment index below may overwrite it again,
                        ' and the last step wins.
                        txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Servico.Text, txt_VlUnitario.Text, lbl_Tabela_Preco.Text, Dados_Cabecalho.Cod_Forma_Pagamento.Text, Dados_Cabecalho.Dt_Emissao.Text, "")
                        Get_Aliquota_Impostos()
                        Get_Tabela_Preco()

                        If IsNumeric(frm_Notas_Faturamento.txt_Tabela_Preco.Text) Then
                            txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(txt_Servico.Text, txt_VlUnitario.Text, frm_Notas_Faturamento.txt_Tabela_Preco.Text, frm_Notas_Faturamento.txt_FrPagto.Text,
                                                                                           frm_Notas_Faturamento.txt_DtEmissao.Text, frm_Notas_Faturamento.txt_Moeda.Text, frm_Notas_Faturamento.txt_Carteira.Text, frm_Notas_Faturamento.txt_Cliente.Text)
                            lbl_Tabela_Preco.Text = frm_Notas_Faturamento.txt_Tabela_Preco.Text
                        End If

                        ' Fills the foreign-currency value with the latest positive quotation. The
                        ' standard billing form is checked first, and the NFS-e form is used only
                        ' when the first one has no numeric currency, whichever form called.
                        If IsNumeric(frm_Notas_Faturamento.txt_Moeda.Text) Then
                            txt_VlUnitario_Moeda.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & frm_Notas_Faturamento.txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")
                        ElseIf IsNumeric(frm_Notas_Faturamento_NFSe.txt_Moeda.Text) Then
                            txt_VlUnitario_Moeda.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & frm_Notas_Faturamento_NFSe.txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")
                        End If

                        'Ajustar o percentual de comissões
                        txt_PrComissao.Text = Get_Comissao_Vendedor_Produto_Servico(txt_Vendedor.Text, txt_PrComissao.Text, True)

                        ' Metre-cubic and metre-square services open the same calculator form,
                        ' with frm_Nome set to this form's Name beforehand.
                        If .Fields("X_CALCULA_METRO_CUBICO").Value = True Then
                            frm_Nome = Name
                            Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                            Formata_Campos()
                        ElseIf .Fields("X_CALCULA_METRO_QUADRADO").Value = True Then
                            frm_Nome = Name
                            Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                            Formata_Campos()
                        End If

                        Dim aliquotaIss As String
                        Dim clienteEntidadeId As Integer
                        Dim formaPagamentoId As Integer
                        Dim lancamentoId As Integer


                        ' The rate text has its dot swapped for a comma for display, so "5.00"
                        ' becomes "5,00".
                        aliquotaIss = Funcoes.BuscarAliquotaIssServicoFilial(CInt(txt_Servico.Text))
                        If Not String.IsNullOrEmpty(aliquotaIss) Then
                            txt_AliquotaISS.Text = aliquotaIss.Replace(".", ",")
                        End If

                        ' These Ifs return text assigned to Integer variables, so non-numeric text
                        ' throws and ends in the Catch.
                        clienteEntidadeId = If(_NomeTelaChamou = "frm_Notas_Faturamento",
                                                    frm_Notas_Faturamento.txt_Cliente.Text,
                                                    frm_Notas_Faturamento_NFSe.txt_Cliente.Text)

                        formaPagamentoId = If(_NomeTelaChamou = "frm_Notas_Faturamento",
                                                    frm_Notas_Faturamento.txt_FrPagto.Text,
                                                    frm_Notas_Faturamento_NFSe.txt_FrPagto.Text)

                        lancamentoId = If(_NomeTelaChamou = "frm_Notas_Faturamento",
                                          frm_Notas_Faturamento.txt_Codigo.Text,
                                          frm_Notas_Faturamento_NFSe.txt_Codigo.Text)

                        ' With a special condition, the discount equals unit price × quantity ×
                        ' percentage / 100, for example 200 × 3 × 10 / 100 = 60. That amount is
                        ' then added to the note's service-discount total in the database.
                        DadosResultadoCondicaoEspecial = Funcoes.BuscarCondicaoEspecial(clienteEntidadeId, formaPagamentoId, Convert.ToInt32(txt_Servico.Text))
                        If DadosResultadoCondicaoEspecial IsNot Nothing Then
                            txt_PrDesconto.Text = DadosResultadoCondicaoEspecial.PR_DESCONTO
                            If DadosResultadoCondicaoEspecial.VL_VENDA > 0 Then
                                txt_VlUnitario.Text = DadosResultadoCondicaoEspecial.VL_VENDA
                            End If
                            txt_VlDesconto.Text = CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text) * CDbl(DadosResultadoCondicaoEspecial.PR_DESCONTO) / 100

                            ' The displayed value is converted to invariant form for SQL, so
                            ' "1.234,56" becomes "1234.56". The amount is added on each run, not
                            ' replaced.
                            RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(String.Format("UPDATE TBL_NOTAS_FATURAMENTO SET VL_DESCONTO_SERVICOS = VL_DESCONTO_SERVICOS + {0} WHERE CD_LANCAMENTO = {1}", txt_VlDesconto.Text.Replace(".", "").Replace(",", "."), lancamentoId))
                            ' Recomputes the row's MD5 after the update.
                            GravarMD5(String.Format("CD_LANCAMENTO = {0}", lancamentoId), "TBL_NOTAS_FATURAMENTO", "")


                            ' Remembers that the last service had a special condition, so the next
                            ' service without one resets both discount fields to 0. Without that
                            ' history, manually typed discounts are kept.
                            _condicaoEspecialServicoAnterior = True
                        Else
                            If _condicaoEspecialServicoAnterior = True Then
                                _condicaoEspecialServicoAnterior = False
                                txt_PrDesconto.Text = 0
                                txt_VlDesconto.Text = 0
                            End If
                        End If

                        _codigoTipoFrPagto = If(_NomeTelaChamou = "frm_Notas_Faturamento", frm_Notas_Faturamento.txt_FrPagto.Text, frm_Notas_Faturamento_NFSe.txt_FrPagto.Text)
                        If IsNumeric(_codigoTipoFrPagto) Then
                            ' The discount value passed in is the current total × percentage /
                            ' 100, for example 600 × 10 / 100 = 60. The returned percentage,
                            ' discount and unit price replace the fields.
                            DadosResultadoIndiceValor = _itemLancamentoServico.CalcularIndiceValor(CDbl(txt_VlUnitario.Text), ed_VlTotal.Text * (txt_PrDesconto.Text / 100), CDbl(txt_PrDesconto.Text), CInt(_codigoTipoFrPagto))

                            txt_PrDesconto.Text = DadosResultadoIndiceValor.PercentualDesconto
                            txt_VlDesconto.Text = DadosResultadoIndiceValor.ValorDesconto
                            txt_VlUnitario.Text = DadosResultadoIndiceValor.ValorVenda
                        End If

                        ' Reformats every numeric field after all the overwrites above.
                        Formata_Campos()
                    End If

                    .Close()
                End With

                ' Clearing the reference makes the Finally block skip the close.
                Tb_Servico = Nothing
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Closes the recordset when an exception or the authorisation Exit Try left it open.
            If Tb_Servico IsNot Nothing AndAlso Tb_Servico.State = ADODB.ObjectStateEnum.adStateOpen Then
                Tb_Servico.Close()
            End If
        End Try
    End Sub
End Class
