' Imports the items of an NFCom purchase invoice into an entry note and files the source XML in
' the document library. ImportarItemNota resolves a supplier unit conversion and its factor, then
' takes ICMS rates from the XML. It lets the tax grid override the nature of operation and the
' rates, activates the product and inserts the item through InserirItemNotaCompra.
' GerarNotaNaPastaBiblioteca ensures a folder for NFCom purchase XMLs exists and adds a library
' record that references the note code and holds the file bytes. Both methods report progress
' through AtualizarStatusProcessamento and write through CnBanco.
Imports System.IO
Imports System.Reflection
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Contabilidade
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Utilitarios.Extensions

Partial Public Class frm_Importar_NFCom_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region "Métodos"

    ''' <summary>
    ''' Fills itemModel step by step, and later steps overwrite earlier ones. The order matters:
    ''' grid values must replace XML values, and the PIS/COFINS flag is read from whichever nature
    ''' code ends up set.
    ''' </summary>
    Private Sub ImportarItemNota(codigoItem As Integer,
                                 nfcomModel As NFComImportarModel,
                                 itemModel As NFComItensImportarModel,
                                 codigoProduto As String,
                                 usarContaContabilCadastroProduto As Boolean)

        Dim codigoUnidadeConversao As Integer?
        Dim fatorUnidadeConversao As Decimal?
        Dim dadosTabelaGradeTributaria As DataSet
        Dim possuiNatureza As Boolean

        ' Matches the supplier link by product, supplier and the supplier's own item code. With no
        ' match, ?. yields Nothing and the model keeps any conversion it already had.
        codigoUnidadeConversao = _contexto.BuscarTodosRegistros(Of MaterialFornecedor)(
                Function(x) (x.CodigoMaterial = codigoProduto AndAlso
                             x.CodigoFornecedor = nfcomModel.CodigoFornecedor AndAlso
                             x.CodigoMaterialFornecedor = itemModel.CodigoItem)).FirstOrDefault()?.CodigoUnidadeConversao

        If IsNumeric(codigoUnidadeConversao) Then
            itemModel.CodigoUnidadeConversao = codigoUnidadeConversao
        End If

        ' Tests the model's value rather than the local lookup, so a conversion already set on the
        ' model is still used when no supplier link exists.
        If IsNumeric(itemModel.CodigoUnidadeConversao) Then
            fatorUnidadeConversao = _contexto _
                .BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros.MaterialUnidade)(Function(x) x.Codigo = itemModel.CodigoUnidadeConversao) _
                .FirstOrDefault()?.FatorConversao

            ' A factor of zero or less is ignored and the model keeps its prior factor. For
            ' example, a stored factor of 12 sets NumeroFatorConversao to 12.
            If IsNumeric(fatorUnidadeConversao) AndAlso Convert.ToDouble(fatorUnidadeConversao) > 0 Then
                itemModel.NumeroFatorConversao = fatorUnidadeConversao
            End If
        End If

        itemModel.AliquotaICMS = itemModel.XmlItem.Impostos.AliquotaICMS
        ' The XML reduction is passed to Validar_Reducao as text, and its formatted result becomes
        ' the reduction.
        itemModel.AliquotaReducaoICMS = Validar_Reducao(Me, codigoProduto, itemModel.XmlItem.Impostos.AliquotaReducaoICMS.ToString()).FormatarDecimal()

        dadosTabelaGradeTributaria = Get_Grade_Tributaria(Me, "", nfcomModel.CodigoFornecedor, codigoProduto, nfcomModel.Xml.Emitente.UF, True, 0, 0)
        ' A missing supplier or a null flag counts as False, so grid rates apply only to suppliers
        ' marked to use the grid.
        possuiNatureza = If(_contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Entidade)(Function(x) x.Codigo = nfcomModel.CodigoFornecedor).FirstOrDefault()?.UtilizaGradeTributaria, False)

        ' Only the first row of the first table is read. Its nature code is applied whether or not
        ' the supplier uses the grid.
        If (dadosTabelaGradeTributaria.Tables.Count > 0) AndAlso
                        (dadosTabelaGradeTributaria.Tables(0).Rows.Count > 0) Then

            If IsNumeric(dadosTabelaGradeTributaria.Tables(0).Rows(0)("CD_CME_ENTRADA").ToString()) Then
                itemModel.CodigoNatureza = dadosTabelaGradeTributaria.Tables(0).Rows(0)("CD_CME_ENTRADA").ToString()
                itemModel.DescricaoNatureza = (dadosTabelaGradeTributaria.Tables(0).Rows(0)("DS_CME_ENTRADA").ToString())
            End If

            If (possuiNatureza) Then

                ' Reduction, PIS and COFINS are overwritten only when the grid value is above
                ' zero. The ICMS rate is always taken from the grid, even when it is zero.
                If CDbl(dadosTabelaGradeTributaria.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString()) > 0 Then
                    itemModel.AliquotaReducaoICMS = CDec(dadosTabelaGradeTributaria.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS"))
                End If

                itemModel.AliquotaICMS = CDec(dadosTabelaGradeTributaria.Tables(0).Rows(0)("AL_ICMS"))

                If CDbl(dadosTabelaGradeTributaria.Tables(0).Rows(0)("AL_PIS").ToString()) > 0 Then
                    itemModel.AliquotaPIS = CDec(dadosTabelaGradeTributaria.Tables(0).Rows(0)("AL_PIS"))
                End If

                If CDbl(dadosTabelaGradeTributaria.Tables(0).Rows(0)("AL_COFINS").ToString()) > 0 Then
                    itemModel.AliquotaCOFINS = CDec(dadosTabelaGradeTributaria.Tables(0).Rows(0)("AL_COFINS"))
                End If

            End If
        End If

        ' The description is read from the CME register only when the grid gave none and the code
        ' is positive.
        If IsNumeric(itemModel.CodigoNatureza) AndAlso
                        (CDbl(itemModel.CodigoNatureza) > 0) AndAlso
                        String.IsNullOrWhiteSpace(itemModel.DescricaoNatureza) Then
            itemModel.DescricaoNatureza = _contexto _
                .BuscarTodosRegistros(Of Cme)(Function(x) x.CodigoCme = CDbl(itemModel.CodigoNatureza)) _
                .FirstOrDefault()?.DescricaoCme
        End If

        ' Val turns an empty or non-numeric nature code into 0. When the query returns no row, the
        ' result defaults to False. When the nature's flag is set, PIS and COFINS revert to the
        ' XML rates, replacing any grid rates.
        If (retornarValorConsulta(Of Boolean)($"SELECT X_IMPORTAR_PIS_COFINS_XML_NFE FROM TBL_CME WHERE CD_CME = {Val(itemModel.CodigoNatureza)}", False, False)) Then

            itemModel.AliquotaPIS = itemModel.XmlItem.Impostos.AliquotaPIS
            itemModel.AliquotaCOFINS = itemModel.XmlItem.Impostos.AliquotaCOFINS

        End If

        AtualizarStatusProcessamento($"Aguarde... Atualizando Status do Produto.")

        ' The product is reactivated and its MD5 recalculated before the item is inserted.
        CnBanco.Execute($"UPDATE DBO.TBL_MATERIAIS SET X_ATIVO = 1 WHERE CD_MATERIAL = {Val(codigoProduto)}")
        GravarMD5($"CD_MATERIAL = {Val(codigoProduto)}", "TBL_MATERIAIS", "")

        AtualizarStatusProcessamento($"Aguarde... Gravando Produto: {codigoProduto}")

        InserirItemNotaCompra(nfcomModel.CodigoLancamento, codigoItem, codigoProduto, itemModel, usarContaContabilCadastroProduto)

    End Sub

    ''' <summary>
    ''' Nothing is written when codigoNota is zero or negative. No return value is assigned.
    ''' </summary>
    Private Function GerarNotaNaPastaBiblioteca(codigoNota As Integer, caminhoArquivo As String)

        Dim codigoPasta As String = ""
        Dim sql As String = String.Empty

        If codigoNota > 0 Then

            AtualizarStatusProcessamento("Aguarde... Buscando Pasta Documentos XML NFCom COMPRAS.")

            ' Creates the folder on first use. Both branches then read its code by description.
            If Busca_Count("TBL_BIBLIOTECA_DOCUMENTOS_PASTAS", "DS_PASTA = 'XML NFCOM COMPRAS'") <= 0 Then
                CnBanco.Execute("INSERT INTO TBL_BIBLIOTECA_DOCUMENTOS_PASTAS(DS_PASTA, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) VALUES " &
                                                "('XML NFCOM COMPRAS', " & Codigo_Usuario & "," & Codigo_Usuario & ", GETDATE(), GETDATE())")

                codigoPasta = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_PASTA", "TBL_BIBLIOTECA_DOCUMENTOS_PASTAS", "DS_PASTA = 'XML NFCOM COMPRAS'", "", "")
            Else
                codigoPasta = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_PASTA", "TBL_BIBLIOTECA_DOCUMENTOS_PASTAS", "DS_PASTA = 'XML NFCOM COMPRAS'", "", "")
            End If

            AtualizarStatusProcessamento("Aguarde... Gravando NFCom na Biblioteca de Documentos.")

            Dim rs As New ADODB.Recordset

            rs.ActiveConnection = CnBanco
            rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' CD_ARQUIVO = 0 is used as a filter so the recordset opens as a template for AddNew.
            sql = "SELECT * FROM DBO.TBL_BIBLIOTECA_DOCUMENTOS WHERE (CD_ARQUIVO = 0)"

            rs.Open(sql, Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

            sql = String.Empty

            rs.AddNew()

            rs.Fields("CD_USUARIO").Value = Codigo_Usuario
            rs.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            rs.Fields("DS_ARQUIVO").Value = "NFCom - Arquivo XML"
            rs.Fields("DS_FORM").Value = "frm_NotaFiscal_Entrada"
            rs.Fields("CD_REFERENCIA").Value = codigoNota

            ' CD_PASTA is left unset when the lookup returns a non-numeric value.
            If IsNumeric(codigoPasta) Then rs.Fields("CD_PASTA").Value = codigoPasta

            Dim extensao As String = IO.Path.GetExtension(caminhoArquivo)
            If Not String.IsNullOrEmpty(extensao) Then rs.Fields("DS_EXTENSAO_ARQUIVO").Value = extensao

            ' With a blank or nonexistent path, the record is still saved without file content.
            If Trim(caminhoArquivo) <> "" Then

                If IO.File.Exists(caminhoArquivo) Then

                    Dim fs As New IO.FileStream(caminhoArquivo, IO.FileMode.Open, IO.FileAccess.Read)
                    ' The array's upper bound is the length minus one, so the buffer holds exactly
                    ' the whole file.
                    Dim buffer(CInt(fs.Length - 1)) As Byte
                    fs.Read(buffer, 0, buffer.Length)
                    fs.Close()

                    rs.Fields("IM_ARQUIVO").Value = buffer

                End If

            End If


            ' The timestamp is taken from the server clock, not the local machine.
            rs.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            rs.Update()

            rs.Close()
            rs = Nothing

        End If

    End Function

#End Region

End Class
