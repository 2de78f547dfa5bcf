' Imports the NF-e documents held in the form's Nota and Produtos collections into the current
' user's temporary import tables. First it clears those tables for Codigo_Usuario. Then, for each
' note, it finds or registers the supplier, the client and the transporter, and writes the note
' header through an ADO recordset. Items are inserted through _contexto only once per access key,
' and the installments go in with direct INSERT statements. A final UPDATE copies each header's
' supplier onto its items. The method relies on form-level state such as Nota, Produtos,
' InformacaoAdicional, Codigo_CME and Descricao_CME, and any exception goes to Trata_Erros.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.TalsaRo.Baixar
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Utilitarios
Imports System.ComponentModel
Imports nMivorio.Feed
Imports Mivorio.FormBase
Imports calviFen.DeclaracaoImportacao
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.BD.Validacoes

Partial Public Class frm_Importar_NFe
    Inherits Form

#Region "Métodos"
    ''' <summary>
    ''' Nota and Produtos must already be filled before this runs, and each product is matched to
    ''' its note by nChave. Numeric XML text is converted after swapping "." for ",", so the thread
    ''' culture must use a comma as its decimal separator. Under such a culture "12.50" becomes
    ''' "12,50" and then 12.50.
    ''' </summary>
    Private Sub Importar_Dados()
        Dim cCliente As String = ""
        ' The text "NULL" marks "no transporter" and "no vehicle". The header only writes
        ' CD_TRANSPORTADOR and CD_VEICULO when the value differs from this marker.
        Dim cTransportador As String = "NULL"
        Dim cVeiculo As String = "NULL"
        ' Item counter. It restarts at 0 for each new access key, so the items of a note are
        ' numbered 1, 2, 3 and so on, in the order Produtos yields them.
        Dim cItem As Long = 0
        ' Replaced for every product by Get_Configuracoes_Materiais_Fornecedor. When that returns
        ' Nothing, the CME, conversion unit and linked material all keep their defaults for that
        ' product.
        Dim ConfiguracaoMateriaisFornecedor As New Mivorio.Empresarial.Entities.Importacoes.NFe.ConfiguracaoMateriaisFornecedor()
        Dim Cod_Material_Sincronizado As String = ""
        Dim cCodigoCme As String = "", cDescricaoCme As String = ""
        ' Access keys whose items have already been inserted. If Nota holds the same key twice,
        ' both headers and both sets of installments are written, but the items only once.
        Dim Chave_Adicionadas As New HashSet(Of String)

        ' Never assigned in this method, so every Gravar_Cliente call below receives Nothing for
        ' it.
        Dim comprado_construcao As Boolean? = Nothing
        Dim rst_Banco As ADODB.Recordset = Nothing
        Dim rst_Parcela As ADODB.Recordset = Nothing
        Dim cEntidade, nCNPJCPF, sSql As String

        Try
            ' Each DELETE is filtered by CD_USUARIO, so rows staged by other users stay in place.
            ' DoEvents lets the status label repaint before the slower database work starts.
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            'Limpa Tabelas Temporarias !
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_IMPORTAR                                     WHERE CD_USUARIO = " & Codigo_Usuario)
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_IMPORTAR_ITENS                               WHERE CD_USUARIO = " & Codigo_Usuario)
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_IMPORTAR_PARCELAS                            WHERE CD_USUARIO = " & Codigo_Usuario)
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_IMPORTAR_ITENS_DECLARACAO_IMPORTACAO         WHERE CD_USUARIO = " & Codigo_Usuario)
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_IMPORTAR_ITENS_DECLARACAO_IMPORTACAO_ADICOES WHERE CD_USUARIO = " & Codigo_Usuario)

            ' Both recordsets use a client-side cursor on the shared connection. The Finally block
            ' closes whichever of them is still open.
            rst_Banco = New ADODB.Recordset
            rst_Banco.ActiveConnection = ConexaoBd.CnBanco
            rst_Banco.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            rst_Parcela = New ADODB.Recordset
            rst_Parcela.ActiveConnection = ConexaoBd.CnBanco
            rst_Parcela.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' One pass per parsed note. A failure to resolve the supplier, client or transporter
            ' leaves the method at once, and rows already written for earlier notes remain in the
            ' temporary tables.
            For Each ObjNota In Nota
                Dim uObjNota = ObjNota

                '06/12/2023
                cTransportador = "NULL"
                ' Together with the line above, this resets the markers for every note, so one
                ' note's transporter or vehicle is never carried into the next header.
                cVeiculo = "NULL"

                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Fornecedor."
                Application.DoEvents()

                ' An emitter without a CNPJ is looked up by its CPF.
                nCNPJCPF = If(
                    String.IsNullOrWhiteSpace(uObjNota.Emitente.CNPJ),
                    uObjNota.Emitente.CPF,
                    uObjNota.Emitente.CNPJ
                )

                ' The stored document is reduced to digits by DBO.NUMEROS_STRING and compared with
                ' the raw XML value, restricted to supplier rows. Apostrophes are doubled to keep
                ' the literal intact. This filter is also the base for the rural-producer query.
                sSql = $"DBO.NUMEROS_STRING(NR_CPFCNPJ) = '{Replace(nCNPJCPF, "'", "''")}' AND X_FORNECEDOR = 1"

                ' A first read of X_PRODUTOR_RURAL decides how the supplier code is fetched. An
                ' empty result means no supplier row matched, so cEntidade stays "" and the
                ' registration path below is taken.
                Dim IsProdutorRural = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_PRODUTOR_RURAL", "TBL_ENTIDADES", sSql, "", "")

                cEntidade = ""


                If Not String.IsNullOrWhiteSpace(Convert.ToString(IsProdutorRural)) Then

                    If Not IsNothing(IsProdutorRural) AndAlso CBool(IsProdutorRural) Then

                        ' For a rural producer the state registration (IE) must also match,
                        ' because such rows are told apart by NR_IE_PRODUTOR_RURAL and not only by
                        ' CPF. LIKE is used without wildcards, so it acts as equality unless the
                        ' IE itself contains % or _.
                        Dim SqlCliente = sSql & $" AND NR_IE_PRODUTOR_RURAL LIKE '{Replace(uObjNota.Emitente.IE, "'", "''")}'"

                        cEntidade = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE", "TBL_ENTIDADES", SqlCliente, "", "")

                    Else
                        cEntidade = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE", "TBL_ENTIDADES", sSql, "", "")

                    End If

                End If

                'Antes de Importar os Dados o Fornecedor Já tem que ter sido importado com um xml de Compra 
                Dim cFornecedorNaoLocalizado = uObjNota.xmlNFe.Document.ToString

                ' AndAlso means Gravar_Fornecedor is only called when no numeric code was found. A
                ' False result shows the message and leaves the method. The Finally block still
                ' runs, so the recordsets are closed.
                If (Not IsNumeric(cEntidade) AndAlso Not Gravar_Fornecedor(cEntidade, uObjNota.Emitente)) Then
                    MsgBox("Entidade da NF-e não foi Localizado!", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' The note keeps the supplier code, and so does the header written further down.
                uObjNota.cFornecedor = cEntidade

                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Cliente."
                Application.DoEvents()

                Dim cCnpjCpf = If(
                    String.IsNullOrWhiteSpace(uObjNota.Destinatario.CNPJ),
                    uObjNota.Destinatario.CPF,
                    uObjNota.Destinatario.CNPJ
                )

                ' The CPF is used when the destination has no CNPJ. With neither, 14 zeros are
                ' used, so it still takes the CNPJ mask and the lookup has a value to compare.
                If Trim(cCnpjCpf) = "" Then
                    cCnpjCpf = "00000000000000"
                End If

                ' A 14-character value gets the alphanumeric CNPJ mask, so "12345678000195"
                ' becomes "12.345.678/0001-95". Any other length gets the CPF mask, so
                ' "12345678901" becomes "123.456.789-01". The lookup then compares this formatted
                ' text with NR_CPFCNPJ as stored.
                If Len(cCnpjCpf) = 14 Then
                    Dim msc1 As New System.ComponentModel.MaskedTextProvider("AA\.AAA\.AAA\/AAAA\-AA")
                    msc1.Set(cCnpjCpf)
                    cCnpjCpf = msc1.ToString()
                Else
                    Dim msc2 As New System.ComponentModel.MaskedTextProvider("999\.999\.999\-99")
                    msc2.Set(cCnpjCpf)
                    cCnpjCpf = msc2.ToString()
                End If

                Dim xNomeRazaoSocial = uObjNota.Destinatario.xNome
                xNomeRazaoSocial = Trim(System.Text.RegularExpressions.Regex.Replace(xNomeRazaoSocial, " +", " "))

                ' The first client lookup matches the formatted document exactly, restricted to
                ' rows flagged X_CLIENTE = 1.
                cCliente = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE", "TBL_ENTIDADES", " NR_CPFCNPJ = '" & Replace(cCnpjCpf, "'", "''") & "' AND X_CLIENTE = 1", "", "")

                ' When Gravar_Cliente returns False, a second lookup is tried using digits only.
                ' Only if that also yields no numeric code is Gravar_Cliente called again, and a
                ' second failure ends the import.
                If Not Gravar_Cliente(cCliente, uObjNota.Destinatario, comprado_construcao) Then

                    ' Same key as the header's digits-only comparison: the raw CNPJ, or the CPF
                    ' when the CNPJ is blank, compared with DBO.NUMEROS_STRING(NR_CPFCNPJ). This
                    ' finds clients whose stored document has a different punctuation than the
                    ' mask produced.
                    cCliente = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE", "TBL_ENTIDADES", "DBO.NUMEROS_STRING(NR_CPFCNPJ) = '" & Replace(If(String.IsNullOrWhiteSpace(uObjNota.Destinatario.CNPJ), uObjNota.Destinatario.CPF, uObjNota.Destinatario.CNPJ), "'", "''") & "' AND X_CLIENTE = 1", "", "")

                    If Not IsNumeric(cCliente) Then
                        If Not Gravar_Cliente(cCliente, uObjNota.Destinatario, comprado_construcao) Then
                            MsgBox("Entidade da NF-e não foi Localizado!", vbExclamation, My.Application.Info.Title)
                            Exit Sub
                        End If
                    End If
                Else
                    If Not IsNumeric(cCliente) Then
                        ' Gravar_Cliente succeeded but cCliente is still not numeric, so the code
                        ' returned by Busca_Identity for TBL_ENTIDADES is used as the client code.
                        cCliente = Busca_Identity("TBL_ENTIDADES")
                    End If
                End If

                uObjNota.cCliente = cCliente

                ' A transporter is resolved only when the XML carries its CNPJ. Otherwise both
                ' markers stay "NULL" and the header leaves those columns unset.
                If Trim(uObjNota.Transportador.CNPJ) <> "" Then
                    My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Transportador."
                    Application.DoEvents()

                    ' DBO.LIMPAR_CNPJ_ALFANUMERICO normalises the stored CNPJ before it is
                    ' compared with the raw XML value, restricted to transporter rows.
                    cTransportador = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE", "TBL_ENTIDADES", "DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & Replace(uObjNota.Transportador.CNPJ, "'", "''") & "' AND X_TRANSPORTADOR = 1", "", "")

                    If (Not IsNumeric(cTransportador) And uObjNota.Transportador.CNPJ <> "") Then
                        ' Registration is attempted when no numeric code was found, and cVeiculo
                        ' is handed to it. The vehicle is registered separately, through
                        ' Gravar_Veiculo, only when an existing transporter was found.
                        If Not Gravar_Transportador(
                            uObjNota.Transportador.CNPJ,
                            cVeiculo,
                            uObjNota.Transportador
                        ) Then

                            MsgBox(
                                "Transportador da NF-e não foi Localizado!",
                                vbQuestion + MsgBoxStyle.YesNo,
                                My.Application.Info.Title
                            )
                            Exit Sub
                        End If
                    Else
                        If uObjNota.Transportador.VeicTransp IsNot Nothing Then
                            Gravar_Veiculo(cVeiculo, cTransportador, uObjNota.Transportador.VeicTransp)
                        End If
                    End If

                End If

                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Cabeçalho NF-e."
                Application.DoEvents()
                sSql = ""
                With rst_Banco
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    ' CD_ID = 0 is expected to select no rows. The open recordset is used only for
                    ' its column layout, so that AddNew can build a new header row, and the
                    ' pessimistic lock lets Update write it.
                    sSql = "SELECT *  FROM DBO.TMP_NFE_IMPORTAR WHERE (CD_ID = 0)"
                    .Open(sSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    sSql = String.Empty

                    .AddNew()
                    rst_Banco.Fields.Item("CD_USUARIO").Value = Codigo_Usuario
                    rst_Banco.Fields.Item("CD_FORNECEDOR").Value = cEntidade
                    rst_Banco.Fields.Item("CD_CLIENTE").Value = cCliente
                    ' Both "NULL" and an empty lookup result are kept out of CD_TRANSPORTADOR.
                    If (Trim(cTransportador) <> "NULL" And Trim(cTransportador) <> "") Then
                        rst_Banco.Fields.Item("CD_TRANSPORTADOR").Value = cTransportador
                    End If

                    If Trim(cVeiculo) <> "NULL" Then
                        rst_Banco.Fields.Item("CD_VEICULO").Value = cVeiculo
                    End If
                    rst_Banco.Fields.Item("DS_FORNECEDOR").Value = uObjNota.Emitente.xNome
                    rst_Banco.Fields.Item("NR_CPFCNPJ_FORNECEDOR").Value =
                    If(
                        String.IsNullOrWhiteSpace(uObjNota.Emitente.CNPJ),
                        uObjNota.Emitente.CPF,
                        uObjNota.Emitente.CNPJ
                    )

                    ' Dates are stored as day-month-year text. DT_ENTRADA falls back to the
                    ' emission date when the note has no dSaiEnt.
                    rst_Banco.Fields.Item("DT_EMISSAO").Value = Format(CDate(uObjNota.dEmi), "dd-MM-yyyy")

                    If uObjNota.dSaiEnt IsNot Nothing Then
                        .Fields.Item("DT_ENTRADA").Value = Format(CDate(uObjNota.dSaiEnt), "dd-MM-yyyy")
                    Else
                        rst_Banco.Fields.Item("DT_ENTRADA").Value = Format(CDate(uObjNota.dEmi), "dd-MM-yyyy")
                    End If

                    rst_Banco.Fields.Item("CD_FRETE").Value = uObjNota.modFrete
                    ' CD_CARTEIRA and CD_FORMA_PAGAMENTO are fixed at 1 for every imported header.
                    rst_Banco.Fields.Item("CD_CARTEIRA").Value = 1
                    rst_Banco.Fields.Item("CD_FORMA_PAGAMENTO").Value = 1
                    rst_Banco.Fields.Item("DS_SERIE").Value = uObjNota.serie
                    rst_Banco.Fields.Item("DS_OBS").Value = uObjNota.infAdic
                    rst_Banco.Fields.Item("NR_DOCUMENTO").Value = uObjNota.nNF
                    rst_Banco.Fields.Item("NR_CHAVE_NFE").Value = uObjNota.nChave
                    rst_Banco.Fields.Item("VL_FRETENF").Value = uObjNota.Total.vFrete
                    rst_Banco.Fields.Item("VL_SEGURO").Value = uObjNota.Total.vSeg
                    rst_Banco.Fields.Item("VL_OUTRAS").Value = uObjNota.Total.vOutro
                    rst_Banco.Fields.Item("VL_TOTAL").Value = uObjNota.Total.vTotal
                    '31/08/2021
                    If uObjNota.Transportador.VeicTransp IsNot Nothing AndAlso uObjNota.Transportador.VeicTransp.Placa IsNot Nothing Then
                        rst_Banco.Fields.Item("NR_PLACA").Value = uObjNota.Transportador.VeicTransp.Placa
                    End If

                    ' The protocol and status come from the form-level InformacaoAdicional, not
                    ' from uObjNota. Every header written in this loop therefore receives the same
                    ' three values, and none at all when nProt is empty.
                    If Not IsNothing(InformacaoAdicional.Informacoes.nProt) AndAlso Not String.IsNullOrEmpty(InformacaoAdicional.Informacoes.nProt) Then
                        rst_Banco.Fields.Item("NR_PROTOCOLO_NFE").Value = InformacaoAdicional.Informacoes.nProt
                        rst_Banco.Fields.Item("CD_STATUS_NFE_RETORNO").Value = InformacaoAdicional.Informacoes.cStat
                        rst_Banco.Fields.Item("DS_STATUS_RETORNO_NFE").Value = InformacaoAdicional.Informacoes.xMotivo
                    End If

                    ' Banco de Dados - 25/09/2025
                    'Reforma Tributário - 2026
                    If Not IsNothing(uObjNota.Total.TotalIbsCbs) Then
                        ' These IBS/CBS columns are filled only when the note has a TotalIbsCbs
                        ' block. Otherwise they stay at whatever default the table gives them.
                        rst_Banco.Fields.Item("VL_BASE_IBS_CBS").Value = uObjNota.Total.TotalIbsCbs.vBCIBSCBS
                        rst_Banco.Fields.Item("VL_IBS_MUNICIPAL").Value = uObjNota.Total.TotalIbsCbs.vTotalIbsMunicipal
                        rst_Banco.Fields.Item("VL_IBS_ESTADUAL").Value = uObjNota.Total.TotalIbsCbs.vTotalIbsEstadual
                        rst_Banco.Fields.Item("VL_CBS").Value = uObjNota.Total.TotalIbsCbs.vTotalCbs
                    End If

                    'ICMS Desonerado Total - 12/03/2025
                    If Not IsNothing(uObjNota?.Total?.vICMSDeson) Then
                        ' The null-conditional chain skips this column when Total or vICMSDeson is
                        ' missing.
                        rst_Banco.Fields.Item("VL_ICMS_DESONERADO").Value = uObjNota.Total.vICMSDeson
                    End If

                    ' With the client cursor, Update sends the INSERT and refreshes the row, which
                    ' is why CD_ID can be read on the next line.
                    .Update()

                    Dim cCodigoNfe As String = rst_Banco.Fields.Item("CD_ID").Value

                    ' Items are inserted only for the first occurrence of an access key. The key
                    ' is recorded after all of its items have been inserted.
                    If Not Chave_Adicionadas.Contains(uObjNota.nChave) Then

                        cItem = 0
                        Dim lista As New List(Of Mivorio.Empresarial.BD.Tabelas.Temporarias.NfeImportarItens)()


                        ' Only the products whose nChave equals this note's key are taken from the
                        ' shared Produtos collection.
                        For Each produto In From p In Produtos Where p.nChave = uObjNota.nChave Select p


                            ' The setting is read again for every product. When it is on,
                            ' LocalizarNaturezaProduto runs before the supplier configuration is
                            ' applied, and the CME code then comes from Codigo_CME and
                            ' Descricao_CME instead of the configuration.
                            Dim lancamentoNatureza = RetornarCampoLancamenteNatureza()
                            If lancamentoNatureza Then
                                LocalizarNaturezaProduto(produto)
                            End If

                            ' A product the supplier has never sent is linked automatically first,
                            ' so the configuration is always fetched after a link has been
                            ' attempted.
                            If VerificarExistenciaProdutoFornecedor(produto.cProd, cEntidade) Then
                                ConfiguracaoMateriaisFornecedor = Get_Configuracoes_Materiais_Fornecedor(produto.cProd, cEntidade)
                            Else
                                VincularProdutoFornecedorAutomaticamente(cEntidade, produto)
                                ConfiguracaoMateriaisFornecedor = Get_Configuracoes_Materiais_Fornecedor(produto.cProd, cEntidade)
                            End If

                            ' An empty code is kept as "" and an empty description as Nothing. The
                            ' item receives them only when the code is numeric.
                            If Codigo_CME <> "" Then
                                cCodigoCme = Codigo_CME
                            Else
                                cCodigoCme = ""
                            End If
                            If Descricao_CME <> "" Then
                                cDescricaoCme = Descricao_CME
                            Else
                                cDescricaoCme = Nothing
                            End If

                            Cod_Material_Sincronizado = ""
                            Dim cUnidadeConversao As String = ""
                            Dim DescricaoUnidadeConversao As String = ""

                            ' Only with a configuration present can the CME, the conversion unit
                            ' and the linked material be overridden. A zero or negative code from
                            ' it counts as "none".
                            If Not IsNothing(ConfiguracaoMateriaisFornecedor) Then
                                If lancamentoNatureza = False Then ' OBTÉM O CÓDIGO E DESCRIÇÃO DO CME APENAS SE CONTROLE POR NATUREZA NÃO ESTIVER ATIVO.
                                    If ConfiguracaoMateriaisFornecedor.CodigoCme > 0 Then
                                        cCodigoCme = ConfiguracaoMateriaisFornecedor.CodigoCme.ToString
                                    Else
                                        cCodigoCme = ""
                                    End If
                                    If Not String.IsNullOrEmpty(ConfiguracaoMateriaisFornecedor.DescricaoCme) Then
                                        cDescricaoCme = ConfiguracaoMateriaisFornecedor.DescricaoCme
                                    Else
                                        cDescricaoCme = Nothing
                                    End If
                                End If
                                If (ConfiguracaoMateriaisFornecedor.CodigoUnidadeConversao > 0) Then
                                    cUnidadeConversao = ConfiguracaoMateriaisFornecedor.CodigoUnidadeConversao.ToString
                                End If
                                If Not String.IsNullOrEmpty(ConfiguracaoMateriaisFornecedor.DescricaoUnidadeConversao) Then
                                    DescricaoUnidadeConversao = ConfiguracaoMateriaisFornecedor.DescricaoUnidadeConversao
                                End If
                                If ConfiguracaoMateriaisFornecedor.CodigoMaterial > 0 Then
                                    Cod_Material_Sincronizado = ConfiguracaoMateriaisFornecedor.CodigoMaterial.ToString
                                Else
                                    Cod_Material_Sincronizado = ""
                                End If
                            End If
                            ' The counter is incremented before the item is built, so the first
                            ' item of each note gets 1.
                            cItem += 1

                            ' Montar as informações da Notas a Ser Gravada no Banco de Dados.
                            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Produtos NF-e."
                            Application.DoEvents()

                            Dim obj_Importar = New Mivorio.Empresarial.BD.Tabelas.Temporarias.NfeImportarItens()
                            obj_Importar.CodigoItem = cItem
                            obj_Importar.CodigoOrigem = 0
                            obj_Importar.NumeroChaveNfe = produto.nChave
                            obj_Importar.DescricaoObservacaoProduto = produto.infAdProd
                            obj_Importar.CodigoMaterialVinculado = Cod_Material_Sincronizado

                            'Tenta gravar o Codigo CME 
                            If IsNumeric(cCodigoCme) Then
                                obj_Importar.CodigoCme = CInt(cCodigoCme)
                                obj_Importar.DescricaoCme = cDescricaoCme
                            End If

                            If IsNumeric(cUnidadeConversao) Then
                                obj_Importar.CodigoUnidadeConversao = cUnidadeConversao
                                obj_Importar.DescricaoUnidadeConversao = DescricaoUnidadeConversao
                            End If

                            obj_Importar.CodigoUsuario = Codigo_Usuario
                            ' The XML product code is cut to at most 50 characters, so a
                            ' 60-character cProd keeps its first 50. A Nothing cProd leaves
                            ' CodigoMaterial as Nothing, because ?. skips the Substring call.
                            obj_Importar.CodigoMaterial = produto?.cProd?.Substring(0, Math.Min(50, produto.cProd.Length)) 'codigo do xml
                            obj_Importar.CodigoCodbarra = produto.cEAN
                            obj_Importar.DescricaoMaterial = produto.xProd
                            obj_Importar.CodigoNcm = produto.NCM
                            obj_Importar.DescricaoCfop = produto.CFOP
                            obj_Importar.DescricaoUnidade = produto.uCom
                            obj_Importar.NumeroQuantidade = produto.qCom
                            ' The ICMS, PIS, COFINS and II fields converted this way have no
                            ' guard. Each must hold numeric text such as "0", since a Nothing or
                            ' empty value throws and the Catch then reports it.
                            obj_Importar.ValorUnitario = Convert.ToDecimal(produto.vUnCom.Replace(".", ","))
                            obj_Importar.ValorTotal = Convert.ToDecimal(produto.vProd.Replace(".", ","))
                            '13/06/2020
                            obj_Importar.AliquotaIcms = Convert.ToDecimal(produto.icms.pICMS.Replace(".", ","))
                            obj_Importar.AliquotaIcmsSubst = Convert.ToDecimal(produto.icms.pICMSST.Replace(".", ","))
                            obj_Importar.AliquotaIpi = Convert.ToDecimal(produto.Ipi.pIPI.Replace(".", ","))
                            obj_Importar.PercentualReducao = Convert.ToDecimal(produto.icms.pRedBC.Replace(".", ","))
                            obj_Importar.PercentualReducaoSt = Convert.ToDecimal(produto.icms.pRedBCST.Replace(".", ","))
                            obj_Importar.NumeroMargemSituacaoTributaria = Convert.ToDecimal(produto.icms.pMVAST.Replace(".", ","))
                            '13/06/2020
                            obj_Importar.ValorAduaneiro = Convert.ToDecimal(produto.II.vDespAdu.Replace(".", ",")) 'Despesa Aduaneira
                            obj_Importar.ValorBaseIi = Convert.ToDecimal(produto.II.vBC.Replace(".", ",")) 'Base Imposto Importação
                            obj_Importar.ValorIi = Convert.ToDecimal(produto.II.vII.Replace(".", ",")) 'Valor de Imposto de Importação
                            obj_Importar.ValorIof = Convert.ToDecimal(produto.II.vIOF.Replace(".", ",")) 'Valor do Iof

                            obj_Importar.ValorIcmsSubst = Convert.ToDecimal(produto.icms.vICMSST.Replace(".", ","))
                            '12/06/2020
                            obj_Importar.ValorIcms = Convert.ToDecimal(produto.icms.vICMS.Replace(".", ","))
                            obj_Importar.ValorBaseIcmsSubst = Convert.ToDecimal(produto.icms.vBCST.Replace(".", ","))
                            '5/08/2020
                            obj_Importar.ValorBaseIcms = Convert.ToDecimal(produto.icms.vBC.Replace(".", ","))
                            '16/02/2021
                            obj_Importar.ValorFcpIcms = Convert.ToDecimal(produto.icms.vFCP.Replace(".", ","))
                            obj_Importar.PercentualFcp = Convert.ToDecimal(produto.icms.pFCP.Replace(".", ","))
                            '02/06/2023
                            obj_Importar.ValorFcpSt = Convert.ToDecimal(produto.icms.vFCPST.Replace(".", ","))
                            obj_Importar.PercentualFcpSt = Convert.ToDecimal(produto.icms.pFCPST.Replace(".", ","))

                            'Simples NAcional
                            obj_Importar.ValorOutrosCreditos = Convert.ToDecimal(produto.icms.vCredSN.Replace(".", ","))

                            ' A two-character CST is prefixed with the origin digit, so orig "0"
                            ' and CST "00" give "000". Any other length, including Nothing, is
                            ' used as it stands.
                            If Len(produto.icms.CST) = 2 Then
                                obj_Importar.DescricaoSituacaoTributaria = produto.icms.orig & produto.icms.CST
                            Else
                                obj_Importar.DescricaoSituacaoTributaria = produto.icms.CST
                            End If

                            ' In VB a Nothing string equals "", so a note without CST falls back
                            ' to the Simples Nacional CSOSN (for example "102") whenever one is
                            ' present.
                            If obj_Importar.DescricaoSituacaoTributaria = "" And
                                produto.icms.CSOSN IsNot Nothing Then

                                obj_Importar.DescricaoSituacaoTributaria = produto.icms.CSOSN
                            End If

                            obj_Importar.AliquotaPis = Convert.ToDecimal(produto.Pis.pPIS.Replace(".", ","))
                            obj_Importar.ValorBasePis = Convert.ToDecimal(produto.Pis.vBC.Replace(".", ",")) 'Conversão
                            obj_Importar.ValorPis = Convert.ToDecimal(produto.Pis.vPIS.Replace(".", ","))
                            obj_Importar.AliquotaCofins = Convert.ToDecimal(produto.Cofins.pCOFINS.Replace(".", ","))
                            '22/Julho/2020
                            obj_Importar.ValorBaseCofins = Convert.ToDecimal(produto.Cofins.vBC.Replace(".", ",")) 'Conversão

                            obj_Importar.ValorCofins = Convert.ToDecimal(produto.Cofins.vCOFINS.Replace(".", ","))

                            'Valor Base Ipi e Valor Ipi
                            If Len(produto.Ipi.vIPI) > 0 Then
                                ' The IPI value and its base are converted only when present. When
                                ' they are absent, the item keeps its default for these two
                                ' fields.
                                obj_Importar.ValorIpi = Convert.ToDecimal(produto.Ipi.vIPI.Replace(".", ","))
                            End If

                            If Len(produto.Ipi.vBC) > 0 Then
                                obj_Importar.ValorBaseIpi = Convert.ToDecimal(produto.Ipi.vBC.Replace(".", ","))
                            End If

                            ' Each Monofasico field that is Nothing becomes 0, or Nothing for the
                            ' ANP code and description. This avoids calling Replace on a missing
                            ' value.
                            obj_Importar.PercentualBiocombustivel = If(
                                    IsNothing(produto.Monofasico.prBioCombustivel), 0,
                                    Convert.ToDecimal(produto.Monofasico.prBioCombustivel.Replace(".", ","))
                                )
                            obj_Importar.CodigoMaterialAnp = If(
                                    IsNothing(produto.Monofasico.cdProdutoANP), Nothing,
                                    produto.Monofasico.cdProdutoANP
                                )
                            obj_Importar.DescricaoMaterialAnp = If(
                                    IsNothing(produto.Monofasico.dsMaterialANP), Nothing,
                                    Trim(produto.Monofasico.dsMaterialANP)
                                )
                            obj_Importar.CodigoOrigemCombustivel = If(
                                IsNothing(produto.Monofasico.cdOrigemCombustivel), 0,
                                System.Convert.ToInt32(produto.Monofasico.cdOrigemCombustivel)
                            )
                            '22/07/2020
                            obj_Importar.ValorIcmsSujeitoRetencao = If(
                                    IsNothing(produto.Monofasico.vlIcmsSujeitoRetencao), 0,
                                    Convert.ToDecimal(produto.Monofasico.vlIcmsSujeitoRetencao.Replace(".", ","))
                                )
                            obj_Importar.PercentualIcmsSujeitoRetencao = If(
                                    IsNothing(produto.Monofasico.prIcmsSujeitoRetencao), 0,
                                    Convert.ToDecimal(produto.Monofasico.prIcmsSujeitoRetencao.Replace(".", ","))
                                )
                            obj_Importar.ValorIcmsRetidoAnteriormente = If(
                                    IsNothing(produto.Monofasico.vlIcmsRetidoAnteriormente), 0,
                                    Convert.ToDecimal(produto.Monofasico.vlIcmsRetidoAnteriormente.Replace(".", ","))
                                )
                            obj_Importar.PercentualIcmsRetidoAnteriormente = If(
                                    IsNothing(produto.Monofasico.prIcmsRetidoAnteriormente), 0,
                                    Convert.ToDecimal(produto.Monofasico.prIcmsRetidoAnteriormente.Replace(".", ","))
                                )
                            obj_Importar.ValorIcmsDiferido = If(
                                    IsNothing(produto.Monofasico.vlIcmsDiferido), 0,
                                    Convert.ToDecimal(produto.Monofasico.vlIcmsDiferido.Replace(".", ","))
                                )
                            obj_Importar.PercentualIcmsDiferido = If(
                                    IsNothing(produto.Monofasico.prIcmsDiferido), 0,
                                    Convert.ToDecimal(produto.Monofasico.prIcmsDiferido.Replace(".", ","))
                                )

                            obj_Importar.ValorIcmsProprio = If(
                                    IsNothing(produto.Monofasico.vlIcmsMono), 0,
                                    Convert.ToDecimal(produto.Monofasico.vlIcmsMono.Replace(".", ","))
                                )
                            obj_Importar.PercentualIcmsMono = If(
                                    IsNothing(produto.Monofasico.prIcmsMono), 0,
                                    Convert.ToDecimal(produto.Monofasico.prIcmsMono.Replace(".", ","))
                                )

                            If produto.Monofasico.descricaoUFOrigem <> "" Then
                                ' The origin state abbreviation is parsed as a member name of
                                ' EstadosNFeEnum and stored as its integer value. An unknown name
                                ' makes Enum.Parse throw.
                                obj_Importar.DescricaoUfOrigem = CInt(
                                    [Enum].Parse(
                                        GetType(Enumeradores.EstadosNFeEnum), produto.Monofasico.descricaoUFOrigem
                                    )
                                )
                            End If


                            '15/01/2025
                            obj_Importar.PercentualCreditoSN = If(IsNothing(produto.icms.pCredSN), 0, Convert.ToDecimal(produto.icms.pCredSN.Replace(".", ",")))
                            obj_Importar.BaseIcmsUfDestino = If(IsNothing(produto.IcmsUfDest.vBCUFDest), 0, Convert.ToDecimal(produto.IcmsUfDest.vBCUFDest.Replace(".", ",")))
                            obj_Importar.BaseFcpUfDestino = If(IsNothing(produto.IcmsUfDest.vBCFCPUFDest), 0, Convert.ToDecimal(produto.IcmsUfDest.vBCFCPUFDest.Replace(".", ",")))
                            obj_Importar.ValorFcpUfDestino = If(IsNothing(produto.IcmsUfDest.vFCPUFDest), 0, Convert.ToDecimal(produto.IcmsUfDest.vFCPUFDest.Replace(".", ",")))
                            obj_Importar.ValorIcmsUfDestino = If(IsNothing(produto.IcmsUfDest.vICMSUFDest), 0, Convert.ToDecimal(produto.IcmsUfDest.vICMSUFDest.Replace(".", ",")))
                            obj_Importar.ValorIcmsUfRemetente = If(IsNothing(produto.IcmsUfDest.vICMSUFRemet), 0, Convert.ToDecimal(produto.IcmsUfDest.vICMSUFRemet.Replace(".", ",")))

                            ' FIM

                            'Gravando Desconto Aqui!
                            '30/03/2020
                            If produto.vDesc > 0 Then
                                My.Forms.frm_Principal.st_Status.Text =
                                "Aguarde... Atualizando Descontos."
                                Application.DoEvents()

                                ' The percentage is the discount over the product total, times
                                ' 100: a vDesc of "10" on a vProd of "200" gives 5. With a zero
                                ' vProd the division produces infinity, and Convert.ToDecimal
                                ' throws.
                                obj_Importar.PercentualDesconto =
                                Convert.ToDecimal((CDbl(produto.vDesc) /
                                CDbl(produto.vProd)) * 100)

                                obj_Importar.ValorDesconto =
                                Convert.ToDecimal(produto.vDesc.Replace(".", ","))
                            End If

                            'Reforma Tributária - IBS/CBS do Item
                            If Not ObjectExtensions.IsNullOrEmpty(produto.cbsIbs, True) Then
                                ' These fields are filled only when cbsIbs is not null or empty
                                ' according to ObjectExtensions.IsNullOrEmpty. Every missing rate
                                ' or value becomes 0.
                                obj_Importar.CodigoCstIbsCbs = produto.cbsIbs.CST
                                obj_Importar.CodigoClassificacaoTributariaIbsCbs = produto.cbsIbs.cClassTrib
                                obj_Importar.ValorBaseIbsCbs = If(IsNothing(produto.cbsIbs.vBC), 0, Convert.ToDecimal(produto.cbsIbs.vBC.Replace(".", ",")))
                                obj_Importar.AliquotaCbs = If(IsNothing(produto.cbsIbs.pCbs), 0, Convert.ToDecimal(produto.cbsIbs.pCbs.Replace(".", ",")))
                                obj_Importar.ValorCbs = If(IsNothing(produto.cbsIbs.vCbs), 0, Convert.ToDecimal(produto.cbsIbs.vCbs.Replace(".", ",")))
                                obj_Importar.AliquotaIbsEstadual = If(IsNothing(produto.cbsIbs.pIbsEstadual), 0, Convert.ToDecimal(produto.cbsIbs.pIbsEstadual.Replace(".", ",")))
                                obj_Importar.ValorIbsEstadual = If(IsNothing(produto.cbsIbs.vIbsEstadual), 0, Convert.ToDecimal(produto.cbsIbs.vIbsEstadual.Replace(".", ",")))
                                obj_Importar.AliquotaIbsMunicipal = If(IsNothing(produto.cbsIbs.pIbsMunicipal), 0, Convert.ToDecimal(produto.cbsIbs.pIbsMunicipal.Replace(".", ",")))
                                obj_Importar.ValorIbsMunicipal = If(IsNothing(produto.cbsIbs.vIbsMunicipal), 0, Convert.ToDecimal(produto.cbsIbs.vIbsMunicipal.Replace(".", ",")))
                                obj_Importar.AliquotaReducaoCbs = If(IsNothing(produto.cbsIbs.pReducaoAliquotaCbs), 0, Convert.ToDecimal(produto.cbsIbs.pReducaoAliquotaCbs.Replace(".", ",")))
                                obj_Importar.AliquotaReducaoIbsMunicipal = If(IsNothing(produto.cbsIbs.pReducaoAliquotaIbsMunicipal), 0, Convert.ToDecimal(produto.cbsIbs.pReducaoAliquotaIbsMunicipal.Replace(".", ",")))
                                obj_Importar.AliquotaReducaoIbsEstadual = If(IsNothing(produto.cbsIbs.pReducaoAliquotaIbsEstadual), 0, Convert.ToDecimal(produto.cbsIbs.pReducaoAliquotaIbsEstadual.Replace(".", ",")))
                                ' When no effective rate is sent, the nominal rate assigned just
                                ' above is used instead. A pCbs of "0.9" with no
                                ' pAliquotaEfetivaCbs therefore gives an effective rate of 0.9.
                                ' This is why the effective rates are computed last.
                                obj_Importar.AliquotaEfetivaCbs = If(IsNothing(produto.cbsIbs.pAliquotaEfetivaCbs), obj_Importar.AliquotaCbs, Convert.ToDecimal(produto.cbsIbs.pAliquotaEfetivaCbs.Replace(".", ",")))
                                obj_Importar.AliquotaEfetivaIbsEstadual = If(IsNothing(produto.cbsIbs.pAliquotaEfetivaIbsEstadual), obj_Importar.AliquotaIbsEstadual, Convert.ToDecimal(produto.cbsIbs.pAliquotaEfetivaIbsEstadual.Replace(".", ",")))
                                obj_Importar.AliquotaEfetivaIbsMunicipal = If(IsNothing(produto.cbsIbs.pAliquotaEfetivaIbsMunicipal), obj_Importar.AliquotaIbsMunicipal, Convert.ToDecimal(produto.cbsIbs.pAliquotaEfetivaIbsMunicipal.Replace(".", ",")))
                            End If

                            '04/08/2025
                            If Not String.IsNullOrEmpty(produto.DetExport.chNFeItem) Then
                                obj_Importar.NumeroChaveExportacaoItem = produto.DetExport.chNFeItem
                                ' The export quantity uses the same dot-to-comma swap, but through
                                ' CDec.
                                obj_Importar.QuantidadeExportacao = CDec(Replace(produto.DetExport.qExport, ".", ","))
                            End If

                            '07/05/2025
                            If Not String.IsNullOrEmpty(produto?.icms?.vICMSDeson) Then
                                obj_Importar.ValorIcmsDesonerado = If(
                                Not IsNothing(produto?.icms?.vICMSDeson),
                                Convert.ToDecimal(produto?.icms?.vICMSDeson.Replace(".", ",")),
                                obj_Importar.ValorIcmsDesonerado)
                            End If

                            '12/06/2025
                            Codigo_CME = ""
                            ' Clearing both form-level CME fields after each item keeps one
                            ' product's CME from being applied to the next.
                            Descricao_CME = ""

                            ' The item is inserted through _contexto one at a time. CD_FORNECEDOR
                            ' is filled in afterwards, by the UPDATE that runs once all notes are
                            ' done.
                            _contexto.Inserir(obj_Importar)
                        Next

                        ' The key is recorded only after all of its products are inserted, so a
                        ' failure partway through leaves the key unrecorded.
                        Chave_Adicionadas.Add(uObjNota.nChave)

                    End If
                End With

                ' Is compares references, so only the duplicates whose NotaPai is this very note
                ' object are taken.
                Dim Parcelas = From p In uObjNota.Duplicata_Lista Where p.NotaPai Is uObjNota Select p
                Dim cMASTER_Parcela As Long = 1

                For Each Parcela In Parcelas

                    My.Forms.frm_Principal.st_Status.Text = "Aguarde... Gravando Financeiro NF-e."
                    Application.DoEvents()

                    ' Installments are numbered from 1 for each note. Hyphens are removed from
                    ' dVenc, so a year-month-day value becomes unseparated digits. For the amount,
                    ' a comma becomes a dot, Val reads it, and Str writes it back with a dot
                    ' decimal, so "150,75" is inserted as 150.75.
                    ConexaoBd.CnBanco.Execute(
                        "INSERT INTO DBO.TMP_NFE_IMPORTAR_PARCELAS " &
                        "(     NR_CHAVE_NFE,          NR_PARCELA,         CD_USUARIO,              DT_VENCIMENTO,                   VL_PARCELA)" &
                        "VALUES                                    ('" & Replace(uObjNota.nChave, "'", "''") & "', " & cMASTER_Parcela & ", " & Codigo_Usuario & ", '" & Replace(Replace(Parcela.dVenc, "-", ""), "'", "''") & "', " & Str(Val(Replace(Parcela.vDup, ",", "."))) & ")"
                    )

                    cMASTER_Parcela += 1
                Next
            Next

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Atualizando Descontos."
            Application.DoEvents()


            ' Copies each header's supplier onto the items that share its access key, limited to
            ' this user's rows on both sides. The items were inserted without a supplier.
            ConexaoBd.CnBanco.Execute(
                "UPDATE DBO.TMP_NFE_IMPORTAR_ITENS SET " &
                "CD_FORNECEDOR = DBO.TMP_NFE_IMPORTAR.CD_FORNECEDOR " &
                "FROM DBO.TMP_NFE_IMPORTAR_ITENS JOIN DBO.TMP_NFE_IMPORTAR " &
                "ON DBO.TMP_NFE_IMPORTAR.NR_CHAVE_NFE = DBO.TMP_NFE_IMPORTAR_ITENS.NR_CHAVE_NFE " &
                "AND DBO.TMP_NFE_IMPORTAR_ITENS.CD_USUARIO = " & Codigo_Usuario & " " &
                "AND DBO.TMP_NFE_IMPORTAR.CD_USUARIO = " & Codigo_Usuario
            )

            'Finaliza Importação
            Procedures.Loading_Fim(False)

            ' Reached only when every note was imported. An early Exit Sub or an exception skips
            ' the loading end call and the "Pronto." status.
            ConfiguracaoMateriaisFornecedor = Nothing
            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The error message gets the method name appended. Exit Sub then leaves after the
            ' Finally block runs.
            Trata_Erros(
                ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                Me.Name,
                Nothing
            )
            Exit Sub
        Finally
            ' Runs on success, on an early Exit Sub and after an error alike. Each recordset is
            ' closed only if it exists and is open.
            If rst_Banco IsNot Nothing AndAlso rst_Banco.State = ADODB.ObjectStateEnum.adStateOpen Then rst_Banco.Close()
            If rst_Parcela IsNot Nothing AndAlso rst_Parcela.State = ADODB.ObjectStateEnum.adStateOpen Then rst_Parcela.Close()
        End Try
    End Sub
#End Region

End Class
