' Imports products and the issuing supplier from an NFCom document chosen in dgv_Pesquisa into the
' system's material and entity tables, and reconciles each item in dgv_Itens with a system
' material code. ImportarProdutos first calls Gravar_Fornecedor to find or create the supplier,
' then creates materials, units and supplier links for the selected item rows.
' VincularProdutosSemelhantes writes the document and its items to per-user temporary tables,
' opens the similar-products form, and then AtualizarListaComVinculos copies the chosen links back
' onto the bound item models. Throughout, a supplier code equal to _codigoEntidadeFilial marks a
' document issued by the branch itself, and in that case the item's own code can serve as the
' system code.
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.DeclaracaoImportacao.Servico.Convertidores
Imports Mivorio.Empresarial.DeclaracaoImportacao.Servico.Repositorio
Imports Mivorio.Empresarial.IntegracaoApiPE.Servico
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entities.Importacoes
Imports Mivorio.Empresarial.Entities.Importacoes.NFCom

Partial Public Class frm_Importar_NFCom
    Inherits System.Windows.Forms.Form

#Region "Variaveis"

#End Region
#Region "Procedimentos"

    ''' <summary>
    ''' Creates materials for the selected item rows and records each resulting system code and
    ''' description on the bound item model, so the grid refresh at the end shows the links.
    ''' </summary>
    Private Sub ImportarProdutos()
        Try
            If dgv_Pesquisa.SelectedRows.Count = 0 OrElse dgv_Itens.SelectedRows.Count = 0 Then
                MsgBox("Nenhum Produto Selecionado Para o Cadastro!", vbInformation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' Validation and confirmation happen before any database write, so cancelling here
            ' leaves nothing half-saved.
            If Not ValidarCamposCadastroItem() Then Exit Sub

            If MsgBox("Confirma Cadastrar Produto(s) Selecionado(s)?", vbQuestion + vbYesNo + vbDefaultButton1, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            ' Only the first selected document is used, even if several rows are selected.
            Dim linhaNfe As DataGridViewRow = dgv_Pesquisa.SelectedRows(0)

            ' Verificar se a linha não é a linha de novo registro e se tem um item vinculado
            If linhaNfe.IsNewRow OrElse linhaNfe.DataBoundItem Is Nothing Then
                Exit Sub
            End If

            ' Acessar os dados do item selecionado
            Dim nota As NFComImportarModel = DirectCast(linhaNfe.DataBoundItem, NFComImportarModel)

            Dim codigoEntidadeFornecedor As Integer? = nota.CodigoFornecedor

            ' Gravar_Fornecedor updates codigoEntidadeFornecedor by reference with the found or
            ' newly created entity code; if it returns False, no item is processed.
            If Not Gravar_Fornecedor(codigoEntidadeFornecedor, nota.Xml.Emitente) Then Exit Sub

            Dim qtdItensCadastrados As Integer = 0
            ' Every exit path, including the early Exit Sub statements above, passes through the
            ' Finally block, which closes the loading indicator again.
            Loading_Inicia(False)

            For Each linhaItem In dgv_Itens.SelectedRows

                ' Verificar se a linha não é a linha de novo registro e se tem um item vinculado
                If linhaItem.IsNewRow OrElse linhaItem.DataBoundItem Is Nothing Then
                    Continue For
                End If

                Dim itemNfe As NFComItensImportarModel = DirectCast(linhaItem.DataBoundItem, NFComItensImportarModel)

                Dim codigoItemSistema As String = String.Empty
                Dim InserirItem As Boolean = True
                ' When the conversion unit is not numeric, the literal text NULL is passed on to
                ' the supplier link instead of a code.
                Dim CodigoUnidadeConv As String = If(IsNumeric(itemNfe.CodigoUnidadeConversao), itemNfe.CodigoUnidadeConversao, "NULL")

                AtualizarStatusProcessamento("Aguarde... Buscando Código do Produto.")

                ' An item that already carries a numeric system code in the grid is not inserted
                ' again; it still gets its supplier link and refreshed description below.
                If IsNumeric(itemNfe.CodigoItemSistema) Then
                    InserirItem = False
                End If

                ' When codigoEntidadeFornecedor is Nothing, this comparison yields Nothing, which
                ' If treats as False, so the lookup by description is used.
                If codigoEntidadeFornecedor = CDbl(_codigoEntidadeFilial) Then
                    If IsNumeric(itemNfe.CodigoItem) Then
                        ' For documents issued by the branch itself, a numeric item code is looked
                        ' up directly as CD_MATERIAL; in every other case the material is matched
                        ' by its description with special characters removed.
                        codigoItemSistema = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_MATERIAL", "TBL_MATERIAIS", "CD_MATERIAL = " & itemNfe.CodigoItem, "", "")
                    Else
                        codigoItemSistema = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_MATERIAL", "TBL_MATERIAIS", "DS_MATERIAL = '" & Helpers.removeCaracteresEspeciais(itemNfe.DescricaoItem) & "'", "", "")
                    End If
                Else
                    codigoItemSistema = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_MATERIAL", "TBL_MATERIAIS", "DS_MATERIAL = '" & Helpers.removeCaracteresEspeciais(itemNfe.DescricaoItem) & "'", "", "")
                End If

                If IsNumeric(codigoItemSistema) Then
                    ' The default button is No, so pressing Enter keeps the existing product and
                    ' skips the insert, but the found code is still used for the link below.
                    If MsgBox("Já Existe um Produto com o Nome: " & itemNfe.DescricaoItem & vbCrLf & vbCrLf & "Confirma Novo Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                        InserirItem = False
                    End If
                End If

                ' Example: the grid shows code 15 and the description lookup finds nothing, so 15
                ' is kept, InserirItem is already False, and only the link and description update
                ' run.
                If IsNumeric(itemNfe.CodigoItemSistema) AndAlso Not IsNumeric(codigoItemSistema) Then
                    codigoItemSistema = itemNfe.CodigoItemSistema
                End If

                If InserirItem Then

                    AtualizarStatusProcessamento("Aguarde... Buscando Unidade.")
                    ' The unit is matched by the first three characters of the document's unit
                    ' description, with quotes removed.
                    Dim idUnidadeSistema As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_UNIDADE", "TBL_MATERIAIS_UNIDADE", "DS_ABREVIATURA = '" & Replace(Mid(itemNfe.DescricaoUnidadeMedida, 1, 3), "'", "") & "'", "", "")
                    Dim proximoIdUnidadeTabela As String = Busca_MaxItem("CD_UNIDADE", "TBL_MATERIAIS_UNIDADE", "")

                    If Not IsNumeric(idUnidadeSistema) Then
                        ' When no unit matches, the value returned by Busca_MaxItem is used
                        ' directly as the new unit's id and the unit is inserted before the
                        ' material that refers to it.
                        idUnidadeSistema = CInt(proximoIdUnidadeTabela)
                        proximoIdUnidadeTabela = CInt(proximoIdUnidadeTabela) + 1
                        InserirMaterialUnidade(CInt(idUnidadeSistema), itemNfe)
                    End If

                    AtualizarStatusProcessamento("Aguarde... Buscando Código Último Produto.")

                    ' A branch-issued document with a numeric item code, with the internal-code
                    ' setting on, keeps the item's own code as the new material code; otherwise
                    ' the code comes from Busca_MaxItem.
                    If codigoEntidadeFornecedor = CDbl(_codigoEntidadeFilial) AndAlso _configuracoesPadraoSistema.UtilizaCodigoInternoImportacaoXml AndAlso IsNumeric(itemNfe.CodigoItem) Then
                        If codigoItemSistema = itemNfe.CodigoItem Then
                            Call MsgBox($"Já Existe um Produto Cadastrado no Sistema com o Código {codigoItemSistema}! ", vbExclamation + vbOKOnly, My.Application.Info.Title)
                            ' Skipping here also skips the supplier link and the write-back for
                            ' this row, and the item is not counted.
                            Continue For
                        Else
                            codigoItemSistema = itemNfe.CodigoItem
                        End If
                    Else
                        codigoItemSistema = Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS", "")
                    End If

                    ' Uses the unit id found or created above, so the unit must exist before this
                    ' insert.
                    InserirMaterial(codigoEntidadeFornecedor, codigoItemSistema, CInt(idUnidadeSistema), itemNfe)

                    qtdItensCadastrados += 1
                End If

                ' The supplier link is skipped only for branch-issued documents when the
                ' internal-code setting is on, because the item code is then already the system
                ' code.
                If codigoEntidadeFornecedor <> CDbl(_codigoEntidadeFilial) OrElse Not _configuracoesPadraoSistema.UtilizaCodigoInternoImportacaoXml Then
                    InserirVinculoMaterialFornecedor(codigoItemSistema, codigoEntidadeFornecedor, CodigoUnidadeConv, itemNfe)
                End If

                itemNfe.CodigoItemSistema = codigoItemSistema
                ' The description is read back from TBL_MATERIAIS, so it shows whatever is stored
                ' for the final code, whether newly inserted or existing.
                itemNfe.DescricaoItemSistema = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_MATERIAL", "TBL_MATERIAIS", "CD_MATERIAL = " & codigoItemSistema, "", "")

            Next

            Loading_Fim(False)


            If qtdItensCadastrados > 0 Then
                MsgBox($"{qtdItensCadastrados} Produtos Cadastrados com Sucesso!", vbInformation + vbOKOnly, My.Application.Info.Title)
            End If

            ' Refreshes the items grid so the codes written onto the bound models are shown.
            AtualizarGridItens()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        Finally
            Call Loading_Fim(False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True after finding or creating the supplier by its formatted CPF/CNPJ and writes its
    ''' entity code into codigoFornecedor; on any exception the error is reported and the function
    ''' returns its default value, False.
    ''' </summary>
    Private Function Gravar_Fornecedor(ByRef codigoFornecedor As Integer?, fornecedor As NFComEmitente) As Boolean
        Try
            Dim codigoCidade As String = ""
            Dim bairro As String = fornecedor.Bairro
            Dim numeroEndereco As String = fornecedor.Numero
            Dim cnpj As String = fornecedor.CNPJ
            Dim nome As String = fornecedor.Nome

            Dim idFornecedor As String = codigoFornecedor?.ToString()
            Dim codigoFornecedorConvertido As Integer

            AtualizarStatusProcessamento("Aguarde... Buscando Código da Cidade.")

            ' The supplier's city is matched on CD_RAIS using the document's municipality code;
            ' without a match the supplier cannot be saved.
            codigoCidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_CIDADE", "TBL_ENDERECO_CIDADES", "CD_RAIS = '" & Replace(fornecedor.CodigoMunicipio, "'", "''") & "'", "", "")

            If Not IsNumeric(codigoCidade) Then
                Call MsgBox("Cidade do Fornecedor não Localizada no Banco de Dados do Sistema!" & vbCrLf & "Impossível Cadastrar o Fornecedor.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Return False
            End If

            ' The document number is stored formatted, so it is masked before both the lookup and
            ' the insert; a 14-character value gets the CNPJ pattern, for example 12345678000190
            ' becomes 12.345.678/0001-90, and lengths from 11 to 13 get the CPF pattern.
            If Len(cnpj) = 14 Then
                Dim EMask As New System.ComponentModel.MaskedTextProvider("AA\.AAA\.AAA\/AAAA\-AA")
                EMask.Set(cnpj)
                cnpj = EMask.ToString()
            ElseIf Len(cnpj) >= 11 Then
                Dim EMask As New System.ComponentModel.MaskedTextProvider("999\.999\.999\-99")
                EMask.Set(cnpj)
                cnpj = EMask.ToString()
            Else
                Call MsgBox("CPF/CNPJ do Fornecedor não encontrado." & vbCrLf & "Impossível realizar o cadastro!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Return False
            End If


            If Not IsNumeric(numeroEndereco) Then
                ' A non-numeric house number is stored as 0.
                numeroEndereco = 0
            End If

            AtualizarStatusProcessamento("Aguarde... Verificando se Fornecedor Existe.")

            idFornecedor = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_ENTIDADE", "TBL_ENTIDADES", "NR_CPFCNPJ = '" & Replace(cnpj, "'", "''") & "'", "", "")

            If IsNumeric(idFornecedor) Then

                AtualizarStatusProcessamento("Aguarde... Classificando Entidade como Fornecedor.")

                ' An existing entity with the same CPF/CNPJ is reused and only flagged as a
                ' supplier; its other data is not changed.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES SET X_FORNECEDOR = 1 WHERE NR_CPFCNPJ = '" & Replace(cnpj, "'", "''") & "'")
            Else
                AtualizarStatusProcessamento("Aguarde... Salvando Dados Fornecedor.")

                Dim rs As New ADODB.Recordset
                Dim str_sql As String = ""

                Try
                    With rs

                        ' CursorLocation 3 is a client-side cursor, and Open with 2, 2 requests a
                        ' dynamic cursor with pessimistic locking, so the recordset accepts AddNew
                        ' and Update.
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = 3

                        ' The CD_ENTIDADE = 0 filter opens the table only so the recordset can act
                        ' as a template for AddNew.
                        str_sql = "SELECT * FROM DBO.TBL_ENTIDADES" &
                                " WHERE (CD_ENTIDADE = 0)"

                        .Open(str_sql, , 2, 2)

                        str_sql = String.Empty

                        .AddNew()
                        cnpj = cnpj.Replace("'", "")
                        nome = nome.Replace("'", "")
                        bairro = Replace(bairro, "'", "")
                        ' The neighbourhood is cut to 40 characters before it is stored.
                        If bairro.Length > 40 Then bairro = bairro.Substring(0, 40)

                        .Fields("NR_IE").Value = fornecedor.InscricaoEstadual.Replace("'", "")
                        .Fields("NR_CPFCNPJ").Value = cnpj
                        .Fields("DS_ENTIDADE").Value = nome
                        .Fields("DS_FANTASIA").Value = fornecedor.Fantasia.Replace("'", "")
                        .Fields("NR_CEP").Value = fornecedor.CEP.Replace("'", "")
                        .Fields("CD_CIDADE").Value = codigoCidade
                        .Fields("DS_ENDERECO").Value = fornecedor.Logradouro.Replace("'", "")
                        .Fields("NR_NUMERO").Value = numeroEndereco
                        .Fields("DS_BAIRRO").Value = bairro
                        .Fields("CD_FILIAL").Value = Codigo_Filial
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                        .Fields("X_FORNECEDOR").Value = 1
                        .Fields("DT_ATUALIZACAO").Value = Date.Now

                        If validarFiliaisPermitidas Then
                            .Fields("DS_FILIAL_ENTIDADE").Value = Codigo_Filial
                        End If

                        .Update()

                        ' The new entity code is only available after Update, so Busca_Identity
                        ' must follow it; the accounting account is then created with that code.
                        idFornecedor = Busca_Identity("TBL_ENTIDADES")

                        If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then
                            Gera_Conta_CTB_Fornecedor(cnpj, nome, False, idFornecedor, Codigo_Empresa, "", False)
                        End If

                        .Close()
                        rs = Nothing

                    End With
                Catch
                    ' A pending new row is cancelled before the error is rethrown to the outer
                    ' Catch, which reports it and makes the function return False.
                    If rs IsNot Nothing AndAlso rs.State = 1 AndAlso Not rs.BOF AndAlso Not rs.EOF Then rs.CancelUpdate()
                    Throw
                Finally
                    If rs IsNot Nothing AndAlso rs.State = 1 Then rs.Close()
                End Try
            End If
            ' A code that cannot be parsed as an integer leaves codigoFornecedor as Nothing, while
            ' the function still returns True.
            codigoFornecedor = If(Integer.TryParse(idFornecedor, codigoFornecedorConvertido), codigoFornecedorConvertido, CType(Nothing, Integer?))

            Return True

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Only items with a non-blank CodigoItem go to the temporary table and the update list,
    ''' because AtualizarListaComVinculos matches rows by that code; all grid rows are sent, not
    ''' only the selected ones.
    ''' </summary>
    Private Sub VincularProdutosSemelhantes()

        If dgv_Pesquisa.SelectedRows.Count = 0 Then
            Return
        End If

        ' The temporary tables are cleared first so links from an earlier document are not read
        ' back.
        LimparTabelasTemporarias()

        ' Obter a linha da tabela principal selecionada
        Dim linhaDocuemnto As DataGridViewRow = dgv_Pesquisa.SelectedRows(0)

        ' Verificar se a linha é válida e contém dados
        If linhaDocuemnto.IsNewRow OrElse linhaDocuemnto.DataBoundItem Is Nothing Then
            Return
        End If

        ' Acessar os dados da linha selecionada (NFComImportarModel associado à linha)
        Dim documentoModel As NFComImportarModel = DirectCast(linhaDocuemnto.DataBoundItem, NFComImportarModel)

        Dim listaItensImportarModel As New List(Of NFComItensImportarModel)()

        InserirHeaderTabelaTemporaria(documentoModel.CodigoFornecedor, documentoModel.NomeFornecedor, documentoModel.ChaveAcesso)

        For Each linhaItem In dgv_Itens.Rows
            ' Verificar se a linha não é a linha de novo registro e se tem um item vinculado
            If linhaItem.IsNewRow OrElse linhaItem.DataBoundItem Is Nothing Then
                Continue For
            End If

            ' Acessar os dados do item (NFComItensImportarModel)
            Dim item As NFComItensImportarModel = DirectCast(linhaItem.DataBoundItem, NFComItensImportarModel)

            If Not String.IsNullOrWhiteSpace(item.CodigoItem) Then
                InserirProdutoTabelaTemporariaItens(documentoModel.CodigoFornecedor, documentoModel.ChaveAcesso, item)
                listaItensImportarModel.Add(item)
            End If
        Next

        ' The similar-products form works on the temporary rows written above, and those rows are
        ' read back right after it.
        Call Centra_Pesquisa(frm_Importar_NFe_Produtos_Semelhantes, "Importar Produtos/Serviços Semelhantes", False, False)

        AtualizarListaComVinculos(listaItensImportarModel)

        AtualizarGridItens()

    End Sub

    ''' <summary>
    ''' Funçao responsavel por atualizar a lista item com codigo e descriçao do vinculo da tabela temporaria
    ''' </summary>
    ''' <param name="listaItensAtualizar"></param>
    Public Sub AtualizarListaComVinculos(listaItensAtualizar As List(Of NFComItensImportarModel))
        ' Reads the temporary item rows of the current user and, for each one whose CD_MATERIAL
        ' matches an item's CodigoItem, copies a numeric CD_MATERIAL_VINCULADO with its
        ' description onto the item, or clears the item's link when the value is blank or not
        ' numeric.
        If listaItensAtualizar Is Nothing Then Return
        Dim listaItensImportados = _repositorioBase.BuscarTodosPorQuery($"SELECT * FROM TMP_NFE_IMPORTAR_ITENS WHERE CD_USUARIO = {Codigo_Usuario}")
        For Each itemImportado In listaItensImportados
            ' Buscar o item correspondente na lista temporária
            Dim itemAtualizar As NFComItensImportarModel = listaItensAtualizar.FirstOrDefault(Function(item) item.CodigoItem = itemImportado.CD_MATERIAL)
            ' Se o item foi encontrado, verificar o código vinculado na tabela temporária
            If itemAtualizar IsNot Nothing Then
                If Not String.IsNullOrWhiteSpace(itemImportado.CD_MATERIAL_VINCULADO) Then
                    Dim codigoMaterialVinculadoSistema As String = itemImportado.CD_MATERIAL_VINCULADO
                    Dim codigoMateriallVinculado As Integer = 0
                    If Integer.TryParse(codigoMaterialVinculadoSistema, codigoMateriallVinculado) Then
                        itemAtualizar.CodigoItemSistema = itemImportado.CD_MATERIAL_VINCULADO
                        itemAtualizar.DescricaoItemSistema = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_MATERIAL", "TBL_MATERIAIS", "CD_MATERIAL = " & itemImportado.CD_MATERIAL_VINCULADO, "", "")
                        Continue For
                    End If
                End If
                ' Limpar o vínculo do item não vinculado
                itemAtualizar.CodigoItemSistema = ""
                itemAtualizar.DescricaoItemSistema = ""
            End If
        Next
    End Sub

    ''' <summary>
    ''' Resolves the system material code for an item: for other suppliers a numeric grid code is
    ''' used, otherwise the supplier mapping in TBL_MATERIAIS_FORNECEDOR; for the branch itself the
    ''' item's own code is used when the internal-code setting is on, otherwise the same mapping.
    ''' </summary>
    Private Function ObterCodigoProdutoImportacao(item As NFComItensImportarModel, nfcomModel As NFComImportarModel) As String

        Dim codigoItem As String

        ' A Nothing CodigoFornecedor makes this comparison Nothing, which If treats as False, so
        ' the branch path is taken.
        If nfcomModel.CodigoFornecedor <> CDbl(_codigoEntidadeFilial) Then
            If IsNumeric(item.CodigoItemSistema) Then
                codigoItem = item.CodigoItemSistema
            Else
                codigoItem = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_MATERIAL", "TBL_MATERIAIS_FORNECEDOR", $"CD_MATERIAL_FORNECEDOR = '{Replace(item.CodigoItem, "'", "''")}' AND CD_FORNECEDOR = {nfcomModel.CodigoFornecedor}", "", "")
            End If
        Else
            If _configuracoesPadraoSistema.UtilizaCodigoInternoImportacaoXml Then
                codigoItem = item.CodigoItem
            Else
                codigoItem = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_MATERIAL", "TBL_MATERIAIS_FORNECEDOR", $"CD_MATERIAL_FORNECEDOR = '{Replace(item.CodigoItem, "'", "''")}' AND CD_FORNECEDOR = {nfcomModel.CodigoFornecedor}", "", "")
            End If
        End If

        ' The result may be empty or non-numeric when no mapping row exists.
        Return codigoItem

    End Function

#End Region

End Class
