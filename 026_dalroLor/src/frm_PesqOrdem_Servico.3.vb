' Builds SQL searches over service orders and loads the results into the form's grids. Pesquisar
' assembles a WHERE criterion from several sources in turn: the user's company and branch scope,
' filters for the calling form, the period shown in the main status bar, the chosen field and
' match method, and the allowed situations. It then selects from SEL_ORDEM_SERVICO and binds the
' result to dgv_Pesquisa and Nav_Bar through one BindingSource. Pesquisar_Itens,
' Pesquisar_Servicos and PesquisarManobrasPraticagem each read CD_ORDEM from the current row of
' dgv_Pesquisa, using 0 when it is empty, and fill their own detail grid. Texto_Sql and Numero_Sql
' prepare typed text before it is placed in the SQL. The four search routines send any exception
' to Trata_Erros with the method name, and they report progress in st_Pesquisa.
Partial Public Class frm_PesqOrdem_Servico
    Inherits System.Windows.Forms.Form

#Region "Rotinas"

    '==============================================================================================================================================================================================================
    Private Sub Pesquisar()

        ' Any exception, such as a FormatException from Numero_Sql on non-numeric text, jumps to
        ' the Catch before the grid is rebound, so dgv_Pesquisa keeps showing its previous
        ' results.
        Try
            ' When no caller was recorded, the form treats itself as the caller. The
            ' caller-specific filters below apply only when frm_Chamou equals one of the three
            ' form names listed in the Select Case.
            If (frm_Chamou = "") Then
                frm_Chamou = frm_Nome
            End If


            '_________________________________________________________________________________________________________________________________
            Dim Nome_Tabela As String
            ' Starts as (CD_ORDEM > 0), and every fragment appended later begins with " AND ", so
            ' each new filter must keep that leading connector for the WHERE clause to stay valid.
            Dim Criterio_Pesquisa As String

            ' Holds the allowed-situation fragment loaded up front. It is added only at the very
            ' end, after Monta_Filtro_Like, so the LIKE rewrite never touches it.
            Dim Criterio_Situacao As String

            '_________________________________________________________________________________________________________________________________
            '//carrego os filtros das situações
            Criterio_Situacao = Carregar_Filtro_Situacoes_Permitidas_Ordem_Servico()


            '_________________________________________________________________________________________________________________________________
            'Dataset
            Dim Dataset_Dados As DataSet = New DataSet
            ' The master BindingSource is shared later by Nav_Bar and dgv_Pesquisa, so moving
            ' through the navigator changes the grid's current row, which the detail searches
            ' read.
            Dim BindingSource_Master As BindingSource = New BindingSource

            '_________________________________________________________________________________________________________________________________
            ' Pego Informacoes do Dgv
            If Not Get_Texto_Pesquisa(txt_Texto, True) Then Exit Sub

            '_________________________________________________________________________________________________________________________________
            Criterio_Pesquisa = "(CD_ORDEM > 0)"

            '//filtro empresa e filial
            If (Codigo_Usuario <> 0) Then
                ' The company and branch scope is applied only when a user code is set. The user's
                ' Administrador flag decides whether the branch condition is included.
                Dim BancoEmpresarial = New Mivorio.Empresarial.Repositorio.Usuarios.UsuarioRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
                ' Integer.Parse(CStr(...)) needs Codigo_Usuario to fit in an Integer; otherwise it
                ' throws and the search ends in the Catch.
                Dim obj_Usuario = BancoEmpresarial.ObterUsuario(Integer.Parse(CStr(Codigo_Usuario)))
                Dim possui_admin = obj_Usuario.Administrador
                ' Worked example: an administrator with Codigo_Empresa 3 gets "  AND (CD_EMPRESA =
                ' 3)", with the {0} slot left empty. A non-administrator in Codigo_Filial 2 gets "
                ' AND (CD_FILIAL = 2) AND (CD_EMPRESA = 3)".
                Criterio_Pesquisa = Criterio_Pesquisa & String.Format(" {0} AND (CD_EMPRESA = {1})", If(possui_admin, "", $"AND (CD_FILIAL = {Codigo_Filial})"), Codigo_Empresa)
            End If

            '_________________________________________________________________________________________________________________________________
            'Filtra Itens das Requisicoes
            Select Case frm_Chamou
                ' Called from frm_Importar_Lancamentos: limits orders to the client typed on that
                ' form and to status codes 1 and 3. Status 4 is added when X_EXIBIR_OS_CANCELADA
                ' is set, and the grouping status from TBL_STATUS is added when that lookup
                ' returns a number.
                Case "frm_Importar_Lancamentos"
                    Dim X_EXIBIR_OS_CANCELADA As Boolean = False
                    Dim Dt_Retorno_Configuracao As DataSet = New DataSet()
                    Dt_Retorno_Configuracao = Get_Configuracoes_OS()
                    ' The flag stays False when the configuration query returns no table or no
                    ' rows. Otherwise it is CBool of the field's text, so an unconvertible value
                    ' throws into the Catch.
                    If ((Dt_Retorno_Configuracao.Tables.Count > 0) AndAlso ((Dt_Retorno_Configuracao.Tables(0).Rows.Count > 0))) Then
                        X_EXIBIR_OS_CANCELADA = CBool(Dt_Retorno_Configuracao.Tables(0).Rows(0)("X_EXIBIR_OS_CANCELADA").ToString)
                    End If

                    ' The status text is set and DoEvents lets the main form repaint before the
                    ' blocking lookup of the grouping status.
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Agrupamento."
                    Application.DoEvents()
                    ' Cd_Status is used only when IsNumeric accepts it, so an empty or non-numeric
                    ' lookup result simply leaves that extra status out of the OR list.
                    Dim Cd_Status As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS", "X_AGRUPAMENTO = 1", "", "")
                    If (X_EXIBIR_OS_CANCELADA) Then
                        If (IsNumeric(Cd_Status)) Then
                            ' Numero_Sql throws when txt_Cliente on the importing form is empty or
                            ' not an integer, so this caller needs a client code filled in. For
                            ' example, " 25 " becomes "CD_CLIENTE = 25".
                            Criterio_Pesquisa &= " AND (CD_CLIENTE = " & Numero_Sql(frm_Importar_Lancamentos.txt_Cliente.Text) & ") AND (CD_STATUS = 1 OR CD_STATUS = 3 OR CD_STATUS = 4 OR CD_STATUS = " & Cd_Status & ")"
                        Else
                            Criterio_Pesquisa &= " AND (CD_CLIENTE = " & Numero_Sql(frm_Importar_Lancamentos.txt_Cliente.Text) & ") AND (CD_STATUS = 1 OR CD_STATUS = 3 OR CD_STATUS = 4)"
                        End If
                    Else
                        If (IsNumeric(Cd_Status)) Then
                            Criterio_Pesquisa &= " AND (CD_CLIENTE = " & Numero_Sql(frm_Importar_Lancamentos.txt_Cliente.Text) & ") AND (CD_STATUS = 1 OR CD_STATUS = 3 OR CD_STATUS = " & Cd_Status & ")"
                        Else
                            Criterio_Pesquisa &= " AND (CD_CLIENTE = " & Numero_Sql(frm_Importar_Lancamentos.txt_Cliente.Text) & ") AND (CD_STATUS = 1 OR CD_STATUS = 3)"
                        End If

                    End If
                    ' Filtro_Importacao is appended as it stands, so any value it holds must begin
                    ' with its own " AND " connector.
                    If (Filtro_Importacao <> "") Then
                        Criterio_Pesquisa &= Filtro_Importacao
                    End If

                ' Called from frm_Requisicao: status is restricted to 1 or 3 only when the
                ' requisition configuration sets X_GERAR_ITEM_ORDEM_SERVICO_VINCULADA. Otherwise
                ' this caller adds no status filter.
                Case "frm_Requisicao"
                    Dim X_GERAR_ITEM_ORDEM_SERVICO_VINCULADA As Boolean = False
                    Dim Dt_Retorno_Configuracao As DataSet = New DataSet()
                    Dt_Retorno_Configuracao = Get_Configuracoes_Requisicao()
                    If ((Dt_Retorno_Configuracao.Tables.Count > 0) AndAlso ((Dt_Retorno_Configuracao.Tables(0).Rows.Count > 0))) Then
                        X_GERAR_ITEM_ORDEM_SERVICO_VINCULADA = CBool(Dt_Retorno_Configuracao.Tables(0).Rows(0)("X_GERAR_ITEM_ORDEM_SERVICO_VINCULADA").ToString)
                    End If
                    If (X_GERAR_ITEM_ORDEM_SERVICO_VINCULADA) Then
                        Criterio_Pesquisa &= " AND ((CD_STATUS = 1) OR (CD_STATUS = 3))"
                    End If
                ' Called from frm_Compras_Ordem_Compra_Itens: only status 1 is listed.
                Case "frm_Compras_Ordem_Compra_Itens"
                    Criterio_Pesquisa &= " AND (CD_STATUS = 1)"

            End Select

            '_________________________________________________________________________________________________________________________________
            'Carrego no Criterio o periodo informado
            If (IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24))) Then
                ' The period text is read as characters 1-10 for the start and from character 14
                ' for the end, and the filter is added only when both parts pass IsDate. Each part
                ' is formatted as yyyy-MM-dd so SQL Server reads it the same way whatever the
                ' client culture.
                Criterio_Pesquisa &= " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"
            End If

            '_________________________________________________________________________________________________________________________________
            'Monta filtro de pesquisa
            If (Trim(txt_Texto.Text) <> "") Then
                ' Texto_Pesquisa has its single quotes doubled for the text comparisons. Numeric
                ' fields use Numero_Sql on the raw text instead, which throws on anything that is
                ' not an integer.
                Dim Texto_Pesquisa As String = Texto_Sql(txt_Texto.Text)
                ' Each case number must match the position of its item in cmb_Campos, so inserting
                ' an item shifts every later case. An index outside 0-26 adds no field filter at
                ' all.
                Select Case cmb_Campos.SelectedIndex
                    Case 0 'codigo
                        Criterio_Pesquisa &= " AND (CD_ORDEM =" & Numero_Sql(txt_Texto.Text) & ")"
                    Case 1 'cliente
                        ' cmb_Metodo index 0 means "starts with" and any other index means
                        ' "contains". Typing ABC produces Like 'ABC%' in the first case and Like
                        ' '%ABC%' in the second.
                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            Criterio_Pesquisa &= " AND (DS_ENTIDADE_CLIENTE Like '" & Texto_Pesquisa & "%')"
                        Else
                            Criterio_Pesquisa &= " AND (DS_ENTIDADE_CLIENTE Like '%" & Texto_Pesquisa & "%')"
                        End If
                    Case 2 'status
                        Criterio_Pesquisa &= " AND (CD_STATUS =" & Numero_Sql(txt_Texto.Text) & ")"
                    Case 3 'nr placa

                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            Criterio_Pesquisa &= " AND (NR_PLACA Like '" & Texto_Pesquisa & "%')"
                        Else
                            Criterio_Pesquisa &= " AND (NR_PLACA Like '%" & Texto_Pesquisa & "%')"
                        End If

                    Case 4 'Nr_nota
                        ' The document number is compared by exact equality, so cmb_Metodo has no
                        ' effect on this field.
                        Criterio_Pesquisa &= " AND (NR_DOCUMENTO_ENTRADA = '" & Texto_Pesquisa & "')"
                    Case 5 'observacao

                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            Criterio_Pesquisa &= " AND (DS_OBS Like '" & Texto_Pesquisa & "%')"
                        Else
                            Criterio_Pesquisa &= " AND (DS_OBS Like '%" & Texto_Pesquisa & "%')"
                        End If

                    Case 6 'status pedido

                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            Criterio_Pesquisa &= " AND (DS_STATUS_SITUACAO Like '" & Texto_Pesquisa & "%')"
                        Else
                            Criterio_Pesquisa &= " AND (DS_STATUS_SITUACAO Like '%" & Texto_Pesquisa & "%')"
                        End If
                    Case 7 'serie

                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            Criterio_Pesquisa &= " AND (NR_SERIE Like '" & Texto_Pesquisa & "%')"
                        Else
                            Criterio_Pesquisa &= " AND (NR_SERIE Like '%" & Texto_Pesquisa & "%')"
                        End If

                    Case 8 'equipamento

                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            Criterio_Pesquisa &= " AND (DS_EQUIPAMENTO Like '" & Texto_Pesquisa & "%')"
                        Else
                            Criterio_Pesquisa &= " AND (DS_EQUIPAMENTO Like '%" & Texto_Pesquisa & "%')"
                        End If

                    Case 9 'data
                        ' Format_Data must accept the typed date; when it returns False the whole
                        ' search stops here, before any query runs. The match is exact equality on
                        ' the date at midnight.
                        If (Not Format_Data(txt_Texto, txt_Texto.Text)) Then Exit Sub
                        Criterio_Pesquisa &= " AND DT_EMISSAO = CONVERT(DATETIME, '" & Format(CDate(txt_Texto.Text), "yyyy-MM-dd") & "', 102)"
                    Case 10 'Cpf/Cnpj

                        ' CPF/CNPJ matches either the stored value as typed (a LIKE with no added
                        ' wildcards) or the value returned by DBO.LIMPAR_CNPJ_ALFANUMERICO for the
                        ' column. In both cases it is compared with the same escaped text.
                        Criterio_Pesquisa &= " AND ((NR_CPFCNPJ_CLIENTE Like '" & Texto_Pesquisa & "') OR (DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ_CLIENTE) = '" & Texto_Pesquisa & "'))"
                    ' RENAVAM follows the same starts-with or contains choice as the other text
                    ' fields.
                    Case 11
                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            Criterio_Pesquisa &= " AND (NR_RENAVAM Like '" & Texto_Pesquisa & "%')"
                        Else
                            Criterio_Pesquisa &= " AND (NR_RENAVAM Like '%" & Texto_Pesquisa & "%')"

                        End If
                    ' This searches DS_CLIENTE, a different column from DS_ENTIDADE_CLIENTE used
                    ' by case 1.
                    Case 12 ' Cliente
                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            Criterio_Pesquisa &= " AND (DS_CLIENTE Like '" & Texto_Pesquisa & "%')"
                        Else
                            Criterio_Pesquisa &= " AND (DS_CLIENTE Like '%" & Texto_Pesquisa & "%')"
                        End If
                    Case 13 ' Codigo - Cliente
                        ' Client code, order code (case 18) and block number (case 19) are matched
                        ' exactly through Numero_Sql, so non-numeric text fails the search in the
                        ' Catch.
                        Criterio_Pesquisa &= " AND (CD_CLIENTE = " & Numero_Sql(txt_Texto.Text) & ")"

                    Case 14 ' Fantasia - Cliente
                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            Criterio_Pesquisa &= " AND (DS_FANTASIA_CLIENTE Like '" & Texto_Pesquisa & "%')"
                        Else
                            Criterio_Pesquisa &= " AND (DS_FANTASIA_CLIENTE Like '%" & Texto_Pesquisa & "%')"
                        End If
                    Case 15 'Cidade - Cliente
                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            Criterio_Pesquisa &= " AND (DS_CIDADE_CLIENTE Like '" & Texto_Pesquisa & "%')"
                        Else
                            Criterio_Pesquisa &= " AND (DS_CIDADE_CLIENTE Like '%" & Texto_Pesquisa & "%')"
                        End If
                    Case 16 ' Estado - Cliente
                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            Criterio_Pesquisa &= " AND (DS_UF_CLIENTE Like '" & Texto_Pesquisa & "%')"
                        Else
                            Criterio_Pesquisa &= " AND (DS_UF_CLIENTE Like '%" & Texto_Pesquisa & "%')"
                        End If
                    Case 17 ' Obs Interna
                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            Criterio_Pesquisa &= " AND (DS_OBS_INTERNA Like '" & Texto_Pesquisa & "%')"
                        Else
                            Criterio_Pesquisa &= " AND (DS_OBS_INTERNA Like '%" & Texto_Pesquisa & "%')"
                        End If
                    Case 18 'Pedido
                        Criterio_Pesquisa &= " AND (CD_ORCAMENTO = " & Numero_Sql(txt_Texto.Text) & ")"

                    Case 19 'Bloco
                        Criterio_Pesquisa &= " AND (NR_BLOCO_OS =" & Numero_Sql(txt_Texto.Text) & " )"

                    Case 20 ' Endereco Cliente
                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            Criterio_Pesquisa &= " AND (DS_ENDERECO_CLIENTE Like '" & Texto_Pesquisa & "%')"
                        Else
                            Criterio_Pesquisa &= " AND (DS_ENDERECO_CLIENTE Like '%" & Texto_Pesquisa & "%')"
                        End If

                    Case 21 ' Status
                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            Criterio_Pesquisa &= " AND (DS_STATUS Like '" & Texto_Pesquisa & "%')"
                        Else
                            Criterio_Pesquisa &= " AND (DS_STATUS Like '%" & Texto_Pesquisa & "%')"
                        End If

                    Case 22 ' Tipo Atendimento
                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            Criterio_Pesquisa &= " AND (DS_TIPO_ATENDIMENTO Like '" & Texto_Pesquisa & "%')"
                        Else
                            Criterio_Pesquisa &= " AND (DS_TIPO_ATENDIMENTO Like '%" & Texto_Pesquisa & "%')"
                        End If

                    Case 23 ' Obs Transporte
                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            Criterio_Pesquisa &= " AND (DS_OBS_TRANSPORTE Like '" & Texto_Pesquisa & "%')"
                        Else
                            Criterio_Pesquisa &= " AND (DS_OBS_TRANSPORTE Like '%" & Texto_Pesquisa & "%')"
                        End If

                    Case 24 ' Marcas
                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            Criterio_Pesquisa &= " AND (DS_MARCA Like '" & Texto_Pesquisa & "%')"
                        Else
                            Criterio_Pesquisa &= " AND (DS_MARCA Like '%" & Texto_Pesquisa & "%')"
                        End If

                    Case 25 ' Modelos
                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            Criterio_Pesquisa &= " AND (DS_MODELO Like '" & Texto_Pesquisa & "%')"
                        Else
                            Criterio_Pesquisa &= " AND (DS_MODELO Like '%" & Texto_Pesquisa & "%')"
                        End If

                    Case 26
                        If (cmb_Metodo.SelectedIndex() = 0) Then
                            ' The interpolated strings build the same starts-with or contains
                            ' patterns as the concatenated cases above.
                            Criterio_Pesquisa &= $" AND (DS_VENDEDOR Like '{Texto_Pesquisa}%')"
                        Else
                            Criterio_Pesquisa &= $" AND (DS_VENDEDOR Like '%{Texto_Pesquisa}%')"
                        End If
                End Select

            End If

            '_________________________________________________________________________________________________________________________________
            If (cmb_Metodo.SelectedIndex = 1) Then Criterio_Pesquisa = Monta_Filtro_Like(Criterio_Pesquisa, txt_Texto)

            '////----adicionado 20.11
            If (Trim(Criterio_Situacao) <> "") Then
                ' A situation fragment F becomes " AND (F OR (CD_STATUS_SITUACAO IS NULL))", so
                ' orders with no situation set are still listed. An empty or blank fragment adds
                ' nothing.
                Criterio_Pesquisa = Criterio_Pesquisa & " AND (" & Criterio_Situacao & " OR (CD_STATUS_SITUACAO IS NULL))"
            End If

            ' Filtro_Binding_Source_Pesquisa runs last and its return value replaces the whole
            ' criterion, so every fragment must be in place before this call.
            Criterio_Pesquisa = Filtro_Binding_Source_Pesquisa(Criterio_Pesquisa)

            '_________________________________________________________________________________________________________________________________
            'Crio Sql

            ' 2010.05.21 - Inseri Campo VL_TOTAL_LIQUIDO na Consulta de Master
            ' 2010.09.30 - Inseri Campo NR_PLACA e NR_RENAVAM na Consulta de Master

            If (Trim(txt_Texto.Text) <> "") Then
                ' Both SELECTs are identical except for VL_TOTAL_LIQUIDO, which subtracts
                ' VL_DESCONTO only when search text was typed. For example, with products 100,
                ' item discount 10, services 50, service discounts summing to 5, order discount 8
                ' and freight 12: (90 + 45 - 8) + 12 = 139 here, and 147 in the other branch.
                ' ISNULL turns the sum into 0 when the order has no services.
                Nome_Tabela = "SELECT DS_STATUS, DS_TIPO_ATENDIMENTO, CD_ORDEM, CD_ORCAMENTO, CD_ORCAMENTO_VINCULADO, CD_USUARIO, CD_USUARIOAT, CD_STATUS, " &
                              "DS_ENTIDADE_CLIENTE, DS_FANTASIA_CLIENTE, DT_CADASTRO, DT_ATUALIZACAO, CD_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DT_EMISSAO, CD_EQUIPAMENTO, CD_MARCA, CD_MODELO, " &
                              "DS_CLIENTE, DS_CONTATO, DS_OBS, DS_OBS_TRANSPORTE, DS_MARCA, DS_MODELO, DS_OBS_INTERNA, DT_GARANTIA, DT_ENTREGA, HR_ENTREGA, NR_TELEFONE, X_ENVIAR, DS_LOGIN, " &
                              "DS_LOGINAT, DS_CARTEIRA, DS_FORMA_PAGAMENTO, DS_EQUIPAMENTO, DS_MARCA, DS_MODELO, NR_SERIE, (VL_TOTAL - VL_DESCONTO - VL_DESCONTO_ITEM - VL_DESCONTO_SERVICOS) AS VL_TOTAL, " &
                              "CD_EMPRESA, CD_FILIAL, DS_EMPRESA, DS_LOGOMARCA, DS_FANTASIA_FILIAL, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, DS_LETRA_FILIAL, NR_CEP_FILIAL, NR_CAIXAPOSTAL_FILIAL, " &
                              "NR_NUMERO_FILIAL, DS_HOME_PAGE_FILIAL, DS_EMAIL_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, NR_FAX_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, " &
                              "DS_UF_FILIAL, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, DS_LETRA_CLIENTE, DS_ENTIDADE_CLIENTE, NR_CEP_CLIENTE, NR_CAIXAPOSTAL_CLIENTE, " &
                              "NR_NUMERO_CLIENTE, DS_COMPLEMENTO_CLIENTE, DS_HOME_PAGE_CLIENTE, DS_EMAIL_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_TELEFONE_CLIENTE, NR_CPFCNPJ_CLIENTE, " &
                              "NR_ITENS, NR_ANO_FABRICACAO, NR_ANO_MODELO, NR_PLACA, NR_RENAVAM, NR_QUILOMETRAGEM, NR_CUPOM_FISCAL, DS_FILIAL, HR_INICIO, CD_VENDEDOR, DS_VENDEDOR, NR_IE_CLIENTE, CD_NOTA_ENTRADA, NR_DOCUMENTO_ENTRADA, " &
                              "VL_DESCONTO, VL_DESCONTO_ITEM, CD_STATUS_SITUACAO, DS_STATUS_SITUACAO, CD_STATUS_SITUACAO, PR_DESCONTO, DS_OBS_INTERNA, VL_PRODUTOS, VL_SERVICOS, CD_ORDEM_CODBARRA, " &
                              "CD_VEICULO, DS_VEICULO, DS_ENDERECO_CLIENTE, (((VL_PRODUTOS - VL_DESCONTO_ITEM) + (VL_SERVICOS - ISNULL((SELECT SUM(VL_DESCONTO) FROM DBO.TBL_ORDEM_SERVICO_SERVICOS WHERE CD_ORDEM = SEL_ORDEM_SERVICO.CD_ORDEM), 0)) - VL_DESCONTO) + VL_FRETE) AS VL_TOTAL_LIQUIDO, CD_OBRA, DS_OBRA, NR_BLOCO_OS, NR_ATRACACAO, DS_VENDEDOR " &
                              "FROM DBO.SEL_ORDEM_SERVICO WHERE (" & Criterio_Pesquisa & ") ORDER BY CD_ORDEM DESC"
            Else
                ' Without search text the order-level VL_DESCONTO is not subtracted from
                ' VL_TOTAL_LIQUIDO. Rows come back by CD_ORDEM descending before any user sort is
                ' applied.
                Nome_Tabela = "SELECT DS_STATUS, DS_TIPO_ATENDIMENTO, CD_ORDEM, CD_ORCAMENTO, CD_ORCAMENTO_VINCULADO, CD_USUARIO, CD_USUARIOAT, CD_STATUS, " &
                              "DS_ENTIDADE_CLIENTE, DS_FANTASIA_CLIENTE, DT_CADASTRO, DT_ATUALIZACAO, CD_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DT_EMISSAO, CD_EQUIPAMENTO, CD_MARCA, CD_MODELO, " &
                              "DS_CLIENTE, DS_CONTATO, DS_OBS, DS_OBS_TRANSPORTE, DS_MARCA, DS_MODELO, DS_OBS_INTERNA, DT_GARANTIA, DT_ENTREGA, HR_ENTREGA, NR_TELEFONE, X_ENVIAR, DS_LOGIN, " &
                              "DS_LOGINAT, DS_CARTEIRA, DS_FORMA_PAGAMENTO, DS_EQUIPAMENTO, DS_MARCA, DS_MODELO, NR_SERIE, (VL_TOTAL - VL_DESCONTO - VL_DESCONTO_ITEM - VL_DESCONTO_SERVICOS) AS VL_TOTAL, " &
                              "CD_EMPRESA, CD_FILIAL, DS_EMPRESA, DS_LOGOMARCA, DS_FANTASIA_FILIAL, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, DS_LETRA_FILIAL, NR_CEP_FILIAL, NR_CAIXAPOSTAL_FILIAL, " &
                              "NR_NUMERO_FILIAL, DS_HOME_PAGE_FILIAL, DS_EMAIL_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, NR_FAX_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, " &
                              "DS_UF_FILIAL, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, DS_LETRA_CLIENTE, DS_ENTIDADE_CLIENTE, NR_CEP_CLIENTE, NR_CAIXAPOSTAL_CLIENTE, " &
                              "NR_NUMERO_CLIENTE, DS_COMPLEMENTO_CLIENTE, DS_HOME_PAGE_CLIENTE, DS_EMAIL_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_TELEFONE_CLIENTE, NR_CPFCNPJ_CLIENTE, " &
                              "NR_ITENS, NR_ANO_FABRICACAO, NR_ANO_MODELO, NR_PLACA, NR_RENAVAM, NR_QUILOMETRAGEM, NR_CUPOM_FISCAL, DS_FILIAL, HR_INICIO, CD_VENDEDOR, DS_VENDEDOR, NR_IE_CLIENTE, CD_NOTA_ENTRADA, NR_DOCUMENTO_ENTRADA, " &
                              "VL_DESCONTO, VL_DESCONTO_ITEM, CD_STATUS_SITUACAO, DS_STATUS_SITUACAO, CD_STATUS_SITUACAO, PR_DESCONTO, DS_OBS_INTERNA, VL_PRODUTOS, VL_SERVICOS, CD_ORDEM_CODBARRA, " &
                              "CD_VEICULO, DS_VEICULO, DS_ENDERECO_CLIENTE, ((VL_PRODUTOS - VL_DESCONTO_ITEM) + (VL_SERVICOS - ISNULL((SELECT SUM(VL_DESCONTO) FROM DBO.TBL_ORDEM_SERVICO_SERVICOS WHERE CD_ORDEM = SEL_ORDEM_SERVICO.CD_ORDEM), 0)) + VL_FRETE) AS VL_TOTAL_LIQUIDO, CD_OBRA, DS_OBRA, NR_BLOCO_OS, NR_ATRACACAO, DS_VENDEDOR FROM DBO.SEL_ORDEM_SERVICO WHERE (" & Criterio_Pesquisa & ") ORDER BY CD_ORDEM DESC"

            End If

            ' DoEvents lets the status text paint before the query blocks the UI thread.
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            ' Loading_Inicia and Loading_Fim bracket the query and binding steps.
            Loading_Inicia(False)
            ' The table is named SEL_ORDEM_SERVICO here, and the DataMember lookup two lines down
            ' relies on that exact name.
            Set_Data_Pesquisa(Nome_Tabela, Dataset_Dados, "SEL_ORDEM_SERVICO", 0)
            BindingSource_Master.DataSource = Dataset_Dados
            BindingSource_Master.DataMember = Dataset_Dados.Tables("SEL_ORDEM_SERVICO").TableName

            ' The user's saved ordering is applied to the BindingSource before it is attached to
            ' the navigator and the grid.
            Call Ordenar_Dados_Configuracao_Usuario(BindingSource_Master)

            ' Nav_Bar and dgv_Pesquisa share one BindingSource, so their current positions stay in
            ' step.
            Nav_Bar.BindingSource = BindingSource_Master
            dgv_Pesquisa.DataSource = BindingSource_Master

            ' An empty result only shows the message and leaves the grid bound to the empty table.
            ' Otherwise focus moves to the grid so the user can pick an order.
            If (dgv_Pesquisa.RowCount = 0) Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            Loading_Fim(False)

            ' The locals are cleared only on the success path. An exception skips these lines, and
            ' the status text keeps its "Aguarde" message.
            Criterio_Pesquisa = String.Empty
            Nome_Tabela = String.Empty
            st_Pesquisa.Text = "Pronto."

            '________________________________________________________________
        Catch oErro As Exception
            ' The message shows the exception text plus the running method's name, taken by
            ' reflection, together with this form's name.
            Trata_Erros(oErro.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the material items of the order at the current row of dgv_Pesquisa in
    ''' dgv_Pesquisa_Itens. It must run after the master grid is bound to show the selected order's
    ''' items.
    ''' </summary>
    Private Sub Pesquisar_Itens()

        Try

            Dim Criterio_Pesquisa As String
            Dim Nome_Tabela As String
            Nome_Tabela = String.Empty

            'Dataset
            Dim Dataset_Dados As DataSet = New DataSet
            Dim BindingSource_Master As BindingSource = New BindingSource

            '_______________________________________________________________________________________________
            'Criterio de Pesquisa
            If (dgv_Pesquisa.RowCount <= 0) Then
                ' With an empty master grid the criterion uses order 0, a code the master search
                ' excludes through its CD_ORDEM > 0 rule, so the item grid is refilled with what
                ' that code returns.
                Criterio_Pesquisa = "(CD_ORDEM = 0)"
            Else
                ' The cell value is concatenated as text. If the grid has rows but no current row,
                ' accessing CurrentRow throws and the exception goes to the Catch.
                Criterio_Pesquisa = "(CD_ORDEM = " & dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value & ")"
            End If

            st_Pesquisa.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()


            ' VL_LIQUIDO is the line total minus its discount. For example, VL_TOTAL 100 with
            ' VL_DESCONTO 15 gives 85.
            Nome_Tabela = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, (VL_TOTAL - VL_DESCONTO) AS VL_LIQUIDO " &
                          "FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE (" & Criterio_Pesquisa & ") ORDER BY CD_ORDEM"

            '//====================================================================================================
            Set_Data_Pesquisa(Nome_Tabela, Dataset_Dados, "TBL_ORDEM_SERVICO_ITENS", 0)

            BindingSource_Master.DataSource = Dataset_Dados
            ' The DataMember name must match the table name passed to Set_Data_Pesquisa just
            ' above, or the lookup fails.
            BindingSource_Master.DataMember = Dataset_Dados.Tables("TBL_ORDEM_SERVICO_ITENS").TableName

            dgv_Pesquisa_Itens.DataSource = BindingSource_Master

            '_______________________________________________________________
            Criterio_Pesquisa = String.Empty
            Nome_Tabela = String.Empty
            st_Pesquisa.Text = "Pronto."

            '________________________________________________________________
        Catch oErro As Exception
            Trata_Erros(oErro.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the services of the current master order in dgv_Pesquisa_Servico, using order 0 when
    ''' the master grid is empty.
    ''' </summary>
    Private Sub Pesquisar_Servicos()
        Try
            Dim Criterio_Pesquisa As String
            Dim Nome_Tabela As String
            Nome_Tabela = String.Empty

            'Dataset
            Dim Dataset_Dados As DataSet = New DataSet
            Dim BindingSource_Master As BindingSource = New BindingSource


            If (dgv_Pesquisa.RowCount <= 0) Then
                Criterio_Pesquisa = "(CD_ORDEM = 0)"
            Else
                Criterio_Pesquisa = "(CD_ORDEM = " & dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value & ")"
            End If

            st_Pesquisa.Text = "Aguarde... Pesquisando Serviços."
            Application.DoEvents()

            ' VL_TOTAL is already returned net of discount, so it always equals VL_LIQUIDO. For
            ' example, 120 with a discount of 20 shows 100 in both columns. DS_UNIDADE is the
            ' fixed literal 'UN'.
            Nome_Tabela = "SELECT CD_ORDEM, CD_SERVICO, DS_SERVICO, 'UN' AS DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, (VL_TOTAL - VL_DESCONTO) AS VL_TOTAL, (VL_TOTAL - VL_DESCONTO) AS VL_LIQUIDO  FROM DBO.TBL_ORDEM_SERVICO_SERVICOS WHERE (" & Criterio_Pesquisa & ")"

            '//====================================================================================================
            Set_Data_Pesquisa(Nome_Tabela, Dataset_Dados, "TBL_ORDEM_SERVICO_SERVICOS", 0)

            BindingSource_Master.DataSource = Dataset_Dados
            BindingSource_Master.DataMember = Dataset_Dados.Tables("TBL_ORDEM_SERVICO_SERVICOS").TableName
            dgv_Pesquisa_Servico.DataSource = BindingSource_Master

            '_______________________________________________________________
            Criterio_Pesquisa = String.Empty
            Nome_Tabela = String.Empty
            st_Pesquisa.Text = "Pronto."

            '________________________________________________________________
        Catch oErro As Exception
            Trata_Erros(oErro.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the maneuvers of the current master order in dgvPesquisaPraticagem. The inner join
    ''' with TBL_MATERIAIS supplies DS_MATERIAL and drops any maneuver whose material code has no
    ''' row there.
    ''' </summary>
    Private Sub PesquisarManobrasPraticagem()
        Try
            Dim nome_tabela As String
            Dim dataset_dados As New DataSet
            Dim bindingsource_master As New BindingSource

            st_Pesquisa.Text = "Aguarde... Pesquisando Manobras."
            Application.DoEvents()

            ' Here VL_TOTAL is recomputed as unit price times quantity, while VL_LIQUIDO uses the
            ' stored VL_TOTAL minus discount. For example, 200 x 2 gives 400, and a stored 400
            ' with a discount of 50 gives 350. The If picks "0" when the master grid has no rows.
            nome_tabela = $"SELECT CD_ITEM,TBL_MATERIAIS.CD_MATERIAL,DS_MATERIAL,VL_UNITARIO,(VL_TOTAL - VL_DESCONTO) as VL_LIQUIDO, (VL_UNITARIO * NR_QUANTIDADE) as VL_TOTAL 
                        FROM TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS
                        INNER JOIN TBL_MATERIAIS on TBL_MATERIAIS.CD_MATERIAL = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_MATERIAL
                        WHERE CD_ORDEM = {(If(dgv_Pesquisa.RowCount <= 0, "0", dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value))}"
            ' The table name passed here must match the DataMember lookup below.
            Set_Data_Pesquisa(nome_tabela, dataset_dados, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS", 0)

            bindingsource_master.DataSource = dataset_dados
            bindingsource_master.DataMember = dataset_dados.Tables("TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS").TableName
            dgvPesquisaPraticagem.DataSource = bindingsource_master

            st_Pesquisa.Text = "Pronto."
        Catch oErro As Exception
            Trata_Erros(oErro.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the text stays one SQL literal, for example O'Neil becomes
    ''' O''Neil. LIKE wildcards % and _ are left as typed, so they keep their pattern meaning in the
    ''' LIKE searches.
    ''' </summary>
    Private Function Texto_Sql(ByVal Texto As String) As String
        Return Texto.Replace("'", "''")
    End Function

    Private Function Numero_Sql(ByVal Texto As String) As String
        ' Trims the text and parses it as a Long with the invariant culture, then returns its
        ' plain digits. For example, " 007 " gives "7" and "-5" gives "-5". Empty text, "1.5",
        ' "12a" or values beyond Long throw FormatException or OverflowException, which the
        ' caller's Catch reports.
        Return Long.Parse(Texto.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
#End Region

End Class
