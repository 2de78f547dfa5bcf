' Searches CME records in the database and shows the matches in dgv_Pesquisa, with Nav_Bar sharing
' the same BindingSource. Pesquisar builds a WHERE clause in stages. It starts with fixed company
' and active-record conditions, adds a condition chosen by cmb_Campos and cmb_Metodo, then adds a
' transaction filter chosen from the calling form's name held in frm_Chamou. It then picks the
' source view from Codigo_Usuario and Usa_Controle_Natureza_Estoque, fills a DataSet, and binds
' it. The st_Pesquisa status text tracks each phase.
Partial Public Class frm_PesqCME
    Inherits System.Windows.Forms.Form

#Region "Declarações"

#End Region

#Region "Rotinas"

    Private Sub Pesquisar()
        Try
            ' An empty caller name falls back to frm_Nome, because every caller-dependent branch
            ' below compares against frm_Chamou.
            If frm_Chamou = "" Then frm_Chamou = frm_Nome

            Dim _Select_Chamada As String
            Dim _Select As String
            Dim _Tabela As String
            Dim _Ds_Pesquisa As New DataSet
            Dim _BS_Pesquisa As New BindingSource

            ' The search stops before any query is built unless Get_Texto_Pesquisa returns True.
            If Not Get_Texto_Pesquisa(txt_Texto, True) = True Then Exit Sub

            ' Doubling single quotes keeps the typed text inside the SQL string literal, so D'AGUA
            ' becomes D''AGUA. The code search in case 0 uses Val instead and does not need this.
            Dim _Texto As String = Replace(txt_Texto.Text, "'", "''")

            ' This condition is the anchor that every later part attaches to with " AND", so
            ' _Select is never empty when placed inside WHERE ( ).
            _Select = "(CD_CME > 0)"
            ' The frm_Materiais_Fornecedor caller gets no company restriction. The two CME-company
            ' callers use the company typed on frm_Materiais_CME_Empresa, and all other callers
            ' use Codigo_Empresa.
            If Not frm_Chamou.Equals("frm_Materiais_Fornecedor") Then
                Select Case frm_Chamou
                    Case "frm_Materiais_CME_Empresa_CME_FUF", "frm_Materiais_CME_Empresa_CME_DUF"
                        ' Val reads only the leading number, so "12a" gives 12 and an empty box
                        ' gives 0.
                        _Select = _Select & " AND (CD_EMPRESA = " & Val(frm_Materiais_CME_Empresa.txt_Empresa.Text) & ")"
                    Case Else
                        _Select = _Select & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                End Select
            End If

            ' Inactive records appear only when the caller is frm_CME.
            If Not frm_Chamou = "frm_CME" Then _Select = _Select & " AND (X_ATIVO  = 1)"
            If Not Trim(txt_Texto.Text) = "" Then

                ' The cmb_Campos index picks the column: 0 is the code, 1 the description, 2 and 3
                ' the accounting extensions, and 4 to 7 the four CFOP columns. For text columns,
                ' cmb_Metodo index 0 means prefix match (text%) and any other index means contains
                ' (%text%).
                Select Case cmb_Campos.SelectedIndex

                    Case 0
                        ' Non-numeric text such as "ABC" becomes 0, and the base condition CD_CME
                        ' > 0 then returns no rows.
                        _Select = _Select & " AND (CD_CME =" & Val(txt_Texto.Text) & ")"

                    Case 1
                        If cmb_Metodo.SelectedIndex = 0 Then
                            _Select = _Select + " AND (DS_CME Like '" + _Texto + "%')"
                        Else
                            _Select = _Select + " AND (DS_CME Like '%" + _Texto + "%')"
                        End If

                    Case 2
                        If cmb_Metodo.SelectedIndex = 0 Then
                            _Select = _Select + " AND (DS_EXTENSAO_CONTABIL Like '" + _Texto + "%')"
                        Else
                            _Select = _Select + " AND (DS_EXTENSAO_CONTABIL Like '%" + _Texto + "%')"
                        End If

                    Case 3
                        If cmb_Metodo.SelectedIndex = 0 Then
                            _Select = _Select + " AND (DS_EXTENSAO_CONTABIL_AVISTA Like '" + _Texto + "%')"
                        Else
                            _Select = _Select + " AND (DS_EXTENSAO_CONTABIL_AVISTA Like '%" + _Texto + "%')"
                        End If

                    ' The CFOP columns are compared with dots removed, so typing 5102 matches a
                    ' stored 5.102.
                    Case 4
                        If cmb_Metodo.SelectedIndex = 0 Then
                            _Select = _Select + " AND (REPLACE(DS_CFOP_DENTRO_CONTRIBUINTE, '.', '') Like '" + _Texto + "%')"
                        Else
                            _Select = _Select + " AND (REPLACE(DS_CFOP_DENTRO_CONTRIBUINTE, '.', '') Like '%" + _Texto + "%')"
                        End If

                    Case 5
                        If cmb_Metodo.SelectedIndex = 0 Then
                            _Select = _Select + " AND (REPLACE(DS_CFOP_FORA_CONTRIBUINTE, '.', '') Like '" + _Texto + "%')"
                        Else
                            _Select = _Select + " AND (REPLACE(DS_CFOP_FORA_CONTRIBUINTE, '.', '') Like '%" + _Texto + "%')"
                        End If

                    Case 6
                        If cmb_Metodo.SelectedIndex = 0 Then
                            _Select = _Select + " AND (REPLACE(DS_CFOP_DENTRO_NAO_CONTRIBUINTE, '.', '') Like '" + _Texto + "%')"
                        Else
                            _Select = _Select + " AND (REPLACE(DS_CFOP_DENTRO_NAO_CONTRIBUINTE, '.', '') Like '%" + _Texto + "%')"
                        End If

                    Case 7
                        If cmb_Metodo.SelectedIndex = 0 Then
                            _Select = _Select + " AND (REPLACE(DS_CFOP_FORA_NAO_CONTRIBUINTE, '.', '') Like '" + _Texto + "%')"
                        Else
                            _Select = _Select + " AND (REPLACE(DS_CFOP_FORA_NAO_CONTRIBUINTE, '.', '') Like '%" + _Texto + "%')"
                        End If

                End Select

            End If


            'Filtros de Pesquisa Externos à Tela
            Select Case frm_Chamou

                ' Entry-side callers are limited to CD_TRANSACAO = 1, which the query later
                ' displays as ENTRADA.
                Case "frm_NotaFiscal_Entrada_Itens",
                     "frm_Entidades_Configuracao_Impostos_CME_Entradas",
                     "frm_Compras_Ordem_Compra_Itens",
                     "frm_Importar_NFe_NotaFiscal_Entrada",
                     "frm_Grade_Tributaria_Itens_CME_Entradas",
                     "frm_Grade_Tributaria_Manutencao_CME_Entradas",
                     "frm_Materiais_Fornecedor",
                     "frm_NotaFiscal_Entrada_Importacao_Contagem",
                     "frm_Importar_NFSe_NotaFiscal_Entrada",
                     "frm_Importar_NFSe_NotaFiscal_Entrada_Retido",
                     "frm_Importar_NFCom",
                     "frm_Importar_NFCom_NotaFiscal_Entrada"
                    _Select = _Select & " AND (CD_TRANSACAO = 1)"

                ' Sales and output callers need transaction 2 and X_FATURAMENTO = 1. A caller in
                ' none of these lists gets no transaction filter at all.
                Case "frm_Notas_Faturamento_Itens",
                     "frm_Simulador_Venda",
                     "frm_Notas_Faturamento_Configuracoes",
                     "frm_Contratos_Gestao_Gerar_Nota_Fiscal",
                     "frm_Notas_Faturamento_Servicos",
                     "frm_Pedidos_Servicos",
                     "frm_Importar_NFe_NotaFiscal_Entrada_CME_DUF", "frm_Importar_NFe_Outras_Notas_CME_DUF", "frm_Importar_NFe_NotaFiscal_Entrada_CME_FUF", "frm_Importar_NFe_Outras_Notas_CME_FUF", "frm_Importar_NFSe", "frm_Materiais_Manutencao_CME_DUF",
                     "frm_Materiais_CME_DUF", "frm_Materiais_CME_FUF", "frm_Grade_Tributaria_Itens_CME_Saidas", "frm_Grade_Tributaria_Manutencao_CME_Saidas", "frm_Grade_Tributaria_Manutencao_CME_Simples_Remessa",
                     "frm_Grade_Tributaria_Itens_CME_Simples_Remessa", "frm_Pedidos_Troca_Item", "frm_Pedidos_Itens", "frm_Pedidos_Rapido", "frm_Materiais_CME_Empresa_CME_FUF", "frm_Materiais_CME_Empresa_CME_DUF", "frm_Tipo_Orcamento",
                     "frm_Materiais_ICMS_Empresa_Filial_CmeDentroUf",
                     "frm_Importar_NFCom_CME_DUF",
                     "frm_Importar_NFCom_CME_FUF",
                     "frm_Importar_NFCom_NotaFiscal_Entrada_CME_DUF",
                     "frm_Importar_NFCom_NotaFiscal_Entrada_CME_FUF",
                     "frm_Importar_NFCe_CME_DUF",
                     "frm_Importar_NFCe_CME_FUF"
                    _Select = _Select & " AND (CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1)"

                Case "frm_Outras_Notas_Itens"
                    ' The transaction comes from the operation label on frm_Outras_Notas: the
                    ' exact text "ENTRADA" gives 1, and any other text gives 2.
                    If CType(frm_Outras_Notas.lbl_Operacao, Label).Text = "ENTRADA" Then
                        _Select = _Select & " AND (CD_TRANSACAO = 1)"
                    Else
                        _Select = _Select & " AND (CD_TRANSACAO = 2)"
                    End If
                Case "frm_Atualiza_CME_Item_NFO"
                    ' This caller also reads the label on frm_Outras_Notas, not a label on its own
                    ' form.
                    If CType(frm_Outras_Notas.lbl_Operacao, Label).Text = "ENTRADA" Then
                        _Select = _Select & " AND (CD_TRANSACAO = 1)"
                    Else
                        _Select = _Select & " AND (CD_TRANSACAO = 2)"
                    End If
                Case "frm_Atualiza_CME_Item"
                    _Select = _Select & " AND (CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1)"
            End Select

            ' These two calls run only after every condition is assembled, because each returns a
            ' replacement for the whole _Select. Monta_Filtro_Like runs only for the contains
            ' method (index 1).
            If cmb_Metodo.SelectedIndex = 1 Then _Select = Monta_Filtro_Like(_Select, txt_Texto)
            _Select = Filtro_Binding_Source_Pesquisa(_Select)

            _Tabela = ""
            ' A user code of 0, or a control flag of 0, reads SEL_CME. Otherwise the query reads
            ' the per-user view and is limited to CD_CODUSUARIO = Codigo_Usuario. _Tabela must
            ' name the DataSet table that is read back after loading.
            If Not Codigo_Usuario = 0 Then
                If Usa_Controle_Natureza_Estoque = 0 Then
                    ' The CASE expressions turn codes into text: CD_TRANSACAO 1 shows ENTRADA and
                    ' anything else SAIDA, and each flag shows NAO for 0 and SIM otherwise. The
                    ' column list is the same in all three branches, so the grid layout does not
                    ' depend on the view.
                    _Select_Chamada = "SELECT CD_CME, DS_CME, DS_SITTRIBUTARIA, CASE CD_TRANSACAO WHEN 1 then 'ENTRADA' ELSE 'SAIDA' END AS CD_TRANSACAO, DS_CFOP_DENTRO_CONTRIBUINTE, DS_CFOP_FORA_CONTRIBUINTE, CASE X_ICMS_CONTRIBUINTE WHEN 0 then 'NAO' ELSE 'SIM' END AS X_ICMS_CONTRIBUINTE, DS_CFOP_DENTRO_NAO_CONTRIBUINTE, DS_CFOP_FORA_NAO_CONTRIBUINTE, CASE X_ICMS_NAO_CONTRIBUINTE WHEN 0 then 'NAO' ELSE 'SIM' END AS X_ICMS_NAO_CONTRIBUINTE, CASE X_INFORMAR_CONTA_CTB_ENTRADAS WHEN 0 then 'NAO' ELSE 'SIM' END AS X_INFORMAR_CONTA_CTB_ENTRADAS, CASE X_ESTOQUE WHEN 0 then 'NAO' ELSE 'SIM' END AS X_ESTOQUE, CASE X_PIS WHEN 0 then 'NAO' ELSE 'SIM' END AS X_PIS, CASE X_COFINS WHEN 0 then 'NAO' ELSE 'SIM' END AS X_COFINS, DS_EXTENSAO_CONTABIL, DS_EXTENSAO_CONTABIL_AVISTA FROM DBO.SEL_CME WHERE (" & _Select & ") ORDER BY DS_CME"
                    _Tabela = "SEL_CME"
                Else
                    _Select_Chamada = "SELECT CD_CME, DS_CME, DS_SITTRIBUTARIA, CASE CD_TRANSACAO WHEN 1 then 'ENTRADA' ELSE 'SAIDA' END AS CD_TRANSACAO, DS_CFOP_DENTRO_CONTRIBUINTE, DS_CFOP_FORA_CONTRIBUINTE, CASE X_ICMS_CONTRIBUINTE WHEN 0 then 'NAO' ELSE 'SIM' END AS X_ICMS_CONTRIBUINTE, DS_CFOP_DENTRO_NAO_CONTRIBUINTE, DS_CFOP_FORA_NAO_CONTRIBUINTE, CASE X_ICMS_NAO_CONTRIBUINTE WHEN 0 then 'NAO' ELSE 'SIM' END AS X_ICMS_NAO_CONTRIBUINTE, CASE X_INFORMAR_CONTA_CTB_ENTRADAS WHEN 0 then 'NAO' ELSE 'SIM' END AS X_INFORMAR_CONTA_CTB_ENTRADAS, CASE X_ESTOQUE WHEN 0 then 'NAO' ELSE 'SIM' END AS X_ESTOQUE, CASE X_PIS WHEN 0 then 'NAO' ELSE 'SIM' END AS X_PIS, CASE X_COFINS WHEN 0 then 'NAO' ELSE 'SIM' END AS X_COFINS, DS_EXTENSAO_CONTABIL, DS_EXTENSAO_CONTABIL_AVISTA FROM DBO.SEL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE WHERE (" & _Select & ") AND (CD_CODUSUARIO = " & Codigo_Usuario & ") ORDER BY DS_CME"
                    _Tabela = "SEL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE"
                End If
            Else
                _Select_Chamada = "SELECT CD_CME, DS_CME, DS_SITTRIBUTARIA, CASE CD_TRANSACAO WHEN 1 then 'ENTRADA' ELSE 'SAIDA' END AS CD_TRANSACAO, DS_CFOP_DENTRO_CONTRIBUINTE, DS_CFOP_FORA_CONTRIBUINTE, CASE X_ICMS_CONTRIBUINTE WHEN 0 then 'NAO' ELSE 'SIM' END AS X_ICMS_CONTRIBUINTE, DS_CFOP_DENTRO_NAO_CONTRIBUINTE, DS_CFOP_FORA_NAO_CONTRIBUINTE, CASE X_ICMS_NAO_CONTRIBUINTE WHEN 0 then 'NAO' ELSE 'SIM' END AS X_ICMS_NAO_CONTRIBUINTE, CASE X_INFORMAR_CONTA_CTB_ENTRADAS WHEN 0 then 'NAO' ELSE 'SIM' END AS X_INFORMAR_CONTA_CTB_ENTRADAS, CASE X_ESTOQUE WHEN 0 then 'NAO' ELSE 'SIM' END AS X_ESTOQUE, CASE X_PIS WHEN 0 then 'NAO' ELSE 'SIM' END AS X_PIS, CASE X_COFINS WHEN 0 then 'NAO' ELSE 'SIM' END AS X_COFINS, DS_EXTENSAO_CONTABIL, DS_EXTENSAO_CONTABIL_AVISTA FROM DBO.SEL_CME WHERE (" & _Select & ") ORDER BY DS_CME"
                _Tabela = "SEL_CME"
            End If

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)

            ' The table name passed here must match _Tabela, because the next lines look the table
            ' up by that name. If no such table exists, Tables returns Nothing, reading TableName
            ' throws, and the Catch handles it.
            Set_Data_Pesquisa(_Select_Chamada, _Ds_Pesquisa, _Tabela, 0)

            _BS_Pesquisa.DataSource = _Ds_Pesquisa
            _BS_Pesquisa.DataMember = _Ds_Pesquisa.Tables(_Tabela).TableName
            ' The user's saved ordering is applied before the BindingSource reaches the navigator
            ' and grid.
            Ordenar_Dados_Configuracao_Usuario(_BS_Pesquisa)
            Nav_Bar.BindingSource = _BS_Pesquisa
            dgv_Pesquisa.DataSource = _BS_Pesquisa

            ' An empty result shows a message. Otherwise focus moves to the grid so a row can be
            ' picked from the keyboard.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." + Chr(13) + "Verifique seus Critérios de Pesquisa.",
                        MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            Loading_Fim(False)

            _Select = String.Empty
            _Select_Chamada = String.Empty
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            ' The message carries the current method name through reflection, and Trata_Erros
            ' receives this form's name.
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

End Class
