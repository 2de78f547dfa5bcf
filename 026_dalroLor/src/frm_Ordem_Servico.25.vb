' Generates a return ("devolução") fiscal note from the service order shown on this form, as a
' partial method of frm_Ordem_Servico. It first validates the screen, the configuration, the
' client's open receivables and any earlier note for the order. It then copies the order's items
' into a per-user temporary table. It inserts the note header, and inserts one note item per
' non-service row with its tax rates and stock nature code resolved. Finally it runs the note's
' total and cost stored procedures and opens the new note in frm_Outras_Notas. Form fields such as
' Codigo_Pesquisado, Codigo_Usuario and the Aliquota_* and Al_* tax variables are shared with
' Localizar and the helper routines it calls.
Imports System.Reflection
Imports Mivorio.Empresarial.Dominio.Entidades

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each early exit after Loading_Inicia is paired with Loading_Fim(False), so the loading
    ''' indicator is closed on every validation failure path.
    ''' </summary>
    Private Sub Gera_Nota_Devolucao_Outras_NF()

        Dim SQL As String = ""

        Try
            ' Without a numeric order code there is nothing to invoice, so the routine returns
            ' silently without any message.
            If Not IsNumeric(lbl_Cod.Text) Then

                Exit Sub

            End If

            ' When btn_Editar is disabled the record is saved with Gravar(0) and then reloaded
            ' through Localizar. The rest of the routine reads items from TBL_ORDEM_SERVICO_ITENS,
            ' so unsaved screen data would otherwise be left out of the note.
            If Not btn_Editar.Enabled Then

                Call Gravar(0)

                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()

            End If

            ' The seller and client checks only mark the controls in the shared ErrorProvider;
            ' they are evaluated together by Verifica_ErrorProvider below, so both problems are
            ' reported in one pass.
            If Not IsNumeric(txt_Vendedor.Text) Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Para Gerar Nota Fiscal o Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            If Not IsNumeric(txt_Cliente.Text) Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Para Gerar Nota Fiscal o Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub

            End If

            ' A configuration row that exists but has no cdTipoDocumentoDevolucao blocks the note
            ' here. When BuscarConfiguracoes returns Nothing this check is skipped, and the later
            ' IsNumeric(Cod_Tipo_Doc_Devolucao) check is what stops the process.
            Dim servico = New Mivorio.Empresarial.Servico.OrdemServico(GetConnectionString)
            Dim ordemServicoConfiguracoes As OrdemServicoConfiguracoes = servico.BuscarConfiguracoes(Codigo_Empresa, Codigo_Filial)

            If Not IsNothing(ordemServicoConfiguracoes) Then
                If Not ordemServicoConfiguracoes.cdTipoDocumentoDevolucao.HasValue Then
                    MsgBox("Necessário atribuir o Tipo Documento Devolução nas configurações da Ordem de Serviço para continuar!", vbInformation, My.Application.Info.Title)
                    Return
                End If
            End If

            ' The receivables check only runs when both flags are set. If Get_Pendencias_Cliente
            ' reports open balances (VL_SALDO > 0) the user must answer Yes and then obtain
            ' authorization in frm_Autoriza_Credito. Answering No, or closing that form without
            ' X_Autorizou_Credito set, ends the routine before anything is written.
            If X_Valida_Pendencia_Financeira_NF Then
                If X_Exibir_Pendecia_Financeira Then
                    If Get_Pendencias_Cliente(Me.txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", Me.txt_Cliente.Text, "CD_CLIENTE = " & Me.txt_Cliente.Text & " AND VL_SALDO > 0", True, True, txt_Status_Situacao.Text) = True Then
                        If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            frm_Chamou = Me.Name
                            Call Centra_Pesquisa_Sem_Maximizar(dalroLor.frm_Autoriza_Credito)
                            If Not X_Autorizou_Credito Then

                                Exit Sub

                            End If
                        Else

                            Exit Sub

                        End If
                    End If
                End If
            End If


            ' From here on the routine writes to the database, so every exit path must call
            ' Loading_Fim(False).
            Call Loading_Inicia(False)

            ' Tax rates are kept as strings because they come from Busca_Campo_Tabela or DataSet
            ' ToString. They are converted with CDbl only when the item SQL is built.
            Dim AL_ICMS As String = "0"
            Dim Aliquota_Interna As String = "0"
            Dim Aliquota_ST As String = "0"
            Dim PR_Reducao As String = "0"
            '
            Dim cdSerieNF As String = ""
            '
            Dim GradeTributaria As DataSet

            ' The client's state is compared with UFEmpresa later to choose between the material's
            ' CD_CME_DUF/DS_CME_DUF pair (same state) and CD_CME_FUF/DS_CME_FUF pair (other
            ' state).
            Dim F_UF_Cliente As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_UF", "DBO.SEL_CLIENTES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")
            '
            Dim UFEmpresa As String = frm_Principal.st_UF.Text

            Dim Cd_CME As String = ""
            Dim DS_CME As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Verificando Vinculo da Ordem de Serviço com Outra Nota Fiscal."
            Application.DoEvents()
            ' A numeric CD_NOTA in TBL_NOTAS_EMITIDAS linked to this order means a note was
            ' already issued. The routine stops so the same order is not invoiced twice.
            Dim cdOrdem As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_NOTA", "TBL_NOTAS_EMITIDAS", "CD_ORDEM_SERVICO = " & lbl_Cod.Text, "", "")

            If IsNumeric(cdOrdem) Then
                MsgBox("Ordem de Serviço já Lançada no Lançamento de Outras Notas Nr: " & cdOrdem, vbExclamation, My.Application.Info.Title)
                Call Loading_Fim(False)
                Exit Sub
            End If

            ' vbDefaultButton2 makes No the default answer, so pressing Enter cancels the
            ' generation.
            If MsgBox("Confirma Gerar Nota Fiscal de Devolução da Ordem de Serviço Nr: " & lbl_Cod.Text & "?", vbApplicationModal + vbDefaultButton2 + vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then

                Call Loading_Fim(False)


                Exit Sub

            End If

            ' The temporary table is shared by all users and keyed by CD_USUARIO. Deleting this
            ' user's rows first keeps rows from an earlier run from being mixed into this note.
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            'Limpa tabela de Itens Para a Nota Fiscal
            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
            Application.DoEvents()
            ' The order code is copied both into CD_LANCAMENTO and, through CD_ORDEM, into
            ' CD_IMPORTACAO. The item loop later uses CD_IMPORTACAO to find the order whose status
            ' and observation must be updated.
            If Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then

                CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,       CD_ITEM, CD_MATERIAL,     CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_IMPORTACAO, DS_OBS)" & _
                                                "SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_ORDEM,      DS_OBS " & _
                                                "FROM DBO.SEL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & lbl_Cod.Text)
            Else

                MsgBox("Nenhum Produto foi Informado na Ordem de Serviço Atual!" & vbCrLf & "Impossível Gerar Nota Fiscal.", vbExclamation, My.Application.Info.Title)

                Call Loading_Fim(False)
                Exit Sub

            End If
            'FIM DA ESTRUTURACAO DA TABELA TEMPORARIA DE ITENS DA NOTA

            frm_Principal.st_Status.Text = "Aguarde... Verificando Produtos / Serviços da OS."
            Application.DoEvents()

            ' This second count checks the temporary table itself, that is, the rows the INSERT
            ' ... SELECT actually produced from SEL_ORDEM_SERVICO_ITENS for this user.
            If Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "CD_USUARIO = " & Codigo_Usuario) <= 0 Then
                MsgBox("Nenhum Produto / Serviço Informado na Ordem de Serviço Atual!" & vbCrLf & "Nota Fiscal não pode ser Gerada.", vbExclamation, My.Application.Info.Title)
                Call Loading_Fim(False)
                Exit Sub
            End If


            frm_Principal.st_Status.Text = "Aguarde... Buscando Série NF/NF-e."
            Application.DoEvents()
            ' The note series comes from the service order configuration of the current company
            ' and branch; a non-numeric result means no series is configured.
            cdSerieNF = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SERIE_PADRAO_NF", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")


            'Verifica o Código da Serie Para Lançar a NF!
            If Not IsNumeric(cdSerieNF) Then
                MsgBox("Nota Fiscal não pode ser Gerada!" & vbCrLf & "Não Existe Nenhuma Série para NF/NF-e Cadastrado. Verifique as Configurações de Ordem de Serviço." & vbCrLf & "[Menu / Faturamento / Ordem de Serviço / Configurações]", vbExclamation, My.Application.Info.Title)
                Call Loading_Fim(False)
                Exit Sub
            End If

            'Tipo de documento de devolução
            If Not IsNumeric(Cod_Tipo_Doc_Devolucao) Then
                MsgBox("Nota Fiscal não pode ser Gerada!" & vbCrLf & "Tipo de Documento de Devolução não Configurado. Verifique as Configurações de Ordem de Serviço." & vbCrLf & "[Menu / Faturamento / Ordem de Serviço / Configurações]", vbExclamation, My.Application.Info.Title)
                Call Loading_Fim(False)
                Exit Sub
            End If


            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Data Saída NF."
            Application.DoEvents()
            ' The branch flag is read as a Boolean. When it is set, the exit date is the server
            ' date formatted as six digits (two-digit year, month, day) and the exit time comes
            ' from Busca_DataHora_Servidor(3). Otherwise both stay empty and are written as NULL.
            Dim X_ATUALIZA_DT_SAIDA_NF As Boolean = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_DATA_HORA_SAIDA_NF", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
            Dim DT_Saida_NF As String = ""
            Dim HR_Saida_NF As String = ""
            If X_ATUALIZA_DT_SAIDA_NF Then
                DT_Saida_NF = Format(Busca_DataHora_Servidor(1), "yyMMdd")
                HR_Saida_NF = Busca_DataHora_Servidor(3)
            End If

            ' Ajusta_NrItens runs before any note data is inserted.
            Call Ajusta_NrItens()

            ' The header is inserted with CD_STATUS 1 and CD_FRETE 1. CLng on the wallet and
            ' payment fields throws on non-numeric text, which sends control to the Catch block.
            ' CONVERT style 112 yields an eight-character yyyymmdd string, so SUBSTRING(...,1,10)
            ' keeps all of it. DS_OBS ends with " - Ordem de Serviço Nr. " and the order code is
            ' appended later. For example, an observation "Troca" for order 123 ends up as "Troca
            ' - Ordem de Serviço Nr.  123 ".
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
            Application.DoEvents()

            'Buscando Inscrição Estadual ST do Cliente ******************************************
            Dim INSC_EST_ST = Get_IE_ST_Entidade(txt_Cliente.Text, Codigo_Empresa, Codigo_Filial, Me)

            'Emitindo Cabeçalho da NOTA FISCAL *****************************************************
            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS (    CD_EMPRESA,             CD_FILIAL,             CD_TIPODOCUMENTO,               CD_ENTIDADE,              CD_STATUS,    CD_ORDEM_SERVICO,        CD_CARTEIRA,                  CD_FORMA_PAGAMENTO,      CD_FRETE,    CD_VENDEDOR,                  CD_USUARIO,             CD_USUARIOAT,           DT_SAIDA,                                                        HR_SAIDA,                                                        CD_SERIE_NF,      DT_EMISSAO,                                         DT_LANCAMENTO,                                      DT_CADASTRO, DT_ATUALIZACAO,  NR_IE_ST,                                                       DS_OBS)" & _
                             "VALUES                             " & _
                                 "(" & Codigo_Empresa & ", " & Codigo_Filial & ", " & Cod_Tipo_Doc_Devolucao & ", " & txt_Cliente.Text & ", " & _
                                 " 1, " & _
                                "       " & lbl_Cod.Text & ", " & CLng(txt_Carteira.Text) & ", " & CLng(txt_FrPagto.Text) & ", 1, " & _
                                "      " & txt_Vendedor.Text & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & _
                                IIf(Not Trim(DT_Saida_NF) = "", "'" & DT_Saida_NF & "'", "NULL") & ", " & _
                                IIf(Not Trim(HR_Saida_NF) = "", "'" & HR_Saida_NF & "'", "NULL") & ", " & _
                                 cdSerieNF & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(),   GETDATE(),   " & _
                                 IIf(IsDBNull(INSC_EST_ST), "NULL", "'" & INSC_EST_ST & "'") & ", '" & Replace(txt_OBS.Text, "'", "''") & _
                               " - Ordem de Serviço Nr. ')")

            ' Busca_Identity returns the CD_NOTA just generated for the header. GravarMD5 is
            ' called now and again after the loop, because the discount and observation updates
            ' change the header row afterwards.
            Dim Num_Nota As String = Busca_Identity("TBL_NOTAS_EMITIDAS")

            GravarMD5(String.Format("CD_NOTA = {0}", Num_Nota), "TBL_NOTAS_EMITIDAS", "")

            Dim Cod_Serv As String = ""

            ' The item block only runs when a note number was obtained. The stored procedures
            ' further down still run with whatever Num_Nota holds.
            If IsNumeric(Num_Nota) Then
                'Buscando Nr da CME pela Fiscal de Operações
                Dim Rst As New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Documento."
                Application.DoEvents()
                ' CursorLocation 3 is ADO's client-side cursor, which makes RecordCount return the
                ' real row count tested below.
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With
                ' The CD_CME of the return document type is the first choice for every product
                ' item. The material-level lookups below are used only when this value is not
                ' numeric.
                SQL = "SELECT CD_CME, DS_CME FROM DBO.SEL_TIPO_DOCUMENTOS WHERE (CD_TIPODOCUMENTO = " & Cod_Tipo_Doc_Devolucao & ")"
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
                SQL = String.Empty

                If Rst.RecordCount > 0 Then
                    If IsNumeric(Rst.Fields("CD_CME").Value) Then
                        Cd_CME = Rst.Fields("CD_CME").Value
                    End If
                    If Not IsDBNull(Rst.Fields("DS_CME").Value) Then
                        DS_CME = Rst.Fields("DS_CME").Value
                    End If
                End If

                Rst.Close()
                Rst = Nothing

                Dim RstS As New ADODB.Recordset

                With RstS
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With


                ' The document-level code and description are saved here and restored at the start
                ' of each product row. A fallback value found for one item therefore never carries
                ' over to the next item.
                Dim Cd_CME_Doc As String = Cd_CME
                Dim DS_CME_Doc As String = DS_CME
                Dim RstItens As New ADODB.Recordset

                With RstItens
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With

                ' Ordering by CD_IMPORTACAO groups rows of the same order, which the Cod_Serv
                ' comparison near the end of the loop relies on to update each order only once.
                SQL = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RstItens, SQL)
                SQL = String.Empty

                If RstItens.RecordCount > 0 Then

                    ' Ite_Venda is the note's own item number. It starts at 1 and advances only
                    ' for non-service rows, so services leave no gaps in TBL_NOTAS_EMITIDAS_ITENS.
                    Dim Ite_Venda As Integer = 1

                    RstItens.MoveFirst()

                    Do While Not RstItens.EOF


                        ' Only rows with X_SERVICO = False are treated as products needing a stock
                        ' nature code, tax rates and a note item. Service rows pass through only
                        ' the CD_IMPORTACAO handling at the end of the loop.
                        If RstItens.Fields("X_SERVICO").Value = False Then
                            Cd_CME = Cd_CME_Doc
                            DS_CME = DS_CME_Doc
                            If Not IsNumeric(Cd_CME) Then

                                ' The second fallback reads CD_CME and DS_CME from this user's
                                ' temporary row, matched by material, order and item.
                                Cd_CME = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & RstItens.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & RstItens.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & RstItens.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                DS_CME = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & RstItens.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & RstItens.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & RstItens.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")

                            End If

                            ' The third fallback reads the material's own codes. RstS is reused
                            ' across iterations, so it is closed first if still open (State 1).
                            ' The comment above refers to Seleciona_Manutencao for the same search
                            ' order.
                            If Not IsNumeric(Cd_CME) Then
                                'Mesma ordem de busca em  Seleciona_Manutencao
                                With RstS
                                    If .State = 1 Then .Close()
                                End With

                                SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & RstItens.Fields("CD_MATERIAL").Value & ")"
                                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RstS, SQL)
                                SQL = String.Empty

                                If Not IsNumeric(Cd_CME) Then

                                    ' Example: with a client in the same state as the company the
                                    ' DUF pair is used, otherwise the FUF pair. A NULL column
                                    ' becomes an empty string, which then fails the IsNumeric test
                                    ' below.
                                    If F_UF_Cliente = UFEmpresa Then

                                        If Not IsDBNull(RstS.Fields("CD_CME_DUF").Value) Then
                                            Cd_CME = RstS.Fields("CD_CME_DUF").Value
                                        Else
                                            Cd_CME = ""
                                        End If

                                        If Not IsDBNull(RstS.Fields("DS_CME_DUF").Value) Then
                                            DS_CME = RstS.Fields("DS_CME_DUF").Value
                                        Else
                                            DS_CME = ""
                                        End If
                                    Else
                                        If Not IsDBNull(RstS.Fields("CD_CME_FUF").Value) Then
                                            Cd_CME = RstS.Fields("CD_CME_FUF").Value
                                        Else
                                            Cd_CME = ""
                                        End If

                                        If Not IsDBNull(RstS.Fields("DS_CME_FUF").Value) Then
                                            DS_CME = RstS.Fields("DS_CME_FUF").Value
                                        Else
                                            DS_CME = ""
                                        End If
                                    End If

                                End If

                                RstS.Close()

                            End If

                            ' If no numeric code was found after all fallbacks the whole
                            ' generation is aborted. Transacao_Cancelar is called, the user is
                            ' told which product is missing its configuration, and the items
                            ' recordset and loading indicator are closed before exiting.
                            If Not IsNumeric(Cd_CME) Then
                                Call Transacao_Cancelar(Me)

                                MsgBox("Natureza do Estoque do Produto: " & RstItens.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbCrLf & "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", vbExclamation, My.Application.Info.Title)

                                RstItens.Close()
                                RstItens = Nothing

                                Call Loading_Fim(False)

                                Exit Sub

                            End If

                        End If


                        ' For rows linked to an order the starting ICMS rate comes from the
                        ' temporary row. INSS, IRRF and CSLL are shared form fields reset to zero
                        ' for every row, as are PIS and COFINS just below, so rates from a
                        ' previous item never carry over.
                        If IsNumeric(RstItens.Fields("CD_IMPORTACAO").Value) Then
                            AL_ICMS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & RstItens.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & RstItens.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                            Aliquota_INSS = "0,00"
                            Aliquota_IRRF = "0,00"
                            Aliquota_CSLL = "0,00"
                        Else
                            AL_ICMS = "0,00"
                            Aliquota_INSS = "0,00"
                            Aliquota_IRRF = "0,00"
                            Aliquota_CSLL = "0,00"
                        End If

                        Al_PIS = "0"
                        Al_COFINS = "0"

                        If RstItens.Fields("X_SERVICO").Value = False Then
                            ' Only the first row of the first table of the tax grid (client,
                            ' material, client state) is used. When the grid returns no table or
                            ' no rows, the ICMS rate and reduction come from Get_Aliquota_ICMS and
                            ' Validar_Reducao instead.
                            GradeTributaria = Get_Grade_Tributaria(Me, "", txt_Cliente.Text, RstItens.Fields("CD_MATERIAL").Value, F_UF_Cliente, False, 0, 0)

                            If GradeTributaria.Tables.Count > 0 Then

                                If GradeTributaria.Tables(0).Rows.Count > 0 Then

                                    If IsNumeric(GradeTributaria.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString) Then
                                        If Not IsNumeric(Cd_CME) Then
                                            Cd_CME = GradeTributaria.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString
                                            DS_CME = GradeTributaria.Tables(0).Rows(0).Item("DS_CME_SAIDA").ToString
                                        End If
                                    End If

                                    ' A positive reduction from the grid wins. Otherwise
                                    ' Validar_Reducao is asked with the material code and the
                                    ' current PR_Reducao value.
                                    If CDbl(GradeTributaria.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString) > 0 Then
                                        PR_Reducao = GradeTributaria.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString
                                    Else
                                        PR_Reducao = Validar_Reducao(Me, RstItens.Fields("CD_MATERIAL").Value, PR_Reducao)
                                    End If

                                    ' The grid's margin column becomes Aliquota_ST and its
                                    ' substitution ICMS column becomes Aliquota_Interna. These are
                                    ' written to AL_MARGEM_SUBST and Al_ICMS_SUBST respectively.
                                    Aliquota_ST = GradeTributaria.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString

                                    AL_ICMS = GradeTributaria.Tables(0).Rows(0).Item("AL_ICMS").ToString

                                    Aliquota_Interna = GradeTributaria.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString

                                    ' PIS and COFINS are replaced only when the grid value is
                                    ' above zero; otherwise they stay at the "0" set for this row.
                                    If CDbl(GradeTributaria.Tables(0).Rows(0).Item("AL_PIS").ToString) > 0 Then
                                        Al_PIS = GradeTributaria.Tables(0).Rows(0).Item("AL_PIS").ToString
                                    End If

                                    If CDbl(GradeTributaria.Tables(0).Rows(0).Item("AL_COFINS").ToString) > 0 Then
                                        Al_COFINS = GradeTributaria.Tables(0).Rows(0).Item("AL_COFINS").ToString
                                    End If

                                Else


                                    AL_ICMS = Get_Aliquota_ICMS(RstItens.Fields("CD_MATERIAL").Value, AL_ICMS)

                                    PR_Reducao = Validar_Reducao(Me, RstItens.Fields("CD_MATERIAL").Value, PR_Reducao)

                                End If
                            Else


                                AL_ICMS = Get_Aliquota_ICMS(RstItens.Fields("CD_MATERIAL").Value, AL_ICMS)

                                PR_Reducao = Validar_Reducao(Me, RstItens.Fields("CD_MATERIAL").Value, PR_Reducao)


                            End If
                        End If

                        'Verificando se Ira Ajustar e Importar as Observações Para a NF *************************************************************
                        If RstItens.Fields("X_SERVICO").Value = False Then


                            frm_Principal.st_Status.Text = "Aguarde... Buscando Configurações da Ordem de Serviço."
                            Application.DoEvents()
                            ' The configuration flag is read again for every product row. When it
                            ' is set, the temporary row's DS_OBS is copied into
                            ' DS_INFO_ADICIONAL_NFE; otherwise that column is left out of the
                            ' insert.
                            If Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_IMPORTAR_OBS_ITEM_OS_PARA_NF", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "") Then

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                                Application.DoEvents()
                                ' Each rate goes through CDbl and then has its comma replaced with
                                ' a dot, so a value such as "18,5" becomes 18.5 and is written
                                ' into the SQL as 18.5. DS_CME has its quotes doubled for the
                                ' string literal. Only the temporary row with this CD_ITEM is
                                ' copied, and it is stored under the note item number Ite_Venda.
                                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA,                CD_ITEM,         CD_VENDEDOR,              CD_MATERIAL,     CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,      CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE,     AL_ICMS,                                         AL_PIS,                               AL_COFINS,                                    Al_ICMS_SUBST,                                     AL_MARGEM_SUBST,                                 PR_REDUCAO, AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO_ITEM, PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO)" & _
                                                   "SELECT                                " & Num_Nota & ", " & Ite_Venda & ", " & txt_Vendedor.Text & ", CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cd_CME & ", '" & Replace(DS_CME, "'", "''") & "', CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE, " & Replace(CDbl(AL_ICMS), ",", ".") & ", " & Replace(CDbl(Al_PIS), ",", ".") & " , " & Replace(CDbl(Al_COFINS), ",", ".") & " ,  " & Replace(CDbl(Aliquota_Interna), ",", ".") & ", " & Replace(CDbl(Aliquota_ST), ",", ".") & ", " & Replace(CDbl(PR_Reducao), ",", ".") & ", AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO,      PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, DS_OBS,                GETDATE() " & _
                                                   "FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & RstItens.Fields("CD_ITEM").Value)

                            Else
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                                Application.DoEvents()
                                ' This branch runs through Executar_Consulta, and PR_REDUCAO goes
                                ' in as the trailing CDbl(PR_Reducao) argument matching the ?
                                ' placeholder instead of being concatenated into the text.
                                Executar_Consulta("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA,                CD_ITEM,         CD_VENDEDOR,              CD_MATERIAL,     CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,      CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE,     AL_ICMS,                                             AL_PIS,                          AL_COFINS,                                     Al_ICMS_SUBST,                                     AL_MARGEM_SUBST,                                 PR_REDUCAO, AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO_ITEM, PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, DT_ATUALIZACAO)" & _
                                                   "SELECT                                " & Num_Nota & ", " & Ite_Venda & ", " & txt_Vendedor.Text & ", CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cd_CME & ", '" & Replace(DS_CME, "'", "''") & "', CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE, " & Replace(CDbl(AL_ICMS), ",", ".") & ", " & Replace(CDbl(Al_PIS), ",", ".") & " , " & Replace(CDbl(Al_COFINS), ",", ".") & " ,  " & Replace(CDbl(Aliquota_Interna), ",", ".") & ", " & Replace(CDbl(Aliquota_ST), ",", ".") & ", ?, AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO,      PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, GETDATE() " & _
                                                   "FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & RstItens.Fields("CD_ITEM").Value, CDbl(PR_Reducao))
                            End If


                            ' Each item row is hashed right after its insert, keyed by the note
                            ' number and the note item number.
                            GravarMD5(String.Format("CD_NOTA = {0} AND CD_ITEM = {1}", Num_Nota, Ite_Venda), "TBL_NOTAS_EMITIDAS_ITENS", "")

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Número de Série - Item " & Ite_Venda & "."
                            Application.DoEvents()
                            'se houver número de série na ordem de serviço - carrego
                            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE (CD_NOTA,            CD_ITEM,     CD_ITEM_NF,      CD_USUARIO,             CD_USUARIOAT,       CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_NR_SERIE, DS_OBS, NR_QUANTIDADE)" & _
                                               "SELECT                                              " & Num_Nota & ", CD_ITEM, " & Ite_Venda & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_NR_SERIE, DS_OBS, NR_QUANTIDADE_ORDEM " & _
                                               "FROM DBO.TBL_ORDEM_SERVICO_NUMEROS_SERIE WHERE CD_ORDEM = " & lbl_Cod.Text & " AND CD_ITEM_ORDEM = " & Ite_Venda)
                            'Fim Número de Série


                            Ite_Venda = Ite_Venda + 1


                        End If


                        ' Cod_Serv remembers the last order handled. Because rows are sorted by
                        ' CD_IMPORTACAO, the status update, discount and observation append run
                        ' once per distinct order, not once per item.
                        If IsNumeric(RstItens.Fields("CD_IMPORTACAO").Value) Then

                            If Cod_Serv <> RstItens.Fields("CD_IMPORTACAO").Value.ToString Then

                                Cod_Serv = RstItens.Fields("CD_IMPORTACAO").Value

                                frm_Principal.st_Status.Text = "Atualizando Status da Ordem de Serviço."
                                Application.DoEvents()
                                ' Setting the order to status 2 and re-hashing it marks the order
                                ' as invoiced once its note is written.
                                CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & Cod_Serv)

                                GravarMD5(String.Format("CD_ORDEM = {0}", Cod_Serv), "TBL_ORDEM_SERVICO", "")


                                ' The form's discount is added to the note's existing VL_DESCONTO,
                                ' not assigned. CDbl throws on a non-numeric field, which ends in
                                ' the Catch block.
                                If CDbl(txt_VlDesconto.Text) > 0 Then
                                    frm_Principal.st_Status.Text = "Atualizando Valor do Desconto."
                                    Application.DoEvents()
                                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_DESCONTO = VL_DESCONTO + " & Replace(CDbl(txt_VlDesconto.Text), ",", ".") & " WHERE CD_NOTA = " & Num_Nota)
                                End If


                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                Application.DoEvents()
                                ' This completes the header observation started at insert time by
                                ' appending the order code between spaces.
                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = DS_OBS + ' " & Cod_Serv & " ' WHERE CD_NOTA = " & Num_Nota)
                            End If
                        End If

                        Application.DoEvents()

                        RstItens.MoveNext()

                    Loop

                    GravarMD5(String.Format("CD_NOTA = {0}", Num_Nota), "TBL_NOTAS_EMITIDAS", "")

                End If

                RstItens.Close()
                RstItens = Nothing

                RstS = Nothing
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."
            Application.DoEvents()

            ' The note's volumes are calculated first. Then cost apportionment and totalling run
            ' in the order rateio, total, rateio, total for the new note.
            CnBanco.Execute("SP_CALCULA_VOLUMES_NOTAS_EMITIDAS " & Num_Nota & ", " & Codigo_Empresa)

            CnBanco.Execute(String.Format("EXEC SP_RATEIO_CUSTO_NOTAS_EMITIDAS {0}, -1 ", Num_Nota))

            CnBanco.Execute("EXEC SP_TOTAL_NOTAS_EMITIDAS " & Num_Nota)

            CnBanco.Execute(String.Format("EXEC SP_RATEIO_CUSTO_NOTAS_EMITIDAS {0}, -1 ", Num_Nota))

            CnBanco.Execute("EXEC SP_TOTAL_NOTAS_EMITIDAS " & Num_Nota)


            ' The loading indicator is closed before the complement and the order reload, which
            ' run on their own after the note itself is complete.
            Call Loading_Fim(False)

            'GRAVANDO COMPLEMENTO DE NF
            gerarComplementoNf(Num_Nota, txt_Codigo.Text, True)

            ' Reloading the order refreshes the form, for example with the status set to 2 in the
            ' loop.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

            MsgBox("LANÇAMENTO DE GERADO COM SUCESSO!" & vbCrLf & _
                   "Código de Lançamento Número: " & Num_Nota, vbInformation, My.Application.Info.Title)

            ' After the message, Codigo_Pesquisado holds the new note number instead of the order
            ' code. The comparison with 0 converts the string implicitly, so a non-numeric value
            ' would raise an error handled by the Catch block.
            Codigo_Pesquisado = Num_Nota

            Num_Nota = String.Empty
            Cod_Serv = String.Empty

            If Codigo_Pesquisado > 0 Then

                ' frm_Nome is set to "CHAMOU_CADASTRO" before the notes form is opened.
                frm_Nome = "CHAMOU_CADASTRO"

                ' Disposing an open default instance makes the next reference to frm_Outras_Notas
                ' create a fresh form, which CentraMDIFilho then opens as an MDI child of
                ' frm_Principal.
                If Not frm_Outras_Notas.IsDisposed Then
                    Call frm_Outras_Notas.Dispose()
                End If

                Call CentraMDIFilho(dalroLor.frm_Principal, dalroLor.frm_Outras_Notas, 0)


            End If

        Catch ex As Exception

            ' Transacao_Cancelar is wrapped in its own Try so that a failure while cancelling
            ' cannot replace the original exception, which is always the one passed to
            ' Trata_Erros.
            Try

                Call Transacao_Cancelar(Me)

            Catch

            End Try

            ' The error is reported with the method name from reflection and the form name, so the
            ' message identifies where the failure happened.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

End Class
