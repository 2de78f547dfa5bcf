' Shared helpers for the desktop application: translating function-key names to Windows
' virtual-key codes and back, configuring the certificate center and showing its state on a menu
' item, checking payments against an invoice total, and running small SQL lookups over the global
' CnBanco connection or the shared repository instance. Most methods report failures through
' Trata_Erros or a message box rather than throwing. For the certificate flow,
' ValidacaoCentralCertificado reads the stored setting, calls ConfigurarCentralCertificados only
' when none is stored, and then AtualizarStatusMenu. ValidarValorPagamentos hands the mismatch
' message to ValidarConfirmacaoFaturamentoPagamentoDivergente, and VerificarIntegracaoTalroLix
' runs the query built by RetornarSqlPesquisaEmpresaTalroLix.
Imports System.Data.OleDb
Imports System.Management
Imports System.Reflection

Imports System.Runtime.InteropServices
Imports System.Text
Imports ADODB
Imports Ninject
Imports nMivorio.Feed
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Repositorio.Estoque.Cadastros
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Negocios.Servicos.Interfaces
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Contabilidade
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.SuporteOnline
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.DBO

Partial Public Module Funcoes

    ''' <summary>
    ''' Public module-level fields form a single shared set for the whole program, so every reader
    ''' sees whatever value was written last.
    ''' </summary>
    Public nome, fantasia, status, message, cnpj, tipo, abertura As String
    ''' <summary>
    ''' The Object arrays sit beside flat code and text strings for the same item, so they can be
    ''' read whole or one field at a time.
    ''' </summary>
    Public atividade_principal() As Object
    Public atividade_principal_code, atividade_principal_text As String
    Public atividades_secundarias() As Object
    Public atividades_secundarias_code, atividades_secundarias_text, natureza_juridica, logradouro, numero, complemento, cep, bairro,
    municipio, uf, email, telefone, efr, situacao, data_situacao, motivo_situacao, situacao_especial, data_situacao_especial, capital_social As String

    ''' <summary>
    ''' Win32 declarations from user32; SetParent takes IntPtr handles, while FindWindow goes
    ''' through the ANSI entry point FindWindowA.
    ''' </summary>
    Private Declare Function SetParent Lib "user32" (ByVal hWndChild As System.IntPtr, ByVal hWndParent As System.IntPtr) As System.IntPtr

    Private Declare Function FindWindow Lib "user32.dll" _
   Alias "FindWindowA" (ByVal lpClassName As String, _
                          ByVal lpWindowName As String) As Long

    Private Declare Function OpenIcon Lib "user32" (ByVal hWnd As Long) As Long
    Private Declare Function SetForegroundWindow Lib "user32" _
        (ByVal hWnd As Long) As Long

    ''' <summary>
    ''' Standard ShowWindow command that restores a minimized window to its earlier size and
    ''' position.
    ''' </summary>
    Private Const SW_RESTORE As Integer = 9

    Private Declare Function ShowWindow Lib "user32" _
        (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean

    ''' <summary>
    ''' Module fields initialize in declaration order when the module is first used, so _contexto
    ''' must stay above the services built from it, or they would receive Nothing.
    ''' </summary>
    Private _contexto = IoC.Kernel.Get(Of BancoContexto)()
    Private viewModel As FuncoesViewModel = New FuncoesViewModel()
    ''' <summary>
    ''' These repositories and services are each built once from what
    ''' RepositorioBaseEmpresarial.ObterInstancia returns and are reused by every caller of the
    ''' module.
    ''' </summary>
    Private _repositorioBase = RepositorioBaseEmpresarial.ObterInstancia
    Private _entidadeRepositorio As New EntidadeRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Private _materialRepositorio As New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Private _buscaMaterialServico = New BuscaMaterialServico(_contexto)
    Private _classificacaoTributariaServico = New ClassificacaoTributariaServico(contexto:=_contexto)
    Private _contabilidadeRepositorio = New ContabilidadeRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Private _itemLancamentoServico = New ItemLancamentoServico(RepositorioBaseEmpresarial.ObterInstancia)
    Private _reformaTributariaServico = New ReformaTributariaServico(repositorio:=RepositorioBaseEmpresarial.ObterInstancia, contexto:=_contexto)
    Private _usuarioRepositorio = New UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Private _integracaoSigaServico = IoC.Kernel.Get(Of IIntegracaoSigaServico)()

    ''' <summary>
    ''' Buscar o Código Da Tecla de Acesso Rápido de Ativação do Processamento
    ''' </summary>
    ''' <param name="Tecla">Descrição da Tecla (F1, F2, F3 ....)</param>
    ''' <returns>Retorna o Código da Tecla Pesquisada</returns>
    ''' <remarks>
    ''' Alterado  : 14/08/08
    ''' Finalidade: Buscar o Código da Tecla
    ''' </remarks>
    Public Function Busca_CodTecla(ByVal Tecla As String) As Byte
        ' Codes follow the Windows virtual-key table, where F1 is 112 and each next key adds one,
        ' so "F5" gives 116. Text with no matching Case, including Nothing, leaves the result at
        ' the Byte default 0.
        Try
            Select Case Tecla
                Case "F1"
                    Busca_CodTecla = 112
                Case "F2"
                    Busca_CodTecla = 113
                Case "F3"
                    Busca_CodTecla = 114
                Case "F4"
                    Busca_CodTecla = 115
                Case "F5"
                    Busca_CodTecla = 116
                Case "F6"
                    Busca_CodTecla = 117
                Case "F7"
                    Busca_CodTecla = 118
                Case "F8"
                    Busca_CodTecla = 119
                Case "F9"
                    Busca_CodTecla = 120
                Case "F10"
                    Busca_CodTecla = 121
                Case "F11"
                    Busca_CodTecla = 122
                Case "F12"
                    Busca_CodTecla = 123
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Turns the stored certificate-center setting into a final on/off state and writes that state
    ''' into the text of the given menu item.
    ''' </summary>
    Public Sub ValidacaoCentralCertificado(menu As ToolStripMenuItem)
        ' A Nullable result without a value means the setting was never recorded, which is the
        ' only case where the user is prompted.
        Dim usoAtivo As Boolean? = Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados()

        If Not usoAtivo.HasValue Then
            usoAtivo = ConfigurarCentralCertificados()
        End If

        ' When the prompt runs, it returns False instead of Nothing when it fails, so usoAtivo has
        ' a value by this point whenever the stored setting did.
        If usoAtivo Then

            Try
                ' Loading the signing certificate here checks that the center is usable. Only
                ' InvalidOperationException is turned into an inactive status with a warning;
                ' other exceptions reach the caller.
                Variaveis.CentralCertificadosServico.ObterCertificadoParaAssinatura()

            Catch ex As InvalidOperationException
                usoAtivo = False
                MessageBox.Show(ex.Message, "Central de Certificados", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If

        AtualizarStatusMenu(menu, usoAtivo.GetValueOrDefault(False))
    End Sub

    ''' <summary>
    ''' Returns True only when the user accepts, picks a .pfx or .p12 file and types a non-blank
    ''' password. Every decline path first records the center as unused through
    ''' CadastrarCertificadoDigital(False, Nothing, Nothing).
    ''' </summary>
    Public Function ConfigurarCentralCertificados() As Boolean
        Try
            Dim resposta = MessageBox.Show("Novo recurso disponível: Central de Certificados." & vbCrLf & "Deseja utilizar agora?", "Central de Certificados", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If resposta <> DialogResult.Yes Then
                Variaveis.CentralCertificadosServico.CadastrarCertificadoDigital(False, Nothing, Nothing)
                Return False
            Else
                Using openFileDialog As New OpenFileDialog
                    With openFileDialog
                        .Title = "Selecione o Certificado Digital"
                        .Filter = "Certificado Digital (*.pfx;*.p12)|*.pfx;*.p12"

                        If .ShowDialog() <> DialogResult.OK Then
                            Variaveis.CentralCertificadosServico.CadastrarCertificadoDigital(False, Nothing, Nothing)
                            Return False
                        End If

                        Dim caminhoArquivoCertificado As String = .FileName
                        Dim senhaCertificado As String = Nothing

                        ' The password prompt is built in code instead of a designer form, with
                        ' fixed pixel positions for the label, the masked text box and the
                        ' buttons.
                        Dim formularioSenha = New Form() With {
                            .Width = 380,
                            .Height = 160,
                            .FormBorderStyle = FormBorderStyle.FixedDialog,
                            .StartPosition = FormStartPosition.CenterScreen,
                            .Text = "Senha do Certificado",
                            .MaximizeBox = False,
                            .MinimizeBox = False
                        }

                        Dim lblSenha = New Label() With {
                            .Left = 10,
                            .Top = 10,
                            .Text = "Digite a senha do certificado:",
                            .AutoSize = True
                        }

                        Dim txtSenha = New TextBox() With {
                            .Left = 10,
                            .Top = 35,
                            .Width = 340,
                            .PasswordChar = "*"c
                        }

                        Dim btnOk = New Button() With {
                            .Text = "OK",
                            .Left = 190,
                            .Top = 70,
                            .DialogResult = DialogResult.OK
                        }

                        Dim btnCancelar = New Button() With {
                            .Text = "Cancelar",
                            .Left = 270,
                            .Top = 70,
                            .DialogResult = DialogResult.Cancel
                        }

                        formularioSenha.Controls.Add(lblSenha)
                        formularioSenha.Controls.Add(txtSenha)
                        formularioSenha.Controls.Add(btnOk)
                        formularioSenha.Controls.Add(btnCancelar)
                        ' AcceptButton and CancelButton make Enter and Esc close the dialog with
                        ' OK and Cancel results.
                        formularioSenha.AcceptButton = btnOk
                        formularioSenha.CancelButton = btnCancelar

                        ' Any result other than OK leaves senhaCertificado as Nothing, so the
                        ' blank check below treats cancelling and an empty password the same way.
                        If formularioSenha.ShowDialog() = DialogResult.OK Then
                            senhaCertificado = txtSenha.Text
                        End If

                        If String.IsNullOrWhiteSpace(senhaCertificado) Then
                            Variaveis.CentralCertificadosServico.CadastrarCertificadoDigital(False, Nothing, Nothing)
                            Return False
                        End If

                        ' Path and password are passed on together, and only after both have been
                        ' checked.
                        Variaveis.CentralCertificadosServico.CadastrarCertificadoDigital(True, caminhoArquivoCertificado, senhaCertificado)

                        Return True
                    End With
                End Using
            End If

        Catch erro As Exception
            Trata_Erros($"{erro.Message}{vbCrLf}Natureza do Evento: {MethodBase.GetCurrentMethod().Name}", String.Empty, erro)
        End Try

        ' Reached only after an exception was handled; Nothing converted to Boolean gives False.
        Return Nothing
    End Function

    Public Sub AtualizarStatusMenu(menu As ToolStripMenuItem, usoAtivo As Boolean)
        Dim status As String = If(usoAtivo, "(Ativo)", "(Inativo)")

        ' The lazy pattern matches each parenthesised group on its own, so "Central de
        ' Certificados (Inativo)" becomes "Central de Certificados (Ativo)". Text without
        ' parentheses stays unchanged, and text with several groups has every group replaced.
        menu.Text = System.Text.RegularExpressions.Regex.Replace(menu.Text, "\(.*?\)", status)
    End Sub

    ''' <summary>
    ''' Reads the last number recorded for the series, company and branch. Nothing here increments
    ''' it, so the caller gets the stored value as it is.
    ''' </summary>
    Public Function ObterNovoNumeroDocumento(codigoSerie As Integer, codigoEmpresa As Long, codigoFilial As Long) As Integer

        Dim sql As New StringBuilder()

        sql.AppendLine("SELECT NR_ULTIMA_NOTA")
        sql.AppendLine("  FROM TBL_EMPRESAS_FILIAIS_SERIE_NOTAS")
        sql.AppendLine($" WHERE CD_SERIE = {codigoSerie}")
        sql.AppendLine($"   AND CD_EMPRESA = {codigoEmpresa}")
        sql.AppendLine($"   AND CD_FILIAL = {codigoFilial}")

        Return retornarValorConsulta(Of Integer)(sql.ToString(), 0, False)

    End Function

    Public Function RemoveQuebraDeLinha(ByVal strSource As String) As String
        ' VERIFICA QUEBRA DE LINHAS
        strSource = Replace(strSource, Chr(9), Chr(32))
        ' CR+LF is replaced before a lone LF so that one Windows line break becomes one space. A
        ' lone CR is not replaced.
        strSource = Replace(strSource, Chr(13) + Chr(10), Chr(32))
        strSource = Replace(strSource, Chr(10), Chr(32))

        ' Each pass halves runs of spaces, so three spaces become two and then one. The loop stops
        ' once no double space remains.
        While InStr(strSource, Chr(32) + Chr(32)) <> 0
            strSource = Replace(strSource, Chr(32) + Chr(32), Chr(32))
        End While
        ' Trim then drops the single spaces left at the ends, for example where the text began
        ' with a tab or ended with a line break.
        RemoveQuebraDeLinha = Trim(strSource)
    End Function

    ''' <summary>
    ''' Buscar o Nome Da Tecla de Acesso Rápido de Ativação do Processamento Atravéz do Código
    ''' </summary>
    ''' <param name="Cd_Tecla">Código da Tecla</param>
    ''' <returns>Retorna o Nome da Tecla Solicitada</returns>
    ''' <remarks>
    ''' Alterado  : 14/08/08
    ''' Finalidade: Buscar o Nome da Tecla com seu Código
    ''' </remarks>
    Public Function Busca_Descricao_Tecla(ByVal Cd_Tecla As Integer) As String
        ' Inverse of Busca_CodTecla over the same range 112 to 123, so passing in a code produced
        ' there gives back the original name. Any other code returns an empty string.
        Try
            Select Case Cd_Tecla
                Case 112
                    Busca_Descricao_Tecla = "F1"
                Case 113
                    Busca_Descricao_Tecla = "F2"
                Case 114
                    Busca_Descricao_Tecla = "F3"
                Case 115
                    Busca_Descricao_Tecla = "F4"
                Case 116
                    Busca_Descricao_Tecla = "F5"
                Case 117
                    Busca_Descricao_Tecla = "F6"
                Case 118
                    Busca_Descricao_Tecla = "F7"
                Case 119
                    Busca_Descricao_Tecla = "F8"
                Case 120
                    Busca_Descricao_Tecla = "F9"
                Case 121
                    Busca_Descricao_Tecla = "F10"
                Case 122
                    Busca_Descricao_Tecla = "F11"
                Case 123
                    Busca_Descricao_Tecla = "F12"
                Case Else
                    Busca_Descricao_Tecla = ""
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, "", Nothing)
            Busca_Descricao_Tecla = ""
        End Try
    End Function

    Public Function VerificarIntegracaoTalroLix() As Boolean
        ' The query selects the constant 1 for each matching configuration, so the value read is
        ' positive only when the current company and branch are set up for the integration.
        Dim qtdRegistroEmpresa = retornarValorConsulta(Of Integer)(RetornarSqlPesquisaEmpresaTalroLix(), 0, False)

        Return qtdRegistroEmpresa > 0
    End Function

    Public Function RecalcularFreteTipoOrcamento(codigoTipoOrcamento As Integer, codigoOrcamento As Integer)
        Try
            ' The freight of the quote type is subtracted inside a single UPDATE, so each call
            ' lowers the total again. Calling it twice for the same quote removes the freight
            ' twice.
            CnBanco.Execute("UPDATE TBL_ORCAMENTOS SET VL_TOTAL = VL_TOTAL - (SELECT VL_FRETE FROM TBL_TIPO_ORCAMENTO WHERE CD_TIPO_ORCAMENTO = " & codigoTipoOrcamento & ") WHERE CD_ORCAMENTO = " & codigoOrcamento)
            ' GravarMD5 runs on the same row filter right after the update, so it works from the
            ' reduced total.
            GravarMD5("CD_ORCAMENTO = " & codigoOrcamento, "TBL_ORCAMENTOS", "")
        Catch ex As Exception
            MsgBox("Ocorreu um erro ao recalcular o frete do tipo do orçamento", vbInformation + vbOKOnly, "Atenção")
        End Try
    End Function

    ''' <summary>
    ''' Returns False only when the payment form requires an installment check, an amount is still
    ''' open, payments exist and their sum differs from valorLancamento. For example, 100.00 against
    ''' payments of 60.00 and 30.00 shows the message and returns False. Every other path returns
    ''' True.
    ''' </summary>
    Public Function ValidarValorPagamentos(origem As OrigemPagamento, codigoLancamento As Integer, valorLancamento As Decimal) As Boolean
        Dim mensagemStatus As String = "Aguarde... Verificando Parcelas X Forma Pagamento."
        Atualizar_Menu_Status(mensagemStatus)


        Dim pagamentoNFServico = New PagamentoLancamentoServico(origem, TipoPagamento.Receber, codigoLancamento)

        Dim repositorio = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
        Dim formaPagamento = repositorio.ObterFormaPagamento(pagamentoNFServico.Lancamento.CodigoFormaPagamento)

        ' Payment forms without the installment flag skip the whole comparison.
        If Not formaPagamento.VerificarParcelas Then
            Return True
        End If

        Dim restante = pagamentoNFServico.CalcularValorRestante(0D)

        If restante > 0 AndAlso pagamentoNFServico.RetornarTodosPagamentos.Any() Then
            Dim pagamentos = pagamentoNFServico.RetornarTodosPagamentos.ToList()
            Dim totalPagamentos As Decimal = pagamentos.Sum(Function(x) x.Valor)

            If valorLancamento = totalPagamentos Then
                Return True
            End If

            ValidarConfirmacaoFaturamentoPagamentoDivergente(valorLancamento, totalPagamentos)
            ' The status bar is set back to "Pronto" only on the mismatch path, before False is
            ' returned.
            mensagemStatus = "Pronto"
            Atualizar_Menu_Status(mensagemStatus)

            Return False
        End If

        Return True
    End Function

    Private Sub ValidarConfirmacaoFaturamentoPagamentoDivergente(valorLancamento As Decimal, valorPagamento As Decimal)
        Dim mensagem As New StringBuilder()

        mensagem.AppendLine("Valor dos Pagamentos não Confere com Total da Nota Fiscal.")
        ' The "Standard" format uses the current culture's thousands separator and two decimals.
        ' The invoice total is converted to Double before formatting.
        mensagem.AppendLine($"Total Pagamentos: R$ {Format(valorPagamento, "Standard")}")
        mensagem.AppendLine($"Total NF: R$ {Format(CType(valorLancamento, Double), "Standard")}")

        MsgBox(mensagem.ToString(), vbExclamation, My.Application.Info.Title)
    End Sub

    Public Function RetornaItensNota(codigoEntrada As String, faturamento As Boolean) As List(Of String)
        Dim sql As New StringBuilder()

        ' The faturamento flag chooses between the purchase-entry tables joined on CD_ENTRADA and
        ' the billing tables joined on CD_LANCAMENTO. The WHERE and ON clauses follow the same
        ' choice, so the two stay consistent.
        sql.AppendLine("SELECT CD_MATERIAL FROM " & If(faturamento = False, "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "TBL_NOTAS_FATURAMENTO"))
        sql.AppendLine(" INNER JOIN " & If(faturamento = False, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "TBL_NOTAS_FATURAMENTO_ITENS"))
        sql.AppendLine(" ON " & If(faturamento = False, "TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA", "TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO"))
        ' The code is compared as quoted text with any embedded single quotes doubled, so a quote
        ' in codigoEntrada cannot end the literal.
        sql.AppendLine(" WHERE " & If(faturamento = False, "TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA", "TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO") & " = '" & Replace(codigoEntrada, "'", "''") & "'")
        sql.AppendLine($" AND CD_EMPRESA =  {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}")
        ' ORDER BY 1 sorts by the only selected column, so material codes come back from highest
        ' to lowest.
        sql.AppendLine(" ORDER BY 1 DESC")
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery(Of String)(sql.ToString())
    End Function

    Private Function RetornarSqlPesquisaEmpresaTalroLix() As String
        Dim sql As New StringBuilder

        sql.AppendLine("SELECT 1")
        sql.AppendLine("FROM TBL_EMPRESAS")
        sql.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO_CONFIGURACOES ON TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_EMPRESA = TBL_EMPRESAS.CD_EMPRESA")
        ' All conditions must hold together: company type 13, both the consumer key and the
        ' consumer secret non-empty, with ISNULL turning NULL into an empty string, and the
        ' company and branch currently held in Variaveis.
        sql.AppendLine("WHERE NR_TIPO_EMPRESA = 13")
        sql.AppendLine("		AND ISNULL(TBL_NOTAS_FATURAMENTO_CONFIGURACOES.DS_CONSUMER_KEY_TALROLIX, '') <> ''")
        sql.AppendLine("		AND ISNULL(TBL_NOTAS_FATURAMENTO_CONFIGURACOES.DS_CONSUMER_SECRET_TALROLIX, '') <> ''")
        sql.AppendLine($"		AND TBL_EMPRESAS.CD_EMPRESA = {Variaveis.Codigo_Empresa}")
        sql.AppendLine($"		AND TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_FILIAL = {Variaveis.Codigo_Filial}")

        Return sql.ToString()
    End Function

    Public Function VerificarExistenciaReceitasCrea(codigoFilial As Integer) As Boolean

        ' Only active revenue entries, those with X_INATIVA = 0, are counted for the given branch.
        ' A count of zero warns the user and returns False.
        Dim existemReceitas = retornarValorConsulta(Of Integer)($"Select COUNT(CD_RECEITA) FROM TBL_EMPRESAS_FILIAIS_RECEITAS_CREA WHERE X_INATIVA = 0 And CD_FILIAL = {codigoFilial}", 0, False)

        If existemReceitas = 0 Then
            MsgBox($"Não existe nenhuma receita ativa para a filial {codigoFilial}", vbInformation + vbOKOnly, "Empresarial")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Buscar o Último Código Identity Gerado na Conexão
    ''' </summary>
    ''' <param name="Tabela">Nome da Tabela</param>
    ''' <returns>Retorna o Código Identity Gerado</returns>
    ''' <remarks>
    ''' Alterado  : 14/08/08
    ''' Finalidade: Buscar o Código Identity
    ''' </remarks>
    Public Function Busca_Identity(ByVal Tabela As String) As Long
        ' An empty table name returns 0 without querying. Any other name leads to the same query,
        ' because @@IDENTITY does not depend on a table.
        Try
            If Len(Tabela) = 0 Then
                Busca_Identity = 0
                Exit Function
            Else
                ' DoEvents lets the status label repaint before the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Buscando Código da Tabela."
                Application.DoEvents()

                Dim rst As New Recordset, SQL As String = "", CD_IDENTY As Long = 0

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' @@IDENTITY gives the last identity value created on this connection in any
                    ' table, so it must run on the same CnBanco connection right after the insert
                    ' it refers to.
                    SQL = "Select @@IDENTITY As CD_IDENTY"

                    Call Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, "", 0, rst, SQL)
                    SQL = String.Empty

                    Dim identy As Object = .Fields("CD_IDENTY").Value
                    ' NULL, returned when the connection has not yet produced an identity, and
                    ' non-numeric values both become 0. After an exception the function also
                    ' returns its default of 0.
                    CD_IDENTY = If(Not IsDBNull(identy) AndAlso IsNumeric(identy), Convert.ToInt64(identy), 0)

                    .Close()
                End With
                rst = Nothing

                Busca_Identity = CD_IDENTY
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento " & MethodInfo.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function

    Public Function BuscaDadosCidadeEntidade(codigoEntidade As String, formulario As Form) As Recordset
        Dim rstDadosCidade As New Recordset()

        With rstDadosCidade
            .ActiveConnection = CnBanco
            ' A client-side cursor lets RecordCount below report the real row count.
            .CursorLocation = CursorLocationEnum.adUseClient
        End With

        Dim sql As New StringBuilder()

        ' The query joins entity to city and city to state to return the city code and name, the
        ' state code and the state abbreviation for one entity.
        sql.AppendLine("SELECT TBL_ENTIDADES.CD_CIDADE AS CD_CIDADE, TBL_ENDERECO_CIDADES.DS_CIDADE AS DS_CIDADE, TBL_ENDERECO_ESTADOS.CD_ESTADO AS CD_ESTADO, TBL_ENDERECO_ESTADOS.DS_UF AS DS_UF FROM TBL_ENTIDADES")
        sql.AppendLine("INNER JOIN TBL_ENDERECO_CIDADES")
        sql.AppendLine("ON TBL_ENTIDADES.CD_CIDADE = TBL_ENDERECO_CIDADES.CD_CIDADE")
        sql.AppendLine("INNER JOIN TBL_ENDERECO_ESTADOS")
        sql.AppendLine("ON TBL_ENDERECO_ESTADOS.CD_ESTADO = TBL_ENDERECO_CIDADES.CD_ESTADO")
        sql.AppendLine($"WHERE TBL_ENTIDADES.CD_ENTIDADE = '{Replace(codigoEntidade, "'", "''")}'")

        Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, formulario.Name, 0, rstDadosCidade, sql.ToString())

        ' With rows, the open recordset is returned and the caller must close it. Without rows, it
        ' is closed here and Nothing is returned.
        If rstDadosCidade.RecordCount > 0 Then
            Return rstDadosCidade
        Else
            rstDadosCidade.Close()
            Return Nothing
        End If
    End Function

End Module
