' Handles the registration side of the NF-e import. It turns a note's recipient into a client
' entity, finds a note's supplier, and registers the selected items of the products grid as
' products of the system, linking each to that supplier. Fornecedor_Nota is the common step:
' LocalizarNaturezaProduto and Importar_Produtos skip an item unless it gives back a numeric
' supplier code. The methods share the form's Nota list, the Codigo_CME and Descricao_CME fields,
' the _listaCodigosOrdensCompra list and the TMP_NFE_IMPORTAR_ITENS staging table.
' Importar_Produtos writes CD_MATERIAL_VINCULADO into that table for each row and then reloads the
' items grid from it.
Partial Public Class frm_Importar_NFe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The recipient of the note as a client entity: an entity with its CNPJ/CPF is marked as
    ''' client, otherwise one is registered from the note's recipient data. Cod_Cliente receives its
    ''' code; False when the recipient's city is not in the system or on an error. Comprado_Construcao
    ''' is taken as the caller passes it; nothing in the system records it.
    ''' </summary>
    Private Function Gravar_Cliente(ByRef Cod_Cliente As String, ByVal Cliente As _Importar_NFe.nEmitente, ByVal Comprado_Construcao As Boolean?) As Boolean
        Try
            ' Setting the status text and calling DoEvents lets the label repaint before the
            ' blocking lookups that follow.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Código da Cidade."
            Application.DoEvents()

            ' cMun is text. Val followed by CLng turns "1234567" into 1234567, while an empty or
            ' non-numeric text becomes 0. A 0 finds no city and falls into the message below.
            Dim Cod_Cidade As Object = Busca_Valor_Parametros("SELECT CD_CIDADE FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_RAIS = ?", CLng(Val(Cliente.cMun)))
            ' A Nothing or non-numeric result stops here, before anything is written, so no entity
            ' is stored without a city.
            If Cod_Cidade Is Nothing OrElse Not IsNumeric(Cod_Cidade) Then
                MsgBox("Cidade do Cliente não Localizada no Banco de Dados do Sistema!" & vbNewLine &
                       "Impossível Cadastrar o Cliente.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return False
            End If

            ' The CNPJ is preferred; the CPF is used only when the CNPJ is blank.
            Dim CNPJ As String = If(String.IsNullOrWhiteSpace(Cliente.CNPJ), Cliente.CPF, Cliente.CNPJ)
            ' The mask is chosen by length. Exactly 14 characters take the CNPJ pattern, whose A
            ' positions also accept letters; any other length takes the 11-digit CPF pattern. For
            ' example, "12345678000190" becomes "12.345.678/0001-90".
            Dim Mascara As New System.ComponentModel.MaskedTextProvider(If(Len(CNPJ) = 14, "AA\.AAA\.AAA\/AAAA\-AA", "999\.999\.999\-99"))
            Mascara.Set(CNPJ)
            CNPJ = Mascara.ToString

            ' The lookup compares against the masked text, so only entities stored with the same
            ' punctuation are found.
            Dim Existente As Object = Busca_Valor_Parametros("SELECT CD_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE NR_CPFCNPJ = ?", CNPJ)
            If Existente IsNot Nothing Then
                Cod_Cliente = CStr(Existente)
                ' An existing entity only gets its client flag set; its name, address and other
                ' stored data are left untouched.
                Executar_Consulta("UPDATE DBO.TBL_ENTIDADES SET X_CLIENTE = 1 WHERE CD_ENTIDADE = ?", CLng(Cod_Cliente))
                Return True
            End If

            frm_Principal.st_Status.Text = "Aguarde... Salvando Dados Cliente."
            Application.DoEvents()

            ' The filter CD_ENTIDADE = 0 opens an empty client-side recordset with optimistic
            ' locking, used only as the target of AddNew.
            Dim Cadastro As New ADODB.Recordset
            Cadastro.ActiveConnection = ConexaoBd.CnBanco
            Cadastro.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Cadastro.Open("SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)", , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            Cadastro.AddNew()
            Cadastro.Fields("NR_IE").Value = Cliente.IE
            Cadastro.Fields("NR_CPFCNPJ").Value = CNPJ
            Cadastro.Fields("DS_ENTIDADE").Value = Cliente.xNome
            Cadastro.Fields("DS_FANTASIA").Value = If(String.IsNullOrWhiteSpace(Cliente.xFant), Cliente.xNome, Cliente.xFant)
            Cadastro.Fields("NR_CEP").Value = Cliente.CEP
            Cadastro.Fields("CD_CIDADE").Value = Cod_Cidade
            Cadastro.Fields("DS_ENDERECO").Value = Cliente.xLgr
            ' A house number that is not numeric, such as "S/N", is stored as "0".
            Cadastro.Fields("NR_NUMERO").Value = If(IsNumeric(Cliente.nro), Cliente.nro, "0")
            Cadastro.Fields("DS_BAIRRO").Value = Cliente.xBairro
            Cadastro.Fields("CD_FILIAL").Value = Codigo_Filial
            Cadastro.Fields("CD_USUARIO").Value = Codigo_Usuario
            Cadastro.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            Cadastro.Fields("X_CLIENTE").Value = 1
            Cadastro.Update()
            ' After Update the new row's CD_ENTIDADE is read back from the recordset and handed to
            ' the caller through the ByRef parameter.
            Cod_Cliente = CStr(Cadastro.Fields("CD_ENTIDADE").Value)
            Cadastro.Close()

            ' The accounting account is generated only for a newly registered entity, and only
            ' when the company setting asks for it; the existing-entity path has already returned.
            If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then
                Gera_Conta_CTB_Clientes(CNPJ, Cliente.xNome, False, Cod_Cliente, Codigo_Empresa, "", False)
            End If

            Return True
        Catch ex As Exception
            ' After the error is reported, False is returned, so the caller sees the same result
            ' as for a city that was not found.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return False
        End Try
    End Function

    ''' <summary> The system setting X_LOCALIZAR_NATUREZA_AUTOMATICAMENTE: the items' CME is located from the product. </summary>
    Private Function RetornarCampoLancamenteNatureza() As Boolean
        Return retornarValorConsulta(Of Boolean)("SELECT X_LOCALIZAR_NATUREZA_AUTOMATICAMENTE FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
    End Function

    ''' The supplier of a note: the one the import found or registered, else the entity with the emitter's CNPJ/CPF. '''
    Private Function Fornecedor_Nota(ByVal Chave As String) As String
        ' Notes are matched on nChave. A key that is not in Nota returns "", which every caller
        ' treats as "no supplier".
        Dim NotaProduto = Nota.FirstOrDefault(Function(n) n.nChave = Chave)
        If NotaProduto Is Nothing Then Return ""
        ' A numeric cFornecedor is used as it stands; only when it is not numeric does the entity
        ' lookup by document run.
        If IsNumeric(NotaProduto.cFornecedor) Then Return NotaProduto.cFornecedor
        Dim Documento As String = If(String.IsNullOrWhiteSpace(NotaProduto.Emitente.CNPJ), NotaProduto.Emitente.CPF, NotaProduto.Emitente.CNPJ)
        ' The stored NR_CPFCNPJ passes through NUMEROS_STRING and is compared with the note's
        ' document as given, restricted to X_FORNECEDOR = 1. When nothing matches,
        ' Busca_Valor_Parametros gives Nothing, and Convert.ToString turns that into "".
        Return Convert.ToString(Busca_Valor_Parametros("SELECT TOP 1 CD_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE DBO.NUMEROS_STRING(NR_CPFCNPJ) = ? AND X_FORNECEDOR = 1", Convert.ToString(Documento)))
    End Function

    ''' <summary>
    ''' Codigo_CME and Descricao_CME from the product the item is linked to for its supplier: its
    ''' CME within the state when the emitter is in the branch's state, else its CME outside it.
    ''' Both stay empty when the item has no linked product.
    ''' </summary>
    Private Sub LocalizarNaturezaProduto(produto As _Importar_NFe.nProdutos)
        ' Both fields are cleared first, so any early exit leaves them empty instead of holding
        ' the previous item's CME.
        Codigo_CME = ""
        Descricao_CME = ""

        ' Fornecedor_Nota returns "" for a key that is missing from Nota. Passing the IsNumeric
        ' check therefore also means NotaProduto is set before its emitter's state is read.
        Dim NotaProduto = Nota.FirstOrDefault(Function(n) n.nChave = produto.nChave)
        Dim Cod_Fornecedor As String = Fornecedor_Nota(produto.nChave)
        If Not IsNumeric(Cod_Fornecedor) Then Exit Sub

        Dim UF_Filial As Object = Busca_Valor_Parametros("SELECT E.DS_UF FROM DBO.TBL_EMPRESAS_FILIAIS F JOIN DBO.SEL_ENTIDADES E ON E.CD_ENTIDADE = F.CD_ENTIDADE WHERE F.CD_FILIAL = ?", CLng(Codigo_Filial))
        ' The comparison ignores case, so a branch in "PR" and an emitter in "pr" select
        ' CD_CME_DUF. The column name is concatenated into the SQL because it cannot be a
        ' parameter, and it can only be one of these two literals.
        Dim Coluna As String = If(String.Equals(Convert.ToString(UF_Filial), NotaProduto.Emitente.UF, StringComparison.OrdinalIgnoreCase), "CD_CME_DUF", "CD_CME_FUF")

        Dim Cme As ADODB.Recordset = Executar_Consulta("SELECT TOP 1 C.CD_CME, C.DS_CME FROM DBO.TBL_MATERIAIS_FORNECEDOR F JOIN DBO.TBL_MATERIAIS M ON M.CD_MATERIAL = F.CD_MATERIAL " &
                                                       "JOIN DBO.TBL_CME C ON C.CD_CME = M." & Coluna & " WHERE F.CD_FORNECEDOR = ? AND F.CD_MATERIAL_FORNECEDOR = ?",
                                                       CLng(Cod_Fornecedor), Convert.ToString(produto.cProd))
        ' With no linked product, or a product whose CME row is missing, both fields stay empty.
        If Not Cme.EOF Then
            Codigo_CME = Convert.ToString(Cme.Fields("CD_CME").Value)
            Descricao_CME = Convert.ToString(Cme.Fields("DS_CME").Value)
        End If
        Cme.Close()
    End Sub

    ''' <summary> True when the supplier's product code is already linked to a product of the system. </summary>
    Private Function VerificarExistenciaProdutoFornecedor(codigoProdutoFornecedor As String, codigoFornecedor As String) As Boolean
        ' A non-numeric supplier code cannot have links, so the query is skipped.
        If Not IsNumeric(codigoFornecedor) Then Return False
        ' The count is taken over the pair formed by the supplier and the supplier's own product
        ' code.
        Return CLng(Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO.TBL_MATERIAIS_FORNECEDOR WHERE CD_FORNECEDOR = ? AND CD_MATERIAL_FORNECEDOR = ?",
                                           CLng(codigoFornecedor), Convert.ToString(codigoProdutoFornecedor))) > 0
    End Function

    ''' <summary>
    ''' Links the supplier's product code to the product of the system with the item's barcode, when
    ''' the barcode is valid and exactly one product has it.
    ''' </summary>
    Private Sub VincularProdutoFornecedorAutomaticamente(codigoFornecedor As String, produto As _Importar_NFe.nProdutos)
        If Not IsNumeric(codigoFornecedor) OrElse Not CodigoBarrasXmlValido(produto.cEAN) Then Exit Sub

        Dim Materiais As ADODB.Recordset = Executar_Consulta("SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_CODBARRA = ?", Trim(produto.cEAN))
        ' Only exactly one product with the barcode is linked. No match, or several matches,
        ' leaves the item unlinked.
        Dim Cod_Material As Object = If(Materiais.RecordCount = 1, Materiais.Fields("CD_MATERIAL").Value, Nothing)
        Materiais.Close()
        If Cod_Material Is Nothing Then Exit Sub

        ' The next CD_ITEM is taken among the rows of this material, so item numbers are counted
        ' per product.
        Dim Item As Long = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL = " & CLng(Cod_Material))
        ' The supplier's product code is cut to its first 60 characters before it is stored.
        Executar_Consulta("INSERT INTO DBO.TBL_MATERIAIS_FORNECEDOR (CD_MATERIAL, CD_FORNECEDOR, CD_ITEM, CD_MATERIAL_FORNECEDOR, CD_USUARIO, CD_USUARIOAT) VALUES (?, ?, ?, ?, ?, ?)",
                          CLng(Cod_Material), CLng(codigoFornecedor), Item, Mid(produto.cProd, 1, 60), CLng(Codigo_Usuario), CLng(Codigo_Usuario))
    End Sub

    ''' <summary>
    ''' Consumes the selected purchase orders in the imported note: in an entry ("Compra") through the
    ''' purchases service, otherwise in the other note through the other-notes service.
    ''' </summary>
    Private Sub AtualizarStatusOrdensCompraFaturamentoNota(codigoNota As String, movimento As String)
        ' Nothing runs when no order was picked in the grid, or when codigoNota is not numeric
        ' (for example "" when no note was created).
        If _listaCodigosOrdensCompra Is Nothing OrElse _listaCodigosOrdensCompra.Count = 0 OrElse Not IsNumeric(codigoNota) Then Exit Sub

        ' The match is exact and case-sensitive; any other movement text goes to the other-notes
        ' service.
        If movimento = "Compra" Then
            _compraServico.ConsumirOrdensCompraEmNotasCompra(CInt(codigoNota), _listaCodigosOrdensCompra, False, Nothing)
        Else
            _outrasNotasServico.ConsumirOrdensCompraEmNotas(CInt(codigoNota), _listaCodigosOrdensCompra, False, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Registers the selected items of the products grid as products of the system and links them to
    ''' the note's supplier: an item already linked, or whose description names an existing product
    ''' the user chooses to link, is only linked; the others are registered with the unit, subgroup,
    ''' item type, tax grid and CMEs of the screen.
    ''' </summary>
    Private Sub Importar_Produtos()
        Try
            ' The subgroup is checked before any row is written, because every new product needs
            ' it.
            If dgv_Produtos.SelectedRows.Count = 0 Then Exit Sub
            If Not IsNumeric(txt_SubGrupo.Text) Then
                MsgBox("Código do SubGrupo é Obrigatório.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Loading_Fim runs on both the normal and the error path, so the loading indicator is
            ' always closed.
            Loading_Inicia(False)

            For Each Linha As DataGridViewRow In dgv_Produtos.SelectedRows
                Dim Chave As String = Convert.ToString(Linha.Cells("NR_CHAVE_NFE_ITEM").Value)
                Dim Cod_Fornecedor As String = Fornecedor_Nota(Chave)
                ' Rows whose note has no supplier code are skipped without a message.
                If Not IsNumeric(Cod_Fornecedor) Then Continue For

                Dim Codigo_Fornecedor As String = Convert.ToString(Linha.Cells("CD_MATERIAL").Value)
                ' The description is cut to 200 characters. The same text is used for the name
                ' search and for the insert.
                Dim Descricao As String = Mid(Convert.ToString(Linha.Cells("DS_MATERIAL").Value), 1, 200)
                Dim Cod_Material As Object = Linha.Cells("CD_MATERIAL_VINCULADO").Value

                ' The link is resolved in this order: first the code already linked in the grid,
                ' then a product with exactly the same description.
                If Not IsNumeric(Cod_Material) Then
                    Cod_Material = Busca_Valor_Parametros("SELECT TOP 1 CD_MATERIAL FROM DBO.TBL_MATERIAIS WHERE DS_MATERIAL = ?", Descricao)
                    ' The dialog defaults to No, which keeps the found product and only links it.
                    ' Yes clears the code, so a new product is registered.
                    If Cod_Material IsNot Nothing AndAlso
                       MsgBox("Já Existe um Produto com o Nome: " & Descricao & vbNewLine & vbNewLine & "Confirma Novo Cadastro?" & vbNewLine & vbNewLine & "Sim - Cadastra Novo Produto." & vbNewLine & "Não - Vincular Código do Produto ao Fornecedor.", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Cod_Material = Nothing
                    End If
                End If

                If Not IsNumeric(Cod_Material) Then
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Produto."
                    Application.DoEvents()

                    ' Apostrophes are removed from the unit text. The first 3 characters become
                    ' the abbreviation used in the search and the insert, and the first 30 become
                    ' the unit name, so "CAIXA" is looked up as "CAI". A missing unit is created
                    ' with the next code.
                    Dim Unidade As String = Replace(Convert.ToString(Linha.Cells("DS_UNIDADE").Value), "'", "")
                    Dim Cod_Unidade As Object = Busca_Valor_Parametros("SELECT CD_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE DS_ABREVIATURA = ?", Mid(Unidade, 1, 3))
                    If Cod_Unidade Is Nothing Then
                        Cod_Unidade = Busca_MaxItem("CD_UNIDADE", "TBL_MATERIAIS_UNIDADE", "")
                        Executar_Consulta("INSERT INTO DBO.TBL_MATERIAIS_UNIDADE (CD_UNIDADE, CD_USUARIO, CD_USUARIOAT, DS_UNIDADE, DS_ABREVIATURA, DS_OBS) VALUES (?, ?, ?, ?, ?, 'Cadastro Automático Importacao XML NFe')",
                                          CLng(Cod_Unidade), CLng(Codigo_Usuario), CLng(Codigo_Usuario), Mid(Unidade, 1, 30), Mid(Unidade, 1, 3))
                    End If

                    Dim NCM As String = Convert.ToString(Linha.Cells("CD_NCM_ITEM").Value)
                    ' The genre is the first two NCM digits when TBL_MATERIAIS_GENERO has them,
                    ' otherwise "99". For example, NCM "84713012" gives "84" if that genre exists.
                    ' Quotes are doubled because the filter is built inline.
                    Dim Genero As String = If(Busca_Count("TBL_MATERIAIS_GENERO", "CD_GENERO = '" & Replace(Mid(NCM, 1, 2), "'", "''") & "'") > 0, Mid(NCM, 1, 2), "99")

                    ' The new product code is also stored as its CD_REFERENCIA.
                    Cod_Material = Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS", "")
                    ' CME and tax grid are inlined as the CLng value of a numeric field, or NULL,
                    ' so only a number or NULL reaches the SQL text.
                    Executar_Consulta("INSERT INTO DBO.TBL_MATERIAIS (CD_ORIGEM, CD_FORNECEDOR, CD_MATERIAL, CD_REFERENCIA, CD_USUARIO, CD_USUARIOAT, CD_CME_DUF, CD_CME_FUF, CD_GRADE_TRIBUTARIA, CD_UNIDADE, " &
                                      "DS_MATERIAL, DS_MATERIAL_NF, CD_NCM, CD_SUBGRUPO, CD_TIPO_ITEM, CD_GENERO, DT_ATUALIZACAO) VALUES (?, ?, ?, ?, ?, ?, " &
                                      If(IsNumeric(txt_CME_DUF.Text), CLng(txt_CME_DUF.Text).ToString, "NULL") & ", " & If(IsNumeric(txt_CME_FUF.Text), CLng(txt_CME_FUF.Text).ToString, "NULL") & ", " &
                                      If(IsNumeric(txt_Grade_Tributaria.Text), CLng(txt_Grade_Tributaria.Text).ToString, "NULL") & ", ?, ?, ?, ?, ?, ?, ?, GETDATE())",
                                      CLng(Val(Linha.Cells("CD_ORIGEM").Value)), CLng(Cod_Fornecedor), CLng(Cod_Material), CLng(Cod_Material), CLng(Codigo_Usuario), CLng(Codigo_Usuario),
                                      CLng(Cod_Unidade), Descricao, Descricao, NCM, CLng(txt_SubGrupo.Text), txt_Tipo_Item.Text, Genero)
                    GravarMD5($"CD_MATERIAL = {CLng(Cod_Material)}", "TBL_MATERIAIS", "")
                End If

                ' The supplier link is inserted only when the pair is missing, so a product that
                ' is already linked gets no duplicate row.
                If Not VerificarExistenciaProdutoFornecedor(Codigo_Fornecedor, Cod_Fornecedor) Then
                    Executar_Consulta("INSERT INTO DBO.TBL_MATERIAIS_FORNECEDOR (CD_MATERIAL, CD_FORNECEDOR, CD_ITEM, CD_MATERIAL_FORNECEDOR, CD_USUARIO, CD_USUARIOAT) VALUES (?, ?, ?, ?, ?, ?)",
                                      CLng(Cod_Material), CLng(Cod_Fornecedor), Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL = " & CLng(Cod_Material)),
                                      Mid(Codigo_Fornecedor, 1, 60), CLng(Codigo_Usuario), CLng(Codigo_Usuario))
                End If

                ' The staging row is addressed by user and CD_ID. Carrega_Grid_Itens then shows
                ' the product that was linked.
                Executar_Consulta("UPDATE DBO.TMP_NFE_IMPORTAR_ITENS SET CD_MATERIAL_VINCULADO = ? WHERE CD_USUARIO = ? AND CD_ID = ?",
                                  CLng(Cod_Material), CLng(Codigo_Usuario), CLng(Linha.Cells("CD_ID").Value))
            Next

            Loading_Fim(False)
            ' The items grid is reloaded once, after all selected rows are processed.
            Carrega_Grid_Itens()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
