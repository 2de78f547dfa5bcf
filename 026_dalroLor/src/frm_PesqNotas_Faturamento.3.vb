' Searches invoice records in the SEL_NOTAS_FATURAMENTO view and hands the rows the user picks
' back to the form that opened the search, whose name is held in frm_Chamou. Pesquisar builds one
' WHERE clause in stages: a base condition, seller, company and branch limits, a filter chosen by
' the calling form, the main form's period, and the field picked in cmb_Campos with the typed
' text. It then binds the result to the grid and navigator and loads the detail for the tab in
' view. Multi_Selecao reads the selected grid rows and, depending on frm_Chamou, either adds each
' code to Filtro_Importacao and loads it into the importing form, or writes a semicolon-separated
' list into the label form. Because Pesquisar appends Filtro_Importacao for the importing caller,
' a search run after a selection leaves out the rows already taken.
Partial Public Class frm_PesqNotas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub Pesquisar()

        Try
            ' An empty caller name is replaced by frm_Nome before the Select Case below uses it to
            ' pick the caller-specific filter.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            Dim Default_Selects As String = ""

            'variavel de string que vai receber o sql de pesquisa para exibir o resultado
            Dim Sql As String = ""
            Dim Ds_Pesquisa As New DataSet 'dataset que vai receber os dados da pesquisa
            Dim BS_Pesquisa As New BindingSource 'bindingsource para vincular com o datagridview

            'funcao para tratar o texto digitado na pesquisa
            If Get_Texto_Pesquisa(Me.txt_Texto, True) = False Then Exit Sub

            ' Every later condition is appended as " AND (...)", so this base clause gives them
            ' something to join to; on its own it keeps only rows with a positive launch code.
            Default_Selects = "(CD_LANCAMENTO > 0)"

            ' Both the flag and a positive seller code are needed; with seller 15 the clause gains
            ' " AND (CD_VENDEDOR = 15)".
            If X_Bloquear_Visualizar_NF_Outros_Vendedores = True And Codigo_Usuario_Vendedor > 0 Then
                Default_Selects = Default_Selects & " AND (CD_VENDEDOR = " & Codigo_Usuario_Vendedor & ")"
            End If

            Dim Usuario As Mivorio.Empresarial.Entities.Usuarios.Usuario

            If Codigo_Usuario <> 0 Then

                Dim usuarioRepositorio = New Mivorio.Empresarial.Repositorio.Usuarios.UsuarioRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

                ' Codigo_Usuario is turned into a string and parsed back to Integer to get the key
                ' for the lookup.
                Usuario = usuarioRepositorio.ObterUsuario(Integer.Parse(CStr(Codigo_Usuario)))

                ' Administrators see every branch of the company, others only their own; for a
                ' non-administrator in branch 2 of company 1 this appends " AND (CD_FILIAL = 2)
                ' AND (CD_EMPRESA = 1)". When Codigo_Usuario is 0 this whole block is skipped and
                ' no company or branch limit is added.
                Default_Selects += String.Format(" {0} AND (CD_EMPRESA = {1})", If(Usuario.Administrador = True, "", String.Format("AND (CD_FILIAL = {0})", Codigo_Filial)), Codigo_Empresa)
            End If

            Select Case frm_Chamou

                Case "frm_Importar_Lancamentos"

                    ' The client code comes straight from the importing form's text box, and
                    ' Filtro_Importacao carries the "CD_LANCAMENTO <>" exclusions that
                    ' Multi_Selecao builds.
                    Default_Selects = Default_Selects & " AND (CD_CLIENTE = " & frm_Importar_Lancamentos.txt_Cliente.Text & ")"

                    If Filtro_Importacao <> "" Then
                        Default_Selects = Default_Selects & Filtro_Importacao
                    End If

                Case "frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento"
                    Default_Selects = Default_Selects & " AND (CD_STATUS = 2)"

                Case "frm_Outras_Notas_Importar_Dados_Automaticos"
                    Dim CD_TIPO_DOCUMENTO As Integer = ToInteger(frm_Outras_Notas.txt_TipoDoc.Text, 0)

                    ' A zero result is read as "no future delivery" and any other value as "future
                    ' delivery" in the 0/1 flag used below.
                    Dim tipoEntrega As Integer = retornarValorConsulta(Of Integer)($"SELECT NR_TIPO_ENTREGA_FUTURA FROM SEL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = {CD_TIPO_DOCUMENTO}", 0, False)

                    ' Keeps status 2 records that have at least one item or service whose TBL_CME
                    ' row has X_SIMPLES_FATURAMENTO_ENTREGA_FUTURA equal to the flag. The two
                    ' correlated counts are added, so a record with no matching items but one
                    ' matching service still passes (0 + 1 > 0).
                    Default_Selects = $" {Default_Selects} AND (CD_STATUS = 2) AND ((SELECT COUNT(*) FROM SEL_NOTAS_FATURAMENTO_ITENS INNER JOIN TBL_CME ON SEL_NOTAS_FATURAMENTO_ITENS.CD_CME = TBL_CME.CD_CME AND TBL_CME.X_SIMPLES_FATURAMENTO_ENTREGA_FUTURA = {If(tipoEntrega = 0, 0, 1)} WHERE SEL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = SEL_NOTAS_FATURAMENTO.CD_LANCAMENTO) + (SELECT COUNT(*) FROM SEL_NOTAS_FATURAMENTO_SERVICOS INNER JOIN TBL_CME ON SEL_NOTAS_FATURAMENTO_SERVICOS.CD_CME = TBL_CME.CD_CME AND TBL_CME.X_SIMPLES_FATURAMENTO_ENTREGA_FUTURA = {If(tipoEntrega = 0, 0, 1)} WHERE SEL_NOTAS_FATURAMENTO_SERVICOS.CD_LANCAMENTO = SEL_NOTAS_FATURAMENTO.CD_LANCAMENTO)) > 0 "

            End Select

            'se a data é valida
            If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
                ' The period text holds the start date in characters 1 to 10 and the end date from
                ' character 14 on; both must parse as dates or no period filter is added. Each
                ' date is written as yyyy-MM-dd and read by CONVERT with style 102.
                Default_Selects = Default_Selects & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"
            End If

            If Trim(txt_Texto.Text) <> "" Then
                ' The cmb_Campos index picks the column, so these cases must stay in the same
                ' order as the combo's items; numeric columns take the typed text unquoted, text
                ' columns inside LIKE quotes.
                Select Case cmb_Campos.SelectedIndex
                    Case 0 'codigo do lançmento
                        'monta o sql
                        Default_Selects = Default_Selects & " AND (CD_LANCAMENTO = " & txt_Texto.Text & ")"
                    Case 1 'numero do documento
                        'monta o sql
                        Default_Selects = Default_Selects & " AND (NR_DOCUMENTO  = " & txt_Texto.Text & ")"
                    ' For the text columns, cmb_Metodo index 0 means the value must start with the
                    ' typed text and any other index means it may appear anywhere.
                    Case 2 'nome do cliente
                        'monta o sql
                        If cmb_Metodo.SelectedIndex = 0 Then 'deddo inicio
                            Default_Selects = Default_Selects & " AND (DS_CLIENTE Like '" & txt_Texto.Text & "%')"
                        Else 'dedo contido
                            Default_Selects = Default_Selects & " AND (DS_CLIENTE Like '%" & txt_Texto.Text & "%')"
                        End If
                    ' Format_Data must accept the text before CDate is called; if it does not, the
                    ' search ends without querying.
                    Case 3 'data de emissao
                        'verifica se é uma data valida
                        If Format_Data(Me.txt_Texto, txt_Texto.Text) = False Then Exit Sub
                        'monta o sql
                        Default_Selects = Default_Selects & " AND DT_EMISSAO = CONVERT(DATETIME, '" & Format(CDate(txt_Texto.Text), "yyyy-MM-dd") & "', 102)"
                    Case 4 'situacao
                        'monta o sql
                        Default_Selects = Default_Selects & " AND (CD_STATUS     = " & txt_Texto.Text & ")"
                    Case 5 'CODIGO DO CEREAL
                        'monta o sql
                        Default_Selects = Default_Selects & " AND (CD_CEREAIS = " & txt_Texto.Text & ")"
                    Case 6 'CODIGO DO PEDIDO
                        'monta o sql
                        Default_Selects = Default_Selects & " AND (CD_PEDIDO = " & txt_Texto.Text & ")"
                    Case 7 'CODIGO DO CLIENTE
                        'monta o sql
                        Default_Selects = Default_Selects & " AND (CD_CLIENTE = " & txt_Texto.Text & ")"
                    Case 8 'OBSERVACAO
                        If cmb_Metodo.SelectedIndex = 0 Then 'deddo inicio
                            Default_Selects = Default_Selects & " AND (DS_OBS Like '" & txt_Texto.Text & "%')"
                        Else 'dedo contido
                            Default_Selects = Default_Selects & " AND (DS_OBS Like '%" & txt_Texto.Text & "%')"
                        End If

                    Case 9
                        If cmb_Metodo.SelectedIndex = 0 Then 'deddo inicio
                            Default_Selects = Default_Selects & " AND (DS_CIDADE_CLIENTE Like '" & txt_Texto.Text & "%')"
                        Else 'dedo contido
                            ' The column is qualified with the view name only in this branch, but
                            ' it is the same column as in the starts-with branch.
                            Default_Selects = Default_Selects & " AND (SEL_NOTAS_FATURAMENTO.DS_CIDADE_CLIENTE Like '%" & txt_Texto.Text & "%')"
                        End If

                    Case 10

                        If cmb_Metodo.SelectedIndex = 0 Then 'deddo inicio
                            Default_Selects = Default_Selects & " AND (DS_UF_CLIENTE Like '" & txt_Texto.Text & "%')"
                        Else 'dedo contido
                            Default_Selects = Default_Selects & " AND (DS_UF_CLIENTE Like '%" & txt_Texto.Text & "%')"
                        End If

                    Case 11 'CPF / CNPJ

                        ' Matches either the stored CPF/CNPJ as typed (LIKE with no wildcard, so
                        ' an exact match unless the text has %) or the stored value after
                        ' DBO.LIMPAR_CNPJ_ALFANUMERICO is applied to it.
                        Default_Selects = Default_Selects & " AND ((NR_CPFCNPJ_CLIENTE Like '" & txt_Texto.Text & "') " _
                             & " OR (DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ_CLIENTE) = '" & txt_Texto.Text & "'))"

                    Case 12 'série da NF
                        'monta o sql
                        Default_Selects = Default_Selects & " AND (CD_SERIE_NF = " & txt_Texto.Text & ")"
                    Case 13 'Série da Danfe
                        'monta o sql
                        Default_Selects = Default_Selects & " AND (NR_SERIE_DANFE = " & txt_Texto.Text & ")"
                    Case 14 'Ordem de Compra
                        If cmb_Metodo.SelectedIndex = 0 Then 'deddo inicio
                            Default_Selects = Default_Selects & " AND (NR_ORDEM_COMPRA Like '" & txt_Texto.Text & "%')"
                        Else 'dedo contido
                            Default_Selects = Default_Selects & " AND (NR_ORDEM_COMPRA Like '%" & txt_Texto.Text & "%')"
                        End If

                    Case 15 'Número da NFSe
                        Default_Selects = Default_Selects & " AND (NR_NUMERO_NFSE = " & txt_Texto.Text & ")"

                    Case 16 'Orcamento
                        Default_Selects = Default_Selects & " AND (CD_ORCAMENTO = " & txt_Texto.Text & ")"

                        'INICIO ALTERAÇÃO CLASSIFICAÇÃO DA ENTIDADE
                    Case 17
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Default_Selects = Default_Selects & " AND (DS_CLASSIFICACAO_ENTIDADE Like '" & txt_Texto.Text & "%')"
                        Else
                            Default_Selects = Default_Selects & " AND (DS_CLASSIFICACAO_ENTIDADE Like '%" & txt_Texto.Text & "%')"
                        End If
                        'FIM ALTERAÇÃO CLASSIFICAÇÃO DA ENTIDADE

                    Case 18
                        Default_Selects = Default_Selects & " AND (NR_RECEITA = " & txt_Texto.Text & ")"

                    Case 19
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Default_Selects = Default_Selects & " AND (DS_FANTASIA_CLIENTE Like '" & txt_Texto.Text & "%')"
                        Else
                            Default_Selects = Default_Selects & " AND (DS_FANTASIA_CLIENTE Like '%" & txt_Texto.Text & "%')"
                        End If

                End Select

            End If

            ''''''''''''''''''''''''''''''''''tratamento do metodo de pesquisa
            If cmb_Metodo.SelectedIndex = 1 Then
                ' This runs after all field clauses are in place, and its result replaces the
                ' whole filter string.
                Default_Selects = Monta_Filtro_Like(Default_Selects, txt_Texto)
            End If

            ' The filter is passed through Filtro_Binding_Source_Pesquisa last, so that function
            ' sees every condition built above.
            Default_Selects = Filtro_Binding_Source_Pesquisa(Default_Selects)

            'comando sql
            If Trim(txt_Texto.Text) <> "" Then
                ' With text typed, every column of the view is returned; with none, only the fixed
                ' column list below is. Both forms share the same WHERE clause and list the
                ' highest document numbers first.
                Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO WHERE (" & Default_Selects & ") ORDER BY NR_DOCUMENTO DESC"
            Else
                Sql = "SELECT " & _
                        "NR_RECEITA, " & _
                        "CD_LANCAMENTO, " & _
                        "CD_STATUS, " & _
                        "DS_STATUS, " & _
                        "CD_ORCAMENTO, " & _
                        "CD_SERIE_NF, " & _
                        "DS_SERIE_NF, " & _
                        "X_IMPORTAR, " & _
                        "NR_SERIE_DANFE, " & _
                        "NR_NUMERO_NFSE, " & _
                        "NR_PESO_BRUTO, " & _
                        "NR_PESO_LIQUIDO, " & _
                        "DS_CLASSIFICACAO_ENTIDADE, " & _
                        "CD_STATUS_NFE_RETORNO, " & _
                        "DS_STATUS_NFE_RETORNO, " & _
                        "NR_CPFCNPJ_CLIENTE, " & _
                        "NR_IE_CLIENTE, " & _
                        "CD_STATUS_INTEGRACAO_MIVORIO, " & _
                        "CD_CHAVE_MIVORIO_TRIBUTARIO, " & _
                        "CD_EMPRESA, " & _
                        "CD_FILIAL, " & _
                        "DS_FILIAL, " & _
                        "DS_CLIENTE, " & _
                        "DT_EMISSAO, " & _
                        "NR_DOCUMENTO, " & _
                        "VL_TOTAL, " & _
                        "DS_STATUS_RETORNO_NFE, " & _
                        "DS_CIDADE_CLIENTE, " & _
                        "DS_UF_CLIENTE, " & _
                        "DS_FANTASIA_CLIENTE, " & _
                        "X_ARMAZENOU_QDRIVE, " & _
                        "CD_CLIENTE, " & _
                        "DS_ESPECIE, " & _
                        "DT_ENTREGA " & _
                        "FROM DBO.SEL_NOTAS_FATURAMENTO WHERE (" & Default_Selects & ") ORDER BY NR_DOCUMENTO DESC"
            End If

            'informa ao usuario que o sistema esta processando uma pesquisa
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' Lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            'iniciar a imagem de processamento de dados
            Call Loading_Inicia(False)

            ' Stays False while the data set, navigator and grid are rebound and becomes True only
            ' after the detail tab is loaded. If an exception occurs, it stays False and
            ' Loading_Fim is not reached.
            X_Pesquisou = False

            'pesquisando dados no bd
            Set_Data_Pesquisa(Sql, Ds_Pesquisa, "SEL_NOTAS_FATURAMENTO", 0)
            'jogando os dados pra dentro do bindingsource
            BS_Pesquisa.DataSource = Ds_Pesquisa
            ' The DataMember must match the table name given to Set_Data_Pesquisa just above.
            BS_Pesquisa.DataMember = Ds_Pesquisa.Tables("SEL_NOTAS_FATURAMENTO").TableName
            ' The user's saved ordering is applied before the source is handed to the navigator
            ' and grid, so both show the sorted rows.
            Ordenar_Dados_Configuracao_Usuario(BS_Pesquisa)

            'setando o bindingsource no bindingnavigator
            Nav_Bar.BindingSource = BS_Pesquisa

            dgv_Pesquisa.DataSource = BS_Pesquisa

            'se estiver vazio o bidingsource é nulo e causa erro no unbound
            If Me.dgv_Pesquisa.RowCount = 0 Then
                'emite a mensagem para o usuario
                MsgBox("Nenhum Registro Localizado." & vbCr & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else

                ' Detail queries run only when the grid has rows, for the tab whose caption
                ' matches; on the Produtos tab X_Devolucao picks the return-item variant.
                dgv_Pesquisa.Focus()

                ' The match is on the tab's caption text, so renaming a tab stops its detail from
                ' loading here.
                Select Case Me.tab_Principal.SelectedTab.Text
                    Case "Produtos"

                        If X_Devolucao = True Then
                            Pesquisar_Itens_Devolucao(True)
                        Else
                            Pesquisar_Itens()
                        End If

                    Case "Serviços"
                        Pesquisar_Servicos()
                    Case "Parcelas"
                        Pesquisar_Parcelas()
                End Select

            End If

            ' Set only after binding and the detail load have finished.
            X_Pesquisou = True

            'fim do processamento - esconder a imagem de processamento
            Call Loading_Fim(False)

            'zera a variavel para nao onerar a memoria do computador
            Default_Selects = String.Empty
            'zera a variavel para nao onerar a memoria do computador
            Sql = String.Empty
            'informa ao usuario que o sistema esta aguardando o usuario
            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            'trata e exibe o erro para o usuario
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Acts on the grid's selected rows according to frm_Chamou and then closes the form, unless
    ''' the user asks to pick again for the label form.
    ''' </summary>
    Private Sub Multi_Selecao()

        Try

            Dim I As Integer = 0

            ' With an empty grid nothing is done and the form stays open.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            'informa ao usuario que o sistema esta processando uma ao
            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            Application.DoEvents()

            Select Case frm_Chamou

                Case "frm_Importar_Lancamentos"

                    ' Walks every row in grid order and acts only on the selected ones.
                    For I = 0 To dgv_Pesquisa.RowCount - 1

                        If dgv_Pesquisa.Rows(I).Selected = True Then
                            'adiciono ao filtro do bindingsource
                            Filtro_Importacao = Filtro_Importacao & " AND (CD_LANCAMENTO <> " & dgv_Pesquisa.Rows(I).Cells("CD_LANCAMENTO").Value & ")"
                            'atribuio ao cdigo pesquisado para que carregue os itens do lançamento nas digitaçoes
                            Codigo_Pesquisado = dgv_Pesquisa.Rows(I).Cells("CD_LANCAMENTO").Value
                            'chamo a funcao que carrega os itens do lançamento
                            frm_Importar_Lancamentos.Get_Notas_Faturamento()
                        End If

                    Next

                Case "frm_Materiais_Etiquetas_NotaFiscal_Venda"

                    ' Cleared first so the field holds only the codes from this selection.
                    frm_Materiais_Etiquetas.txt_NFVenda.Text = ""

                    For I = 0 To dgv_Pesquisa.RowCount - 1

                        If dgv_Pesquisa.Rows(I).Selected = True Then

                            ' Each selected code is followed by ";", giving for example "120;135;"
                            ' before the trim below.
                            frm_Materiais_Etiquetas.txt_NFVenda.Text = frm_Materiais_Etiquetas.txt_NFVenda.Text & dgv_Pesquisa.Rows(I).Cells("CD_LANCAMENTO").Value & ";"
                            frm_Materiais_Etiquetas.lbl_NFVenda.Text = "SELEÇÃO MULTIPLA"

                        End If

                    Next

                    ' Drops the trailing ";"; with no row selected the text is empty, the length
                    ' passed to Mid is -1, Mid throws, and the error goes to Trata_Erros.
                    frm_Materiais_Etiquetas.txt_NFVenda.Text = Mid(frm_Materiais_Etiquetas.txt_NFVenda.Text, 1, Len(frm_Materiais_Etiquetas.txt_NFVenda.Text) - 1)
                    ' An empty message clears any error icon shown beside the field.
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Etiquetas.txt_NFVenda, "", ErrorIconAlignment.MiddleLeft)

                    ' Sends a TAB keystroke to the active form to move focus to the next control.
                    SendKeys.Send("{TAB}")

                    ' The default button is No; Yes runs the search again and returns before
                    ' Me.Close, so the form stays open for another pick.
                    If MsgBox("Importar Outro Lançamento?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Pesquisar()
                        Exit Sub
                    End If

            End Select

            ' Reached after the importing loop, after a No answer, or when frm_Chamou matches
            ' neither case.
            Me.Close()

        Catch ex As Exception
            'trata e exibe o erro para o usuario
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
