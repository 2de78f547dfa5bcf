' Generates an inbound fiscal note from the service order shown on the form and then opens that
' note in the other-notes form. After validating the form, the configuration and the client's open
' receivables, it copies the order items into a per-user temporary table and inserts the note
' header. It reads the new note's identity, then walks the temporary rows, giving each non-service
' item a CME code and tax rates and inserting it with its serial numbers. Stored procedures then
' compute volumes, rateio and totals, and the order is reloaded. The steps share the temporary
' table (keyed by Codigo_Usuario), the form's rate fields and Variaveis.Codigo_Pesquisado, and the
' header must exist before any item is inserted.
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

#Region "Rotinas"

    ''' <summary>
    ''' Writes the note header first, then its items, then runs the stored procedures, because each
    ''' later step uses the identity the header insert produced; each abort after Loading_Inicia
    ''' also calls Loading_Fim.
    ''' </summary>
    Private Sub Gera_Nota_Entrada_Outras_NF()
        Try
            Dim X_Select As String = ""

            ' With no numeric order code there is no record to bill, so the routine ends without
            ' any message.
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            ' A disabled btn_Editar leads to saving with Gravar(0) and reloading through
            ' Localizar, so everything below reads the saved order rather than unsaved screen
            ' values.
            If btn_Editar.Enabled = False Then
                Call Gravar(0)
                Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            End If

            ' Both required-field checks only mark the ErrorProvider instead of exiting, so vendor
            ' and client can be flagged together before Verifica_ErrorProvider stops the run.
            If Not IsNumeric(txt_Vendedor.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Para Gerar Nota Fiscal o Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Para Gerar Nota Fiscal o Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim objOrdemServico = New Mivorio.Empresarial.Servico.OrdemServico(GetConnectionString())

            ' A missing configuration record (Nothing) skips this check and the run continues;
            ' Cod_Tipo_Doc_Entrada is checked again further down before any insert.
            Dim configuracoes = objOrdemServico.BuscarConfiguracoes(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
            If Not IsNothing(configuracoes) Then
                If Not configuracoes.cdTipoDocumentoEntrada.HasValue Then
                    MsgBox("Necessário atribuir o Tipo Documento Entrada nas configurações da Ordem de Serviço para continuar!", MsgBoxStyle.Information, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            Dim X_Consistiu As Boolean = False

            ' The receivables check runs only when both flags are True; the filter passed in
            ' limits it to the client's receivable titles with VL_SALDO > 0.
            If X_Valida_Pendencia_Financeira_NF = True Then
                If X_Exibir_Pendecia_Financeira = True Then
                    X_Consistiu = Get_Pendencias_Cliente(Me.txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", Me.txt_Cliente.Text, "CD_CLIENTE = " & Me.txt_Cliente.Text & " AND VL_SALDO > 0", True, True, txt_Status_Situacao.Text)

                    ' Open balances need an explicit authorization: frm_Chamou tells
                    ' frm_Autoriza_Credito who called it, and its answer comes back through
                    ' Variaveis.X_Autorizou_Credito. Declining the question or being refused ends
                    ' the routine.
                    If X_Consistiu = True Then
                        If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Variaveis.frm_Chamou = Me.Name
                            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                            If Variaveis.X_Autorizou_Credito = False Then
                                Exit Sub
                            End If
                        Else
                            Exit Sub
                        End If
                    End If
                End If
            End If

            Loading_Inicia()

            ' These rate holders are Strings set from the number 0, so they start as "0" and are
            ' turned back into numbers with CDbl when the item SQL is built. They live outside the
            ' item loop, so margin and ICMS-substitution values not set for an item keep the
            ' previous item's values.
            Dim X_Aliquota_ICMS As String = 0
            Dim i_Cod_Empresa_Destino As String = 0
            Dim i_Cod_Filial_Destino As String = 0
            Dim X_Aliquota_ICMS_Subst As String = 0
            Dim Al_Margem As String = 0
            Dim X_Aliquota_Reducao As String = 0

            Dim X_DS_UF As DataSet

            ' The origin UF comes from the client's record and the destination UF from the main
            ' form's status field; comparing them later chooses the material's CD_CME_DUF columns
            ' when equal and CD_CME_FUF otherwise.
            Dim DS_UF_Origem As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_UF", "DBO.SEL_CLIENTES", "CD_ENTIDADE = " & Me.txt_Cliente.Text)
            Dim DS_UF_Destino As String = frm_Principal.st_UF.Text

            Dim X_Cod_CME As String = ""
            Dim X_Nome_CME As String = ""

            ' DefaultButton2 makes "No" the default, so pressing Enter cancels instead of
            ' generating the note.
            If MsgBox("Confirma Gerar Nota Fiscal de Entrada da Ordem de Serviço Nr: " & Me.lbl_Cod.Text & "?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Loading_Fim()
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' The temporary table is shared by all runs and filtered by CD_USUARIO, so this user's
            ' earlier rows are removed first to keep them out of this note.
            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
            Application.DoEvents()

            If Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & Me.lbl_Cod.Text) > 0 Then
                ' Both CD_LANCAMENTO and CD_IMPORTACAO receive the order code; CD_IMPORTACAO is
                ' what later drives the order status update and the order number added to the note
                ' observation.
                CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,       CD_ITEM, CD_MATERIAL,     CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_IMPORTACAO, DS_OBS)" & _
                                "SELECT                                " & Me.lbl_Cod.Text & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_ORDEM,      DS_OBS FROM DBO.SEL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & Me.lbl_Cod.Text)
            Else
                MsgBox("Nenhum Produto foi Informado na Ordem de Serviço Atual!" & vbNewLine & "Impossível Gerar Nota Fiscal.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Loading_Fim()
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Produtos / Serviços da OS."
            Application.DoEvents()

            ' Checks the copied rows in the temporary table for this user, not the source items,
            ' before anything is written to the note tables.
            If Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "CD_USUARIO = " & Codigo_Usuario) <= 0 Then
                MsgBox("Nenhum Produto / Serviço Informado na Ordem de Serviço Atual!" & vbNewLine & "Nota Fiscal não pode ser Gerada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Loading_Fim()
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Série NF/NF-e."
            Application.DoEvents()

            ' The note series comes from the service-order configuration of the current company
            ' and branch; a missing or non-numeric value stops the run before the header exists.
            Dim X_Serie_Padrao_NF As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SERIE_PADRAO_NF", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial)

            If Not IsNumeric(X_Serie_Padrao_NF) Then
                MsgBox("Nota Fiscal não pode ser Gerada!" & vbNewLine & "Não Existe Nenhuma Série para NF/NF-e Cadastrado. Verifique as Configurações de Ordem de Serviço." & vbNewLine & "[Menu / Faturamento / Ordem de Serviço / Configurações]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Loading_Fim()
                Exit Sub
            End If

            If Not IsNumeric(Cod_Tipo_Doc_Entrada) Then
                MsgBox("Nota Fiscal não pode ser Gerada!" & vbNewLine & "Tipo de Documento de Entrada não Configurado. Verifique as Configurações de Ordem de Serviço." & vbNewLine & "[Menu / Faturamento / Ordem de Serviço / Configurações]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Loading_Fim()
                Exit Sub
            End If


            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Data Saída NF."
            Application.DoEvents()

            ' When the branch flag is set, departure date (two-digit year, month, day) and time
            ' come from the server clock; otherwise both strings stay empty and the header insert
            ' writes NULL for them.
            Dim X_Atualizar_Data_Saida_NF As Boolean = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_DATA_HORA_SAIDA_NF", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa)
            Dim X_Data_Saida As String = ""
            Dim X_Hora_Saida As String = ""

            If X_Atualizar_Data_Saida_NF = True Then
                X_Data_Saida = Format(Busca_DataHora_Servidor(1), "yyMMdd")
                X_Hora_Saida = Busca_DataHora_Servidor(3)
            End If

            Call Ajusta_NrItens()

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
            Application.DoEvents()

            ' The header gets status 1 and freight 1, and its emission and launch dates come from
            ' the database's GETDATE in style 112. Quotes in txt_OBS are doubled so the literal
            ' stays valid, and the order number is appended to DS_OBS later in the loop. CLng on
            ' carteira or payment form throws on non-numeric text, which sends control to the
            ' Catch.
            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS (    CD_EMPRESA,             CD_FILIAL,             CD_TIPODOCUMENTO,             CD_ENTIDADE,              CD_STATUS,    CD_ORDEM_SERVICO,        CD_CARTEIRA,                  CD_FORMA_PAGAMENTO,      CD_FRETE,    CD_VENDEDOR,                  CD_USUARIO,             CD_USUARIOAT,           DT_SAIDA,                                                        HR_SAIDA,                                                        CD_SERIE_NF,      DT_EMISSAO,                                         DT_LANCAMENTO,                                      DT_CADASTRO, DT_ATUALIZACAO,      DS_OBS)" & _
                                "VALUES                             (" & Codigo_Empresa & ", " & Codigo_Filial & ", " & Cod_Tipo_Doc_Entrada & ", " & txt_Cliente.Text & ",  1,        " & lbl_Cod.Text & ", " & CLng(txt_Carteira.Text) & ", " & CLng(txt_FrPagto.Text) & ", 1,       " & txt_Vendedor.Text & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & IIf(Trim(X_Data_Saida) <> "", "'" & X_Data_Saida & "'", "NULL") & ", " & IIf(Trim(X_Hora_Saida) <> "", "'" & X_Hora_Saida & "'", "NULL") & ", " & X_Serie_Padrao_NF & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(),   GETDATE(),      '" & Replace(txt_OBS.Text, "'", "''") & " - Ordem de Serviço Nr. ')")

            ' Busca_Identity returns the key of the header just inserted; that key ties every
            ' item, serial number and procedure call below to this note, and the header hash is
            ' written again after the loop changes the row.
            Dim X_Cod_Identity As String = Busca_Identity("TBL_NOTAS_EMITIDAS")
            Call GravarMD5($"CD_NOTA = {X_Cod_Identity}", "TBL_NOTAS_EMITIDAS")

            Dim X_Cod_Tipo_Documento As String = ""

            If IsNumeric(X_Cod_Identity) Then
                Dim Rst_Saida_Itens As New ADODB.Recordset
                Dim Sql_Saida_Itens As ADODB.Recordset = Rst_Saida_Itens

                frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Documento."
                Application.DoEvents()

                ' CursorLocation 3 is the ADO client-side cursor, which fills RecordCount so the >
                ' 0 tests below are meaningful.
                Rst_Saida_Itens.ActiveConnection = ConexaoBd.CnBanco
                Rst_Saida_Itens.CursorLocation = 3
                ' The document type's CME becomes the default nature for every product item; when
                ' the type has none, X_Cod_CME stays empty and each item resolves its own.
                X_Select = "SELECT CD_CME, DS_CME FROM " &
                           "DBO.SEL_TIPO_DOCUMENTOS " &
                           "WHERE (CD_TIPODOCUMENTO = " & Cod_Tipo_Doc_Entrada & ")"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Saida_Itens, X_Select)
                X_Select = String.Empty

                If Sql_Saida_Itens.RecordCount > 0 Then
                    If IsNumeric(Sql_Saida_Itens.Fields("CD_CME").Value) Then
                        X_Cod_CME = Sql_Saida_Itens.Fields("CD_CME").Value
                    End If
                    If Not IsDBNull(Sql_Saida_Itens.Fields("DS_CME").Value) Then
                        X_Nome_CME = Sql_Saida_Itens.Fields("DS_CME").Value
                    End If
                End If
                Sql_Saida_Itens.Close()

                Rst_Saida_Itens = Nothing
                Sql_Saida_Itens = Nothing

                ' The document-level values are kept apart so each product item restarts from
                ' them, since X_Cod_CME and X_Nome_CME are overwritten per item.
                Dim X_Cod_CME_Doc As String = X_Cod_CME
                Dim X_Nome_CME_Doc As String = X_Nome_CME
                Dim Rst_Importar_Itens As New ADODB.Recordset
                Dim Rst_Material_CME As New ADODB.Recordset
                Rst_Material_CME.ActiveConnection = ConexaoBd.CnBanco
                Rst_Material_CME.CursorLocation = 3

                Dim Sql_Importar_Itens As ADODB.Recordset = Rst_Importar_Itens
                Sql_Importar_Itens.ActiveConnection = ConexaoBd.CnBanco
                Sql_Importar_Itens.CursorLocation = 3
                ' Sorting by CD_IMPORTACAO keeps rows of the same order together, so the status
                ' and observation update at the end of the loop fires once per distinct value.
                X_Select = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO FROM " &
                           "DBO.TMP_IMPORTAR_LANCAMENTOS " &
                           "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " &
                           "ORDER BY CD_IMPORTACAO"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Importar_Itens, X_Select)
                X_Select = String.Empty

                If Sql_Importar_Itens.RecordCount > 0 Then
                    ' x_item numbers note items consecutively and grows only for product rows; for
                    ' rows product, service, product the note gets items 1 and 2.
                    Dim x_item As Integer = 1

                    Sql_Importar_Itens.MoveFirst()
                    Do While Not Sql_Importar_Itens.EOF

                        Dim X_Aliquota_Funrural As String

                        ' Service rows skip CME resolution, the tax grade and the item inserts;
                        ' they pass only through the ICMS lookup, the Funrural lookup and the
                        ' order-status block.
                        If Rst_Importar_Itens.Fields("X_SERVICO").Value = False Then
                            X_Cod_CME = X_Cod_CME_Doc
                            X_Nome_CME = X_Nome_CME_Doc
                            ' CME precedence for a product: document type first, then the item's
                            ' CD_CME in the temporary table, then the material's in-state or
                            ' out-of-state column.
                            If Not IsNumeric(X_Cod_CME) Then
                                X_Cod_CME = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & Rst_Importar_Itens.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & Sql_Importar_Itens.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rst_Importar_Itens.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                                X_Nome_CME = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & Rst_Importar_Itens.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & Sql_Importar_Itens.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rst_Importar_Itens.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                            End If

                            If Not IsNumeric(X_Cod_CME) Then
                                Dim Sql_Material_CME As ADODB.Recordset = Rst_Material_CME
                                ' State 1 is adStateOpen; the same Recordset object is reused for
                                ' every item, so an open one from the previous item is closed
                                ' before reopening it.
                                If Sql_Material_CME.State = 1 Then
                                    Sql_Material_CME.Close()
                                End If
                                X_Select = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Rst_Importar_Itens.Fields("CD_MATERIAL").Value & ")"
                                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Material_CME, X_Select)
                                X_Select = String.Empty

                                If Not IsNumeric(X_Cod_CME) Then
                                    If DS_UF_Origem = DS_UF_Destino Then
                                        If Not IsDBNull(Sql_Material_CME.Fields("CD_CME_DUF").Value) Then
                                            X_Cod_CME = Sql_Material_CME.Fields("CD_CME_DUF").Value
                                        Else
                                            X_Cod_CME = ""
                                        End If
                                        If Not IsDBNull(Sql_Material_CME.Fields("DS_CME_DUF").Value) Then
                                            X_Nome_CME = Sql_Material_CME.Fields("DS_CME_DUF").Value
                                        Else
                                            X_Nome_CME = ""
                                        End If
                                    Else
                                        If Not IsDBNull(Sql_Material_CME.Fields("CD_CME_FUF").Value) Then
                                            X_Cod_CME = Sql_Material_CME.Fields("CD_CME_FUF").Value
                                        Else
                                            X_Cod_CME = ""
                                        End If
                                        If Not IsDBNull(Sql_Material_CME.Fields("DS_CME_FUF").Value) Then
                                            X_Nome_CME = Sql_Material_CME.Fields("DS_CME_FUF").Value
                                        Else
                                            X_Nome_CME = ""
                                        End If
                                    End If
                                End If
                                Sql_Material_CME.Close()
                                ' Only this local reference is released; Rst_Material_CME still
                                ' holds the object, so the next item can reopen it.
                                Sql_Material_CME = Nothing
                            End If

                            ' A product with no numeric CME cannot be written, so
                            ' Transacao_Cancelar is called, the material is named to the user and
                            ' the recordset and loading indicator are closed before leaving.
                            If Not IsNumeric(X_Cod_CME) Then
                                Call Transacao_Cancelar(Me)
                                MsgBox("Natureza do Estoque do Produto: " & Sql_Importar_Itens.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine & "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Sql_Importar_Itens.Close()
                                Rst_Importar_Itens = Nothing
                                Loading_Fim()
                                Exit Sub
                            End If
                        End If

                        ' Rows from an order take AL_ICMS from the temporary table; INSS, IRRF and
                        ' CSLL are always reset to "0,00" (comma decimal) for every row.
                        If IsNumeric(Sql_Importar_Itens.Fields("CD_IMPORTACAO").Value) Then
                            X_Aliquota_ICMS = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Sql_Importar_Itens.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rst_Importar_Itens.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                            Me.Aliquota_INSS = "0,00"
                            Me.Aliquota_IRRF = "0,00"
                            Me.Aliquota_CSLL = "0,00"
                        Else
                            X_Aliquota_ICMS = "0,00"
                            Me.Aliquota_INSS = "0,00"
                            Me.Aliquota_IRRF = "0,00"
                            Me.Aliquota_CSLL = "0,00"
                        End If

                        ' PIS and COFINS reset per item so a value only applies when this item's
                        ' tax grade gives one greater than zero.
                        Me.Al_COFINS = 0
                        Me.Al_PIS = 0

                        If Rst_Importar_Itens.Fields("X_SERVICO").Value = False Then
                            ' The first row of the grade for client, material and origin UF
                            ' supplies reduction, margin, ICMS, ICMS substitution, PIS and COFINS.
                            ' With no table or no row, ICMS and reduction come from
                            ' Get_Aliquota_ICMS and Validar_Reducao, and margin and substitution
                            ' keep earlier values.
                            X_DS_UF = Get_Grade_Tributaria(Me, "", Me.txt_Cliente.Text, Rst_Importar_Itens.Fields("CD_MATERIAL").Value, DS_UF_Origem, False, 0, 0)
                            If X_DS_UF.Tables.Count > 0 Then
                                If X_DS_UF.Tables(0).Rows.Count > 0 Then
                                    If IsNumeric(X_DS_UF.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString) AndAlso Not IsNumeric(X_Cod_CME) Then
                                        X_Cod_CME = X_DS_UF.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString
                                        X_Nome_CME = X_DS_UF.Tables(0).Rows(0).Item("DS_CME_SAIDA").ToString
                                    End If
                                    ' A grade reduction above zero wins; otherwise Validar_Reducao
                                    ' decides, receiving the current value. A NULL column turns
                                    ' into "" through ToString, and CDbl("") throws, ending in the
                                    ' Catch.
                                    If CDbl(X_DS_UF.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString) > 0 Then
                                        X_Aliquota_Reducao = X_DS_UF.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString
                                    Else
                                        X_Aliquota_Reducao = Validar_Reducao(Me, Sql_Importar_Itens.Fields("CD_MATERIAL").Value, X_Aliquota_Reducao)
                                    End If
                                    Al_Margem = X_DS_UF.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                                    X_Aliquota_ICMS = X_DS_UF.Tables(0).Rows(0).Item("AL_ICMS").ToString
                                    X_Aliquota_ICMS_Subst = X_DS_UF.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString
                                    If CDbl(X_DS_UF.Tables(0).Rows(0).Item("AL_PIS").ToString) > 0 Then
                                        Me.Al_PIS = X_DS_UF.Tables(0).Rows(0).Item("AL_PIS").ToString
                                    End If
                                    If CDbl(X_DS_UF.Tables(0).Rows(0).Item("AL_COFINS").ToString) > 0 Then
                                        Me.Al_COFINS = X_DS_UF.Tables(0).Rows(0).Item("AL_COFINS").ToString
                                    End If
                                Else
                                    X_Aliquota_ICMS = Get_Aliquota_ICMS(Sql_Importar_Itens.Fields("CD_MATERIAL").Value, X_Aliquota_ICMS)
                                    X_Aliquota_Reducao = Validar_Reducao(Me, Sql_Importar_Itens.Fields("CD_MATERIAL").Value, X_Aliquota_Reducao)
                                End If
                            Else
                                X_Aliquota_ICMS = Get_Aliquota_ICMS(Sql_Importar_Itens.Fields("CD_MATERIAL").Value, X_Aliquota_ICMS)
                                X_Aliquota_Reducao = Validar_Reducao(Me, Sql_Importar_Itens.Fields("CD_MATERIAL").Value, X_Aliquota_Reducao)
                            End If
                        End If

                        ' Funrural is looked up for every row; on a service row X_Cod_CME still
                        ' holds whatever the previous row or the document default left there.
                        X_Aliquota_Funrural = Get_Aliquota_Funrural(X_Cod_CME)

                        If Rst_Importar_Itens.Fields("X_SERVICO").Value = False Then
                            frm_Principal.st_Status.Text = "Aguarde... Buscando Configurações da Ordem de Serviço."
                            Application.DoEvents()

                            ' The flag is read again for each product item. When True, the
                            ' temporary row's DS_OBS goes to DS_INFO_ADICIONAL_NFE and PR_REDUCAO
                            ' takes the computed reduction; when False, PR_REDUCAO is copied from
                            ' the temporary row and no additional info is written.
                            Dim X_Importar_OBS_Item As Boolean = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_IMPORTAR_OBS_ITEM_OS_PARA_NF", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial)
                            If X_Importar_OBS_Item = True Then
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                                Application.DoEvents()

                                ' Each rate goes through CDbl and then has its comma replaced by a
                                ' dot, so the SQL literal reads correctly under a comma-decimal
                                ' culture: "4,5" becomes 4.5, prints as "4,5" and is sent as 4.5.
                                ' The SELECT copies the current row by CD_USUARIO and CD_ITEM.
                                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA,                CD_ITEM,         CD_VENDEDOR,              CD_MATERIAL,     CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,      CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE, AL_FUNRURAL,                                 AL_ICMS,                                         AL_PIS,                               AL_COFINS,                                     Al_ICMS_SUBST,                                     AL_MARGEM_SUBST,                                 PR_REDUCAO, AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO_ITEM, PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO)" & _
                                                "SELECT                                " & X_Cod_Identity & ", " & x_item & ", " & txt_Vendedor.Text & ", CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & X_Cod_CME & ", '" & Replace(X_Nome_CME, "'", "''") & "', CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE, " & Replace(CDbl(X_Aliquota_Funrural), ",", ".") & ", " & Replace(CDbl(X_Aliquota_ICMS), ",", ".") & ", " & Replace(CDbl(Me.Al_PIS), ",", ".") & " , " & Replace(CDbl(Me.Al_COFINS), ",", ".") & " , " & Replace(CDbl(X_Aliquota_ICMS_Subst), ",", ".") & ", " & Replace(CDbl(Al_Margem), ",", ".") & ", " & Replace(CDbl(X_Aliquota_Reducao), ",", ".") & ", AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO,      PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, DS_OBS,                GETDATE() FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & Rst_Importar_Itens.Fields("CD_ITEM").Value)
                            Else
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                                Application.DoEvents()

                                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA,                CD_ITEM,         CD_VENDEDOR,              CD_MATERIAL,     CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,      CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE, AL_FUNRURAL,    AL_ICMS,                                      AL_PIS,                                  AL_COFINS,                                    Al_ICMS_SUBST,                                     AL_MARGEM_SUBST,                                 PR_REDUCAO, AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO_ITEM, PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, DT_ATUALIZACAO)" & _
                                                "SELECT                                " & X_Cod_Identity & ", " & x_item & ", " & txt_Vendedor.Text & ", CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & X_Cod_CME & ", '" & Replace(X_Nome_CME, "'", "''") & "', CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE,  " & Replace(CDbl(X_Aliquota_Funrural), ",", ".") & ", " & Replace(CDbl(X_Aliquota_ICMS), ",", ".") & ", " & Replace(CDbl(Me.Al_PIS), ",", ".") & " , " & Replace(CDbl(Me.Al_COFINS), ",", ".") & " , " & Replace(CDbl(X_Aliquota_ICMS_Subst), ",", ".") & ", " & Replace(CDbl(Al_Margem), ",", ".") & ", PR_REDUCAO, AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO,      PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, GETDATE() FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & Rst_Importar_Itens.Fields("CD_ITEM").Value)
                            End If

                            ' Hashes the item just inserted, found by note key and x_item before
                            ' x_item is incremented.
                            Call GravarMD5($"CD_NOTA = {X_Cod_Identity} AND CD_ITEM = {x_item}", "TBL_NOTAS_EMITIDAS_ITENS")

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Número de Série - Item " & x_item & "."
                            Application.DoEvents()

                            ' Serial numbers are copied from the order where CD_ITEM_ORDEM equals
                            ' x_item, the note item number just written, and each keeps its order
                            ' CD_ITEM alongside CD_ITEM_NF.
                            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE (CD_NOTA,            CD_ITEM,     CD_ITEM_NF,      CD_USUARIO,             CD_USUARIOAT,       CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_NR_SERIE, DS_OBS, NR_QUANTIDADE)" & _
                                "SELECT                                              " & X_Cod_Identity & ", CD_ITEM, " & x_item & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_NR_SERIE, DS_OBS, NR_QUANTIDADE_ORDEM FROM DBO.TBL_ORDEM_SERVICO_NUMEROS_SERIE WHERE CD_ORDEM = " & Me.lbl_Cod.Text & " AND CD_ITEM_ORDEM = " & x_item)

                            x_item += 1
                        End If

                        If IsNumeric(Sql_Importar_Itens.Fields("CD_IMPORTACAO").Value) Then
                            ' X_Cod_Tipo_Documento holds the last order code handled, so the block
                            ' runs only when CD_IMPORTACAO changes. It sets the order's status to
                            ' 2, hashes the order, adds the form discount and appends the code to
                            ' DS_OBS. With txt_OBS "abc" and order 123 the observation ends "abc -
                            ' Ordem de Serviço Nr.  123 ".
                            If X_Cod_Tipo_Documento <> Sql_Importar_Itens.Fields("CD_IMPORTACAO").Value.ToString Then
                                X_Cod_Tipo_Documento = Sql_Importar_Itens.Fields("CD_IMPORTACAO").Value

                                frm_Principal.st_Status.Text = "Atualizando Status da Ordem de Serviço."
                                Application.DoEvents()

                                CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & X_Cod_Tipo_Documento)
                                Call GravarMD5($"CD_ORDEM = {X_Cod_Tipo_Documento}", "TBL_ORDEM_SERVICO")

                                ' The discount comes from the form text and is added to the
                                ' header's VL_DESCONTO once per distinct order; an empty field
                                ' makes CDbl throw.
                                If CDbl(txt_VlDesconto.Text) > 0 Then
                                    frm_Principal.st_Status.Text = "Atualizando Valor do Desconto."
                                    Application.DoEvents()

                                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_DESCONTO = VL_DESCONTO + " & Replace(CDbl(txt_VlDesconto.Text), ",", ".") & " WHERE CD_NOTA = " & X_Cod_Identity)
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                Application.DoEvents()

                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = DS_OBS + ' " & X_Cod_Tipo_Documento & " ' WHERE CD_NOTA = " & X_Cod_Identity)
                            End If
                        End If

                        Application.DoEvents()
                        Sql_Importar_Itens.MoveNext()
                    Loop
                    ' The header is hashed again because the discount and observation updates
                    ' changed it after its first hash.
                    Call GravarMD5($"CD_NOTA = {X_Cod_Identity}", "TBL_NOTAS_EMITIDAS")
                End If

                Sql_Importar_Itens.Close()

                Rst_Importar_Itens = Nothing
                Rst_Material_CME = Nothing
                Sql_Importar_Itens = Nothing

            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."
            Application.DoEvents()

            ' The procedures run after all items exist: volumes with note and company, then rateio
            ' with -1 followed by totals, and that rateio-and-totals pair runs twice in a row.
            CnBanco.Execute("SP_CALCULA_VOLUMES_NOTAS_EMITIDAS " & X_Cod_Identity & ", " & Codigo_Empresa)

            CnBanco.Execute($"EXEC SP_RATEIO_CUSTO_NOTAS_EMITIDAS {X_Cod_Identity}, -1 ")

            CnBanco.Execute("EXEC SP_TOTAL_NOTAS_EMITIDAS " & X_Cod_Identity)


            CnBanco.Execute($"EXEC SP_RATEIO_CUSTO_NOTAS_EMITIDAS {X_Cod_Identity}, -1 ")

            CnBanco.Execute("EXEC SP_TOTAL_NOTAS_EMITIDAS " & X_Cod_Identity)

            ' The loading indicator closes before the complement step and the reload that follow.
            Loading_Fim()

            ' Receives the new note key and txt_Codigo, both through CInt, which throws on text
            ' that is not numeric.
            gerarComplementoNf(CInt(X_Cod_Identity), CInt(txt_Codigo.Text))

            ' Reloading the order shows the status set to 2 during the loop.
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()

            MsgBox("LANÇAMENTO DE GERADO COM SUCESSO!" & vbNewLine & "Código de Lançamento Número: " & X_Cod_Identity, MsgBoxStyle.Information, My.Application.Info.Title)

            ' Codigo_Pesquisado now holds the note key; with frm_Nome set to "CHAMOU_CADASTRO",
            ' frm_Outras_Notas is shown to open that note, and an instance not yet disposed is
            ' disposed before CentraMDIFilho shows it.
            Variaveis.Codigo_Pesquisado = X_Cod_Identity

            X_Cod_Identity = String.Empty
            X_Cod_Tipo_Documento = String.Empty

            If Variaveis.Codigo_Pesquisado > 0 Then
                Variaveis.frm_Nome = "CHAMOU_CADASTRO"
                If Not frm_Outras_Notas.IsDisposed Then
                    frm_Outras_Notas.Dispose()
                End If
                CentraMDIFilho(frm_Principal, frm_Outras_Notas)
            End If

        Catch ex As Exception
            ' Transacao_Cancelar gets its own empty Try so a failure there cannot hide the
            ' original error, which Trata_Erros then reports with this method's name.
            Try
                Call Transacao_Cancelar(Me)
            Catch

            End Try
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


#End Region


End Class
