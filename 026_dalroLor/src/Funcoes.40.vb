' Shared helpers for a Windows Forms module, which read the current company and branch from the
' globals Codigo_Empresa and Codigo_Filial. ValidarConfiguracoesPedidos first collects every
' TextBox and Label on a form through GetAllControls, then fills any empty order fields with that
' form's configured defaults. The transport and storage routines create a
' ValidacaoArmazenamentoInternacionalServico for one note; the storage routine can open a
' delivery-address search and read the choice back from the global ItemEnderecoEntrega. The rest
' queries branch settings, an invoice report, an NCM group and a service-order label, or rounds
' and formats decimals.
Imports System.Security.Cryptography
Imports ADODB
Imports AutoMapper
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Exportacoes.Siproquin.Blocos.Movimentacoes
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Exportacoes.Siproquin
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Repositorio

Partial Public Module Funcoes

#Region ".: Métodos :."

    ''' <summary>
    ''' Walks the control tree depth first and appends to the caller's list instead of returning
    ''' one. The exact type test keeps only plain TextBox and Label, so derived types are skipped,
    ''' but their children are still searched.
    ''' </summary>
    Public Sub GetAllControls(ByVal container As Control, ByVal controlList As List(Of Control))
        ' container is the container control to retrieve from
        ' controlList is a List(Of Control)
        ' that will be updated with each control found

        For Each c As Control In container.Controls
            ' Recursion comes before the type check, so a control's descendants enter the list
            ' before the control itself.
            GetAllControls(c, controlList)
            If c.[GetType]() Is GetType(TextBox) OrElse c.[GetType]() Is GetType(Label) Then
                controlList.Add(c)
            End If
        Next
    End Sub

    Public Sub ValidarConfiguracoesPedidos(ByVal formulario As Form)
        ' Defaults are keyed by the form's Name, so each order form can carry its own
        ' configuration.
        Dim configuracaoPedidos = ObterConfiguracaoPedidos(formulario.Name)

        Dim controles As New List(Of Control)
        GetAllControls(formulario, controles)

        ' Matching strips underscores and uppercases, so "txt_Frete", "TxtFrete" and "TXTFRETE"
        ' all find this field. FirstOrDefault takes the first match in tree order and yields
        ' Nothing when the form lacks the field.
        Dim txtFrete = controles.Where(Function(controle) controle.Name.Replace("_", "").ToUpper = "TXTFRETE").FirstOrDefault
        If Not IsNothing(txtFrete) Then
            ' Only an empty field is filled, so a value the user already typed is never
            ' overwritten. Code fields also require the configured value to be numeric.
            If String.IsNullOrEmpty(txtFrete.Text) AndAlso IsNumeric(configuracaoPedidos.codigoFrete) Then
                txtFrete.Text = configuracaoPedidos.codigoFrete
                ' Each filled control is passed to Provider_Erro with an empty message on the main
                ' form's ErrorProvider.
                Provider_Erro(frm_Principal.ErrorProvider, txtFrete, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        End If

        Dim lblFrete = controles.Where(Function(controle) controle.Name.Replace("_", "").ToUpper = "LBLFRETE").FirstOrDefault
        If Not IsNothing(lblFrete) Then
            ' Description labels use a DBNull check instead of IsNumeric, since they hold text.
            If String.IsNullOrEmpty(lblFrete.Text) AndAlso Not IsDBNull(configuracaoPedidos.descricaoFrete) Then
                lblFrete.Text = configuracaoPedidos.descricaoFrete
                Provider_Erro(frm_Principal.ErrorProvider, lblFrete, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        End If

        Dim txtCarteira = controles.Where(Function(controle) controle.Name.Replace("_", "").ToUpper = "TXTCARTEIRA").FirstOrDefault
        If Not IsNothing(txtCarteira) Then
            If String.IsNullOrEmpty(txtCarteira.Text) AndAlso IsNumeric(configuracaoPedidos.codigoCarteira) Then
                txtCarteira.Text = configuracaoPedidos.codigoCarteira
                Provider_Erro(frm_Principal.ErrorProvider, txtCarteira, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        End If

        Dim lblCarteira = controles.Where(Function(controle) controle.Name.Replace("_", "").ToUpper = "LBLCARTEIRA").FirstOrDefault
        If Not IsNothing(lblCarteira) Then
            If String.IsNullOrEmpty(lblCarteira.Text) AndAlso Not IsDBNull(configuracaoPedidos.descricaoCarteira) Then
                lblCarteira.Text = configuracaoPedidos.descricaoCarteira
                Provider_Erro(frm_Principal.ErrorProvider, lblCarteira, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        End If


        Dim txtFormaPagamento = controles.Where(Function(controle) controle.Name.Replace("_", "").ToUpper = "TXTFRPAGTO").FirstOrDefault
        If Not IsNothing(txtFormaPagamento) Then
            If String.IsNullOrEmpty(txtFormaPagamento.Text) AndAlso IsNumeric(configuracaoPedidos.codigoFormaPagamento) Then
                txtFormaPagamento.Text = configuracaoPedidos.codigoFormaPagamento
                Provider_Erro(frm_Principal.ErrorProvider, txtFormaPagamento, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        End If

        Dim lblFormaPagamento = controles.Where(Function(controle) controle.Name.Replace("_", "").ToUpper = "LBLFRPAGTO").FirstOrDefault
        If Not IsNothing(lblFormaPagamento) Then
            If String.IsNullOrEmpty(lblFormaPagamento.Text) AndAlso Not IsDBNull(configuracaoPedidos.descricaoFormaPagamento) Then
                lblFormaPagamento.Text = configuracaoPedidos.descricaoFormaPagamento
                Provider_Erro(frm_Principal.ErrorProvider, lblFormaPagamento, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        End If

        'TXTMOEDA 
        Dim txtMoeda = controles.Where(Function(controle) controle.Name.Replace("_", "").ToUpper = "TXTMOEDA").FirstOrDefault
        If Not IsNothing(txtMoeda) Then
            If String.IsNullOrEmpty(txtMoeda.Text) AndAlso IsNumeric(configuracaoPedidos.codigoMoeda) Then
                txtMoeda.Text = configuracaoPedidos.codigoMoeda
                Provider_Erro(frm_Principal.ErrorProvider, txtMoeda, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        End If

        Dim lblMoeda = controles.Where(Function(controle) controle.Name.Replace("_", "").ToUpper = "LBLMOEDA").FirstOrDefault
        If Not IsNothing(lblMoeda) Then
            If String.IsNullOrEmpty(lblMoeda.Text) AndAlso Not IsDBNull(configuracaoPedidos.descricaoMoeda) Then
                lblMoeda.Text = configuracaoPedidos.descricaoMoeda
                Provider_Erro(frm_Principal.ErrorProvider, lblMoeda, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        End If

        'TXTPRDESCONTO
        Dim txtPercentualDesconto = controles.Where(Function(controle) controle.Name.Replace("_", "").ToUpper = "TXTPRDESCONTO").FirstOrDefault
        If Not IsNothing(txtPercentualDesconto) Then
            ' The discount percentage has only a text box and no matching label.
            If String.IsNullOrEmpty(txtPercentualDesconto.Text) AndAlso IsNumeric(configuracaoPedidos.percentualSugeridoDesconto) Then
                txtPercentualDesconto.Text = configuracaoPedidos.percentualSugeridoDesconto
                Provider_Erro(frm_Principal.ErrorProvider, txtPercentualDesconto, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        End If

    End Sub

    Public Function gerarDocumentoNf(ByVal cdLancamento As Integer) As Boolean

        ' Sets the global report filter so the report prints only this CD_LANCAMENTO, for example
        ' "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = 42" when cdLancamento is 42.
        Ds_Formula_Relatorio = "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & cdLancamento
        Dim Ds_Relatorio As String = ""

        frm_Principal.st_Status.Text = "Aguarde... Buscando Relatório Venda Filial."
        ' DoEvents lets the status text repaint before the blocking table lookup.
        System.Windows.Forms.Application.DoEvents()
        ' The report name comes from the current branch's DS_NOME_NOTA_VENDAS. A blank value stops
        ' the print with a message and returns False.
        Ds_Relatorio = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, "", "DS_NOME_NOTA_VENDAS", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial, "", "")
        If Trim(Ds_Relatorio) = "" Then
            MsgBox("Relatório de Nota Fiscal não Configurado!" & Chr(13) & Chr(10) &
               "Verifique o Nome do Relatório Configurado no [Cadastro de Filiais e/ou Cadastro de Séries].", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Return False
        Else
            ' frm_Chamou is set before Centra_Relatorio so the global records which screen asked
            ' for the report.
            frm_Chamou = "frm_Notas_Faturamento_Dinamico_Boletos"
            Centra_Relatorio(Ds_Relatorio, "DADOS DA NOTA FISCAL DE VENDA.", "Relatório de Nota Fiscal de Venda", New Opcoes_Relatorio(False, False, False), "", cdLancamento)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns True only when the client's state code is 23 and the material's NCM starts with one
    ''' of the listed prefixes. For example, NCM "22030000" matches "2203". The last entry is a full
    ''' eight-digit code, so it matches only that code or a longer one.
    ''' </summary>
    Public Function PertenceAoGrupoNcmNbsRioGrandeSul(ByVal codigoMaterial As Integer, ByVal codigoEstadoCliente As Integer) As Boolean

        Dim listaGrupoNcmNbs As String() = {"2203", "2204", "2205", "2206",
                                             "2207", "2208", "2401", "2402",
                                             "2403", "3301", "3302", "3303",
                                             "3304", "3305", "3306", "3307",
                                             "60119000"}

        If codigoEstadoCliente <> 23 Then
            Return False
        End If

        Dim codigoNcmMaterial = retornarValorConsulta(Of String)($"SELECT CD_NCM FROM TBL_MATERIAIS WHERE CD_MATERIAL = {codigoMaterial}", 0, False)
        For Each ncm As String In listaGrupoNcmNbs
            If codigoNcmMaterial.StartsWith(ncm) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Returns a comma-separated list of operation codes as text, passed to
    ''' ValidarTransportadorNacional. Saida gets "9, 10" and every other note type gets "8, 10".
    ''' </summary>
    Public Function OperacoesTransporte(ByVal tipoNota As Mivorio.Empresarial.Entities.Exportacoes.Siproquin.[Enum].TipoNota) As String
        If tipoNota = Mivorio.Empresarial.Entities.Exportacoes.Siproquin.[Enum].TipoNota.Saida Then
            Return "9, 10"
        End If
        Return "8, 10"
    End Function

    ''' <summary>
    ''' The carrier changes to the international one only when the note has items and the national
    ''' carrier check fails. Errors go to Trata_Erros and are not rethrown.
    ''' </summary>
    Public Sub ValidarTransportador(ByVal codigoLancamento As String, ByVal codigoEntidade As String, ByVal formulario As String, ByVal tipoNota As Mivorio.Empresarial.Entities.Exportacoes.Siproquin.[Enum].TipoNota)
        Try

            Dim validacaoArmazenamentoServico = New ValidacaoArmazenamentoInternacionalServico(RepositorioBaseEmpresarial.ObterInstancia, codigoLancamento, Codigo_Empresa, Codigo_Filial, tipoNota)

            If validacaoArmazenamentoServico.VerificarExisteItensNota Then
                If Not validacaoArmazenamentoServico.ValidarTransportadorNacional(OperacoesTransporte(tipoNota)) Then
                    validacaoArmazenamentoServico.AlterarTransportadorInternacional(codigoEntidade)
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An empty codigoLancamento returns True at once, with no service created.
    ''' </summary>
    Public Function ValidarArmazenamentoImportacao(ByVal codigoLancamento As String, ByVal codigoEntidade As String, ByVal formulario As String, ByVal tipoNota As Mivorio.Empresarial.Entities.Exportacoes.Siproquin.[Enum].TipoNota) As Boolean
        Try
            If codigoLancamento = "" Then
                Return True
            End If

            Dim validacaoArmazenamentoServico = New ValidacaoArmazenamentoInternacionalServico(RepositorioBaseEmpresarial.ObterInstancia, codigoLancamento, Codigo_Empresa, Codigo_Filial, tipoNota)

            ' AlterarArmazenamentoInternacional runs for every non-empty lancamento. Its returned
            ' responsible party decides whether a delivery address is needed.
            Dim responsavel = validacaoArmazenamentoServico.AlterarArmazenamentoInternacional()

            If responsavel = ResponsavelTransporte.EmpresaDestino Then
                If validacaoArmazenamentoServico.VerificarExisteEnderecosEntregaVinculadosEntidade(codigoEntidade) Then
                    frm_Nome = formulario
                    ' The search form returns the chosen address through the global
                    ' ItemEnderecoEntrega rather than a return value.
                    Centra_Pesquisa(frm_PesqEntidades_Endereco_Entrega, "frm_Entidades_Endereco_Entrega", False, False)
                    If ItemEnderecoEntrega <> "" Then 'Verificar se o usuário informou o local de Entrega
                        Call validacaoArmazenamentoServico.InserirDadosEnderecoEntregaInternacional(ItemEnderecoEntrega)
                    Else
                        ' An empty choice means the user closed the search without picking an
                        ' address, so the validation fails.
                        Return False
                    End If
                    ' The global is cleared after use so the next call cannot reuse this address.
                    ItemEnderecoEntrega = String.Empty
                Else
                    MsgBox("Não Foi Localizado outro endereço de entrega!", vbExclamation, My.Application.Info.Title)
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            ' After an exception the function reaches its end without a Return, so it yields
            ' False, the default Boolean.
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Entrada notes, or tipoOperacao 1 (the string is converted for the comparison), ask whether
    ''' this branch stores the goods. All other cases ask the user to choose between supplier and
    ''' outsourced storage, using Yes/No buttons.
    ''' </summary>
    Private Function MensagemNotaArmazenamento(ByVal tipoNota As Mivorio.Empresarial.Entities.Exportacoes.Siproquin.[Enum].TipoNota, ByVal tipoOperacao As String) As MsgBoxResult
        If tipoNota = Mivorio.Empresarial.Entities.Exportacoes.Siproquin.[Enum].TipoNota.Entrada OrElse tipoOperacao = 1 Then
            Return MsgBox("Armazenamento será nessa filial?", vbQuestion + vbYesNo, My.Application.Info.Title)
        End If
        Return MsgBox("Defina o responsável pelo Armazenamento:" & vbCrLf &
                                    "(F)ornecedor ou (T)erceirizada", vbQuestion + vbYesNo, My.Application.Info.Title)
    End Function

    Public Function BuscarPlacaKmOrdemServico(ByVal cdOrdem As Integer) As String
        ' Builds a label such as "OS:15 PLACA:ABC1234 KM:1200" in SQL. The mileage is cast to
        ' INTEGER first, so any fraction is dropped.
        Return retornarValorConsulta(Of String)(String.Format("SELECT 'OS:' + CONVERT(VARCHAR,CD_ORDEM) + ' PLACA:' + CONVERT(VARCHAR, NR_PLACA) + ' KM:' + CONVERT(VARCHAR, CONVERT(INTEGER,NR_QUILOMETRAGEM)) FROM TBL_ORDEM_SERVICO where CD_ORDEM = {0}", cdOrdem), Nothing, False)
    End Function

    ''' <summary>
    ''' Zero, a value with no comma in its string form, or one with exactly two digits after the
    ''' comma is returned unchanged. The comma test follows the current culture's decimal separator.
    ''' </summary>
    Public Function ArredondarValor(ByVal valorArredondar As Decimal, ByVal precisao As Integer) As Decimal
        If valorArredondar = 0 Then
            Return valorArredondar
        ElseIf Not valorArredondar.ToString.Contains(",") Then
            Return valorArredondar
        ElseIf valorArredondar.ToString.Split(",")(1).Length = 2 Then
            Return valorArredondar
        End If
        ' Scales the value by 10^precisao. For example, 0,150 with precisao 2 becomes 15.000,
        ' which hits the Mod 10 = 5 branch, so 0.5 is added and the result divided back to 0.155
        ' before formatting.
        Dim valorControle As Decimal = valorArredondar * System.Math.Pow(10, precisao)

        If valorControle Mod 10 = 5 Then
            Return Format((Convert.ToDouble(valorControle) + 0.5) / System.Math.Pow(10, precisao), "n2")
        End If

        ' Both exits format with "n2", so the result has two decimal places whatever precisao is.
        ' The string is converted back to Decimal on return.
        Return Format(valorControle / System.Math.Pow(10, precisao), "n2")
    End Function

    Public Function ObterNumeroCasasDecimaisQuantidade() As Integer
        Dim query As String = String.Format("SELECT NR_CASAS_DECIMAIS_QUANTIDADES
                FROM TBL_EMPRESAS_FILIAIS
                WHERE
                CD_EMPRESA = {0}
                AND CD_FILIAL = {1}", Codigo_Empresa, Codigo_Filial)
        ' Reads the branch's configured number of decimal places for quantities, for the current
        ' company and branch.
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(query)
    End Function

    Public Function ObterNumeroCasasDecimaisValorUnitario() As Integer
        Dim query As String = String.Format("SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO
                FROM TBL_EMPRESAS_FILIAIS
                WHERE
                CD_EMPRESA = {0}
                AND CD_FILIAL = {1}", Codigo_Empresa, Codigo_Filial)
        ' Same lookup as the quantity setting, but for unit price decimal places.
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(query)
    End Function

    ''' <summary>
    ''' Formats the value with the given number of decimals, then converts the resulting string back
    ''' to Decimal on return. Counts outside 0 to 7 match no case, so the function ends without a
    ''' Return and yields 0.
    ''' </summary>
    Public Function ConverterValorCasasDecimais(ByVal numeroCasasDecimais As Integer, ByVal valor As Decimal) As Decimal
        Select Case numeroCasasDecimais
            Case 0
                Return Format(Convert.ToDouble(valor), "#0")
            Case 1
                Return Format(Convert.ToDouble(valor), "#,#0.0")
            Case 2
                Return Format(Convert.ToDouble(valor), "#,##0.00")
            Case 3
                Return Format(Convert.ToDouble(valor), "#,###0.000")
            Case 4
                Return Format(Convert.ToDouble(valor), "#,####0.0000")
            Case 5
                Return Format(Convert.ToDouble(valor), "#,#####0.00000")
            Case 6
                Return Format(Convert.ToDouble(valor), "#,######0.000000")
            Case 7
                Return Format(Convert.ToDouble(valor), "#,#######0.0000000")
        End Select
    End Function

#End Region

End Module
