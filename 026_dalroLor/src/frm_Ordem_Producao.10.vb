' Part of the production order form: it evaluates material consumption formulas, opens the
' sub-forms for documents, costs, aggregated costs and lot classification, runs markup generation
' for an order's produced items, and prints two reports. Formula evaluation reads a material's
' dimensions from SEL_MATERIAIS, puts them into a rule expression and has the database compute the
' result. Both print handlers share the per-user temporary table
' TMP_REL_ORDEM_PRODUCAO_ITENS_FALTANTES: they delete the current user's rows, refill the table,
' then open the print settings and the report filtered by the order code. The expanded report
' fills the table by walking each produced material's technical sheet recursively, multiplying
' quantities level by level.
Imports ADODB
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Ordem_Producao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the result of the rule expression Ds_Regra with the material's dimensions
    ''' substituted in. Each @ placeholder is replaced with a value from SEL_MATERIAIS. The
    ''' resulting text is then run as a SELECT on CnBanco, so the database does the arithmetic. The
    ''' result comes back as text.
    ''' </summary>
    Private Function Get_Regra_Consumo_Sem_Tabela(ByVal Cod_Material As String, ByVal Ds_Regra As String, ByVal Nr_Quantidade As String) As String
        Dim Nr_Quantidade_Vinculo As String
        ' Fallback result: when the calculation query returns no row or anything throws, the
        ' caller gets its own Nr_Quantidade back unchanged.
        Dim Nr_Quantidade_Vinculo_Calculo As String = Nr_Quantidade
        Dim TbGetRegraConsumoSemTabela As Recordset = Nothing
        Dim TbCalculoConsumoFichaTecnica As Recordset = Nothing
        Try
            ' All placeholders default to 0. The table quantity and the item height and width are
            ' never loaded here, so those three placeholders always become 0 in the expression.
            Dim Nr_Largura_Produto As String : Nr_Largura_Produto = 0
            Dim Nr_Altura_Produto As String : Nr_Altura_Produto = 0
            Dim Nr_Indice_Calculo_Quantidade_Peso As String : Nr_Indice_Calculo_Quantidade_Peso = 0
            Dim Nr_Comprimento_Produto As String : Nr_Comprimento_Produto = 0
            Dim Nr_Densidade_Produto As String : Nr_Densidade_Produto = 0
            Dim Nr_Espessura_Produto As String : Nr_Espessura_Produto = 0
            Dim Nr_Indice_Produto As String : Nr_Indice_Produto = 0
            Dim Nr_Quantidade_Tabela As String : Nr_Quantidade_Tabela = 0
            Dim Nr_Altura_Item As String : Nr_Altura_Item = 0
            Dim Nr_Largura_Item As String : Nr_Largura_Item = 0

            Dim Ds_Comando As String
            Ds_Comando = String.Empty

            TbGetRegraConsumoSemTabela = New Recordset
            With TbGetRegraConsumoSemTabela
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Val turns a non-numeric material code into 0, so such a code selects the material
            ' with code 0 instead of producing invalid SQL.
            Ds_Comando = "SELECT NR_LARGURA, NR_ALTURA, NR_INDICE_CALCULO_QUANTIDADE_PESO, NR_COMPRIMENTO, NR_DENSIDADE, NR_ESPESSURA, NR_INDICE " &
                         "FROM DBO.SEL_MATERIAIS " &
                         "WHERE (CD_MATERIAL = " & Val(Cod_Material) & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbGetRegraConsumoSemTabela, Ds_Comando)
            Ds_Comando = String.Empty
            ' With no matching material, the product placeholders keep their 0 default and the
            ' rule is still evaluated.
            If TbGetRegraConsumoSemTabela.RecordCount > 0 Then
                Nr_Largura_Produto = TbGetRegraConsumoSemTabela("NR_LARGURA").Value
                Nr_Altura_Produto = TbGetRegraConsumoSemTabela("NR_ALTURA").Value
                Nr_Indice_Calculo_Quantidade_Peso = TbGetRegraConsumoSemTabela("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value
                Nr_Comprimento_Produto = TbGetRegraConsumoSemTabela("NR_COMPRIMENTO").Value
                Nr_Densidade_Produto = TbGetRegraConsumoSemTabela("NR_DENSIDADE").Value
                Nr_Espessura_Produto = TbGetRegraConsumoSemTabela("NR_ESPESSURA").Value
                Nr_Indice_Produto = TbGetRegraConsumoSemTabela("NR_INDICE").Value
            End If

            TbGetRegraConsumoSemTabela.Close()
            TbGetRegraConsumoSemTabela = Nothing

            ' Trocar Valores dos Comandos
            Ds_Regra = Replace(Ds_Regra, "@NR_QUANTIDADE_TABELA", Nr_Quantidade_Tabela)
            Ds_Regra = Replace(Ds_Regra, "@NR_ALTURA_ITEM", Nr_Altura_Item)
            Ds_Regra = Replace(Ds_Regra, "@NR_LARGURA_ITEM", Nr_Largura_Item)
            Ds_Regra = Replace(Ds_Regra, "@NR_LARGURA_PRODUTO", Nr_Largura_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_ALTURA_PRODUTO", Nr_Altura_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_INDICE_PESO_PRODUTO", Nr_Indice_Calculo_Quantidade_Peso)
            Ds_Regra = Replace(Ds_Regra, "@NR_COMPRIMENTO_PRODUTO", Nr_Comprimento_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_DENSIDADE_PRODUTO", Nr_Densidade_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_ESPESSURA_PRODUTO", Nr_Espessura_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_INDICE_PRODUTO", Nr_Indice_Produto)

            ' DoEvents lets the status bar repaint before the blocking query runs.
            frm_Principal.st_Status.Text = "Aguarde... Calculando Tabela Consumo Ficha Técnica."
            Application.DoEvents()

            TbCalculoConsumoFichaTecnica = New Recordset
            With TbCalculoConsumoFichaTecnica
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Example: a rule "@NR_LARGURA_PRODUTO * @NR_ALTURA_PRODUTO" with width 1,5 and height
            ' 2 becomes "1,5 * 2". The decimal comma is turned into a dot, giving "SELECT 1.5 * 2
            ' AS NR_CALCULO", which returns 3. Every comma in the rule is replaced, not only
            ' decimal separators.
            Ds_Comando = "SELECT " & Replace(Ds_Regra, ",", ".") & " AS NR_CALCULO"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCalculoConsumoFichaTecnica, Ds_Comando)
            Ds_Comando = String.Empty
            ' An empty result leaves the fallback quantity in place.
            If TbCalculoConsumoFichaTecnica.RecordCount > 0 Then
                Nr_Quantidade_Vinculo_Calculo = TbCalculoConsumoFichaTecnica("NR_CALCULO").Value
            End If

            TbCalculoConsumoFichaTecnica.Close()
            TbCalculoConsumoFichaTecnica = Nothing

            Get_Regra_Consumo_Sem_Tabela = Nr_Quantidade_Vinculo_Calculo
        Catch ex As Exception
            ' Either recordset may still be open, or already Nothing, depending on where the
            ' exception happened.
            Fechar_Recordset(TbGetRegraConsumoSemTabela)
            Fechar_Recordset(TbCalculoConsumoFichaTecnica)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Get_Regra_Consumo_Sem_Tabela = Nr_Quantidade_Vinculo_Calculo
        End Try
    End Function

    ''' <summary>
    ''' Only a saved order, with a numeric code in lbl_Cod, can have documents imported.
    ''' </summary>
    Private Sub btn_Importar_Doc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Importar_Doc.Click
        Try
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            ' frm_Chamou records this form as the caller before the detail form opens.
            frm_Chamou = Me.Name

            Call Centra_Detalhamento(frm_Importar_Arquivos, 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Custos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Custos.Click
        Try
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            frm_Chamou = Me.Name

            Call Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the order's produced items and calls Gera_Markup for each one. This runs only when the
    ''' order status is "2", at least one markup rule is non-blank, and the user's permission value
    ''' allows it. This handler has no Try block, so database errors reach the caller.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click

        If lbl_Cod.Text = "" Then
            Exit Sub
        End If

        'Se tiver no status "Faturada"
        If ed_Status.Text <> "2" Then
            MsgBox("A ordem precisa estar faturada para gerar o processamento do Markup", vbExclamation)
            Exit Sub
        End If

        Dim itensProduzido As List(Of Item_Produzido) = New List(Of Item_Produzido)
        Dim tb_Itens As Recordset = New Recordset()
        Dim ds_comando As String = ""
        With tb_Itens
            .ActiveConnection = CnBanco
            .CursorLocation = CursorLocationEnum.adUseClient
        End With

        ' Each row pairs the order entry with one produced item and its material.
        ds_comando = " SELECT DBO.TBL_ORDEM_PRODUCAO.CD_ENTRADA, DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO.CD_ITEM, DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO.CD_MATERIAL " &
            " FROM DBO.TBL_ORDEM_PRODUCAO INNER JOIN DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO ON DBO.TBL_ORDEM_PRODUCAO.CD_ENTRADA = DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO.CD_ENTRADA " &
            " WHERE(DBO.TBL_ORDEM_PRODUCAO.CD_ENTRADA = " & Val(lbl_Cod.Text) & ")"

        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tb_Itens, ds_comando)

        'monta objeto
        ds_comando = String.Empty
        ' All rows are read into Item_Produzido objects and the recordset is closed before any
        ' markup runs.
        If tb_Itens.RecordCount > 0 Then
            While Not tb_Itens.EOF
                itensProduzido.Add(New Item_Produzido(tb_Itens("CD_ENTRADA").Value, tb_Itens("CD_MATERIAL").Value, tb_Itens("CD_ITEM").Value))
                tb_Itens.MoveNext()
            End While
        End If
        tb_Itens.Close()
        tb_Itens = Nothing


        Dim Ds_Regra_Markup As String
        Dim Cd_Permissao_Rodar_Markup As Integer

        Ds_Regra_Markup = ""
        ' The markup rule is configured per company and branch, and the permission is configured
        ' per user. Both lookups fall back to "" and 0 when nothing is found.
        Ds_Regra_Markup = retornarValorConsulta(Of String)($"SELECT DS_REGRA_MARKUP_MINIMO FROM TBL_CONFIGURACOES_ORDEM_PRODUCAO WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}", "", False)
        Cd_Permissao_Rodar_Markup = retornarValorConsulta(Of Integer)($"SELECT NR_PERMISSAO_GERAR_MARKUP FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {Codigo_Usuario}", 0, False)

        ' Markup runs if either the Ds_Regra rule or the configured minimum-markup rule is
        ' non-blank. If both are blank, the handler ends without any message.
        If Trim(Ds_Regra) <> "" Or Trim(Ds_Regra_Markup) <> "" Then
            ' Only a permission value of 0 lets markup run. Any other value shows the
            ' no-permission message.
            If Cd_Permissao_Rodar_Markup = 0 Then
                For Each item In itensProduzido
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Markup"
                    Application.DoEvents()
                    Call Gera_Markup(item.CD_ENTRADA, item.CD_ITEM, item.CD_MATERIAL, lbl_Cliente.Text, Ds_Regra_Markup)
                Next
            Else
                MsgBox("Usuário sem permissão para gerar o Markup", vbExclamation)
            End If
        End If

    End Sub

    ''' <summary>
    ''' An unsaved order is saved first, and the handler stops if saving did not produce a code. For
    ''' a saved order, a user with change permission is offered a save while btn_Editar is disabled.
    ''' Aggregated costs then need at least one produced product.
    ''' </summary>
    Private Sub btn_Detalhamento_Custos_Agregados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Custos_Agregados.Click
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            ElseIf TbPermissoes!X_ALTERAR = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Busca_Count("TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "CD_ENTRADA = " + lbl_Cod.Text) <= 0 Then
                MsgBox("Nenhum Produto foi Lançado para Produção! Impossível Lançar Consumo.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Call Centra_Detalhamento(frm_Produto_Produzido_Custos_Agregados, 0)
            ' After the detail form returns, the order is reloaded by code and its totals are
            ' recalculated, so changes made there appear on this form.
            Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()
            Call Carrega_Totais_NF()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnClassificarLotes_Click(sender As Object, e As EventArgs) Handles btnClassificarLotes.Click
        ClassificarLotes()
    End Sub

    Private Sub ClassificarLotes()
        ' Lot classification is blocked for orders with status "2" or "4".
        If Funcoes.Contains(ed_Status.Text, {"2", "4"}) Then
            MsgBox("Status da Ordem de Produção não Permite Classificar Lotes!", vbExclamation, My.Application.Info.Title)
            Exit Sub
        End If

        Variaveis.frm_Chamou = Me.Name
        Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Ordem_Producao_Controle_Lotes)
    End Sub

    Private Sub ImprimirOrdemDeProduçãoExpandidaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirOrdemDeProduçãoExpandidaToolStripMenuItem.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' Only this user's rows are cleared, so other users' report data in the shared
            ' temporary table stays intact.
            CnBanco.Execute($"DELETE FROM  DBO.TMP_REL_ORDEM_PRODUCAO_ITENS_FALTANTES WHERE CD_USUARIO = {Codigo_Usuario}")

            BuscarCascata()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report formula filters the data by the order code shown in lbl_Cod.
            Ds_Formula_Relatorio = "{SEL_TMP_REL_ORDEM_CASCATA.CD_ENTRADA} = " + Me.lbl_Cod.Text

            Centra_Relatorio("rel_Ordem_Producao_Expandida.lay", "DADOS DA ORDEM DE PRODUÇÃO EXPANDIDA.", "Relatório de Ordem de Produção Expandido", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Inserts one top-level row per produced material, with superior code 0 and a blank superior
    ''' description. It then expands that material's technical sheet into child rows.
    ''' </summary>
    Private Sub BuscarCascata()

        frm_Principal.st_Status.Text = "Aguarde... Validando quantidades de estoque."
        Application.DoEvents()

        Dim produzidos = _ordemProducaoServico.BuscarMaterialProduzido(lbl_Cod.Text)

        For Each item In produzidos
            ' Single quotes in text values are doubled, and decimal commas become dots, so the
            ' interpolated INSERT stays valid SQL.
            CnBanco.Execute($"INSERT INTO  DBO.TMP_REL_ORDEM_PRODUCAO_ITENS_FALTANTES VALUES({Val(txt_Codigo.Text)}, 0,'',{item.CodigoMaterial}
                                    ,'{Replace(item.DescricaoMaterial, "'", "''")}',{item.QuantidadeProduzida.ToString.Replace(",", ".")},{Codigo_Usuario}
                                    ,'{Replace(lbl_Status.Text, "'", "''")}','{Replace(txt_DtEntrada.Text, "'", "''")}',	{Val(ed_Filial.Text)},'{Replace(lbl_Filial.Text, "'", "''")}')")

            Dim consumosProduzidos = New List(Of Mivorio.Empresarial.Entities.Materiais.MaterialConsumo)
            Dim materiaisTabela = New List(Of Mivorio.Empresarial.BD.Tabelas.Materiais.MateriaisFichaTecnica)

            consumosProduzidos = _ordemProducaoServico.BuscarOrdemProducaoConsumo(item.CodigoMaterial, lbl_Cod.Text)

            ' Both branches expand the same way from the technical sheet. A material with
            ' consumption records but no technical sheet therefore gets no child rows.
            If consumosProduzidos.Count > 0 Then
                BuscarCascataFilho(item.CodigoMaterial, item.QuantidadeProduzida)
            Else
                materiaisTabela = _ordemProducaoServico.BuscarMateriasFichaTecnica(item.CodigoMaterial)
                If materiaisTabela.Count > 0 Then
                    BuscarCascataFilho(item.CodigoMaterial, item.QuantidadeProduzida)
                End If
            End If
        Next

        frm_Principal.st_Status.Text = "Pronto."
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Recursively inserts one row per technical-sheet component of codigoSuperior. Each row's
    ''' quantity is the component's quantity per unit times the quantity passed in for its parent.
    ''' Example: 10 produced units, a component at 2 per unit, and a sub-component at 3 per unit
    ''' give rows of 20 and 60.
    ''' </summary>
    Private Sub BuscarCascataFilho(ByVal codigoSuperior As Integer, ByVal quantidadeProduzida As Decimal)
        Dim materiais = New List(Of Mivorio.Empresarial.BD.Tabelas.Materiais.MateriaisFichaTecnica)
        materiais = _ordemProducaoServico.BuscarMateriasFichaTecnica(codigoSuperior)

        If materiais.Count > 0 Then
            For Each item In materiais
                ' Each row issues two BuscarMaterial calls to fetch the parent and component
                ' descriptions.
                CnBanco.Execute($"INSERT INTO  DBO.TMP_REL_ORDEM_PRODUCAO_ITENS_FALTANTES VALUES({Val(txt_Codigo.Text)},{codigoSuperior}, '{Replace(_ordemProducaoServico.BuscarMaterial(codigoSuperior).Descricao, "'", "''")}',
                        {item.CodigoMaterialFichaTecnica},
                        '{Replace(_ordemProducaoServico.BuscarMaterial(item.CodigoMaterialFichaTecnica).Descricao, "'", "''")}',
                        {(item.NumeroQuantidade * quantidadeProduzida).ToString.Replace(",", ".")},{Codigo_Usuario}
                        ,'{Replace(lbl_Status.Text, "'", "''")}','{Replace(txt_DtEntrada.Text, "'", "''")}',{Val(ed_Filial.Text)},'{Replace(lbl_Filial.Text, "'", "''")}')")


                Dim materiaisTabela = New List(Of Mivorio.Empresarial.BD.Tabelas.Materiais.MateriaisFichaTecnica)
                materiaisTabela = _ordemProducaoServico.BuscarMateriasFichaTecnica(item.CodigoMaterialFichaTecnica)
                ' Recursion goes only as deep as the technical sheets go. The accumulated quantity
                ' is carried down so each level stays proportional to the produced amount.
                If materiaisTabela.Count > 0 Then
                    BuscarCascataFilho(item.CodigoMaterialFichaTecnica, item.NumeroQuantidade * quantidadeProduzida)
                End If

            Next
        End If

    End Sub


    ''' <summary>
    ''' Prints the missing-items report from the same temporary table, refilled by
    ''' VerificarQuantidadeFaltante.
    ''' </summary>
    Private Sub ImprimirItensFaltantesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirItensFaltantesToolStripMenuItem.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' Clearing must come first, or rows from an earlier report by this user would mix into
            ' this one.
            CnBanco.Execute($"DELETE FROM  DBO.TMP_REL_ORDEM_PRODUCAO_ITENS_FALTANTES WHERE CD_USUARIO = {Codigo_Usuario}")

            VerificarQuantidadeFaltante()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = "{TMP_REL_ORDEM_PRODUCAO_ITENS_FALTANTES.CD_ENTRADA} = " + Me.lbl_Cod.Text

            Centra_Relatorio("rel_Ordem_Producao_Itens_Faltantes.lay", "DADOS DA ORDEM DE PRODUÇÃO - ITENS FALTANTES.", "Relatório de Ordem de Produção - Itens faltantes", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
End Class
