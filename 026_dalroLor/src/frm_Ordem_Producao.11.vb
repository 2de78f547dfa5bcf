' Finds the materials an open production order lacks in stock and writes one row per shortfall
' into DBO.TMP_REL_ORDEM_PRODUCAO_ITENS_FALTANTES, tagged with the order, user, status, entry date
' and branch. VerificarQuantidadeFaltante first checks the order's produced materials. It then
' checks consumed materials that no produced material's technical sheet already covers. For either
' kind it hands off to VerificarQuantidadeFaltanteFilho, which descends through technical sheets
' recursively, multiplying quantities level by level. The same form code also opens a
' cascade-order form, looks up the accounting table by code or search dialog, and opens the
' accounting-entries consultation.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports ADODB
Imports Newtonsoft.Json
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD.Componentes
Imports Mivorio.Empresarial.BD.Enumeracoes
Imports Mivorio.Empresarial.BD.Tabelas.Cadastros
Imports Mivorio.Empresarial.BD.Tabelas.Entradas
Imports Mivorio.Empresarial.BD.Tabelas.Materiais
Imports Mivorio.Empresarial.BD.Tabelas.Parametros
Imports Mivorio.Empresarial.BD.Tabelas.SpedContabil
Imports Mivorio.Empresarial.BD.Tabelas.VendasCobrancasFinanceiro
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Cadastros
Imports Mivorio.Empresarial.Entities.Enumeracoes
Imports Mivorio.Empresarial.Entities.Filtros
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Entradas
Imports Mivorio.Empresarial.Negocios.Materiais
Imports Mivorio.Empresarial.Negocios.Parametros
Imports Mivorio.Empresarial.Negocios.VendasCobrancasFinanceiro
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Contabil
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.Parametros
Imports Mivorio.Empresarial.Repositorio.Parametros.Contabeis
Imports Mivorio.Empresarial.Repositorio.VendasCobrancasFinanceiro
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Funcoes
Imports Mivorio.FormBase

Partial Public Class frm_Ordem_Producao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles each single quote so text placed inside a quoted SQL literal cannot end it early,
    ''' e.g. O'Neil becomes O''Neil; every text value in the INSERT statements below goes through
    ''' here.
    ''' </summary>
    Private Shared Function TextoSql(ByVal valor As Object) As String
        Return Convert.ToString(valor).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Reads the order code from lbl_Cod and its textual code from txt_Codigo, and relies on the
    ''' report rows being appended, not replaced, so repeated runs add more rows.
    ''' </summary>
    Private Sub VerificarQuantidadeFaltante()

        'TRATAMENTO ADICIONADO PARA QUE O USUÁRIO VEJA QUE O ESTOQUE ESTÁ SENDO VALIDADO
        frm_Principal.st_Status.Text = "Aguarde... Validando quantidades de estoque."
        ' Lets the status bar repaint before the lookups below block the UI thread.
        Application.DoEvents()

        Dim quantidade As Decimal = 0
        Dim quantidadeDisponivel As Decimal

        'INICIA ANALISE DO PRIMEIRO NÍVEL
        For Each materialProduzido In _ordemProducaoServico.BuscarMaterialProduzido(CInt(lbl_Cod.Text))

            quantidadeDisponivel = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).BuscarQuantidadeDisponivel(materialProduzido.CodigoMaterial, CInt(Variaveis.Codigo_Empresa), CInt(Variaveis.Codigo_Filial))

            ' Example: 10 units to produce and 4 available gives a shortfall of 6. First-level
            ' rows store 0 and an empty description as the parent.
            If materialProduzido.QuantidadeProduzida > quantidadeDisponivel Then
                quantidade = materialProduzido.QuantidadeProduzida - quantidadeDisponivel
                ' The comma is swapped for a dot so a decimal formatted under a comma culture,
                ' such as 6,5, is written as the SQL literal 6.5.
                ConexaoBd.CnBanco.Execute($"INSERT INTO  DBO.TMP_REL_ORDEM_PRODUCAO_ITENS_FALTANTES VALUES({CLng(txt_Codigo.Text)}, 0,'',{materialProduzido.CodigoMaterial}
                                    ,'{TextoSql(materialProduzido.DescricaoMaterial)}',{quantidade.ToString().Replace(",", ".")},{Variaveis.Codigo_Usuario}
                                    ,'{TextoSql(lbl_Status.Text)}','{TextoSql(txt_DtEntrada.Text)}',	{CLng(ed_Filial.Text)},'{TextoSql(lbl_Filial.Text)}')")
            End If

            Dim listaMaterialConsumo = New List(Of Mivorio.Empresarial.Entities.Materiais.MaterialConsumo)
            Dim listaFichaMateriais As List(Of MateriaisFichaTecnica) = New List(Of MateriaisFichaTecnica)

            ' Both branches make the same call, so a material with consumption rows but no
            ' technical sheet reaches the child method and finds nothing to descend into.
            If _ordemProducaoServico.BuscarOrdemProducaoConsumo(materialProduzido.CodigoMaterial, CInt(lbl_Cod.Text)).Count > 0 Then
                VerificarQuantidadeFaltanteFilho(materialProduzido.CodigoMaterial, materialProduzido.QuantidadeProduzida)

            ElseIf _ordemProducaoServico.BuscarMateriasFichaTecnica(materialProduzido.CodigoMaterial).Count > 0 Then
                VerificarQuantidadeFaltanteFilho(materialProduzido.CodigoMaterial, materialProduzido.QuantidadeProduzida)
            End If

        Next

        'INICIA ANALISE DO SEGUNDO NÍVEL
        Dim rs As ADODB.Recordset = New ADODB.RecordsetClass

        With rs
            .ActiveConnection = ConexaoBd.CnBanco
            ' A client-side cursor is needed so that RecordCount, tested below, holds the real row
            ' count.
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' Selects consumption rows of this order whose material is not a component on the
            ' technical sheet of any material the order produces. These items were not reached by
            ' the first-level recursion above.
            Dim strSql = "SELECT CD_MATERIAL, NR_QUANTIDADE_APONTADA, DS_MATERIAL " &
                               "FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO " &
                               "WHERE CD_MATERIAL NOT IN (SELECT CD_MATERIAL_FICHA_TECNICA " &
                                                          "FROM TBL_MATERIAIS_FICHA_TECNICA " &
                                                          "WHERE CD_MATERIAL IN (SELECT CD_MATERIAL " &
                                                                                "FROM TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " &
                                                                                "WHERE CD_ENTRADA =  " & CInt(lbl_Cod.Text) & ")) " &
                                 "AND CD_ENTRADA =  " & CInt(lbl_Cod.Text)

            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, strSql)

            strSql = String.Empty

            If .RecordCount > 0 Then

                Do While Not .EOF

                    quantidadeDisponivel = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).BuscarQuantidadeDisponivel(.Fields("CD_MATERIAL").Value, CInt(Variaveis.Codigo_Empresa), CInt(Variaveis.Codigo_Filial))

                    ' For these rows the pointed (apontada) quantity is the required amount
                    ' compared against available stock.
                    If CDec(.Fields("NR_QUANTIDADE_APONTADA").Value) > quantidadeDisponivel Then
                        quantidade = CDec(.Fields("NR_QUANTIDADE_APONTADA").Value) - quantidadeDisponivel

                        ConexaoBd.CnBanco.Execute($"INSERT INTO  DBO.TMP_REL_ORDEM_PRODUCAO_ITENS_FALTANTES VALUES({CLng(txt_Codigo.Text)}, 0,'',{.Fields("CD_MATERIAL").Value}
                                    ,'{TextoSql(.Fields("DS_MATERIAL").Value)}',{quantidade.ToString().Replace(",", ".")},{Variaveis.Codigo_Usuario}
                                    ,'{TextoSql(lbl_Status.Text)}','{TextoSql(txt_DtEntrada.Text)}',	{CLng(ed_Filial.Text)},'{TextoSql(lbl_Filial.Text)}')")

                    End If
                    Dim listaMaterialConsumo = New List(Of Mivorio.Empresarial.Entities.Materiais.MaterialConsumo)
                    Dim listaFichaMateriais As List(Of MateriaisFichaTecnica) = New List(Of MateriaisFichaTecnica)

                    ' Same descent rule as the first level, with the pointed quantity as the
                    ' parent amount.
                    If _ordemProducaoServico.BuscarOrdemProducaoConsumo(.Fields("CD_MATERIAL").Value, CInt(lbl_Cod.Text)).Count > 0 Then
                        VerificarQuantidadeFaltanteFilho(.Fields("CD_MATERIAL").Value, CDec(.Fields("NR_QUANTIDADE_APONTADA").Value))

                    ElseIf _ordemProducaoServico.BuscarMateriasFichaTecnica(.Fields("CD_MATERIAL").Value).Count > 0 Then
                        VerificarQuantidadeFaltanteFilho(.Fields("CD_MATERIAL").Value, CDec(.Fields("NR_QUANTIDADE_APONTADA").Value))
                    End If
                    .MoveNext()
                Loop
            End If
            ' Closes only an open recordset, so a failed open does not raise a second error here.
            If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
        End With

        'TRATAMENTO ADICIONADO PARA QUE O USUÁRIO VEJA QUE O ESTOQUE ESTÁ SENDO VALIDADO
        frm_Principal.st_Status.Text = "Pronto."
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Recursive walk of the technical sheet of codigoSuperior, where quantidadeProduzida is how
    ''' much of that parent is needed. For each component, need equals its sheet quantity times the
    ''' parent amount. A shortfall row records the parent's code and description. The walk continues
    ''' into every component, short or not, and stops at materials with no sheet entries.
    ''' </summary>
    Private Sub VerificarQuantidadeFaltanteFilho(ByVal codigoSuperior As Integer, ByVal quantidadeProduzida As Decimal)
        Dim listaFichaMateriais As List(Of MateriaisFichaTecnica) = New List(Of MateriaisFichaTecnica)
        Dim quantidade As Decimal = 0

        listaFichaMateriais = _ordemProducaoServico.BuscarMateriasFichaTecnica(codigoSuperior)

        If listaFichaMateriais.Count > 0 Then
            For Each itemFichaMaterial In listaFichaMateriais
                ' quantidadeEstoque is a class member, not a local; it is reset and then filled
                ' with the available stock, and CDec converts it for the comparison.
                quantidadeEstoque = ""
                quantidadeEstoque = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).BuscarQuantidadeDisponivel(itemFichaMaterial.CodigoMaterialFichaTecnica, CInt(Variaveis.Codigo_Empresa), CInt(Variaveis.Codigo_Filial))

                'FIX para erro de overflow
                If quantidadeProduzida.ToString.Length > 18 Then
                    quantidadeProduzida = Convert.ToDecimal(quantidadeProduzida.ToString().Substring(0, 18))
                End If

                ' Example: sheet quantity 2.5 per unit and parent amount 4 need 10. With 7 in
                ' stock the shortfall is 3, rounded to four decimal places.
                If CDec(quantidadeEstoque) < itemFichaMaterial.NumeroQuantidade * quantidadeProduzida Then
                    quantidade = (itemFichaMaterial.NumeroQuantidade * quantidadeProduzida) - CDec(quantidadeEstoque)
                    quantidade = Math.Round(quantidade, 4)
                    ' Both descriptions are fetched by code through the service for each shortfall
                    ' row.
                    ConexaoBd.CnBanco.Execute($"INSERT INTO  DBO.TMP_REL_ORDEM_PRODUCAO_ITENS_FALTANTES VALUES({CLng(txt_Codigo.Text)},{codigoSuperior}, '{TextoSql(_ordemProducaoServico.BuscarMaterial(codigoSuperior).Descricao)}',
                                   {itemFichaMaterial.CodigoMaterialFichaTecnica},
                                    '{TextoSql(_ordemProducaoServico.BuscarMaterial(itemFichaMaterial.CodigoMaterialFichaTecnica).Descricao)}',
                                    {quantidade.ToString().Replace(",", ".")},{Variaveis.Codigo_Usuario}
                                    ,'{TextoSql(lbl_Status.Text)}','{TextoSql(txt_DtEntrada.Text)}',	{CLng(ed_Filial.Text)},'{TextoSql(lbl_Filial.Text)}')")

                End If

                ' The scaled need is passed down: the 10 above, with a grandchild at 3 per unit,
                ' becomes a need of 30.
                VerificarQuantidadeFaltanteFilho(itemFichaMaterial.CodigoMaterialFichaTecnica, itemFichaMaterial.NumeroQuantidade * quantidadeProduzida)

            Next
        End If
    End Sub

    ''' <summary>
    ''' On a Yes answer, opens the cascade form for this same order. The code is copied before
    ''' BuscarOrdemProducao so the load uses it.
    ''' </summary>
    Private Sub GerarOrdemCascata()

        If (MessageBox.Show("Deseja gerar ordens dos itens faltantes em cascata?", "Mivorio Empresarial",
                                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
            Dim frm = New frm_Ordem_Producao_Cascata
            frm.txt_Codigo.Text = txt_Codigo.Text
            frm.Show()
            frm.WindowState = FormWindowState.Maximized
            frm.BuscarOrdemProducao()
        End If

    End Sub

    Private Sub txtTabelaContabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTabelaContabil.KeyPress
        ' Replaces the typed character with whatever Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The label is cleared first so an empty or rejected entry leaves no stale description. The
    ''' lookup runs only for non-empty text that passes numeric validation.
    ''' </summary>
    Private Sub txtTabelaContabil_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTabelaContabil.Validating
        lblTabelaContabil.Text = String.Empty

        Dim v_Campo As TextBox
        v_Campo = sender
        If Not String.IsNullOrEmpty(v_Campo.Text) Then
            If FuncoesPraticagem.ValidarCampoNumerico(v_Campo) Then
                Select Case v_Campo.Name
                    Case txtTabelaContabil.Name
                        BuscaNomeTabelaContabil(v_Campo.Text)
                End Select
            End If

        End If
    End Sub

    Private Sub btnTabelaContabil_Click(sender As Object, e As EventArgs) Handles btnTabelaContabil.Click
        ' The caller's name is stored so the search form can tell which form opened it.
        Variaveis.frm_Nome = Name
        Centra_Pesquisa(frm_PesqTabela_Contabil,
                         "frm_PesqTabela_Contabil", False, False)
        If Variaveis.SelecionouRegistroPesquisa = True Then
            ' The flag is reset so a later cancelled search is not read as a selection.
            Variaveis.SelecionouRegistroPesquisa = False
            BuscaNomeTabelaContabil(Variaveis.Codigo_Pesquisado)
        End If
    End Sub

    Private Sub BuscaNomeTabelaContabil(ByVal codigo As String)
        ' Fills lblTabelaContabil with DS_TABELA_CONTABIL for the matching CD_TABELA_CONTABIL in
        ' TBL_CONTABIL_TABELA_CONTABIL.
        FuncoesPraticagem.BuscaNomePesquisaSecundaria(codigo,
                                    "TBL_CONTABIL_TABELA_CONTABIL",
                                    lblTabelaContabil,
                                    txtTabelaContabil,
                                    "DS_TABELA_CONTABIL",
                                    "CD_TABELA_CONTABIL",
                                    "",
                                    True,
                                    False)
    End Sub

    Private Sub IntegracaoContabilToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IntegraçãoContábilToolStripMenuItem.Click

        ' A non-numeric lbl_Cod means no order is loaded, so no consultation is opened.
        If Not IsNumeric(lbl_Cod.Text) Then
            Exit Sub
        End If
        Variaveis.frm_Nome = Name
        Centra_Pesquisa(frm_Consulta_Lancamentos_Contabeis,
                           Variaveis.frm_Nome, False, False)

    End Sub

    'Classe utilizada para percorrer pesquisa sobre materiais produzidos na OP
    Public Class Item_Produzido
        Public CD_ENTRADA As Integer
        Public CD_MATERIAL As Integer
        Public CD_ITEM As Integer
        ''' <summary>
        ''' All three public fields are set only here, but they stay writable afterwards.
        ''' </summary>
        Public Sub New(_CD_ENTRADA As Integer,
                        _CD_MATERIAL As Integer,
                        _CD_ITEM As Integer)

            CD_ENTRADA = _CD_ENTRADA
            CD_MATERIAL = _CD_MATERIAL
            CD_ITEM = _CD_ITEM
        End Sub

    End Class

End Class
