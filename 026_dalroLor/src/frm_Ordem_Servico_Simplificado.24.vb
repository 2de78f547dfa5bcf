' Turns the service order shown on the form into an incoming "outras" fiscal note. The method
' checks the order, client, seller, the client's pending debts and whether the order is already
' linked to a note, then copies the order's items into the per-user table
' TMP_IMPORTAR_LANCAMENTOS. Inside a transaction it inserts the TBL_NOTAS_EMITIDAS header and
' walks the copied rows, working out each product's CME and tax rates and inserting its note item
' and serial numbers. After the commit it runs the apportionment and totals procedures, reloads
' the order and opens frm_Outras_Notas on the new note.
Imports System.Data.SqlClient
Imports System.Drawing.Graphics
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.FormBase
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.UI
Imports System.Runtime
Imports System.IO.File
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresaria.DBO
Imports IntegradorTerceiroDocFiscal

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

#Region " Variáveis "

#End Region

#Region " Procedimentos "

    ''' <summary>
    ''' Works only on the order whose code is in lbl_Cod. It relies on form-level state that other
    ''' members also use: Codigo_Pesquisado, Cod_Tipo_Doc_Entrada, the Aliquota_* and Al_* fields,
    ''' and the shared connection CnBanco.
    ''' </summary>
    Private Sub Gera_Nota_Entrada_Outras_NF()
        Try

            ' Holds the SELECT text for each recordset opened below. It is cleared after each
            ' Abrir_RecordSet call so that no earlier query is reused by mistake.
            Dim vSql As String = ""

            ' With no numeric order code there is no saved order to bill, so the method returns
            ' without any message.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' While the edit button is disabled, the form is saved with Gravar(0) and read back
            ' through Localizar. This way every query below reads the stored order rather than
            ' values that exist only on screen.
            If Not Me.btn_Editar.Enabled Then
                Gravar(0)
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            End If


            ' Seller and client codes are both concatenated straight into the SQL below. A blank
            ' or non-numeric value here is flagged on the shared ErrorProvider instead of being
            ' allowed to reach the database.
            If Not IsNumeric(txt_Vendedor.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Para Gerar Nota Fiscal o Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Para Gerar Nota Fiscal o Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Verifica_ErrorProvider checks every error set on the form's provider, not just the
            ' two set above. Any field still marked as invalid therefore blocks generation, and
            ' the focus moves to the first field with an error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The pending-debt check runs only when both X_ flags are on and
            ' Get_Pendencias_Cliente reports open receivables (VL_SALDO > 0) for this client. If
            ' the user declines the prompt, or the authorization form leaves X_Autorizou_Credito
            ' false, the method ends before anything is written.
            If X_Valida_Pendencia_Financeira_NF AndAlso X_Exibir_Pendecia_Financeira AndAlso Get_Pendencias_Cliente(Me.txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, txt_Status_Situacao.Text) Then
                If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    ' frm_Chamou is set to this form's name before the credit-authorization form
                    ' is shown modally.
                    frm_Chamou = Me.Name

                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                    If Not X_Autorizou_Credito Then Exit Sub
                Else
                    Exit Sub
                End If

            End If

            ' Starts the loading indicator. Each validation exit from here on closes it again with
            ' Loading_Fim(False) before returning.
            Loading_Inicia(False)

            ' These rates are declared as strings and start as "0" through implicit conversion.
            ' They live outside the item loop, so on any path that does not assign them, an item
            ' keeps the value left by the previous item.
            Dim vAliquota_ICMS As String = 0
            Dim vAliquota_ICMS_Substituicao As String = 0
            Dim vMargem_Bruta As String = 0
            Dim vPercentual_Reducao As String = 0

            ' The client's UF is read once. For each product it is compared with the company UF
            ' from the status bar to choose between the material's _DUF and _FUF columns.
            Dim vDsUF_Destino As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_UF", "DBO.SEL_CLIENTES", "CD_ENTIDADE = " & Me.txt_Cliente.Text, "", "")
            Dim vDsUF_Empresa As String = frm_Principal.st_UF.Text
            Dim vDs_CME As String = ""
            Dim vCd_CME As String = ""
            Dim vCd_CME_TipoDoc As String = ""
            Dim vDs_CME_TipoDoc As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Verificando Vinculo da Ordem de Serviço com Outra Nota Fiscal."

            Application.DoEvents()

            ' A note whose CD_ORDEM_SERVICO_ENTRADA equals this order means the order has already
            ' been used. The same column is filled in by the header insert below, so running the
            ' method twice on one order stops at this point.
            Dim vCdNota As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_NOTA", "TBL_NOTAS_EMITIDAS", "CD_ORDEM_SERVICO_ENTRADA = " & Me.lbl_Cod.Text, "", "")

            If IsNumeric(vCdNota) Then
                MsgBox("Ordem de Serviço já Lançada no Lançamento de Entrada Outras Nr: " & vCdNota, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Loading_Fim(False)

                Exit Sub

            Else
                ' DefaultButton2 makes "No" the default answer, so pressing Enter does not create
                ' a note.
                If MsgBox("Confirma Gerar Nota Fiscal de Entrada da Ordem de Serviço Nr: " & Me.lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Loading_Fim(False)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' TMP_IMPORTAR_LANCAMENTOS is shared by all users and split by CD_USUARIO. Only this
            ' user's rows are cleared, so leftovers from an earlier run cannot join this note.
            ' This happens before any transaction, so the rows are not restored if the note later
            ' fails.
            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
            Application.DoEvents()

            ' The count is taken on TBL_ORDEM_SERVICO_ITENS, but the rows are copied from the
            ' grouped view SEL_ORDEM_SERVICO_ITENS_AGRUPADA. CD_IMPORTACAO takes the order code,
            ' and VL_TOTAL is recomputed from quantity times unit price, for example 3 × 10.50 =
            ' 31.50. Every copied row starts with CD_ITEM 1.
            If Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                "(CD_LANCAMENTO,       " &
                                "CD_ITEM, " &
                                "CD_MATERIAL,     " &
                                "CD_USUARIO,         " &
                                "NR_QUANTIDADE, " &
                                "VL_UNITARIO, " &
                                "VL_TOTAL,                    " &
                                "DS_MATERIAL, " &
                                "DS_UNIDADE, " &
                                "VL_DESCONTO, " &
                                "PR_DESCONTO, " &
                                "PR_COMISSAO, " &
                                "CD_IMPORTACAO, " &
                                "DS_OBS)" &
                            "SELECT                                " & Me.lbl_Cod.Text & ", " &
                            "1, " &
                                "      " &
                            "CD_MATERIAL, " &
                            "" & Variaveis.Codigo_Usuario & ", " &
                            "NR_QUANTIDADE, " &
                            "VL_UNITARIO, " &
                            "NR_QUANTIDADE * VL_UNITARIO, " &
                            "DS_MATERIAL, " &
                            "DS_UNIDADE, " &
                            "VL_DESCONTO, " &
                            "PR_DESCONTO, " &
                            "PR_COMISSAO, " &
                            "CD_ORDEM,      " &
                            "DS_OBS " &
                            "FROM DBO.SEL_ORDEM_SERVICO_ITENS_AGRUPADA " &
                            "WHERE CD_ORDEM = " & Me.lbl_Cod.Text)
            Else
                MsgBox("Nenhum Produto foi Informado na Ordem de Serviço Atual!" & vbNewLine &
                       "Impossível Gerar Nota Fiscal.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Loading_Fim(False)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Produtos / Serviços da OS."
            Application.DoEvents()

            ' This second count reads the staged rows themselves. It catches the case where the
            ' order has item rows but the grouped view returned nothing to copy.
            If Not Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "CD_USUARIO = " & Variaveis.Codigo_Usuario) > 0 Then
                MsgBox("Nenhum Produto / Serviço Informado na Ordem de Serviço Atual!" & vbNewLine &
                       "Nota Fiscal não pode ser Gerada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Loading_Fim(False)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Série NF/NF-e."
            Application.DoEvents()

            ' The note series comes from the service-order settings for the current company and
            ' branch. A missing or non-numeric value stops generation before the header is
            ' created.
            Dim Cod_Serie_NF As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SERIE_PADRAO_NF", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")

            If Not IsNumeric(Cod_Serie_NF) Then
                MsgBox("Nota Fiscal não pode ser Gerada!" & vbNewLine &
                       "Não Existe Nenhuma Série para NF/NF-e Cadastrado. Verifique as Configurações de Ordem de Serviço." & vbNewLine &
                       "[Menu / Faturamento / Ordem de Serviço / Configurações]", MsgBoxStyle.Exclamation, My.Application.Info.Title)


                Loading_Fim(False)

                Exit Sub
            End If

            ' Cod_Tipo_Doc_Entrada is the document type for incoming notes. It feeds the header,
            ' the carteira and payment-form lookups, and the default CME query, so it must be
            ' numeric before any of these run.
            If Not IsNumeric(Me.Cod_Tipo_Doc_Entrada) Then
                MsgBox("Nota Fiscal não pode ser Gerada!" & vbNewLine &
                       "Tipo de Documento de Entrada não Configurado. Verifique as Configurações de Ordem de Serviço." & vbNewLine &
                       "[Menu / Faturamento / Ordem de Serviço / Configurações]", MsgBoxStyle.Exclamation, My.Application.Info.Title)


                Loading_Fim(False)

                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Data Saída NF."
            Application.DoEvents()

            ' When the branch flag is on, the exit date is stored as server date formatted yyMMdd
            ' and the time comes from Busca_DataHora_Servidor(3). When it is off, both stay empty
            ' and the header insert writes NULL for them.
            Dim X_Data_Hora_Saida As Boolean = CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_DATA_HORA_SAIDA_NF", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", ""))
            Dim vHRSaida As String = ""
            Dim vDTSaida As String = ""

            If X_Data_Hora_Saida Then
                vDTSaida = Format(Busca_DataHora_Servidor(1), "yyMMdd")
                vHRSaida = Busca_DataHora_Servidor(3)
            End If

            ' Called after the staged rows exist and before they are read back in the item loop.
            Ajusta_NrItens()

            Dim vCdCarteira As String
            Dim vCdFrmPgto As String

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
            Application.DoEvents()


            ' The document type may set its own carteira and payment form. When it does not, the
            ' values typed on the form are used instead.
            vCdCarteira = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CARTEIRA", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & Me.Cod_Tipo_Doc_Entrada, "", "")
            vCdFrmPgto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & Me.Cod_Tipo_Doc_Entrada, "", "")

            Dim Cd_Carteira As Long

            If Not IsNumeric(vCdCarteira) Then
                ' The text is converted implicitly to Long. A non-numeric entry raises an
                ' exception, which the Catch block reports.
                Cd_Carteira = Me.txt_Carteira.Text
            Else
                Cd_Carteira = vCdCarteira
            End If

            Dim Cd_Frm_Pgto As Long

            If Not IsNumeric(vCdFrmPgto) Then
                Cd_Frm_Pgto = Me.txt_FrPagto.Text
            Else
                Cd_Frm_Pgto = vCdFrmPgto
            End If

            ' Everything up to Transacao_Finalizar, the header and all items, runs inside this
            ' transaction. If it cannot be started, the method returns at once.
            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            ' CD_STATUS and CD_FRETE are fixed at 1, and CD_ORDEM_SERVICO_ENTRADA links the note
            ' back to the order checked above. CONVERT style 112 yields yyyymmdd, which is eight
            ' characters, so SUBSTRING(…, 1, 10) keeps it whole. The observation ends with " -
            ' Ordem de Serviço Nr. " so the order code can be appended further down.
            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS (    CD_EMPRESA,             CD_FILIAL,             CD_TIPODOCUMENTO,             CD_ENTIDADE, " &
                                                                "     CD_STATUS,    CD_ORDEM_SERVICO_ENTRADA,   CD_CARTEIRA,       CD_FORMA_PAGAMENTO,  CD_FRETE,   CD_VENDEDOR," &
                                                                "                 CD_USUARIO,             CD_USUARIOAT,           DT_SAIDA, " &
                                                                "                                                       HR_SAIDA, " &
                                                        "                                                       CD_SERIE_NF, " &
                                                        "     DT_EMISSAO, " &
                                                        "                                         DT_LANCAMENTO, " &
                                                        "                                      DT_CADASTRO, DT_ATUALIZACAO,      DS_OBS)" &
                                                        "VALUES                             (" & Variaveis.Codigo_Empresa & ", " &
                                                                                        "" & Variaveis.Codigo_Filial & ", " &
                                                                                        "" & Cod_Tipo_Doc_Entrada & ", " &
                                                                                        "" & Me.txt_Cliente.Text & ", " &
                                                                                        " 1, " &
                                                                                        "       " & Me.lbl_Cod.Text & ", " &
                                                                                        "" & Cd_Carteira & ", " &
                                                                                        "" & Cd_Frm_Pgto & ", " &
                                                                                        "1, " &
                                                                                        "      " & Me.txt_Vendedor.Text & ", " &
                                                                                        "" & Variaveis.Codigo_Usuario & ", " &
                                                                                        "" & Variaveis.Codigo_Usuario & ", " &
                                                                "" & IIf(Trim(vDTSaida) <> "", "'" & vDTSaida & "'", "NULL") & ", " &
                                                                "" & IIf(Trim(vHRSaida) <> "", "'" & vHRSaida & "'", "NULL") & ", " &
                                                        "" & Cod_Serie_NF & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(), " &
                                                        "  GETDATE(),      '" & Strings.Replace(Me.txt_OBS.Text, "'", "''") & " - Ordem de Serviço Nr. ')")


            ' Busca_Identity reads the key generated by the insert above. The result is the
            ' CD_NOTA used by every item, serial-number and update statement that follows.
            vCdNota = Busca_Identity("TBL_NOTAS_EMITIDAS")

            ' The header's MD5 is recorded here and recorded again after the totals procedure
            ' changes the header.
            GravarMD5(String.Format("CD_NOTA = {0}", vCdNota), "TBL_NOTAS_EMITIDAS", "")

            Dim vCD_Importacao_Alterado As String = ""

            If IsNumeric(vCdNota) Then

                Dim rsTipoDoc As New ADODB.Recordset
                Dim rsMateriais As ADODB.Recordset
                Dim rsConsulta As ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Documento."
                Application.DoEvents()

                ' A client-side cursor is used so that RecordCount gives the real row count tested
                ' below.
                With rsTipoDoc

                    .ActiveConnection = CnBanco
                    .CursorLocation = Mivorio.Empresarial.Negocios.Tipos_DataBase.CursorLocationEnum.adUseClient

                End With

                vSql = "SELECT CD_CME, " &
                    "DS_CME " &
                    "FROM DBO.SEL_TIPO_DOCUMENTOS WHERE (CD_TIPODOCUMENTO = " & Cod_Tipo_Doc_Entrada & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsTipoDoc, vSql)

                vSql = String.Empty

                If rsTipoDoc.RecordCount > 0 Then
                    If IsNumeric(rsTipoDoc.Fields("CD_CME").Value) Then
                        vCd_CME = rsTipoDoc.Fields("CD_CME").Value
                    End If

                    If Not IsDBNull(rsTipoDoc.Fields("DS_CME").Value) Then
                        vDs_CME = rsTipoDoc.Fields("DS_CME").Value
                    End If
                End If

                rsTipoDoc.Close()

                ' The document type's CME is saved separately so that each item can start again
                ' from it. Fallback lookups for one product must not carry over to the next.
                vCd_CME_TipoDoc = vCd_CME
                vDs_CME_TipoDoc = vDs_CME

                rsTipoDoc = Nothing

                rsConsulta = New ADODB.Recordset
                rsMateriais = New ADODB.Recordset

                With rsConsulta

                    .ActiveConnection = CnBanco
                    .CursorLocation = Mivorio.Empresarial.Negocios.Tipos_DataBase.CursorLocationEnum.adUseClient

                End With

                With rsMateriais

                    .ActiveConnection = CnBanco
                    .CursorLocation = Mivorio.Empresarial.Negocios.Tipos_DataBase.CursorLocationEnum.adUseClient

                End With

                ' Ordering by CD_IMPORTACAO keeps equal import codes next to each other. The
                ' observation update at the end of the loop relies on this to append each code
                ' only once.
                vSql = "SELECT CD_LANCAMENTO, " &
                "CD_ITEM, " &
                "CD_IMPORTACAO, " &
                "CD_TIPO_DOCUMENTO, " &
                "DS_MATERIAL, " &
                "CD_MATERIAL, " &
                "X_SERVICO " &
                "FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsMateriais, vSql)

                vSql = String.Empty

                If rsMateriais.RecordCount > 0 Then
                    ' vItem is the item number inside the note. It grows only for product rows, so
                    ' service rows leave no gap in the numbering.
                    Dim vItem As Integer = 1

                    rsMateriais.MoveFirst()

                    Do While Not rsMateriais.EOF

                        ' Only rows with X_SERVICO false need a CME. Service rows skip the CME
                        ' resolution, the tax-grid lookup and the item insert, and only take part
                        ' in the observation update.
                        If rsMateriais.Fields("X_SERVICO").Value = False Then
                            vCd_CME = vCd_CME_TipoDoc
                            vDs_CME = vDs_CME_TipoDoc

                            ' CME is resolved in this order: the document type, then the staged
                            ' row, then the material's _DUF or _FUF columns. If all three are
                            ' empty, the whole note is rolled back.
                            If Not IsNumeric(vCd_CME) Then
                                vCd_CME = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & rsMateriais.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & rsMateriais.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rsMateriais.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")

                                vDs_CME = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & rsMateriais.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & rsMateriais.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rsMateriais.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")
                            End If

                            If Not IsNumeric(vCd_CME) Then
                                With rsConsulta

                                    ' rsConsulta is reused for every product. A recordset still
                                    ' open from an earlier item is closed before the next query is
                                    ' opened.
                                    If .State = 1 Then
                                        .Close()
                                    End If

                                End With

                                vSql = "SELECT CD_CME_DUF, " &
                                   "CD_CME_FUF, " &
                                   "DS_CME_DUF, " &
                                   "DS_CME_FUF " &
                                   "FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & rsMateriais.Fields("CD_MATERIAL").Value & ")"

                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsConsulta, vSql)

                                vSql = String.Empty

                                If Not IsNumeric(vCd_CME) Then
                                    ' When the client's UF equals the company's UF, the _DUF
                                    ' columns are used, and otherwise the _FUF columns. A NULL
                                    ' column clears the value, so the check that follows aborts
                                    ' the note.
                                    If vDsUF_Destino = vDsUF_Empresa Then
                                        If Not IsDBNull(rsConsulta.Fields("CD_CME_DUF").Value) Then
                                            vCd_CME = rsConsulta.Fields("CD_CME_DUF").Value
                                        Else
                                            vCd_CME = ""
                                        End If

                                        If Not IsDBNull(rsConsulta.Fields("DS_CME_DUF").Value) Then
                                            vDs_CME = rsConsulta.Fields("DS_CME_DUF").Value
                                        Else
                                            vDs_CME = ""
                                        End If
                                    Else
                                        If Not IsDBNull(rsConsulta.Fields("CD_CME_FUF").Value) Then
                                            vCd_CME = rsConsulta.Fields("CD_CME_FUF").Value
                                        Else
                                            vCd_CME = ""
                                        End If

                                        If Not IsDBNull(rsConsulta.Fields("DS_CME_FUF").Value) Then
                                            vDs_CME = rsConsulta.Fields("DS_CME_FUF").Value
                                        Else
                                            vDs_CME = ""
                                        End If
                                    End If
                                End If

                                rsConsulta.Close()
                            End If

                            If Not IsNumeric(vCd_CME) Then
                                ' The transaction is rolled back before the message box is shown.
                                ' This undoes the header and any items already inserted for this
                                ' note.
                                Transacao_Cancelar(Me)

                                MsgBox("Natureza do Estoque do Produto: " & rsMateriais.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine &
                                         "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                rsMateriais.Close()
                                rsMateriais = Nothing

                                Loading_Fim(False)

                                Exit Sub
                            End If
                        End If

                        ' Rows that came from the order carry a numeric CD_IMPORTACAO, so their
                        ' staged AL_ICMS is used as the starting rate. Otherwise the rate starts
                        ' at "0,00". The INSS, IRRF and CSLL fields are zeroed in both cases.
                        If IsNumeric(rsMateriais.Fields("CD_IMPORTACAO").Value) Then
                            vAliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & rsMateriais.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rsMateriais.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")
                            Aliquota_INSS = "0,00"
                            Aliquota_IRRF = "0,00"
                            Aliquota_CSLL = "0,00"
                        Else
                            vAliquota_ICMS = "0,00"
                            Aliquota_INSS = "0,00"
                            Aliquota_IRRF = "0,00"
                            Aliquota_CSLL = "0,00"
                        End If

                        ' PIS and COFINS are reset for every row, so a rate set by the tax grid
                        ' for one product cannot pass on to the next.
                        Al_COFINS = 0
                        Al_PIS = 0

                        If rsMateriais.Fields("X_SERVICO").Value = False Then
                            ' The tax grid is looked up by client, material and destination UF.
                            ' Its first row gives the margin, the ICMS and ICMS-ST rates, and PIS
                            ' and COFINS when these are above zero. The reduction percentage comes
                            ' from the grid when it is positive, and from Validar_Reducao
                            ' otherwise.
                            Dim dsGradeTributaria As DataSet = Get_Grade_Tributaria(Me, "", Me.txt_Cliente.Text, rsMateriais.Fields("CD_MATERIAL").Value, vDsUF_Destino, False, 0, 0)

                            If dsGradeTributaria.Tables.Count > 0 Then
                                If dsGradeTributaria.Tables(0).Rows.Count > 0 Then
                                    If IsNumeric(dsGradeTributaria.Tables(0).Rows(0)("CD_CME_SAIDA").ToString) Then
                                        ' A grid CME is taken only if no CME was set by the
                                        ' earlier lookups.
                                        If Not IsNumeric(vCd_CME) Then
                                            vCd_CME = dsGradeTributaria.Tables(0).Rows(0)("CD_CME_SAIDA").ToString
                                            vDs_CME = dsGradeTributaria.Tables(0).Rows(0)("DS_CME_SAIDA").ToString
                                        End If
                                    End If

                                    If CDbl(dsGradeTributaria.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString) > 0 Then
                                        vPercentual_Reducao = dsGradeTributaria.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString
                                    Else
                                        vPercentual_Reducao = Validar_Reducao(Me, rsMateriais.Fields("CD_MATERIAL").Value, vPercentual_Reducao)
                                    End If

                                    vMargem_Bruta = dsGradeTributaria.Tables(0).Rows(0)("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                                    vAliquota_ICMS = dsGradeTributaria.Tables(0).Rows(0)("AL_ICMS").ToString
                                    vAliquota_ICMS_Substituicao = dsGradeTributaria.Tables(0).Rows(0)("AL_ICMS_SUBST").ToString

                                    If CDbl(dsGradeTributaria.Tables(0).Rows(0)("AL_PIS").ToString) > 0 Then
                                        Al_PIS = dsGradeTributaria.Tables(0).Rows(0)("AL_PIS").ToString
                                    End If

                                    If CDbl(dsGradeTributaria.Tables(0).Rows(0)("AL_COFINS").ToString) > 0 Then
                                        Al_COFINS = dsGradeTributaria.Tables(0).Rows(0)("AL_COFINS").ToString
                                    End If

                                Else
                                    ' With no grid row, the ICMS rate and reduction fall back to
                                    ' the material's own settings. Margin and ICMS-ST then keep
                                    ' whatever value they already had.
                                    vAliquota_ICMS = Get_Aliquota_ICMS(rsMateriais.Fields("CD_MATERIAL").Value, vAliquota_ICMS)
                                    vPercentual_Reducao = Validar_Reducao(Me, rsMateriais.Fields("CD_MATERIAL").Value, vPercentual_Reducao)
                                End If
                            Else

                                vAliquota_ICMS = Get_Aliquota_ICMS(rsMateriais.Fields("CD_MATERIAL").Value, vAliquota_ICMS)
                                vPercentual_Reducao = Validar_Reducao(Me, rsMateriais.Fields("CD_MATERIAL").Value, vPercentual_Reducao)

                            End If
                        End If

                        ' The Funrural rate is looked up from the CME resolved for this row. For a
                        ' service row, this is whatever vCd_CME still holds.
                        Dim Al_Funrural As String = Get_Aliquota_Funrural(vCd_CME)

                        If rsMateriais.Fields("X_SERVICO").Value = False Then

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Configurações da Ordem de Serviço."
                            Application.DoEvents()

                            ' The settings flag decides whether the staged DS_OBS is copied into
                            ' DS_INFO_ADICIONAL_NFE. Apart from that column, the two inserts are
                            ' the same, and each copies exactly the staged row whose CD_ITEM
                            ' matches the current recordset row.
                            If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_IMPORTAR_OBS_ITEM_OS_PARA_NF", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")) Then
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                                Application.DoEvents()

                                ' Rates are passed through CDbl and then have "," replaced by ".".
                                ' For example, "4,5" becomes 4.5, is rendered as "4,5" under a
                                ' comma-decimal culture, and is sent to SQL as 4.5. The staged
                                ' VL_DESCONTO goes into VL_DESCONTO_ITEM.
                                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA, " &
                               "               CD_ITEM, " &
                               "        CD_VENDEDOR, " &
                               "             CD_MATERIAL, " &
                               "    CD_USUARIO, " &
                               "            CD_USUARIOAT, " &
                               "          CD_CME, " &
                               "          DS_CME, " &
                               "     CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE, AL_FUNRURAL, " &
                               "   AL_ICMS, " &
                               "                                       AL_PIS, " &
                               "                         AL_COFINS, " &
                               "                                 Al_ICMS_SUBST, " &
                               "                                    AL_MARGEM_SUBST, " &
                               "                                PR_REDUCAO, AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO_ITEM, PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO)" &
                               "SELECT                                " & vCdNota & ", " &
                               "" & vItem & ", " &
                               "" & Me.txt_Vendedor.Text & ", " &
                               "CD_MATERIAL, " &
                               "" & Variaveis.Codigo_Usuario & ", " &
                               "" & Variaveis.Codigo_Usuario & ", " &
                               "" & vCd_CME & ", " &
                               "'" & Strings.Replace(vDs_CME, "'", "''") & "', " &
                               "CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE, " & Strings.Replace(CDbl(Al_Funrural), ",", ".") & ", " & Strings.Replace(CDbl(vAliquota_ICMS), ",", ".") & ", " & Strings.Replace(CDbl(Al_PIS), ",", ".") & " , " & Strings.Replace(CDbl(Al_COFINS), ",", ".") & " , " & Strings.Replace(CDbl(vAliquota_ICMS_Substituicao), ",", ".") & ", " & Strings.Replace(CDbl(vMargem_Bruta), ",", ".") & ", " & Strings.Replace(CDbl(vPercentual_Reducao), ",", ".") & ", AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO, " &
                               "     PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, DS_OBS, " &
                               "               GETDATE() " &
                               "FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " " &
                               "AND CD_ITEM = " & rsMateriais.Fields("CD_ITEM").Value)
                            Else
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                                Application.DoEvents()

                                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA, " &
                               "               CD_ITEM, " &
                               "        CD_VENDEDOR, " &
                               "             CD_MATERIAL, " &
                               "    CD_USUARIO, " &
                               "            CD_USUARIOAT, " &
                               "          CD_CME, " &
                               "          DS_CME, " &
                               "     CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE, " &
                               "  AL_FUNRURAL, " &
                               "                                    AL_ICMS, " &
                               "                                         AL_PIS, " &
                               "                           AL_COFINS, " &
                               "                                     Al_ICMS_SUBST, " &
                               "                                    AL_MARGEM_SUBST, " &
                               "                                PR_REDUCAO, AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO_ITEM, PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, DT_ATUALIZACAO)" &
                               "SELECT                                " & vCdNota & ", " &
                               "" & vItem & ", " &
                               "" & Me.txt_Vendedor.Text & ", " &
                               "CD_MATERIAL, " &
                               "" & Variaveis.Codigo_Usuario & ", " &
                               "" & Variaveis.Codigo_Usuario & ", " &
                               "" & vCd_CME & ", " &
                               "'" & Strings.Replace(vDs_CME, "'", "''") & "', " &
                               "CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE, " & Strings.Replace(CDbl(Al_Funrural), ",", ".") & ", " & Strings.Replace(CDbl(vAliquota_ICMS), ",", ".") & ", " & Strings.Replace(CDbl(Al_PIS), ",", ".") & " , " & Strings.Replace(CDbl(Al_COFINS), ",", ".") & " , " & Strings.Replace(CDbl(vAliquota_ICMS_Substituicao), ",", ".") & ", " & Strings.Replace(CDbl(vMargem_Bruta), ",", ".") & ", " & Strings.Replace(CDbl(vPercentual_Reducao), ",", ".") & ", AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO, " &
                               "     PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, " &
                               "GETDATE() " &
                               "FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " " &
                               "AND CD_ITEM = " & rsMateriais.Fields("CD_ITEM").Value)
                            End If

                            ' Each item gets its own MD5 record, keyed by note and item number.
                            GravarMD5(String.Format("CD_NOTA = {0} AND CD_ITEM = {1}", vCdNota, vItem), "TBL_NOTAS_EMITIDAS_ITENS", "")

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Número de Série - Item " & vItem & "."
                            Application.DoEvents()

                            ' Serial numbers are copied from the order where CD_ITEM_ORDEM equals
                            ' the current note item number. Order item 2 therefore feeds note item
                            ' 2, and the note item number is also stored in CD_ITEM_NF.
                            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE (CD_NOTA, " &
                                            "           CD_ITEM, " &
                                            "    CD_ITEM_NF, " &
                                            "     CD_USUARIO, " &
                                            "            CD_USUARIOAT, " &
                                            "      CD_MATERIAL, " &
                                            "DS_MATERIAL, " &
                                            "DS_UNIDADE, " &
                                            "DS_NR_SERIE, " &
                                            "DS_OBS, " &
                                            "NR_QUANTIDADE)" &
                                            "SELECT                                              " & vCdNota & ", " &
                                            "CD_ITEM, " &
                                            "" & vItem & ", " &
                                            "" & Variaveis.Codigo_Usuario & ", " &
                                            "" & Variaveis.Codigo_Usuario & ", " &
                                            "CD_MATERIAL, " &
                                            "DS_MATERIAL, " &
                                            "DS_UNIDADE, " &
                                            "DS_NR_SERIE, " &
                                            "DS_OBS, " &
                                            "NR_QUANTIDADE_ORDEM " &
                                            "FROM DBO.TBL_ORDEM_SERVICO_NUMEROS_SERIE " &
                                            "WHERE CD_ORDEM = " & lbl_Cod.Text & " " &
                                            "AND CD_ITEM_ORDEM = " & vItem)

                            vItem = vItem + 1
                        End If

                        ' Each new import code is appended to the header observation between
                        ' spaces. For example, "Revisão - Ordem de Serviço Nr. " becomes "Revisão
                        ' - Ordem de Serviço Nr.  57 " for order 57. Because the rows are sorted,
                        ' repeated codes are skipped.
                        If IsNumeric(rsMateriais.Fields("CD_IMPORTACAO").Value) Then
                            If vCD_Importacao_Alterado <> rsMateriais.Fields("CD_IMPORTACAO").Value.ToString Then
                                vCD_Importacao_Alterado = rsMateriais.Fields("CD_IMPORTACAO").Value

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                Application.DoEvents()

                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = DS_OBS + ' " & vCD_Importacao_Alterado & " ' WHERE CD_NOTA = " & vCdNota)
                            End If
                        End If

                        ' Lets the form repaint and show the status text while many items are
                        ' processed.
                        Application.DoEvents()

                        rsMateriais.MoveNext()

                    Loop

                End If

                rsMateriais.Close()
                rsMateriais = Nothing
                rsConsulta = Nothing
            End If

            ' Commits the header and items. If the commit fails, the method returns, and the later
            ' steps do not run.
            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."
            Application.DoEvents()

            ' The cost apportionment and note totals run as separate statements after the commit.
            ' They work on the saved items of the new note.
            CnBanco.Execute("EXEC SP_RATEIO_CUSTO_NOTAS_EMITIDAS " & vCdNota & ", -1 ")

            CnBanco.Execute("EXEC SP_TOTAL_NOTAS_EMITIDAS " & vCdNota)

            ' The header MD5 is recorded again because SP_TOTAL_NOTAS_EMITIDAS has just written
            ' totals to the note.
            GravarMD5(String.Format("CD_NOTA = {0}", vCdNota), "TBL_NOTAS_EMITIDAS", "")

            Loading_Fim(False)

            gerarComplementoNf(vCdNota, Me.txt_Codigo.Text, False)

            ' Reloads the order so that the form shows its new link to the note before the success
            ' message appears.
            Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)
            Localizar()

            MsgBox("LANÇAMENTO DE GERADO COM SUCESSO!" & vbNewLine &
                       "Código de Lançamento Número: " & vCdNota, MsgBoxStyle.Information, My.Application.Info.Title)

            ' Codigo_Pesquisado now holds the new note's code. It is set before frm_Outras_Notas
            ' is opened with frm_Nome set to "CHAMOU_CADASTRO".
            Codigo_Pesquisado = vCdNota

            vCdNota = String.Empty
            vCD_Importacao_Alterado = String.Empty

            If Codigo_Pesquisado > 0 Then
                frm_Nome = "CHAMOU_CADASTRO"

                ' An undisposed earlier instance of the notes form is disposed first, so
                ' CentraMDIFilho opens a fresh one for this note.
                If Not frm_Outras_Notas.IsDisposed Then frm_Outras_Notas.Dispose()
                CentraMDIFilho(frm_Principal, frm_Outras_Notas, 0)
            End If

        Catch ex As Exception

            ' The rollback has its own empty Try. If the rollback itself throws, for example when
            ' the error came before Transacao_Iniciar, the original error is still the one passed
            ' to Trata_Erros.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try

            ' The error message is reported together with the current method name through
            ' Trata_Erros.
            Trata_Erros(ex.Message & vbNewLine &
                               "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
