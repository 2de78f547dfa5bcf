' Turns the saved quote's pending service lines into a service invoice and updates the related
' records. Before anything is written, it checks that the quote is saved, that the current user
' has service rows in TMP_IMPORTAR_LANCAMENTOS and that a service series is configured. It then
' inserts one header into TBL_NOTAS_FATURAMENTO and walks the user's temp rows in CD_IMPORTACAO
' order. For each service row it inserts a numbered item, runs the tax procedure and marks the
' source service order with status 2. Afterwards it marks the linked quotes with status 2 and
' leaves the new invoice code in Variaveis.Codigo_Pesquisado and CodLancamentoServico. The method
' depends on shared state: the CnBanco connection, the Codigo_Usuario/Codigo_Empresa/Codigo_Filial
' globals and the Aliquota_* globals, and the temp table must already hold this user's rows when
' it is called.
Imports System.Reflection
Imports ADODB
Imports MivorioBusiness.Negocios
Imports Mivorio.Empresarial.Design.ViewModels

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True in two cases: when no service rows exist, with Codigo_Pesquisado set to 0, and
    ''' when the invoice was built. Returns False when the quote is unsaved, when no series exists
    ''' or when a service has no nature code. After an exception the Catch runs and the function
    ''' falls through, so it returns the Boolean default of False.
    ''' </summary>
    Private Function Gera_Nota_Venda_Servicos() As Boolean

        Try

            Dim Sql As String = ""

            Dim Dt_Saida As String = ""
            Dim Hr_Saida As String = ""

            ''''13-12-2018 buscar um comp 1 para habilitar o atualizar data saida da nf

            Dim Chk_X_DATA_HORA_SAIDA_NF As Boolean = 0


            'verifica que não é um novo orçamento
            If Not IsNumeric(lbl_Cod.Text) Then
                ' Every later query concatenates lbl_Cod.Text straight into SQL, so an unsaved
                ' quote with non-numeric text must stop here, before any statement runs.
                Return False
            End If


            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Serviço a Importar."
            Application.DoEvents()

            ' The temp table holds rows for several users, so the count is filtered by
            ' Codigo_Usuario. With zero service rows no invoice is made, and Codigo_Pesquisado is
            ' reset so that code reading it afterwards finds no invoice code.
            If Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "X_SERVICO = 1 AND CD_USUARIO = " & Codigo_Usuario) <= 0 Then
                Variaveis.Codigo_Pesquisado = 0
                Return True
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Série NFS/NFS-e."
            Application.DoEvents()

            'busca serires de serviço
            Dim Serie_NFs = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name,
                                               Me.Name, "CD_SERIE_PADRAO_NFS", "TBL_CONFIGURACOES_ORCAMENTOS",
                                               "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

            ' An empty or missing configuration makes the lookup non-numeric, and the method
            ' aborts before the delete at 60 or any insert has run.
            If Not IsNumeric(Serie_NFs) Then
                MsgBox("Nota Fiscal de Serviço não pode ser Gerada!" & vbNewLine &
                       "Não Existe Nenhuma Série para NFS/NFS-e Cadastrado. Verifique as Configurações de Orçamentos." & vbNewLine &
                       "[Menu / Faturamento / Orçamentos / Configurações]", MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                Return False
            End If
            Dim Cd_Moeda As String = 0
            Dim Cd_Tipo_Taxa As String = 0
            ' These stay at 0 throughout. Nr_Ordem_Compra is therefore the string "0", its Trim at
            ' 155 is not empty, and NR_ORDEM_COMPRA is written as "0" rather than DBNull.
            Dim Nr_Ordem_Compra As String = 0


            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' After this delete, the item loop below reads every row of this user and meets no
            ' rows flagged X_SERVICO = 0. The deletion is not undone if the method later returns
            ' False.
            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE X_SERVICO = 0 AND CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Data Saída NF."
            Application.DoEvents()


            ' When the branch flag is false, Dt_Saida and Hr_Saida stay empty and the header
            ' receives DBNull for both exit fields at 120–129.
            Chk_X_DATA_HORA_SAIDA_NF = CBool(Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_DATA_HORA_SAIDA_NF", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", ""))

            If Chk_X_DATA_HORA_SAIDA_NF = True Then

                ' pega apenas a data do servidor
                Dt_Saida = CStr(Busca_DataHora_Servidor(1)) 'apenas data
                Hr_Saida = CStr(Busca_DataHora_Servidor(3)) 'apenas hora

            End If


            '59-03-2024 Verifica se existe observações do produto/serviço para a nota fiscal. 
            Verifica_Importa_Obs_Item(Me, 0)

            Ajusta_NrItens()

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal de Serviço."
            Application.DoEvents()

            ' Dt_Hj feeds only the registration and update dates. Emission and competence use
            ' Variaveis.Dt_Servidor_Login, so an invoice generated after midnight still carries
            ' the login day as its emission date.
            Dim Dt_Hj As String = Busca_DataHora_Servidor(4)

            Dim Cd_Nota_Faturamento As String = ""

            ' This lookup filters by CLng(ed_Filial.Text) rather than Codigo_Filial. An empty
            ' filial box, or a non-numeric result assigned to the Integer, throws and ends in the
            ' Catch.
            Dim Nr_Ind_Pres As Integer = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IND_PRES", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & CLng(ed_Filial.Text), "", "")

            Dim Rst As New Recordset

            With Rst

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' CD_LANCAMENTO = 0 matches no row. The query only opens an empty, updatable
                ' recordset with the table's columns so that AddNew and Update can insert the
                ' header.
                Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = 0)"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            End With
            Sql = String.Empty
            'Inclusão

            Rst.AddNew()
            Rst.Fields("CD_USUARIO").Value = Codigo_Usuario
            Rst.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            Rst.Fields("CD_EMPRESA").Value = Codigo_Empresa
            Rst.Fields("CD_FILIAL").Value = Codigo_Filial

            ' Form texts are assigned directly to typed columns, so a value that cannot be
            ' converted throws here or at Update and is handled by the Catch.
            Rst.Fields("CD_CLIENTE").Value = txt_Cliente.Text
            Rst.Fields("CD_STATUS").Value = 1
            Rst.Fields("CD_ORCAMENTO").Value = lbl_Cod.Text
            Rst.Fields("CD_CARTEIRA").Value = txt_Carteira.Text
            Rst.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
            Rst.Fields("CD_FRETE").Value = txt_Frete.Text
            Rst.Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
            Rst.Fields("CD_SERIE_NF").Value = Serie_NFs
            Rst.Fields("CD_ORIGEM_DADOS").Value = 18

            If Trim(Dt_Saida) <> "" Then
                Rst.Fields("DT_SAIDA").Value = Dt_Saida
            Else
                Rst.Fields("DT_SAIDA").Value = System.DBNull.Value
            End If

            If Trim(Hr_Saida) <> "" Then
                Rst.Fields("HR_SAIDA").Value = Hr_Saida
            Else
                Rst.Fields("HR_SAIDA").Value = System.DBNull.Value
            End If

            ' Optional references follow one rule: a numeric text is stored, and anything else,
            ' including blank, becomes DBNull instead of failing conversion.
            If IsNumeric(txt_Transportador.Text) Then
                Rst.Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text
            Else
                Rst.Fields("CD_TRANSPORTADOR").Value = System.DBNull.Value
            End If

            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                Rst.Fields("CD_VENDEDOR_INDICADOR").Value = txt_Vendedor_Indicador_Venda.Text
            Else
                Rst.Fields("CD_VENDEDOR_INDICADOR").Value = System.DBNull.Value
            End If

            If IsNumeric(lbl_Pessoa_Compradora.Text) Then
                Rst.Fields("CD_ENTIDADE_AUTORIZADA").Value = lbl_Pessoa_Compradora.Text
            Else
                Rst.Fields("CD_ENTIDADE_AUTORIZADA").Value = System.DBNull.Value
            End If

            Rst.Fields("DT_EMISSAO").Value = Variaveis.Dt_Servidor_Login
            Rst.Fields("DT_COMPETENCIA").Value = Variaveis.Dt_Servidor_Login
            Rst.Fields("DT_CADASTRO").Value = Dt_Hj
            Rst.Fields("DT_ATUALIZACAO").Value = Dt_Hj

            If Trim(Nr_Ordem_Compra) <> "" Then
                Rst.Fields("NR_ORDEM_COMPRA").Value = Nr_Ordem_Compra
            Else
                Rst.Fields("NR_ORDEM_COMPRA").Value = System.DBNull.Value
            End If

            ' Apostrophes are stripped because DS_OBS is later extended by a concatenated UPDATE
            ' at 341.
            Rst.Fields("DS_OBS").Value = Replace(txt_OBS.Text, "'", "")
            Rst.Fields("NR_IND_PRES").Value = Nr_Ind_Pres


            'Inclusão do usaurio que aprovou desconto.
            Dim codigoUsuarioAprovouDesconto = retornarValorConsulta(Of Integer)("SELECT CD_USUARIO_AUTORIZOU_DESCONTO FROM TBL_ORCAMENTOS WHERE CD_ORCAMENTO = " & lbl_Cod.Text, -1, False)
            ' retornarValorConsulta yields -1 when no value comes back, so only a real code of 0
            ' or more is copied and otherwise the column keeps its default.
            If codigoUsuarioAprovouDesconto >= 0 Then
                Rst.Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = codigoUsuarioAprovouDesconto
            End If

            Rst.Update()

            ' After Update the recordset holds the inserted row, so CD_LANCAMENTO reads back the
            ' key the database assigned. Every item, the tax procedure and the observation update
            ' are tied to this value.
            Cd_Nota_Faturamento = Rst.Fields("CD_LANCAMENTO").Value

            Rst.Close()
            Rst = Nothing

            'fim


            If IsNumeric(Cd_Nota_Faturamento) Then

                Dim Rst_NFItens As New Recordset
                Dim Rst_Natureza As New Recordset


                Rst_Natureza.ActiveConnection = ConexaoBd.CnBanco
                Rst_Natureza.CursorLocation = CursorLocationEnum.adUseClient


                Rst_NFItens.ActiveConnection = ConexaoBd.CnBanco
                Rst_NFItens.CursorLocation = CursorLocationEnum.adUseClient

                ' Ordering by CD_IMPORTACAO keeps rows from the same service order together. The
                ' change check at 330 depends on this so that each order is updated once rather
                ' than once per row.
                Sql = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_NFItens, Sql)
                Sql = String.Empty

                Dim inos_Servicos As Integer

                Dim Cd_Servico_Importado As String = ""

                If Rst_NFItens.RecordCount > 0 Then

                    ' Invoice item numbers are counted here, not taken from the temp CD_ITEM, and
                    ' they advance only on service rows. For example, temp items 3 and 7 become
                    ' invoice items 1 and 2.
                    inos_Servicos = 1
                    Rst_NFItens.MoveFirst()


                    Dim Cd_Natureza As String = ""
                    Dim Ds_Natureza As String = ""

                    ' The client's UF is taken from the last two characters of lbl_Cliente; a
                    ' label ending in "SP" gives "SP". It is compared with the company UF shown in
                    ' the main form's status bar: equal values select the DUF columns and
                    ' different values select the FUF columns.
                    Dim InUF_Cliente As String = Microsoft.VisualBasic.Right(lbl_Cliente.Text, 2)
                    Dim InUF_Empresa As String = frm_Principal.st_UF.Text


                    'pegar as aliquotas
                    While Not Rst_NFItens.EOF
                        If Rst_NFItens.Fields("X_SERVICO").Value = True Then

                            'pega a natureza do estoque para servico
                            With Rst_Natureza

                                ' One recordset is reused for every row, so an open one (State 1)
                                ' is closed before it is reopened for the next material.
                                If .State = 1 Then .Close()

                                Sql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Rst_NFItens.Fields("CD_MATERIAL").Value & ")"
                                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Natureza, Sql)
                                Sql = String.Empty

                                If InUF_Cliente = InUF_Empresa Then

                                    If Not IsDBNull(Rst_Natureza.Fields("CD_CME_DUF").Value) Then
                                        Cd_Natureza = Rst_Natureza.Fields("CD_CME_DUF").Value
                                    Else
                                        Cd_Natureza = ""
                                    End If

                                    If Not IsDBNull(Rst_Natureza.Fields("DS_CME_DUF").Value) Then
                                        Ds_Natureza = Rst_Natureza.Fields("DS_CME_DUF").Value
                                    Else
                                        Ds_Natureza = ""
                                    End If

                                Else

                                    If Not IsDBNull(Rst_Natureza.Fields("CD_CME_FUF").Value) Then
                                        Cd_Natureza = Rst_Natureza.Fields("CD_CME_FUF").Value
                                    Else
                                        Cd_Natureza = ""
                                    End If

                                    If Not IsDBNull(Rst_Natureza.Fields("DS_CME_FUF").Value) Then
                                        Ds_Natureza = Rst_Natureza.Fields("DS_CME_FUF").Value
                                    Else
                                        Ds_Natureza = ""
                                    End If

                                End If
                                .Close()

                            End With

                            ' An empty or non-numeric nature aborts with False. The header and any
                            ' items inserted earlier stay in the tables, since no transaction
                            ' wraps these statements.
                            If Not IsNumeric(Cd_Natureza) Then
                                MsgBox("Natureza do Estoque do Serviço: " & Rst_NFItens.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbNewLine & "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Rst_NFItens.Close()
                                Rst_NFItens = Nothing
                                Return False
                            End If

                        End If


                        'pega as aliquotas da nota
                        If IsNumeric(Rst_NFItens.Fields("CD_IMPORTACAO").Value) Then

                            Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Rst_NFItens.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rst_NFItens.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                            ' Both branches reset the three rates to the comma-decimal string
                            ' "0,00", so one row's rates never carry into the next before
                            ' Get_Aliquota_Impostos runs.
                            Aliquota_INSS = "0,00"
                            Aliquota_IRRF = "0,00"
                            Aliquota_CSLL = "0,00"

                        Else
                            'trata-se de um lançamento entre entradas e saídas

                            Aliquota_INSS = "0,00"
                            Aliquota_IRRF = "0,00"
                            Aliquota_CSLL = "0,00"

                        End If

                        If Rst_NFItens.Fields("X_SERVICO").Value = True Then

                            ' Runs after the zero defaults, so the INSERT below reads whatever
                            ' Aliquota_IRRF, Aliquota_INSS and Aliquota_CSLL hold once it returns.
                            Get_Aliquota_Impostos(Cd_Natureza, Rst_NFItens.Fields("CD_MATERIAL").Value)
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                            ' The INSERT…SELECT copies the temp row with the same CD_ITEM for this
                            ' user, writing VL_TOTAL as both the total and the ISS base. The
                            ' item's vendor falls back to the form's vendor when the row's is 0 or
                            ' less. Each rate goes through CDbl and then has its comma swapped for
                            ' a dot so SQL reads a decimal, e.g. "2,5" → 2.5 → "2.5".
                            Application.DoEvents()
                            'cria itens do serviço
                            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS " _
                                            & "(CD_LANCAMENTO," _
                                            & "          CD_ITEM," _
                                            & "             CD_VENDEDOR," _
                                            & "                                                                      CD_SERVICO," _
                                            & "      CD_USUARIO," _
                                            & "             CD_USUARIOAT," _
                                            & "           CD_CME," _
                                            & "           DS_CME," _
                                            & "      NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ISS, AL_ISS," _
                                            & "     AL_IRRF," _
                                            & "                                        AL_INSS," _
                                            & "                                        AL_CSLL," _
                                            & "                                    DS_SERVICO," _
                                            & "  DS_UNIDADE, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO, VL_DESCONTO_ITEM, CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA, VL_DESCONTO_RATEADO)" _
                                            & "SELECT                                      " & Cd_Nota_Faturamento & ", " & inos_Servicos & ", " _
                                            & "CASE WHEN CD_VENDEDOR > 0 THEN CD_VENDEDOR ELSE " & CLng(txt_Vendedor.Text) & " END" & ", " _
                                            & "CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cd_Natureza & ", '" & Replace(Ds_Natureza, "'", "''") & "', NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_TOTAL, " _
                                            & "   AL_ISS, " & Replace(CDbl(Aliquota_IRRF), ",", ".") & ", " & Replace(CDbl(Aliquota_INSS), ",", ".") & ", " & Replace(CDbl(Aliquota_CSLL), ",", ".") & ", " _
                                            & "DS_MATERIAL, DS_UNIDADE, DS_OBS," _
                                            & "                GETDATE()     , VL_DESCONTO,      CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA, VL_DESCONTO_RATEADO" _
                                            & "     FROM DBO.TMP_IMPORTAR_LANCAMENTOS" _
                                            & " WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & Rst_NFItens.Fields("CD_ITEM").Value & "")
                            ' Called with the current inos_Servicos, so it must run before the
                            ' increment at 324 to address the item just inserted.
                            Lei_Transparencia_Servicos(Me, "", Cd_Nota_Faturamento, inos_Servicos)



                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Impostos."
                            Application.DoEvents()
                            ' The procedure recalculates taxes for this invoice item using the
                            ' nature code and material. The counter then advances so the next
                            ' service row receives the next item number.
                            CnBanco.Execute("EXEC SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO_SERVICOS " & Cd_Nota_Faturamento & ", " & inos_Servicos & ", " & Cd_Natureza & ", " & Rst_NFItens.Fields("CD_MATERIAL").Value)
                            inos_Servicos += 1

                        End If

                        If IsNumeric(Rst_NFItens.Fields("CD_IMPORTACAO").Value) Then

                            ' Cd_Servico_Importado remembers the last order handled. Because rows
                            ' are sorted by CD_IMPORTACAO, a run of rows such as 15, 15, 22
                            ' triggers the updates for 15 and then for 22 only.
                            If Cd_Servico_Importado <> Rst_NFItens.Fields("CD_IMPORTACAO").Value.ToString Then
                                Cd_Servico_Importado = Rst_NFItens.Fields("CD_IMPORTACAO").Value

                                frm_Principal.st_Status.Text = "Atualizando Status da Ordem de Serviço."
                                Application.DoEvents()
                                CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & Cd_Servico_Importado)

                                ' The order's status change is followed by GravarMD5 on the same
                                ' key, the same pairing used for every status update in this
                                ' method.
                                GravarMD5($"CD_ORDEM = {Cd_Servico_Importado}", "TBL_ORDEM_SERVICO", "")

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                Application.DoEvents()
                                ' Appends the order code between spaces to the header's
                                ' observation, e.g. "X" with order 15 becomes "X 15 ".
                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + ' " & Cd_Servico_Importado & " ' WHERE CD_LANCAMENTO = " & Cd_Nota_Faturamento)
                            End If

                        End If

                        Application.DoEvents()
                        Rst_NFItens.MoveNext()

                    End While
                    ' Runs once after all items are written, so the header's record covers the
                    ' final DS_OBS built up in the loop.
                    GravarMD5($"CD_LANCAMENTO = {Cd_Nota_Faturamento}", "TBL_NOTAS_FATURAMENTO", "")

                End If


                ' Rst_Natureza was already closed inside the loop, so only the item recordset
                ' needs closing here.
                Rst_NFItens.Close()
                Rst_NFItens = Nothing
                Rst_Natureza = Nothing

                '40-10-2018
                Dim Rst_Impo As New Recordset

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado."
                Application.DoEvents()

                With Rst_Impo

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The form code is the quote number. When the quote is linked to a service
                    ' order, it is marked with status 2.
                    Sql = "SELECT CD_ORDEM_SERVICO, CD_ORCAMENTO" _
                                & " FROM DBO.TBL_ORCAMENTOS" _
                                & " WHERE (CD_ORCAMENTO = " & lbl_Cod.Text & ")"
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Impo, Sql)
                    Sql = String.Empty

                    ' Every quote row carrying a numeric CD_ORDEM_SERVICO is moved to status 2 and
                    ' recorded with GravarMD5.
                    If .RecordCount > 0 Then
                        While Not .EOF
                            If IsNumeric(Rst_Impo.Fields("CD_ORDEM_SERVICO").Value) Then
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento [" & Rst_Impo.Fields("CD_ORCAMENTO").Value & "] Vinculado."
                                Application.DoEvents()
                                CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & Rst_Impo.Fields("CD_ORCAMENTO").Value)
                                GravarMD5($"CD_ORCAMENTO = {Rst_Impo.Fields("CD_ORCAMENTO").Value}", "TBL_ORCAMENTOS", "")
                            End If
                            .MoveNext()
                        End While
                    End If
                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado."
                    Application.DoEvents()

                    If .State = 1 Then .Close()
                    ' A second lookup from the order side finds service orders that point to this
                    ' quote, covering links recorded on TBL_ORDEM_SERVICO instead of on the quote.
                    Sql = "SELECT CD_ORDEM, CD_ORCAMENTO" _
                              & " FROM DBO.TBL_ORDEM_SERVICO" _
                              & " WHERE (CD_ORCAMENTO = " & lbl_Cod.Text & ")"
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Impo, Sql)
                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        ' Only the first row of this lookup by CD_ORCAMENTO is read.
                        If IsNumeric(Rst_Impo.Fields("CD_ORCAMENTO").Value) Then
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento [" & Rst_Impo.Fields("CD_ORCAMENTO").Value & "] Vinculado."
                            Application.DoEvents()
                            ' Uses the CD_ORCAMENTO read from the order row, which equals
                            ' lbl_Cod.Text through the WHERE clause, so the same quote may be set
                            ' to status 2 by both lookups.
                            CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & Rst_Impo.Fields("CD_ORCAMENTO").Value)
                            GravarMD5($"CD_ORCAMENTO = {Rst_Impo.Fields("CD_ORCAMENTO").Value}", "TBL_ORCAMENTOS", "")

                        End If

                    End If

                    ' CodLancamentoServico is assigned only on this path, when the header code was
                    ' numeric. Otherwise it keeps its previous value.
                    .Close()
                    Rst_Impo = Nothing
                    '59-04-2024

                    CodLancamentoServico = Cd_Nota_Faturamento
                End With

            End If


            ' Set on every path that reaches this line, whether or not items were created.
            Variaveis.Codigo_Pesquisado = Cd_Nota_Faturamento

            Return True

        Catch ex As Exception
            ' Errors are reported through Trata_Erros with the method name appended. No statement
            ' already executed is reversed, and the function then returns False.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

End Class
