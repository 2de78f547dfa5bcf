' Finds materials whose available stock cannot cover a production order and writes one shortage
' row per shortfall into a temporary report table. VerificarQuantidadeFaltante checks the order's
' produced items first. It then checks consumed materials that are not components of any produced
' item. Each shortfall goes to InserirItemFaltante, and materials with technical-sheet components
' go to VerificarQuantidadeFaltanteFilho, which descends those sheets recursively and multiplies
' required quantities at each level. Every row is inserted over ConexaoBd.CnBanco and carries the
' form's current code, user, status, date and branch fields.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Tab
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Materiais
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Ordem_Producao_Cascata
    Inherits System.Windows.Forms.Form

#Region "Propriedades"

#End Region

#Region "Metodos Publicos"

#End Region

#Region "Metodos Privados"

    ''' <summary>
    ''' Entry point of the shortage check; it only appends rows to the report table, so the table's
    ''' prior contents are whatever earlier code left there.
    ''' </summary>
    Private Sub VerificarQuantidadeFaltante()
        Dim ObjRs As ADODB.Recordset
        Dim strSQL As String = vbNullString
        Dim quantidadeFaltante As Decimal

        ' With no order loaded nothing is checked, but the status bar is still reset to "Pronto."
        ' at the end.
        If Not OrdemProducao Is Nothing Then
            frm_Principal.st_Status.Text = "Aguarde... Validando quantidades de estoque."
            ' DoEvents lets the status text repaint before the slow per-item stock lookups run on
            ' the UI thread.
            Application.DoEvents()

            quantidadeFaltante = 0

            Dim itensProduzidos = _ordemProducaoServico.BuscarMaterialProduzido(OrdemProducao.Codigo)

            For Each item In itensProduzidos

                Dim quantidaEstoqueMaterial As Decimal = (New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)) _
                                                        .BuscarQuantidadeDisponivel(item.CodigoMaterial, Codigo_Empresa, Codigo_Filial)

                ' Example: 10 produced against 7 available records a shortage of 3; equal or
                ' larger stock records nothing.
                If item.QuantidadeProduzida > quantidaEstoqueMaterial Then
                    quantidadeFaltante = CDec(item.QuantidadeProduzida) - quantidaEstoqueMaterial

                    ' Parent code 0 and an empty parent description mark a top-level row. The
                    ' quantity is sent as text with any decimal comma turned into a period, so 2,5
                    ' becomes 2.5.
                    InserirItemFaltante(txt_Codigo.Text,
                                    0,
                                    "",
                                    item.CodigoMaterial,
                                    Convert.ToString(item.DescricaoMaterial),
                                    quantidadeFaltante.ToString.Replace(",", "."),
                                    Codigo_Usuario,
                                    lbl_Status.Text,
                                    txt_DtEntrada.Text,
                                    ed_Filial.Text,
                                    lbl_Filial.Text)
                End If

                Dim listaPI As New List(Of Mivorio.Empresarial.Entities.Materiais.MaterialConsumo)
                Dim listaASS As New List(Of Tabelas.Materiais.MateriaisFichaTecnica)

                listaPI = _ordemProducaoServico.BuscarOrdemProducaoConsumo(item.CodigoMaterial, OrdemProducao.Codigo)

                ' Components are checked when the order has consumption records for this material
                ' or, failing that, when it has technical-sheet components. Both branches pass the
                ' produced quantity to the same recursive check.
                If listaPI.Count > 0 Then
                    VerificarQuantidadeFaltanteFilho(item.CodigoMaterial, item.QuantidadeProduzida)
                Else
                    listaASS = _ordemProducaoServico.BuscarMateriasFichaTecnica(item.CodigoMaterial)

                    If listaASS.Count > 0 Then
                        VerificarQuantidadeFaltanteFilho(item.CodigoMaterial, item.QuantidadeProduzida)
                    End If
                End If
            Next

            ObjRs = New ADODB.Recordset
            With ObjRs
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With
            ' Selects the order's consumed materials, excluding any that appear as a
            ' technical-sheet component of a product this order produces, since those are already
            ' covered by the recursive check above. Single quotes in the code are doubled before
            ' being embedded in the SQL.
            strSQL = "SELECT CD_MATERIAL, NR_QUANTIDADE_APONTADA, DS_MATERIAL FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE " &
                "CD_MATERIAL NOT IN (" &
                "SELECT CD_MATERIAL_FICHA_TECNICA FROM TBL_MATERIAIS_FICHA_TECNICA WHERE CD_MATERIAL IN (" &
                "SELECT CD_MATERIAL FROM TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA =  '" & lbl_Cod.Text.Replace("'", "''") & "')) AND CD_ENTRADA =  '" & lbl_Cod.Text.Replace("'", "''") & "'"
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                Me.Name, 0, ObjRs, strSQL)
            strSQL = String.Empty
            ' CursorLocation 3 is a client-side cursor, which is what makes RecordCount report a
            ' real row count here.
            If ObjRs.RecordCount > 0 Then
                While Not ObjRs.EOF
                    Dim quantidaEstoqueMaterial As Decimal = (New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)) _
                                                        .BuscarQuantidadeDisponivel(ObjRs.Fields("CD_MATERIAL").Value, Codigo_Empresa, Codigo_Filial)

                    ' Same comparison as for produced items, but against the quantity recorded on
                    ' the consumption row.
                    If CDec(ObjRs.Fields("NR_QUANTIDADE_APONTADA").Value) > quantidaEstoqueMaterial Then
                        quantidadeFaltante = CDec(ObjRs.Fields("NR_QUANTIDADE_APONTADA").Value) - quantidaEstoqueMaterial

                        InserirItemFaltante(txt_Codigo.Text,
                                    0,
                                    "",
                                    ObjRs.Fields("CD_MATERIAL").Value,
                                    Convert.ToString(ObjRs.Fields("DS_MATERIAL").Value),
                                    quantidadeFaltante.ToString.Replace(",", "."),
                                    Codigo_Usuario,
                                    lbl_Status.Text,
                                    txt_DtEntrada.Text,
                                    ed_Filial.Text,
                                    lbl_Filial.Text)
                    End If

                    Dim listaPI As New List(Of Mivorio.Empresarial.Entities.Materiais.MaterialConsumo)
                    Dim listaASS As New List(Of Tabelas.Materiais.MateriaisFichaTecnica)

                    ' Unlike the first loop, this lookup and the query use the code label instead
                    ' of OrdemProducao.Codigo.
                    listaPI = _ordemProducaoServico.BuscarOrdemProducaoConsumo(ObjRs.Fields("CD_MATERIAL").Value, lbl_Cod.Text)

                    If listaPI.Count > 0 Then
                        VerificarQuantidadeFaltanteFilho(ObjRs.Fields("CD_MATERIAL").Value,
                                                         ObjRs.Fields("NR_QUANTIDADE_APONTADA").Value)
                    Else
                        listaASS = _ordemProducaoServico.BuscarMateriasFichaTecnica(ObjRs.Fields("CD_MATERIAL").Value)

                        If listaASS.Count > 0 Then
                            VerificarQuantidadeFaltanteFilho(ObjRs.Fields("CD_MATERIAL").Value,
                                                             ObjRs.Fields("NR_QUANTIDADE_APONTADA").Value)
                        End If
                    End If

                    ObjRs.MoveNext()
                End While
            End If
            ' Closes only an open recordset, so a failed open does not raise a second error here.
            If ObjRs.State = ADODB.ObjectStateEnum.adStateOpen Then ObjRs.Close()
            ObjRs = Nothing
        End If
        frm_Principal.st_Status.Text = "Pronto."
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Checks each technical-sheet component of codigoSuperior against stock, then recurses into
    ''' components that have sheets of their own. quantidadeProduzida is the parent quantity needed
    ''' at this level, not per unit.
    ''' </summary>
    Private Sub VerificarQuantidadeFaltanteFilho(ByVal codigoSuperior As Integer, quantidadeProduzida As Decimal)

        Dim itensProduzidos As New List(Of Tabelas.Materiais.MateriaisFichaTecnica)

        Dim quantidadeFaltante As Decimal = 0

        itensProduzidos = _ordemProducaoServico.BuscarMateriasFichaTecnica(codigoSuperior)

        If itensProduzidos.Count > 0 Then
            For Each item In itensProduzidos

                ' Stock is held in the form field quantidadeEstoque, which each iteration
                ' overwrites, so its value after a recursive call belongs to the deepest component
                ' checked.
                Me.quantidadeEstoque = String.Empty

                Me.quantidadeEstoque = (New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)) _
                                                        .BuscarQuantidadeDisponivel(item.CodigoMaterialFichaTecnica, Codigo_Empresa, Codigo_Filial)

                ' Required amount is the per-unit sheet quantity times the parent quantity.
                ' Example: 2 per unit × 10 produced = 20 required; with 15 in stock the shortfall
                ' is 5.
                If CDec(Me.quantidadeEstoque) < (item.NumeroQuantidade * quantidadeProduzida) Then
                    quantidadeFaltante = ((item.NumeroQuantidade * quantidadeProduzida) - CDec(Me.quantidadeEstoque))

                    ' Rows for components carry the parent code and both descriptions, each
                    ' fetched with a separate material lookup per shortage.
                    InserirItemFaltante(txt_Codigo.Text,
                                        codigoSuperior,
                                        Convert.ToString(_ordemProducaoServico.BuscarMaterial(codigoSuperior).Descricao),
                                        item.CodigoMaterialFichaTecnica,
                                        Convert.ToString(_ordemProducaoServico.BuscarMaterial(item.CodigoMaterialFichaTecnica).Descricao),
                                        quantidadeFaltante.ToString.Replace(",", "."),
                                        Codigo_Usuario,
                                        lbl_Status.Text,
                                        txt_DtEntrada.Text,
                                        ed_Filial.Text,
                                        lbl_Filial.Text)
                End If

                Dim listaASS As New List(Of Tabelas.Materiais.MateriaisFichaTecnica)

                listaASS = _ordemProducaoServico.BuscarMateriasFichaTecnica(item.CodigoMaterialFichaTecnica)

                If listaASS.Count > 0 Then
                    ' The required amount becomes the next level's parent quantity. Continuing the
                    ' example, 3 per unit of a sub-component under 20 required gives 60.
                    VerificarQuantidadeFaltanteFilho(item.CodigoMaterialFichaTecnica, (item.NumeroQuantidade * quantidadeProduzida))
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Inserts one row into the temporary shortage table by binding the values in order to the
    ''' eleven placeholders, so callers must pass exactly eleven values in the table's column order.
    ''' </summary>
    Private Sub InserirItemFaltante(ParamArray valores() As Object)
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = ConexaoBd.CnBanco
        cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        cmd.CommandText = "INSERT INTO  DBO.TMP_REL_ORDEM_PRODUCAO_ITENS_FALTANTES VALUES(?,?,?,?,?,?,?,?,?,?,?)"
        For Each valor As Object In valores
            ' Every value is bound as Unicode text, so numbers such as the parent code and
            ' quantity are stored in their string form.
            Dim texto As String = Convert.ToString(valor)
            If texto Is Nothing Then texto = String.Empty
            ' The declared size is the text length but never below 1, so an empty string still
            ' gets a positive parameter size.
            cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar,
                                                      ADODB.ParameterDirectionEnum.adParamInput,
                                                      Math.Max(texto.Length, 1), texto))
        Next
        cmd.Execute()
    End Sub


#End Region

End Class
