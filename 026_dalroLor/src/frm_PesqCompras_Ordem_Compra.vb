' Searches purchase orders in the SEL_COMPRAS_ORDEM_COMPRA view and hands the chosen order code or
' codes back to whichever form opened the search. Pesquisar builds a WHERE clause from several
' sources: the main form's period, the user's branch and company, caller-specific rules chosen by
' frm_Chamou, the configuration flags read in Load, and the typed text with its field and method
' combos. The result is bound to dgv_Pesquisa, and the Produtos or Parcelas tab is then refreshed
' for the current row through Pesquisar_Itens or Pesquisar_Parcelas. Selecionar and Multi_Selecao
' write the choice into the caller's controls, or into Codigo_Pesquisado, and then close the form.
' Load must run before Shown, and Shown before the first search: Load may rewrite frm_Nome, and
' Shown copies frm_Nome into frm_Chamou when it is empty.
Imports System.Data.OleDb

Public Class frm_PesqCompras_Ordem_Compra

    ''' <summary>
    ''' Extra SQL fragment appended verbatim to the WHERE clause in the frm_Importar_Lancamentos
    ''' case when it is not empty, so it has to begin with an operator such as " AND".
    ''' </summary>
    Dim Filtro_Importacao As String

    ''' <summary>
    ''' False while Pesquisar is rebinding the grid and True after a search completes;
    ''' dgv_Pesquisa_SelectionChanged only rebuilds the Produtos tab when this is True. After an
    ''' exception inside Pesquisar it stays False, so product refresh on selection change stays off
    ''' until the next search completes.
    ''' </summary>
    Dim X_Pesquisou As Boolean = False

    ''' <summary>
    ''' Read from the purchasing configuration in Load; when True, import searches only list orders
    ''' whose CD_USUARIO_AUTORIZOU is filled.
    ''' </summary>
    Dim X_Somente_OC_Autorizada As Boolean = False
    ''' <summary>
    ''' Read from the purchasing configuration in Load; when True, the frm_Importar_Lancamentos
    ''' search only lists orders whose CD_USUARIO equals the logged user's code.
    ''' </summary>
    Dim X_OC_Somente_Usuario As Boolean = False

    ''' <summary>
    ''' Set to True in Load when the form was opened with frm_Nome equal to frm_Outras_Notas.
    ''' </summary>
    Dim pesquisaParaOutrasNotas As Boolean = False

#Region "Variaveis e Funções Padrao"
    ''' <summary>
    ''' Takes the toolbar icons from the main form's shared image list by fixed position. A position
    ''' outside that list raises an error, which is reported through Trata_Erros, and the remaining
    ''' buttons keep their designer images.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_ExibirReprovados.Image = frm_Principal.img_Menus.Images(172)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Rotinas"
    Private Sub Pesquisar()
        Try
            Dim X_Where As String '      VARIAVEL PARA ARMAZENAR FILTROS
            Dim X_Select As String '      VARIAVEL PARA ARMAZENAR SELECT

            Dim X_DataSet As New DataSet '      ATRIBUI A X_DATASET A ATRIBUIÇÃO ONDE ESTÁ OS DADOS DA PESQUISA
            Dim X_BindingSource As New BindingSource '      ATRIBUI O CONTEUDO DE X_DATASET A X_BindingSource

            ' Lets the form be searched even when no caller set frm_Chamou, by falling back to
            ' frm_Nome; Shown applies the same default.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            ' When Get_Texto_Pesquisa returns False, the search is abandoned before any SQL is
            ' built or the grid is touched.
            If Get_Texto_Pesquisa(txt_Texto) = False Then
                Exit Sub
            End If

            ' Seed condition that every later fragment is joined to with " AND", so all appended
            ' pieces must start with that operator.
            X_Where = "(CD_ORDEM_COMPRA > 0)"

            ' The period text is read as a ten-character date, three separator characters, and a
            ' second date starting at character 14. Both parts must parse as dates, otherwise no
            ' period filter is applied at all. Dates are sent as yyyy-MM-dd literals, so the
            ' filter does not depend on the client's regional format.
            If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
                X_Where = X_Where & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"
            End If


            ' A user code of 0 skips both the branch/company restriction and the per-user
            ' visibility rule, so every branch's orders are listed.
            If Codigo_Usuario <> 0 Then
                X_Where = X_Where & $" AND (CD_FILIAL = {Codigo_Filial}) AND (CD_EMPRESA = {Codigo_Empresa})"
                ' The returned string is concatenated directly after the branch/company condition,
                ' so it must be empty or start with " AND".
                X_Where = X_Where & ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios()
            End If


            Select Case frm_Chamou
                Case "frm_Importar_Lancamentos"

                    ' CLng raises an error when the caller's customer box is empty or not numeric;
                    ' the Catch then reports it and no search runs.
                    X_Where = X_Where & " AND (CD_ENTIDADE = " & CLng(frm_Importar_Lancamentos.txt_Cliente.Text) & ") AND (CD_STATUS <> 2) "

                    ' btn_ExibirReprovados is only made visible in Load for the import-lançamentos
                    ' and outras-notas callers, and it only affects the query here.
                    If Not btn_ExibirReprovados.Checked Then
                        X_Where = X_Where & " AND (CD_STATUS <> 5)"
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Verificando Configurações de Importação."
                    ' DoEvents repaints the status bar text before the slower steps that follow.
                    Application.DoEvents()


                    ' DEIXAR O USUARIO SELECIONAR SOMENTE ORDENS DE COMPRAS AUTORIZADAS . 
                    If X_Somente_OC_Autorizada = True Then
                        X_Where = X_Where & " AND (CD_USUARIO_AUTORIZOU IS NOT NULL)"
                    End If

                    If X_OC_Somente_Usuario = True Then
                        X_Where = X_Where & " AND (CD_USUARIO = " & Codigo_Usuario & ")"
                    End If

                    If Filtro_Importacao <> "" Then
                        X_Where = X_Where & Filtro_Importacao
                    End If

                ' Shared rule for the NF-e and NFCom import callers: orders with status 2 are
                ' excluded, and when the flag is set only authorized orders are shown.
                Case "frm_Importar_NFe_NotaFiscal_Entrada", "frm_Importar_NFe_NotaFiscal_Entrada_Multi", "frm_Importar_NFCom", "frm_Importar_NFCom_Multi", "frm_Importar_NFCom_NotaFiscal_Entrada", "frm_Importar_NFCom_NotaFiscal_Entrada_Multi"
                    ' SO DEIXARA BUSCAR ESSAS ORDENS DE COMPRAS QUE NÃO FORAM INTEGRADAS OU FATURADAS 
                    ' DEIXAR O USUARIO SELECIONAR SOMENTE ORDENS DE COMPRAS AUTORIZADAS . 
                    If X_Somente_OC_Autorizada = True Then
                        X_Where = X_Where & " AND (CD_USUARIO_AUTORIZOU IS NOT NULL)"
                    End If
                    X_Where = X_Where & " AND (CD_STATUS <> 2) "
                ' Hides orders this user already attached to NF-e rows waiting in
                ' TMP_NFE_IMPORTAR. That column holds semicolon-separated codes: "12;15" becomes
                ' "<x>12</x><x>15</x>", nodes('/x') yields one row per element, and value('.',
                ' 'INT') turns each into 12 and 15 for the NOT IN list.
                Case "frm_Importar_NFe"
                    ' VALIDAR SE ESTA SELECIONADO. 
                    X_Where = X_Where & " AND CD_ORDEM_COMPRA NOT IN (SELECT DISTINCT x.n.value('.', 'INT')
                                        FROM TMP_NFE_IMPORTAR 
                                        CROSS APPLY ( 
                                            SELECT CAST('<x>' + REPLACE(TMP_NFE_IMPORTAR.CD_ORDEM_COMPRA, ';', '</x><x>') + '</x>' AS XML) AS DataXML 
                                        ) AS t 
                                        CROSS APPLY DataXML.nodes('/x') AS x(n)
                                        WHERE TMP_NFE_IMPORTAR.CD_USUARIO = " & Codigo_Usuario & ")"

            End Select

            If Trim(txt_Texto.Text) <> "" Then
                ' Apostrophes are doubled so names such as O'Neil stay inside the SQL string
                ' literal; only the text branches use this escaped copy.
                Dim X_Texto As String = Replace(txt_Texto.Text, "'", "''")

                ' Field indices match the hints shown in txt_Texto_GotFocus: 0 code, 1 branch, 2
                ' entity, 3 status, 4 issue date, 5 supplier CNPJ, 6 carrier, 7 vehicle, 8 buyer.
                Select Case cmb_Campos.SelectedIndex


                    Case 0

                        ' Val keeps only the leading number, so "12a" searches code 12, and text
                        ' with no leading digits searches code 0, which the seed condition already
                        ' excludes.
                        X_Where = X_Where & " AND (CD_ORDEM_COMPRA = " & Val(txt_Texto.Text) & ")"

                    Case 1

                        ' Method 0 builds a prefix match (text%), and any other method builds a
                        ' contains match (%text%); the same pattern repeats for each text field
                        ' below.
                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Where = X_Where & " AND (DS_FILIAL Like '" & X_Texto & "%')"
                        Else
                            X_Where = X_Where & " AND (DS_FILIAL Like '%" & X_Texto & "%')"
                        End If

                    Case 2

                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Where = X_Where & " AND (DS_ENTIDADE Like '" & X_Texto & "%')"
                        Else
                            X_Where = X_Where & " AND (DS_ENTIDADE Like '%" & X_Texto & "%')"
                        End If

                    Case 3

                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Where = X_Where & " AND (DS_STATUS Like '" & X_Texto & "%')"
                        Else
                            X_Where = X_Where & " AND (DS_STATUS Like '%" & X_Texto & "%')"
                        End If

                    Case 4

                        ' Format_Data validates the date text and may rewrite txt_Texto. When it
                        ' fails the search stops, so CDate below only ever sees a valid date.
                        If Not Format_Data(txt_Texto, txt_Texto.Text) Then
                            Exit Sub
                        End If

                        X_Where = X_Where & " AND DT_EMISSAO = CONVERT(DATETIME, '" & Format(CDate(txt_Texto.Text), "yyyy-MM-dd") & "', 102)"

                    Case 5

                        ' An exact comparison against the CNPJ after the database function
                        ' LIMPAR_CNPJ_ALFANUMERICO is applied to the stored value. The method
                        ' combo is ignored here, which is why cmb_Campos_SelectedIndexChanged
                        ' disables it for this field.
                        X_Where = X_Where & " AND (DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ_FORNECEDOR) = '" & X_Texto & "')"


                    Case 6

                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Where = X_Where & " AND (DS_TRANSPORTADOR_DIGITADO Like '" & X_Texto & "%')"
                        Else
                            X_Where = X_Where & " AND (DS_TRANSPORTADOR_DIGITADO Like '%" & X_Texto & "%')"
                        End If

                    Case 7

                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Where = X_Where & " AND (DS_VEICULO_DIGITADO Like '" & X_Texto & "%')"
                        Else
                            X_Where = X_Where & " AND (DS_VEICULO_DIGITADO Like '%" & X_Texto & "%')"
                        End If

                    Case 8

                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Where = X_Where & " AND (DS_COMPRADOR Like '" & X_Texto & "%')"
                        Else
                            X_Where = X_Where & " AND (DS_COMPRADOR Like '%" & X_Texto & "%')"
                        End If

                End Select
            End If


            ' AQUI E QUANDO PARAMETRIZAMOS QUE PODE CONTENDO, INICIANDO,. 
            If cmb_Metodo.SelectedIndex = 1 Then
                X_Where = Monta_Filtro_Like(X_Where, txt_Texto)
            End If


            ' PODE TER  CLAUSULAS ESPECIFICAS PARA TELAS. DE TREINAMENTO 
            X_Where = Filtro_Binding_Source_Pesquisa(X_Where)

            ' Highest order codes come first; Ordenar_Dados_Configuracao_Usuario may still reorder
            ' the bound view afterwards.
            X_Select = "SELECT * FROM DBO.SEL_COMPRAS_ORDEM_COMPRA WHERE (" & X_Where & ") ORDER BY CD_ORDEM_COMPRA DESC"

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Loading_Inicia(False)
            ' Cleared before binding so that the SelectionChanged events raised while the grid is
            ' filled do not rebuild the Produtos tab once per event.
            X_Pesquisou = False

            Call Set_Data_Pesquisa(X_Select, X_DataSet, "SEL_COMPRAS_ORDEM_COMPRA")

            X_BindingSource.DataSource = X_DataSet
            X_BindingSource.DataMember = X_DataSet.Tables("SEL_COMPRAS_ORDEM_COMPRA").TableName

            Ordenar_Dados_Configuracao_Usuario(X_BindingSource)

            Nav_Bar.BindingSource = X_BindingSource
            dgv_Pesquisa.DataSource = X_BindingSource

            ' With results, only the tab currently open is refreshed, and it is refreshed for the
            ' row the binding made current.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & vbCr & "Verifique seus Critérios de Pesquisa.", vbInformation, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
                Select Case tab_Principal.SelectedTab.Text
                    Case "Produtos"
                        Pesquisar_Itens()
                    Case "Parcelas"
                        Pesquisar_Parcelas()
                End Select
            End If

            X_Pesquisou = True

            Loading_Fim(False)

            ' The locals are cleared only on the success path; an exception skips straight to the
            ' Catch.
            X_Where = String.Empty
            X_Select = String.Empty

            st_Pesquisa.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the Produtos tab with the items of the selected orders. It first clears this user's
    ''' rows from TMP_COMPRAS_ORDEM_COMPRA_ITENS_PESQUISA, inserts one computed row per item, and
    ''' then binds the grid to that temp table filtered by CD_USUARIO, so different users' searches
    ''' never mix.
    ''' </summary>
    Private Sub Pesquisar_Itens()
        Try
            Dim SQL_Where As String
            Dim X_Query As String

            Dim X_DataSet As New DataSet
            Dim X_BindingSource As New BindingSource

            ' An empty grid uses code 0, which the main search never returns, so the item grid
            ' ends up empty instead of failing.
            If dgv_Pesquisa.RowCount <= 0 Then
                SQL_Where = "(CD_ORDEM_COMPRA = 0)"
            Else
                If dgv_Pesquisa.SelectedRows.Count > 1 Then
                    ' With several rows selected, their codes are joined in SelectedRows order,
                    ' for example rows 15 and 12 give "(CD_ORDEM_COMPRA IN (15,12))".
                    SQL_Where = String.Format("(CD_ORDEM_COMPRA IN ({0}))", String.Join(",", dgv_Pesquisa.SelectedRows.OfType(Of DataGridViewRow)().Select(Function(x) x.Cells("CD_ORDEM_COMPRA").Value)))
                Else
                    SQL_Where = "(CD_ORDEM_COMPRA = " & dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM_COMPRA").Value & ")"
                End If
            End If

            Dim Recordset1 As New ADODB.Recordset
            With Recordset1
                .ActiveConnection = CnBanco
                ' A client-side cursor is used so that RecordCount below holds the real row count
                ' instead of -1.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            X_Query = "SELECT CD_ITEM, CD_MATERIAL FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS WHERE " & SQL_Where

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset1, X_Query)

            X_Query = String.Empty

            ' The delete runs before the count check, so a search with no items still clears this
            ' user's previous item rows.
            CnBanco.Execute("DELETE FROM TMP_COMPRAS_ORDEM_COMPRA_ITENS_PESQUISA " &
                               "WHERE CD_USUARIO = " & Codigo_Usuario)
            If Recordset1.RecordCount > 0 Then
                st_Pesquisa.Text = "Aguarde... Pesquisando Itens."
                Application.DoEvents()
                Do Until Recordset1.EOF
                    X_Query = "INSERT INTO TMP_COMPRAS_ORDEM_COMPRA_ITENS_PESQUISA (CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, DS_MATERIAL, NR_QUANTIDADE, NR_ESTOQUE_ATUAL, NR_QUANTIDADE_SALDO, NR_QUANTIDADE_FATURADA, VL_UNITARIO, VL_TOTAL, VL_LIQUIDO, CD_USUARIO)" &
                                    String.Format(" SELECT CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, DS_MATERIAL, NR_QUANTIDADE , 
	                            (SELECT DISTINCT NR_ESTOQUE FROM dbo.SEL_CONSULTA_ESTOQUE_KARDEX  WHERE CD_EMPRESA = (SELECT CD_EMPRESA FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {0}) AND CD_FILIAL = {1} AND CD_MATERIAL = {2} ) AS NR_ESTOQUE_ATUAL, 
	                            (NR_QUANTIDADE - (SELECT SUM(NR_QUANTIDADE_FATURADA * ISNULL(NR_FATOR_CONVERSAO , 1 )) FROM SEL_COMPRAS_ORDEM_COMPRA_ITENS WHERE  {3} AND CD_ITEM = {4} )) AS NR_QUANTIDADE_SALDO, 
	                            (SELECT SUM(NR_QUANTIDADE_FATURADA * ISNULL(NR_FATOR_CONVERSAO , 1 ) ) FROM DBO.SEL_COMPRAS_ORDEM_COMPRA_ITENS WHERE  {5} AND CD_ITEM = {6}  ) AS NR_QUANTIDADE_FATURADA, 
	                            VL_UNITARIO, VL_TOTAL, (VL_TOTAL) AS VL_LIQUIDO, {7} FROM DBO.SEL_COMPRAS_ORDEM_COMPRA_ITENS_PESQUISA WHERE {8} AND CD_ITEM = {9}",
                                              Codigo_Filial,
                                              Codigo_Filial,
                                              Recordset1.Fields("CD_MATERIAL").Value,
                                              SQL_Where,
                                              Recordset1.Fields("CD_ITEM").Value,
                                              SQL_Where,
                                              Recordset1.Fields("CD_ITEM").Value,
                                              Codigo_Usuario,
                                              SQL_Where,
                                              Recordset1.Fields("CD_ITEM").Value)
                    CnBanco.Execute(X_Query)

                    Recordset1.MoveNext()
                Loop
            End If

            Recordset1.Close()
            Recordset1 = Nothing

            X_Query = String.Empty

            X_Query = String.Format("SELECT * FROM TMP_COMPRAS_ORDEM_COMPRA_ITENS_PESQUISA WHERE CD_USUARIO = {0}", Codigo_Usuario)

            ' The adapter opens its own connection from CnBanco's connection string for the Fill,
            ' separate from the ADO connection used for the inserts.
            Dim MyAdapter As New OleDbDataAdapter(X_Query, CnBanco.ConnectionString)
            MyAdapter.Fill(X_DataSet, "SEL_COMPRAS_ORDEM_COMPRA_ITENS_PESQUISA")

            X_BindingSource.DataSource = X_DataSet
            ' The DataSet table name must match the name given to Fill above, not the temp table
            ' name, or the DataMember lookup fails.
            X_BindingSource.DataMember = X_DataSet.Tables("SEL_COMPRAS_ORDEM_COMPRA_ITENS_PESQUISA").TableName

            dgv_Pesquisa_Itens.DataSource = X_BindingSource

            SQL_Where = String.Empty
            X_Query = String.Empty

            st_Pesquisa.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the Parcelas tab with due date, number and value of each installment. It always uses
    ''' only the current row, even when several orders are selected.
    ''' </summary>
    Private Sub Pesquisar_Parcelas()
        Try
            Dim SQL_Where As String
            Dim X_Query As String

            Dim X_DataSet As New DataSet
            Dim X_BindingSource As New BindingSource

            If dgv_Pesquisa.RowCount <= 0 Then
                ' An empty grid again maps to code 0 so the installment grid is bound empty.
                SQL_Where = "(CD_ORDEM_COMPRA = 0)"
            Else
                SQL_Where = "(CD_ORDEM_COMPRA = " & dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM_COMPRA").Value & ")"
            End If

            st_Pesquisa.Text = "Aguarde... Pesquisando Parcelas."
            Application.DoEvents()

            Call Set_Data_Pesquisa("SELECT CD_ORDEM_COMPRA, DT_VENCIMENTO, NR_PARCELA, VL_PARCELA FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_PARCELAS WHERE (" & SQL_Where & ")", X_DataSet, "TBL_COMPRAS_ORDEM_COMPRA_PARCELAS")

            X_BindingSource.DataSource = X_DataSet
            X_BindingSource.DataMember = X_DataSet.Tables("TBL_COMPRAS_ORDEM_COMPRA_PARCELAS").TableName

            dgv_Pesquisa_Parcela.DataSource = X_BindingSource

            SQL_Where = String.Empty
            X_Query = String.Empty

            st_Pesquisa.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Comandos de Botões"
    ''' <summary>
    ''' Builds a semicolon-separated list of the selected order codes and writes it into the
    ''' caller's field, then closes the form. Selecionar only calls it when more than one row is
    ''' selected, so the list always has at least one code before its trailing ";" is cut.
    ''' </summary>
    Private Sub Multi_Selecao()
        Try
            Dim Posicao As Integer = 0

            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            Application.DoEvents()

            Select Case frm_Chamou
                Case "frm_Importar_NFe_NotaFiscal_Entrada", "frm_Importar_NFe_NotaFiscal_Entrada_Multi", "frm_Importar_NFCom", "frm_Importar_NFCom_Multi", "frm_Importar_NFCom_NotaFiscal_Entrada", "frm_Importar_NFCom_NotaFiscal_Entrada_Multi"
                    frm_Importar_NFe_NotaFiscal_Entrada.txt_Ordem_Compra.Text = ""
                    ' Rows are visited in grid order, not selection order; each selected code is
                    ' followed by ";", for example 12 and 15 give "12;15;".
                    For Posicao = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(Posicao).Selected Then
                            frm_Importar_NFe_NotaFiscal_Entrada.txt_Ordem_Compra.Text = frm_Importar_NFe_NotaFiscal_Entrada.txt_Ordem_Compra.Text & dgv_Pesquisa.Rows(Posicao).Cells("CD_ORDEM_COMPRA").Value & ";"
                            frm_Importar_NFe_NotaFiscal_Entrada.lbl_Ordem_Compra.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next

                    ' Drops the final ";" by keeping Len-1 characters, so "12;15;" becomes
                    ' "12;15".
                    frm_Importar_NFe_NotaFiscal_Entrada.txt_Ordem_Compra.Text = Mid(frm_Importar_NFe_NotaFiscal_Entrada.txt_Ordem_Compra.Text, 1, Len(frm_Importar_NFe_NotaFiscal_Entrada.txt_Ordem_Compra.Text) - 1)
                    Call Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFe_NotaFiscal_Entrada.txt_Ordem_Compra)
                    ' The TAB moves focus on from the active control, which makes the caller's
                    ' leave/validation logic run on the new value.
                    SendKeys.Send("{TAB}")

                Case "frm_Importar_NFe"
                    ' The list is written into the colOrdemCompra cell of the caller grid's
                    ' current row, so that row must still be current when this runs.
                    frm_Importar_NFe.dgv_Pesquisa.CurrentRow.Cells("colOrdemCompra").Value = ""
                    For Posicao = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(Posicao).Selected Then
                            frm_Importar_NFe.dgv_Pesquisa.CurrentRow.Cells("colOrdemCompra").Value = frm_Importar_NFe.dgv_Pesquisa.CurrentRow.Cells("colOrdemCompra").Value & dgv_Pesquisa.Rows(Posicao).Cells("CD_ORDEM_COMPRA").Value & ";"
                        End If
                    Next
                    frm_Importar_NFe.dgv_Pesquisa.CurrentRow.Cells("colOrdemCompra").Value = Mid(frm_Importar_NFe.dgv_Pesquisa.CurrentRow.Cells("colOrdemCompra").Value, 1, Len(frm_Importar_NFe.dgv_Pesquisa.CurrentRow.Cells("colOrdemCompra").Value) - 1)
                    Call Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFe_NotaFiscal_Entrada.txt_Ordem_Compra)
                    SendKeys.Send("{TAB}")

            End Select
            Close()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches the chosen row to the form named by frm_Chamou and closes this search form,
    ''' except when the lançamentos caller asks to import another order. Callers not listed get
    ''' nothing written but the form still closes.
    ''' </summary>
    Private Sub Selecionar()
        Try

            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            Select Case frm_Chamou
                Case "frm_Compras_Ordem_Compra"
                    ' This caller receives the code only through the shared Codigo_Pesquisado
                    ' value, which it can read after this form closes.
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM_COMPRA").Value

                Case "frm_NotaFiscal_Entrada"
                    frm_NotaFiscal_Entrada.txt_Ordem_Compra.Text = dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM_COMPRA").Value
                    SendKeys.Send("{TAB}")

                Case "frm_Pre_Calculo_Importacao"
                    frm_Pre_Calculo_Importacao.ed_Ordem_Compra.Text = dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM_COMPRA").Value
                    frm_Pre_Calculo_Importacao.txt_Fornecedor.Text = dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value
                    frm_Pre_Calculo_Importacao.lbl_Fornecedor.Text = dgv_Pesquisa.CurrentRow.Cells("DS_ENTIDADE").Value
                    frm_Pre_Calculo_Importacao.lbl_Ordem_Compra.Text = dgv_Pesquisa.CurrentRow.Cells("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, frm_Pre_Calculo_Importacao.ed_Ordem_Compra)
                    SendKeys.Send("{TAB}")

                Case "frm_Importar_NFe_NotaFiscal_Entrada", "frm_Importar_NFe_NotaFiscal_Entrada_Multi"
                    ' More than one selected row switches to the list format produced by
                    ' Multi_Selecao; a single row writes its own code and a label made of the
                    ' entity code, three spaces and the issue date.
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                    Else
                        frm_Importar_NFe_NotaFiscal_Entrada.txt_Ordem_Compra.Text = dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM_COMPRA").Value
                        frm_Importar_NFe_NotaFiscal_Entrada.lbl_Ordem_Compra.Text = dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value
                        frm_Importar_NFe_NotaFiscal_Entrada.lbl_Ordem_Compra.Text = frm_Importar_NFe_NotaFiscal_Entrada.lbl_Ordem_Compra.Text & "   " & dgv_Pesquisa.CurrentRow.Cells("DT_EMISSAO").Value
                    End If

                Case "frm_Importar_Lancamentos"
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM_COMPRA").Value
                    ' The import runs immediately through the caller's Get_Ordem_Compra, reading
                    ' Codigo_Pesquisado set just above.
                    frm_Importar_Lancamentos.Get_Ordem_Compra()

                    ' No is the default button. Yes re-runs the search and returns without
                    ' closing, so the user can pick and import another order from the same window.
                    If MsgBox("Importar Outro Lançamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then
                        Pesquisar()
                        Exit Sub
                    End If

                Case "frm_Importar_NFe"
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                    Else
                        frm_Importar_NFe.dgv_Pesquisa.CurrentRow.Cells("colOrdemCompra").Value = dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM_COMPRA").Value
                    End If

                Case "frm_Importar_NFCom", "frm_Importar_NFCom_Multi"
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                    Else
                        frm_Importar_NFCom.txt_Ordem_Compra.Text = dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM_COMPRA").Value
                        frm_Importar_NFCom.lbl_Ordem_Compra.Text = dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value
                        frm_Importar_NFCom.lbl_Ordem_Compra.Text = frm_Importar_NFCom.lbl_Ordem_Compra.Text & "   " & dgv_Pesquisa.CurrentRow.Cells("DT_EMISSAO").Value
                    End If

                Case "frm_Importar_NFCom_NotaFiscal_Entrada", "frm_Importar_NFCom_NotaFiscal_Entrada_Multi"
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                    Else
                        frm_Importar_NFCom_NotaFiscal_Entrada.txt_Ordem_Compra.Text = dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM_COMPRA").Value
                        frm_Importar_NFCom_NotaFiscal_Entrada.lbl_Ordem_Compra.Text = dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value
                        frm_Importar_NFCom_NotaFiscal_Entrada.lbl_Ordem_Compra.Text = frm_Importar_NFCom_NotaFiscal_Entrada.lbl_Ordem_Compra.Text & "   " & dgv_Pesquisa.CurrentRow.Cells("DT_EMISSAO").Value
                    End If


                Case "frm_Importar_NFSe_NotaFiscal_Entrada"
                    frm_Importar_NFSe_NotaFiscal_Entrada.txtOrdemCompra.Text = dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM_COMPRA").Value

            End Select

            Close()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Outras Funções"
    ''' <summary>
    ''' Runs from Load, before any search binds data. It aligns the headers of the three grids and
    ''' turns AutoGenerateColumns off, so later bindings fill only the columns defined in the
    ''' designer instead of adding one per view field. A column name missing from a grid raises an
    ''' error, and the alignments that follow it are skipped.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns("CD_ORDEM_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_STATUS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_STATUS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa.Columns("DS_AUTORIZADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_USUARIO_AUTORIZOU").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_LOGIN_AUTORIZOU").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa.AutoGenerateColumns = False

            '' Grid de Produtos


            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_FATURADA_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_SALDO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("NR_ESTOQUE_ATUAL_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_TOTAL_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_UNITARIO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa_Itens.AutoGenerateColumns = False

            '' Grid de Parcelas

            dgv_Pesquisa_Parcela.Columns("DT_VENCIMENTO_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Parcela.Columns("NR_PARCELA_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Parcela.Columns("VL_PARCELA_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight


            dgv_Pesquisa_Parcela.AutoGenerateColumns = False

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Validações de Tela"
    ''' <summary>
    ''' Shows a status bar hint for the field currently chosen in cmb_Campos, using the same index
    ''' order that Pesquisar switches on.
    ''' </summary>
    Private Sub txt_Texto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Texto.GotFocus
        Try

            Call ComFocus(Me, txt_Texto)

            Select Case cmb_Campos.SelectedIndex
                Case 0 : st_Pesquisa.Text = "Código do Lançamento da Ordem de Compra."
                Case 1 : st_Pesquisa.Text = "Nome da Filial."
                Case 2 : st_Pesquisa.Text = "Nome da Entidade."
                Case 3 : st_Pesquisa.Text = "Status de Ordem de Compra."
                Case 4 : st_Pesquisa.Text = "Data de Emissão."
                Case 5 : st_Pesquisa.Text = "CNPJ do Fornecedor."
                Case 6 : st_Pesquisa.Text = "Nome do Transportador."
                Case 7 : st_Pesquisa.Text = "Nome do Veículo."
                Case 8 : st_Pesquisa.Text = "Nome do Comprador."

            End Select

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the shared caller names lets the next opening of a search form start from its own
    ''' frm_Nome instead of this session's caller.
    ''' </summary>
    Private Sub frm_PesqCompras_Ordem_Compra_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Cd_Pesquisar and Cd_InfoTab are configurable key codes; the Shift variants are left alone.
    ''' Handled stays False so the key still reaches the focused control.
    ''' </summary>
    Private Sub frm_PesqCompras_Ordem_Compra_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And Not e.Shift Then
                e.Handled = False
                Pesquisar()
            End If

            If e.KeyCode = Cd_InfoTab And Not e.Shift Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_COMPRAS_ORDEM_COMPRA", "SEL_COMPRAS_ORDEM_COMPRA")
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_PesqCompras_Ordem_Compra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter (13) is swallowed at form level so it does not produce a default keypress
            ' action, and Esc (27) closes the search.
            Select Case Asc(e.KeyChar)
                Case 13
                    e.Handled = True
                Case 27
                    Close()
            End Select
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Pesquisar()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The code, status, date and CNPJ fields pass each typed character through Numeros, and the
    ''' other fields pass it through Letras; the returned character replaces the one typed.
    ''' </summary>
    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress
        Try
            Select Case cmb_Campos.SelectedIndex
                Case 0, 3, 4, 5
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case Else
                    e.KeyChar = Letras(e.KeyChar)
            End Select

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            ' Changing between prefix and contains search repeats the search at once, but only
            ' when there is text to match.
            If Trim(txt_Texto.Text) <> "" Then
                Pesquisar()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try


            ' Code and CNPJ are exact comparisons in Pesquisar, so the method combo is disabled
            ' for them.
            Select Case cmb_Campos.SelectedIndex
                Case 0, 5
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select

            ' Clearing the text stops a value typed for one field from being applied to another
            ' field's filter.
            txt_Texto.Text = ""
            txt_Texto.Focus()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Texto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Texto.LostFocus
        Call SemFocus(Me, txt_Texto, 1)
    End Sub

    Private Sub frm_PesqCompras_Ordem_Compra_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
    End Sub


    Private Sub frm_PesqCompras_Ordem_Compra_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try
            Call Alinha_Header()

            Dim dtsConfiguracoesCompras As New DataSet

            ' Only the first row of the first table is read; with no configuration rows both flags
            ' keep their default of False.
            dtsConfiguracoesCompras = Get_Configuracoes_Compras()

            If dtsConfiguracoesCompras.Tables.Count > 0 Then
                If dtsConfiguracoesCompras.Tables(0).Rows.Count > 0 Then

                    ' The string is converted implicitly to Boolean. A value that does not convert
                    ' raises an error, the Catch reports it, and the Select below is skipped,
                    ' leaving the grid columns and the reprovados button as designed.
                    X_Somente_OC_Autorizada = dtsConfiguracoesCompras.Tables(0).Rows(0).Item("X_EXIBIR_SOMENTE_ORDEM_COMPRA_AUTORIZADA_IMPORTACAO").ToString
                    X_OC_Somente_Usuario = dtsConfiguracoesCompras.Tables(0).Rows(0).Item("X_IMPORTA_ORDEM_COMPRA_SOMENTE_USUARIO_LANCOU").ToString

                End If
            End If

            Select Case frm_Nome
                Case "frm_Importar_Lancamentos"
                    dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_FATURADA_ITEM").Visible = True
                    dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_SALDO_ITEM").Visible = True
                    btn_ExibirReprovados.Visible = True
                ' Only these two callers get a multi-select result grid, which is what lets
                ' Selecionar route them to Multi_Selecao.
                Case "frm_Importar_NFe_NotaFiscal_Entrada", "frm_Importar_NFe"
                    dgv_Pesquisa.MultiSelect = True
                Case "frm_Outras_Notas"
                    dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_FATURADA_ITEM").Visible = True

                    dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_SALDO_ITEM").Visible = True

                    btn_ExibirReprovados.Visible = True
                    pesquisaParaOutrasNotas = True

                    ' Renaming frm_Nome makes Shown copy frm_Importar_Lancamentos into an empty
                    ' frm_Chamou, so Pesquisar and Selecionar treat this caller exactly like the
                    ' lançamentos import.
                    frm_Nome = "frm_Importar_Lancamentos"

                Case Else
                    ' The reprovados toggle only matters in the lançamentos branch of Pesquisar,
                    ' so it is hidden for every other caller.
                    btn_ExibirReprovados.Visible = False
            End Select
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_PesqCompras_Ordem_Compra_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Call Carrega_Imagens()

            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Configuracoes_Formulario(Me)


            Call Verifica_Colunas_Grid_Extras_Pesquisas(dgv_Pesquisa_Itens)


            ' Must run after Load, because Load may have rewritten frm_Nome for the outras-notas
            ' caller.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            ' Setting the field index raises cmb_Campos_SelectedIndexChanged, which clears the
            ' text box. When the method index is set next, its change handler therefore finds no
            ' text and does not start a search.
            cmb_Campos.SelectedIndex = Codigo_Campo
            cmb_Metodo.SelectedIndex = Convert.ToInt32(X_Metodo)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The button sends the configured search key instead of calling Pesquisar directly, so
            ' it takes the same path as the keyboard shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_MultiSelecao_Click(sender As System.Object, e As System.EventArgs) Handles btn_MultiSelecao.Click
        Try
            Selecionar()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            Close()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


    Private Sub dgv_Pesquisa_Click(sender As System.Object, e As System.EventArgs) Handles dgv_Pesquisa.Click
        If dgv_Pesquisa.RowCount > 0 Then

            ' Detail grids are refreshed only while the details panel is visible, and only for the
            ' tab that is open.
            If pnl_Itens.Visible = True Then
                Select Case tab_Principal.SelectedTab.Text
                    Case "Produtos"
                        Pesquisar_Itens()
                    Case "Parcelas"
                        Pesquisar_Parcelas()
                End Select
            End If
        End If
    End Sub

    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        If dgv_Pesquisa.RowCount > 0 Then
            If pnl_Itens.Visible = True Then
                Select Case tab_Principal.SelectedTab.Text
                    Case "Produtos"
                        ' Products are rebuilt only after a completed search because each refresh
                        ' rewrites the temp table with one INSERT per item; installments are
                        ' reloaded on every selection change.
                        If X_Pesquisou = True Then
                            Pesquisar_Itens()
                        End If
                    Case "Parcelas"
                        Pesquisar_Parcelas()
                End Select
            End If
        End If
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Pesquisa.DoubleClick
        Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Selecionar()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            Informacao_Tabelas(Me, "TBL_COMPRAS_ORDEM_COMPRA", "SEL_COMPRAS_ORDEM_COMPRA")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Colors the whole row from its CD_STATUS value: 2, 7 and 99 use ButtonFace, and 4 and 5 use
    ''' MistyRose. Any other value leaves the row style unchanged, and a null cell is skipped.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting
        Try
            'AQUI NÓS MUDAMOS A COR DA LINHA DE ACORDO COM A CONDIÇÃO DESEJADA...
            If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "CD_STATUS" Then
                If e.Value IsNot Nothing Then
                    ' VERIFICAMOS SE A COLUNA ATUAL É A COLUNA QUE NÓS VAMOS FORMATAR E SE O VALOR CONTIDO NELA JÁ FOI SETADO
                    Select Case e.Value.ToString
                        Case "2" : dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = SystemColors.ButtonFace
                        Case "4" : dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose
                        Case "5" : dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose
                        Case "7" : dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = SystemColors.ButtonFace
                        Case "99" : dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = SystemColors.ButtonFace
                    End Select
                End If
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza de Evento:" & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

End Class
