Imports System.Reflection

Partial Public Module Funcoes

#Region "INFORMAÇÕES EXTRAS DO REGISTRO"

    ''' <summary>Origem dos dados (CD_ORIGEM_DADOS) do registro que cada tela mostra, pelo nome da tela.</summary>
    Private ReadOnly Origem_Dados_Telas As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Guarda a origem dos dados (CD_ORIGEM_DADOS) do registro que a tela carregou, para as informações
    ''' do módulo (Informacao_Tabelas). Nothing, DBNull ou -1 (registro novo, tela limpa) tiram a origem.
    ''' Só com Opcoes.X_Informacoes.
    ''' </summary>
    Public Sub Set_Informacoes_Extras(ByVal Formulario As Form, ByVal Cd_Origem_Dados As Object, ByVal Opcoes As Opcoes_Informacoes_Extras)
        Try
            If Formulario Is Nothing OrElse Opcoes Is Nothing OrElse Not Opcoes.X_Informacoes Then Exit Sub
            If Cd_Origem_Dados Is Nothing OrElse IsDBNull(Cd_Origem_Dados) OrElse (IsNumeric(Cd_Origem_Dados) AndAlso CDbl(Cd_Origem_Dados) = -1) Then
                Origem_Dados_Telas.Remove(Formulario.Name)
            Else
                Origem_Dados_Telas(Formulario.Name) = CStr(Cd_Origem_Dados)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, If(Formulario Is Nothing, "", Formulario.Name), ex)
        End Try
    End Sub

    ''' <summary>Origem dos dados guardada por Set_Informacoes_Extras para a tela; vazio sem origem.</summary>
    Public Function Get_Informacoes_Extras(ByVal Formulario As Form) As String
        Dim Origem As String = ""
        If Formulario IsNot Nothing Then Origem_Dados_Telas.TryGetValue(Formulario.Name, Origem)
        Return If(Origem, "")
    End Function

#End Region

#Region "CONTAS CONTÁBEIS DAS ENTIDADES"

    ''' <summary>
    ''' Conta contábil de cliente da entidade no plano de contas da empresa (X_ATRIBUTO 1), pela
    ''' configuração do plano (TBL_CONTABIL_PLANO_CONTAS_CONFIGURACAO): classificação filha de
    ''' DS_CLASSIFICACAO_CLIENTE (DS_CLASSIFICACAO_EXTERIOR para estrangeira) e código na faixa
    ''' CD_CONTA_CTB_CLIENTE_INICIAL..FINAL. Conta que já existe para o documento só tem a descrição
    ''' atualizada. A conta fica vinculada à entidade em TBL_ENTIDADES_CONTA_CONTABEIS (CD_CONTA_CTB_CLI).
    ''' Com X_Lote (geração de várias entidades) não há mensagens.
    ''' </summary>
    Public Sub Gera_Conta_CTB_Clientes(ByVal Nr_CPFCNPJ As String, ByVal Ds_Entidade As String, ByVal X_Estrangeira As Boolean, ByVal Cod_Entidade As String,
                                       ByVal Cod_Empresa As Long, ByVal Nr_Registro_Internacional As String, ByVal X_Lote As Boolean)
        Gera_Conta_CTB_Entidade(True, Nr_CPFCNPJ, Ds_Entidade, X_Estrangeira, Cod_Entidade, Cod_Empresa, Nr_Registro_Internacional, X_Lote)
    End Sub

    ''' <summary>Como Gera_Conta_CTB_Clientes, para a conta de fornecedor (X_ATRIBUTO 2, CD_CONTA_CTB_FOR).</summary>
    Public Sub Gera_Conta_CTB_Fornecedor(ByVal Nr_CPFCNPJ As String, ByVal Ds_Entidade As String, ByVal X_Estrangeira As Boolean, ByVal Cod_Entidade As String,
                                         ByVal Cod_Empresa As Long, ByVal Nr_Registro_Internacional As String, ByVal X_Lote As Boolean)
        Gera_Conta_CTB_Entidade(False, Nr_CPFCNPJ, Ds_Entidade, X_Estrangeira, Cod_Entidade, Cod_Empresa, Nr_Registro_Internacional, X_Lote)
    End Sub

    ''' <summary>Gera_Conta_CTB_Clientes em cada empresa que tem o plano de contas configurado.</summary>
    Public Sub Gera_Conta_CTB_Clientes_Todas_Empresas(ByVal Nr_CPFCNPJ As String, ByVal Ds_Entidade As String, ByVal X_Estrangeira As Boolean, ByVal Cod_Entidade As String,
                                                      ByVal Nr_Registro_Internacional As String)
        For Each Cod_Empresa As Long In Empresas_Plano_Contas_Configurado()
            Gera_Conta_CTB_Entidade(True, Nr_CPFCNPJ, Ds_Entidade, X_Estrangeira, Cod_Entidade, Cod_Empresa, Nr_Registro_Internacional, False)
        Next
    End Sub

    ''' <summary>Gera_Conta_CTB_Fornecedor em cada empresa que tem o plano de contas configurado.</summary>
    Public Sub Gera_Conta_CTB_Fornecedor_Todas_Empresas(ByVal Nr_CPFCNPJ As String, ByVal Ds_Entidade As String, ByVal X_Estrangeira As Boolean, ByVal Cod_Entidade As String,
                                                        ByVal Nr_Registro_Internacional As String)
        For Each Cod_Empresa As Long In Empresas_Plano_Contas_Configurado()
            Gera_Conta_CTB_Entidade(False, Nr_CPFCNPJ, Ds_Entidade, X_Estrangeira, Cod_Entidade, Cod_Empresa, Nr_Registro_Internacional, False)
        Next
    End Sub

    ''' <summary>
    ''' Sem geração automática de contas: a entidade sem conta de cliente na empresa fica com a conta
    ''' padrão do contas a receber da filial (TBL_FINANCEIRO_CONFIGURACOES.CD_CONTA_CONTABIL_PADRAO;
    ''' CD_CONTA_CTB_CLIENTE_EXTERIOR para estrangeira).
    ''' </summary>
    Public Sub Gerar_Conta_CTB_Clientes_Diversos(ByVal Formulario As Form, ByVal Cod_Entidade As String, ByVal X_Estrangeira As Boolean)
        Try
            If Not IsNumeric(Cod_Entidade) Then Exit Sub
            Dim Conta As Object = Busca_Valor_Parametros("SELECT " & If(X_Estrangeira, "CD_CONTA_CTB_CLIENTE_EXTERIOR", "CD_CONTA_CONTABIL_PADRAO") &
                                                         " FROM DBO.TBL_FINANCEIRO_CONFIGURACOES WHERE CD_FILIAL = ? AND CD_EMPRESA = ?", Codigo_Filial, Codigo_Empresa)
            If IsNumeric(Conta) Then Vincula_Conta_CTB_Entidade(True, CLng(Cod_Entidade), Codigo_Empresa, CLng(Conta), False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, If(Formulario Is Nothing, "", Formulario.Name), ex)
        End Try
    End Sub

    ''' <summary>Como Gerar_Conta_CTB_Clientes_Diversos, com a conta padrão do contas a pagar (CD_CONTA_CONTABIL_PADRAO_CP).</summary>
    Public Sub Gerar_Conta_CTB_Fornecedor_Diversos(ByVal Formulario As Form, ByVal Cod_Entidade As String)
        Try
            If Not IsNumeric(Cod_Entidade) Then Exit Sub
            Dim Conta As Object = Busca_Valor_Parametros("SELECT CD_CONTA_CONTABIL_PADRAO_CP FROM DBO.TBL_FINANCEIRO_CONFIGURACOES WHERE CD_FILIAL = ? AND CD_EMPRESA = ?",
                                                         Codigo_Filial, Codigo_Empresa)
            If IsNumeric(Conta) Then Vincula_Conta_CTB_Entidade(False, CLng(Cod_Entidade), Codigo_Empresa, CLng(Conta), False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, If(Formulario Is Nothing, "", Formulario.Name), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Conta corrente de adiantamento da entidade (TBL_FINANCEIRO_CONTA_CORRENTE) na conta contábil
    ''' Cod_Conta_CTB, quando a entidade ainda não tem uma nessa conta: X_Cliente marca
    ''' X_CONTA_ADIANTAMENTO_CLIENTE e X_Fornecedor marca X_CONTA_ADIANTAMENTO.
    ''' </summary>
    Public Sub Gerar_Conta_Corrente_Aditantamento(ByVal Cod_Conta_CTB As String, ByVal Cod_Entidade As String, ByVal Ds_Entidade As String,
                                                  ByVal X_Cliente As Boolean, ByVal X_Fornecedor As Boolean)
        Try
            If Not IsNumeric(Cod_Entidade) OrElse Not IsNumeric(Cod_Conta_CTB) Then Exit Sub

            If CLng(Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_ENTIDADE = ? AND CD_CONTA_CTB = ?",
                                           CLng(Cod_Entidade), CLng(Cod_Conta_CTB))) > 0 Then Exit Sub

            Executar_Consulta("INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE (CD_USUARIO, CD_USUARIOAT, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CTB, DS_CONTA_CORRENTE, " &
                              "X_CONTA_ADIANTAMENTO, X_CONTA_ADIANTAMENTO_CLIENTE, DT_CADASTRO, DT_ATUALIZACAO) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, GETDATE(), GETDATE())",
                              Codigo_Usuario, Codigo_Usuario, Codigo_Empresa, Codigo_Filial, CLng(Cod_Entidade), CLng(Cod_Conta_CTB),
                              Left("ADIANTAMENTO " & UCase(Trim(Ds_Entidade)), 100), CLng(If(X_Fornecedor, 1, 0)), CLng(If(X_Cliente, 1, 0)))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
        End Try
    End Sub

    ''' <summary>Empresas com configuração do plano de contas.</summary>
    Private Function Empresas_Plano_Contas_Configurado() As List(Of Long)
        Dim Empresas As New List(Of Long)
        Try
            Dim Tb As ADODB.Recordset = Executar_Consulta("SELECT DISTINCT CD_EMPRESA FROM DBO.TBL_CONTABIL_PLANO_CONTAS_CONFIGURACAO WHERE CD_EMPRESA > ?", 0L)
            Do While Not Tb.EOF
                Empresas.Add(CLng(Tb.Fields("CD_EMPRESA").Value))
                Tb.MoveNext()
            Loop
            Tb.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
        End Try
        Return Empresas
    End Function

    Private Sub Gera_Conta_CTB_Entidade(ByVal X_Conta_Cliente As Boolean, ByVal Nr_CPFCNPJ As String, ByVal Ds_Entidade As String, ByVal X_Estrangeira As Boolean,
                                        ByVal Cod_Entidade As String, ByVal Cod_Empresa As Long, ByVal Nr_Registro_Internacional As String, ByVal X_Lote As Boolean)
        Try
            Dim Documento As String = Trim(If(X_Estrangeira AndAlso Trim(Nr_Registro_Internacional) <> "", Nr_Registro_Internacional, Nr_CPFCNPJ))
            If Documento = "" OrElse Trim(Ds_Entidade) = "" Then Exit Sub
            Dim Atributo As String = If(X_Conta_Cliente, "1", "2")
            Dim Ds_Conta As String = Left(UCase(Trim(Ds_Entidade)), 100)

            Dim Conta_Existente As Object = Busca_Valor_Parametros("SELECT CD_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE NR_CPFCNPJ = ? AND X_ATRIBUTO = ? AND CD_EMPRESA = ?",
                                                                   Documento, Atributo, Cod_Empresa)
            If IsNumeric(Conta_Existente) Then
                Executar_Consulta("UPDATE DBO.TBL_CONTABIL_PLANO_CONTAS SET DS_CONTA = ?, CD_USUARIOAT = ?, DT_ATUALIZACAO = GETDATE() WHERE CD_CONTA = ? AND CD_EMPRESA = ?",
                                  Ds_Conta, Codigo_Usuario, CLng(Conta_Existente), Cod_Empresa)
                If IsNumeric(Cod_Entidade) Then Vincula_Conta_CTB_Entidade(X_Conta_Cliente, CLng(Cod_Entidade), Cod_Empresa, CLng(Conta_Existente), True)
                Exit Sub
            End If

            Dim Tipo As String = If(X_Conta_Cliente, "CLIENTE", "FORNECEDOR")
            Dim Tb As ADODB.Recordset = Executar_Consulta("SELECT DS_CLASSIFICACAO_" & Tipo & " AS DS_CLASSIFICACAO, DS_CLASSIFICACAO_" & If(X_Conta_Cliente, "EXTERIOR", "FORNECEDOR_EXTERIOR") & " AS DS_CLASSIFICACAO_EXTERIOR, " &
                                                          "CD_CONTA_CTB_" & Tipo & "_INICIAL AS CD_INICIAL, CD_CONTA_CTB_" & Tipo & "_FINAL AS CD_FINAL " &
                                                          "FROM DBO.TBL_CONTABIL_PLANO_CONTAS_CONFIGURACAO WHERE CD_EMPRESA = ?", Cod_Empresa)
            If Tb.RecordCount = 0 Then
                Tb.Close()
                Exit Sub
            End If
            Dim Classificacao_Pai As String = Trim(Convert.ToString(If(X_Estrangeira AndAlso Not IsDBNull(Tb.Fields("DS_CLASSIFICACAO_EXTERIOR").Value) AndAlso Trim(Tb.Fields("DS_CLASSIFICACAO_EXTERIOR").Value) <> "",
                                                                  Tb.Fields("DS_CLASSIFICACAO_EXTERIOR").Value, Tb.Fields("DS_CLASSIFICACAO").Value)))
            Dim Cod_Inicial As Object = Tb.Fields("CD_INICIAL").Value
            Dim Cod_Final As Object = Tb.Fields("CD_FINAL").Value
            Tb.Close()
            If Classificacao_Pai = "" OrElse Not IsNumeric(Cod_Inicial) OrElse Not IsNumeric(Cod_Final) Then Exit Sub

            ' Próximo código livre da faixa configurada
            Dim Ultima_Conta As Object = Busca_Valor_Parametros("SELECT MAX(CD_CONTA) FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_EMPRESA = ? AND CD_CONTA BETWEEN ? AND ?",
                                                                Cod_Empresa, CLng(Cod_Inicial), CLng(Cod_Final))
            Dim Nova_Conta As Long = If(IsNumeric(Ultima_Conta), CLng(Ultima_Conta) + 1, CLng(Cod_Inicial))
            If Nova_Conta > CLng(Cod_Final) Then
                If Not X_Lote Then MsgBox("Faixa de Contas Contábeis de " & StrConv(Tipo, VbStrConv.ProperCase) & " Esgotada na Empresa " & Cod_Empresa & "!" & vbNewLine &
                                          "Verifique a Configuração do Plano de Contas.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Próxima classificação filha da classificação configurada (mesmo número de dígitos das irmãs)
            Dim Sequencia As Long = 0, Digitos As Integer = 4
            Tb = Executar_Consulta("SELECT DS_CLASSIFICACAO FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_EMPRESA = ? AND DS_CLASSIFICACAO LIKE ?", Cod_Empresa, Classificacao_Pai & ".%")
            Do While Not Tb.EOF
                Dim Resto As String = Mid(Convert.ToString(Tb.Fields("DS_CLASSIFICACAO").Value), Len(Classificacao_Pai) + 2)
                If Resto <> "" AndAlso Resto.IndexOf(".") < 0 AndAlso IsNumeric(Resto) Then
                    Digitos = Len(Resto)
                    If CLng(Resto) > Sequencia Then Sequencia = CLng(Resto)
                End If
                Tb.MoveNext()
            Loop
            Tb.Close()
            Dim Classificacao As String = Classificacao_Pai & "." & (Sequencia + 1).ToString().PadLeft(Digitos, "0"c)

            Executar_Consulta("INSERT INTO DBO.TBL_CONTABIL_PLANO_CONTAS (CD_USUARIO, CD_USUARIOAT, CD_CONTA, CD_EMPRESA, DS_CONTA, DS_CLASSIFICACAO, DS_ABREVIACAO, NR_CPFCNPJ, " &
                              "NR_NIVEL, NR_NATUREZA, X_TIPO, X_ATIVO, X_CONTA_IMPOSTO, X_ATRIBUTO, DT_CADASTRO, DT_ATUALIZACAO) " &
                              "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, GETDATE(), GETDATE())",
                              Codigo_Usuario, Codigo_Usuario, Nova_Conta, Cod_Empresa, Ds_Conta, Classificacao, Left(Ds_Conta, 20), Documento,
                              CStr(Classificacao.Split("."c).Length), If(X_Conta_Cliente, "D", "C"), 0L, 1L, 0L, Atributo)

            If IsNumeric(Cod_Entidade) Then Vincula_Conta_CTB_Entidade(X_Conta_Cliente, CLng(Cod_Entidade), Cod_Empresa, Nova_Conta, True)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Vincula a conta à entidade na empresa (TBL_ENTIDADES_CONTA_CONTABEIS, CD_CONTA_CTB_CLI ou
    ''' CD_CONTA_CTB_FOR). Sem X_Substituir a conta já informada fica.
    ''' </summary>
    Private Sub Vincula_Conta_CTB_Entidade(ByVal X_Conta_Cliente As Boolean, ByVal Cod_Entidade As Long, ByVal Cod_Empresa As Long, ByVal Cod_Conta As Long, ByVal X_Substituir As Boolean)
        Dim Coluna As String = If(X_Conta_Cliente, "CD_CONTA_CTB_CLI", "CD_CONTA_CTB_FOR")
        Dim Cod_ID As Object = Busca_Valor_Parametros("SELECT CD_ID FROM DBO.TBL_ENTIDADES_CONTA_CONTABEIS WHERE CD_ENTIDADE = ? AND CD_EMPRESA = ?", Cod_Entidade, Cod_Empresa)
        If IsNumeric(Cod_ID) Then
            Executar_Consulta("UPDATE DBO.TBL_ENTIDADES_CONTA_CONTABEIS SET " & Coluna & " = ?, CD_USUARIOAT = ?, DT_ATUALIZACAO = GETDATE() WHERE CD_ID = ?" &
                              If(X_Substituir, "", " AND " & Coluna & " IS NULL"), Cod_Conta, Codigo_Usuario, CLng(Cod_ID))
        Else
            Executar_Consulta("INSERT INTO DBO.TBL_ENTIDADES_CONTA_CONTABEIS (CD_USUARIO, CD_USUARIOAT, CD_EMPRESA, CD_ENTIDADE, " & Coluna & ", DT_CADASTRO, DT_ATUALIZACAO) " &
                              "VALUES (?, ?, ?, ?, ?, GETDATE(), GETDATE())", Codigo_Usuario, Codigo_Usuario, Cod_Empresa, Cod_Entidade, Cod_Conta)
        End If
    End Sub

#End Region

#Region "ESTOQUE POR ALMOXARIFADO E LOTE"

    ''' <summary>
    ''' Com controle por almoxarifado, almoxarifado e lote informados: o saldo do material nesse lote e
    ''' almoxarifado da filial (entradas menos saídas de SEL_MATERIAIS_KARDEX_ESTOQUE_LOTES), menos as
    ''' quantidades dos pedidos em aberto quando validaQuantidadeVendasAbertas, tem de cobrir a
    ''' quantidade; senão lança EstoqueExcessao com a mensagem que as telas mostram.
    ''' </summary>
    Public Sub ValidarEstoqueAlmoxarifadoLote(ByVal codigoMaterial As Integer, ByVal codigoAlmoxarifado As Integer, ByVal codigoLote As Integer,
                                              ByVal quantidade As Decimal, ByVal validaQuantidadeVendasAbertas As Boolean)
        If X_Controle_por_Almoxarifado <> 1 OrElse codigoMaterial <= 0 OrElse codigoAlmoxarifado <= 0 OrElse codigoLote <= 0 Then Exit Sub

        Dim Saldo As Object = Busca_Valor_Parametros("SELECT SUM(NR_ENTRADA) - SUM(NR_SAIDA) FROM DBO.SEL_MATERIAIS_KARDEX_ESTOQUE_LOTES " &
                                                     "WHERE CD_MATERIAL = ? AND CD_LOTE = ? AND CD_ALMOXARIFADO = ? AND CD_FILIAL = ? AND CD_EMPRESA = ?",
                                                     CLng(codigoMaterial), CLng(codigoLote), CLng(codigoAlmoxarifado), Codigo_Filial, Codigo_Empresa)
        Dim Disponivel As Decimal = If(IsNumeric(Saldo), CDec(Saldo), 0D)

        Dim Pedidos_Abertos As Decimal = 0D
        If validaQuantidadeVendasAbertas Then
            Dim Soma As Object = Busca_Valor_Parametros("SELECT SUM(NR_QUANTIDADE) FROM DBO.SEL_PEDIDOS_ITENS WHERE CD_MATERIAL = ? AND CD_LOTE = ? AND CD_ALMOXARIFADO = ? " &
                                                        "AND X_FINALIZACAO = 0 AND X_PERDIDO = 0 AND X_ORCAMENTO = 0 AND CD_EMPRESA = ? AND CD_FILIAL = ?",
                                                        CLng(codigoMaterial), CLng(codigoLote), CLng(codigoAlmoxarifado), Codigo_Empresa, Codigo_Filial)
            If IsNumeric(Soma) Then Pedidos_Abertos = CDec(Soma)
        End If

        If Disponivel - Pedidos_Abertos < quantidade Then
            Throw New Mivorio.Empresarial.Entities.Excecoes.EstoqueExcessao("Quantidade Solicitada Indisponível no Estoque do Almoxarifado/Lote." & vbNewLine & vbNewLine &
                                                                            "Estoque Disponível: " & Format(Disponivel - Pedidos_Abertos, "#,##0.00") & vbNewLine &
                                                                            "Quantidade Solicitada: " & Format(quantidade, "#,##0.00") & vbNewLine &
                                                                            "PRODUTO: " & codigoMaterial & vbNewLine &
                                                                            "ALMOXARIFADO: " & codigoAlmoxarifado & vbNewLine &
                                                                            "LOTE: " & codigoLote)
        End If
    End Sub

#End Region

#Region "SINTEGRA"

    ''' <summary>
    ''' Endereço da consulta pública do SINTEGRA da UF (os mesmos que frmFornecedorSimplificado abre);
    ''' vazio para UF sem consulta conhecida.
    ''' </summary>
    Public Function ObterUrlSintegra(ByVal Ds_UF As String) As String
        Select Case UCase(Trim(If(Ds_UF, "")))
            Case "AC" : Return "http://sefaznet.ac.gov.br/portalsefaz/servlet/hpfsinco"
            Case "AL" : Return "http://www.sefaz.al.gov.br/asp/sintegra/sintegra.asp?estado=AL"
            Case "AP" : Return "http://www.sintegra.ap.gov.br/"
            Case "AM" : Return "http://www.sefaz.am.gov.br/sintegra/sintegra0.asp"
            Case "BA" : Return "http://www.sefaz.ba.gov.br/Sintegra/sintegra.asp?estado=BA"
            Case "CE" : Return "http://www.sefaz.ce.gov.br/Sintegra/Sintegra.Asp?estado=CE"
            Case "DF" : Return "http://www.fazenda.df.gov.br/area.cfm?id_area=110"
            Case "ES" : Return "http://www.sintegra.es.gov.br/"
            Case "GO" : Return "http://www.sefaz.go.gov.br/sintegra/sintegra.asp"
            Case "MA" : Return "http://www.sefaz.ma.gov.br/sintegra/sintegra.asp"
            Case "MT" : Return "http://www.sefaz.mt.gov.br/sid/consulta/infocadastral/consultar/publica"
            Case "MS" : Return "http://www.sintegra.ms.gov.br/sintegra.asp?estado=ms"
            Case "MG" : Return "http://www.sintegra.fazenda.mg.gov.br/"
            Case "PA" : Return "http://www.sefa.pa.gov.br/sintegra/consultapublica/index.cfm?fuseaction=inicio"
            Case "PB" : Return "http://sintegra.receita.pb.gov.br/sintegra/sintegra.asp?estado=pb"
            Case "PR" : Return "http://www.sintegra.fazenda.pr.gov.br/sintegra/"
            Case "PE" : Return "http://www.sintegra.sefaz.pe.gov.br/"
            Case "PI" : Return "http://web.sintegra.sefaz.pi.gov.br/"
            Case "RJ" : Return "http://www.fazenda.rj.gov.br/projetoCPS"
            Case "RN" : Return "http://ww3.set.rn.gov.br/sintegra"
            Case "RS" : Return "http://www.sefaz.rs.gov.br/asp/SEF_root/inf/sintegra_entrada.asp"
            Case "RO" : Return "http://www.sefin.ro.gov.br/sint_consul.asp"
            Case "RR" : Return "http://sintegra.sefaz.rr.gov.br/"
            Case "SC" : Return "http://sistemas.sef.sc.gov.br/sintegra"
            Case "SP" : Return "http://pfeserv1.fazenda.sp.gov.br/sintegrapfe/sintegra.html"
            Case "SE" : Return "http://www.sefaz.se.gov.br/sintegra"
            Case "TO" : Return "http://sintegra.sefaz.to.gov.br/"
            Case "SU" : Return "http://www.suframa.gov.br/sintegra"
            Case Else : Return ""
        End Select
    End Function

#End Region

#Region "PESQUISA DE PRODUTO (ObterProduto)"

    ''' <summary>
    ''' Produtos da consulta SqlPesquisaProduto com o filtro WhereProduto: um só volta direto; vários
    ''' abrem a pesquisa de produtos restrita a eles (frm_PesqMateriais em modo "ObterProduto", ou
    ''' "ObterProdutoServico" para serviços) e volta o escolhido; nenhum, ou a pesquisa fechada sem
    ''' escolha, dá Nothing.
    ''' </summary>
    Private Function ObterProdutoPesquisa(ByVal SqlPesquisaProduto As String, ByVal WhereProduto As String, ByVal ObterServico As Boolean, ByVal ExibirFormularioPesquisaServico As Boolean) As ADODB.Recordset
        Dim Produtos As ADODB.Recordset = Abrir_Produtos(SqlPesquisaProduto, WhereProduto)
        If Produtos.RecordCount = 0 Then
            Produtos.Close()
            Return Nothing
        End If
        If Produtos.RecordCount = 1 Then Return Produtos

        Dim Codigos As New List(Of String)
        Do While Not Produtos.EOF
            Codigos.Add(Convert.ToString(Produtos.Fields("CD_MATERIAL").Value))
            Produtos.MoveNext()
        Loop
        Produtos.Close()
        Variaveis.ListaCodigosProdutoPesquisado = String.Join(",", Codigos.Distinct())

        Dim Codigo As String = Escolher_Produto_Pesquisa(If(ObterServico OrElse ExibirFormularioPesquisaServico, "ObterProdutoServico", "ObterProduto"))
        If Codigo = "" Then Return Nothing
        Return Abrir_Produtos(SqlPesquisaProduto, String.Format(" AND (CD_MATERIAL = {0})", Codigo))
    End Function

    ''' <summary>
    ''' Abre a pesquisa de produtos com a descrição digitada (modo "ObterProdutoDescricao", ou
    ''' "ObterProdutoServicoDescricao" para serviços) e volta o produto escolhido na consulta
    ''' SqlPesquisaProduto; sem escolha lança ProdutoNaoRetornadoException.
    ''' </summary>
    Private Function ObterProdutoPesquisaDescricao(ByVal SqlPesquisaProduto As String, ByVal DescricaoProduto As String, ByVal ObterServico As Boolean, ByVal ExibirFormularioPesquisaServico As Boolean) As ADODB.Recordset
        Variaveis.DescricaoProdutoPesquisado = If(DescricaoProduto, "")
        Dim Codigo As String = Escolher_Produto_Pesquisa(If(ObterServico OrElse ExibirFormularioPesquisaServico, "ObterProdutoServicoDescricao", "ObterProdutoDescricao"))
        If Codigo <> "" Then
            Dim Produto As ADODB.Recordset = Abrir_Produtos(SqlPesquisaProduto, String.Format(" AND (CD_MATERIAL = {0})", Codigo))
            If Produto.RecordCount > 0 Then Return Produto
            Produto.Close()
        End If
        Throw New Mivorio.Empresarial.Entities.Excecoes.ProdutoNaoRetornadoException("Nenhum Produto Encontrado.")
    End Function

    Private Function Abrir_Produtos(ByVal SqlPesquisaProduto As String, ByVal WhereProduto As String) As ADODB.Recordset
        Dim Produtos As New ADODB.Recordset
        Produtos.ActiveConnection = ConexaoBd.CnBanco
        Produtos.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, Produtos, SqlPesquisaProduto & " " & WhereProduto)
        Return Produtos
    End Function

    ''' <summary>
    ''' Mostra frm_PesqMateriais no modo dado (frm_Nome e frm_Chamou) e devolve o código escolhido
    ''' (o primeiro de codigos_Pesquisados); vazio quando nada foi escolhido.
    ''' </summary>
    Private Function Escolher_Produto_Pesquisa(ByVal Modo As String) As String
        Variaveis.SelecionouRegistroPesquisa = False
        Variaveis.codigos_Pesquisados = ""
        Variaveis.Codigo_Pesquisado = 0
        frm_Nome = Modo
        frm_Chamou = Modo
        ExibirFormularioPesquisa(Of frm_PesqMateriais)(New ExibirFormularioPesquisaOpcoes())
        frm_Chamou = ""
        If Variaveis.SelecionouRegistroPesquisa AndAlso Trim(Variaveis.codigos_Pesquisados) <> "" Then
            Dim Primeiro As String = Trim(Split(Variaveis.codigos_Pesquisados, ";")(0))
            If IsNumeric(Primeiro) Then Return CStr(CLng(Primeiro))
        End If
        If IsNumeric(Variaveis.Codigo_Pesquisado) AndAlso CDbl(Variaveis.Codigo_Pesquisado) > 0 Then Return CStr(CLng(Variaveis.Codigo_Pesquisado))
        Return ""
    End Function

#End Region

#Region "PARCELAS DO CONTAS A RECEBER"

    ''' <summary>
    ''' Parcelas do título a receber (TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS) pelos dias da forma de
    ''' pagamento (TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS; sem dias, uma parcela): o valor (mais o
    ''' acréscimo, menos o desconto) e a comissão divididos em partes iguais, os centavos que sobram
    ''' nas primeiras parcelas. Com vencimento informado a primeira vence nele e as outras guardam a
    ''' distância de dias da forma; senão vencem na emissão mais os dias. Com melhor dia (o da forma de
    ''' pagamento quando X_Validar_Melhor_Dia, senão o do cliente) o vencimento vai para esse dia.
    ''' </summary>
    Public Sub Gerar_Parcelas_CR(ByVal Cd_Lancamento As Object, ByVal Vl_Titulo As Object, ByVal Vl_Saldo_Calculado As Object, ByVal Cod_Cliente As Object,
                                 ByVal Nr_Melhor_Dia As Object, ByVal Nr_Melhor_Dia_Forma_Pagamento As Object, ByVal X_Validar_Melhor_Dia As Object,
                                 ByVal Dt_Vencimento As String, ByVal Dt_Emissao As String, ByVal Cod_Forma_Pagamento As Object,
                                 ByVal Vl_Desconto As Object, ByVal Vl_Acrescimo As Object, ByVal Cod_Carteira As Object, ByVal Vl_Comissao As Object)
        Try
            If Not IsNumeric(Cd_Lancamento) OrElse Not IsNumeric(Vl_Titulo) Then Exit Sub
            Dim Total As Decimal = CDec(Vl_Titulo) + If(IsNumeric(Vl_Acrescimo), CDec(Vl_Acrescimo), 0D) - If(IsNumeric(Vl_Desconto), CDec(Vl_Desconto), 0D)
            If Total <= 0 Then Exit Sub
            Dim Comissao As Decimal = If(IsNumeric(Vl_Comissao), CDec(Vl_Comissao), 0D)
            If Not IsDate(Dt_Emissao) Then Dt_Emissao = Busca_DataHora_Servidor(1)

            Dim Dias As New List(Of Integer)
            If IsNumeric(Cod_Forma_Pagamento) Then
                Dim Tb As ADODB.Recordset = Executar_Consulta("SELECT NR_DIAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE CD_FORMA_PAGAMENTO = ? ORDER BY CD_ITEM", CLng(Cod_Forma_Pagamento))
                Do While Not Tb.EOF
                    Dias.Add(If(IsNumeric(Tb.Fields("NR_DIAS").Value), CInt(Tb.Fields("NR_DIAS").Value), 0))
                    Tb.MoveNext()
                Loop
                Tb.Close()
            End If
            If Dias.Count = 0 Then Dias.Add(0)

            Dim Melhor_Dia As Integer = 0
            If X_Validar_Melhor_Dia IsNot Nothing AndAlso Not IsDBNull(X_Validar_Melhor_Dia) AndAlso CBool(X_Validar_Melhor_Dia) AndAlso IsNumeric(Nr_Melhor_Dia_Forma_Pagamento) AndAlso CInt(Nr_Melhor_Dia_Forma_Pagamento) > 0 Then
                Melhor_Dia = CInt(Nr_Melhor_Dia_Forma_Pagamento)
            ElseIf IsNumeric(Nr_Melhor_Dia) AndAlso CInt(Nr_Melhor_Dia) > 0 Then
                Melhor_Dia = CInt(Nr_Melhor_Dia)
            End If

            Dim Quantidade As Integer = Dias.Count
            Dim Valor As Decimal = Math.Floor(Total / Quantidade * 100D) / 100D
            Dim Centavos As Integer = CInt((Total - Valor * Quantidade) * 100D)
            Dim Comissao_Parcela As Decimal = Math.Floor(Comissao / Quantidade * 100D) / 100D
            Dim Centavos_Comissao As Integer = CInt((Comissao - Comissao_Parcela * Quantidade) * 100D)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
            Application.DoEvents()
            For i As Integer = 0 To Quantidade - 1
                Dim Vencimento As Date = If(IsDate(Dt_Vencimento), CDate(Dt_Vencimento).AddDays(Dias(i) - Dias(0)), CDate(Dt_Emissao).AddDays(Dias(i)))
                If Melhor_Dia > 0 Then
                    Dim Dia As Integer = Math.Min(Melhor_Dia, Date.DaysInMonth(Vencimento.Year, Vencimento.Month))
                    If Dia < Vencimento.Day Then
                        Dim Proximo As Date = Vencimento.AddMonths(1)
                        Vencimento = New Date(Proximo.Year, Proximo.Month, Math.Min(Melhor_Dia, Date.DaysInMonth(Proximo.Year, Proximo.Month)))
                    Else
                        Vencimento = New Date(Vencimento.Year, Vencimento.Month, Dia)
                    End If
                End If
                Executar_Consulta("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO, CD_USUARIO, CD_USUARIOAT, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA, VL_COMISSAO_PARCELA) " &
                                  "VALUES (?, ?, ?, ?, ?, ?, ?)",
                                  CLng(Cd_Lancamento), Codigo_Usuario, Codigo_Usuario, CLng(i + 1), Vencimento.Date,
                                  CDbl(Valor + If(i < Centavos, 0.01D, 0D)), CDbl(Comissao_Parcela + If(i < Centavos_Comissao, 0.01D, 0D)))
            Next
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
        End Try
    End Sub

#End Region

#Region "PRODUTOS DO FORNECEDOR"

    ''' <summary>
    ''' Filtro da pesquisa de produtos nos produtos do fornecedor (TBL_MATERIAIS_FORNECEDOR); vazio
    ''' sem fornecedor numérico.
    ''' </summary>
    Public Function Get_Produtos_Compras_Fornecedor(ByVal Cod_Fornecedor As String) As String
        If Not IsNumeric(Cod_Fornecedor) Then Return ""
        Return " AND (CD_MATERIAL IN (SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS_FORNECEDOR WHERE CD_FORNECEDOR = " & CLng(Cod_Fornecedor) & "))"
    End Function

#End Region

#Region "SALDO DAS CONTAS CORRENTES"

    ''' <summary>
    ''' Movimentos das contas correntes, como o extrato (frm_Rel_Financeiro) os lê: visão, valor, data
    ''' do movimento, se é entrada, e o filtro próprio do movimento.
    ''' </summary>
    Private ReadOnly Movimentos_Conta_Corrente As String()() = {
        New String() {"SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER", "VL_PAGAMENTO + VL_VARIACAO", "DT_RECEBIMENTO", "E", ""},
        New String() {"SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER", "VL_JURO", "DT_RECEBIMENTO", "E", "(VL_JURO > 0)"},
        New String() {"SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER", "VL_MULTA", "DT_RECEBIMENTO", "E", "(VL_MULTA > 0)"},
        New String() {"SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER", "VL_DESCONTO", "DT_RECEBIMENTO", "S", "(VL_DESCONTO > 0)"},
        New String() {"SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER", "VL_OUTROS_ACRESCIMOS_CR", "DT_RECEBIMENTO", "E", "(VL_OUTROS_ACRESCIMOS_CR > 0)"},
        New String() {"SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER", "VL_OUTRAS_DEDUCOES_CR", "DT_RECEBIMENTO", "S", "(VL_OUTRAS_DEDUCOES_CR > 0)"},
        New String() {"SRE_FINANCEIRO_RECEBIMENTOS_TRANSFERENCIAS", "VL_TRANSFERENCIA", "DT_TRANSFERENCIA", "E", "(CD_OPERACAO <> 7)"},
        New String() {"SRE_FINANCEIRO_RECEBIMENTOS_TRANSFERENCIAS", "VL_TRANSFERENCIA", "DT_TRANSFERENCIA", "S", "(CD_OPERACAO = 7)"},
        New String() {"SRE_FINANCEIRO_RECEBIMENTOS_LANCAMENTOS_DIARIOS", "VL_PAGAMENTO - ISNULL(VL_DESCONTO, 0.00)", "DT_RECEBIMENTO", "E", ""},
        New String() {"SRE_FINANCEIRO_RECEBIMENTOS_LANCAMENTOS_DIARIOS_PDV", "VL_PAGAMENTO", "DT_RECEBIMENTO", "E", ""},
        New String() {"SRE_FINANCEIRO_TITULOS_ARECEBER_PDV", "VL_PAGAMENTO", "DT_EMISSAO", "E", ""},
        New String() {"SRE_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO_ENTRADA", "VL_CHEQUE", "DT_LANCAMENTO", "E", ""},
        New String() {"SRE_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO_ENTRADA", "VL_CHEQUE", "DT_LANCAMENTO", "E", ""},
        New String() {"SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR", "VL_PAGAMENTO + VL_VARIACAO", "DT_PAGAMENTO", "S", ""},
        New String() {"SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR", "VL_JURO", "DT_PAGAMENTO", "S", "(VL_JURO > 0)"},
        New String() {"SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR", "VL_MULTA", "DT_PAGAMENTO", "S", "(VL_MULTA > 0)"},
        New String() {"SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR", "VL_DESCONTO", "DT_PAGAMENTO", "E", "(VL_DESCONTO > 0)"},
        New String() {"SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR", "VL_OUTROS_ACRESCIMOS_CP", "DT_PAGAMENTO", "S", "(VL_OUTROS_ACRESCIMOS_CP > 0)"},
        New String() {"SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR", "VL_OUTRAS_DEDUCOES_CP", "DT_PAGAMENTO", "E", "(VL_OUTRAS_DEDUCOES_CP > 0)"},
        New String() {"SRE_FINANCEIRO_PAGAMENTOS_TRANSFERENCIAS", "VL_TRANSFERENCIA", "DT_TRANSFERENCIA", "S", "(CD_OPERACAO <> 7)"},
        New String() {"SRE_FINANCEIRO_PAGAMENTOS_TRANSFERENCIAS", "VL_TRANSFERENCIA", "DT_TRANSFERENCIA", "E", "(CD_OPERACAO = 7)"},
        New String() {"SRE_FINANCEIRO_PAGAMENTOS_LANCAMENTOS_DIARIOS", "VL_PAGAMENTO", "DT_PAGAMENTO", "S", ""},
        New String() {"SRE_FINANCEIRO_PAGAMENTOS_LANCAMENTOS_DIARIOS_PDV", "VL_PAGAMENTO", "DT_PAGAMENTO", "S", ""},
        New String() {"SRE_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO_SAIDA", "VL_CHEQUE", "DT_LANCAMENTO", "S", ""},
        New String() {"SRE_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO_SAIDA", "VL_CHEQUE", "DT_LANCAMENTO", "S", ""}}

    ''' <summary>
    ''' Grava em TMP_SALDO_CONTA_CORRENTE, para o usuário, uma linha por conta corrente (todas, ou as de
    ''' Contas: códigos separados por ";") com as entradas e saídas dos movimentos de data anterior a
    ''' Data_Limite, os mesmos que o extrato lista. Com Nr_Transferencia_Cheques 0 as transferências com
    ''' cheque ficam de fora, como no extrato. As telas apagam antes as linhas do usuário e leem o
    ''' saldo (VL_ENTRADA - VL_SAIDA) em SEL_FINANCEIRO_CONTA_CORRENTE_SALDOS.
    ''' </summary>
    Public Sub Calcula_Saldo_Conta_Corrente(ByVal Data_Limite As Date, ByVal Ds_Formulario As String, ByVal Contas As String, ByVal Nr_Transferencia_Cheques As Integer)
        Try
            Dim Codigos As List(Of String) = (If(Contas, "")).Split(New Char() {";"c, ","c}).Select(Function(c) c.Trim()).
                Where(Function(c) c <> "" AndAlso IsNumeric(c)).Select(Function(c) CStr(CLng(c))).ToList()
            Dim Filtro_Contas As String = If(Codigos.Count > 0, " AND CD_CONTA_CORRENTE IN (" & String.Join(", ", Codigos) & ")", "")

            Dim Partes As New List(Of String)
            For Each Movimento As String() In Movimentos_Conta_Corrente
                Dim Condicao As String = "(" & Movimento(2) & " < @LIMITE)" & If(Movimento(4) <> "", " AND " & Movimento(4), "") & Filtro_Contas
                If Movimento(0).EndsWith("_TRANSFERENCIAS") AndAlso Nr_Transferencia_Cheques = 0 Then Condicao &= " AND (NR_CHEQUE IS NULL)"
                Partes.Add("SELECT CD_CONTA_CORRENTE, " &
                           If(Movimento(3) = "E", "ISNULL(" & Movimento(1) & ", 0) AS VL_ENTRADA, 0 AS VL_SAIDA", "0 AS VL_ENTRADA, ISNULL(" & Movimento(1) & ", 0) AS VL_SAIDA") &
                           " FROM DBO." & Movimento(0) & " WHERE " & Condicao)
            Next

            frm_Principal.st_Status.Text = "Aguarde... Calculando Saldo da Conta Corrente."
            Application.DoEvents()
            Executar_Consulta("DECLARE @LIMITE DATETIME = ?; DECLARE @USUARIO BIGINT = ?; " &
                              "INSERT INTO DBO.TMP_SALDO_CONTA_CORRENTE (CD_USUARIO, CD_CONTA_CORRENTE, VL_ENTRADA, VL_SAIDA) " &
                              "SELECT @USUARIO, CONTAS.CD_CONTA_CORRENTE, ISNULL(SUM(MOVIMENTOS.VL_ENTRADA), 0), ISNULL(SUM(MOVIMENTOS.VL_SAIDA), 0) " &
                              "FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE CONTAS LEFT JOIN (" & String.Join(" UNION ALL ", Partes) & ") MOVIMENTOS " &
                              "ON MOVIMENTOS.CD_CONTA_CORRENTE = CONTAS.CD_CONTA_CORRENTE " &
                              "WHERE (1 = 1)" & Filtro_Contas.Replace("CD_CONTA_CORRENTE", "CONTAS.CD_CONTA_CORRENTE") & " GROUP BY CONTAS.CD_CONTA_CORRENTE",
                              Data_Limite.Date, Codigo_Usuario)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, If(Ds_Formulario, ""), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saldo atual da conta corrente (movimentos até hoje, por Calcula_Saldo_Conta_Corrente), lido em
    ''' SEL_FINANCEIRO_CONTA_CORRENTE_SALDOS com o filtro da tela; "0,00" formatado sem saldo.
    ''' </summary>
    Public Function Busca_Saldo_Conta_Corrente(ByVal Filtro As String, ByVal Cod_Conta_Corrente As String) As String
        Try
            If Not IsNumeric(Cod_Conta_Corrente) Then Return Format(0, "#,##0.00")
            Executar_Consulta("DELETE FROM DBO.TMP_SALDO_CONTA_CORRENTE WHERE CD_USUARIO = ? AND CD_CONTA_CORRENTE = ?", Codigo_Usuario, CLng(Cod_Conta_Corrente))
            Calcula_Saldo_Conta_Corrente(Date.Today.AddDays(1), "", Cod_Conta_Corrente, 1)
            Dim Saldo As Object = Busca_Valor_Parametros("SELECT SUM(VL_ENTRADA) - SUM(VL_SAIDA) FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE_SALDOS WHERE " & If(Trim(If(Filtro, "")) = "", "(1 = 1)", Filtro))
            Return Format(If(IsNumeric(Saldo), CDbl(Saldo), 0), "#,##0.00")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return Format(0, "#,##0.00")
        End Try
    End Function

#End Region

#Region "Movimentação de Estoque"

    ''' <summary>
    ''' True when the product or service has any stock movement (a row in
    ''' TBL_MATERIAIS_KARDEX_ESTOQUE); used to refuse deleting it. An empty or non-numeric code
    ''' has no movement.
    ''' </summary>
    Public Function Get_Kardex(ByVal Formulario As Form, ByVal Cod_Material As String) As Boolean
        If Not IsNumeric(Cod_Material) Then Return False
        Dim tabela As ADODB.Recordset = Nothing
        Try
            tabela = Executar_Consulta("SELECT TOP 1 CD_MATERIAL FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE WHERE CD_MATERIAL = ?", CLng(Cod_Material))
            Return Not tabela.EOF
        Finally
            If tabela IsNot Nothing AndAlso tabela.State = ADODB.ObjectStateEnum.adStateOpen Then tabela.Close()
        End Try
    End Function

    ''' <summary>
    ''' Stock check for a movement that has no nature of operation (production consumption,
    ''' splitting): the same check as Verifica_Estoque_Material with no CME (so stock always
    ''' counts), any warehouse, and the shortage shown to the user. True when the quantity is available.
    ''' </summary>
    Public Function Verifica_Estoque_Material_Sem_Natureza(ByVal Cd_Material As Long, ByVal Cd_Filial As Long, ByVal Nr_Quantidade As String, ByVal Cod_Lote As String) As Boolean
        Return Verifica_Estoque_Material(0, Cd_Material, Cd_Filial, Nr_Quantidade, Cod_Lote, "0", True)
    End Function

    ''' <summary>
    ''' Records who authorised the seller's discount on an order ("Pedido") or quotation
    ''' ("Orcamento"): CD_USUARIO_AUTORIZOU_DESCONTO on the header and on the items that have none,
    ''' which is what Verifica_Permissao_Desconto_Vendedor looks for. A non-numeric code or user
    ''' writes nothing.
    ''' </summary>
    Public Sub Gravar_Permissao_Desconto_Vendedor(ByVal codigoOrigem As Object, ByVal codigoUsuario As Object, ByVal origem As String)
        If Not IsNumeric(codigoOrigem) OrElse Not IsNumeric(codigoUsuario) OrElse CLng(codigoUsuario) <= 0 Then Exit Sub

        Dim tabela As String, tabelaItens As String, chave As String
        Select Case UCase(Trim(origem))
            Case "PEDIDO"
                tabela = "TBL_PEDIDOS" : tabelaItens = "TBL_PEDIDOS_ITENS" : chave = "CD_PEDIDO"
            Case "ORCAMENTO", "ORÇAMENTO"
                tabela = "TBL_ORCAMENTOS" : tabelaItens = "TBL_ORCAMENTOS_ITENS" : chave = "CD_ORCAMENTO"
            Case Else
                Exit Sub
        End Select

        For Each alvo As String In {tabela, tabelaItens}
            Dim comando As New ADODB.Command
            comando.ActiveConnection = ConexaoBd.CnBanco
            comando.CommandType = ADODB.CommandTypeEnum.adCmdText
            comando.CommandText = "UPDATE DBO." & alvo & " SET CD_USUARIO_AUTORIZOU_DESCONTO = ? WHERE " & chave & " = ? AND CD_USUARIO_AUTORIZOU_DESCONTO IS NULL"
            comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(codigoUsuario)))
            comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(codigoOrigem)))
            comando.Execute()
        Next
    End Sub

#End Region

    ''' <summary>Valor da chave Chave das appSettings do programa; sem ela fica vazio.</summary>
    Friend Function Configuracao_Programa(ByVal Chave As String) As String
        Return If(System.Configuration.ConfigurationManager.AppSettings(Chave), "")
    End Function

End Module
