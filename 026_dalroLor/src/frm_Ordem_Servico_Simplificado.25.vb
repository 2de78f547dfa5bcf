' Turns the service order shown on the form into a return invoice in the notes tables. It first
' validates the order, client, salesperson, pending receivables, NF series and return document
' type. It then copies the order's items into a per-user staging table, creates the invoice
' header, and writes one invoice item, with its serial numbers, for each staged product. The
' header insert and the item loop run between Transacao_Iniciar and Transacao_Finalizar, and the
' catch block calls Transacao_Cancelar. After commit, stored procedures compute apportionment and
' totals, a complement step runs, the order is reloaded and the new invoice opens in its own form.
Imports ADODB
Imports dalroLor.Procedures

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every SQL statement here is built by concatenation on the shared ADODB connection
    ''' ConexaoBd.CnBanco. Codes spliced in without quotes (lbl_Cod, client, salesperson, user,
    ''' company, branch, series, document type) must hold numeric text when they reach that SQL. The
    ''' early IsNumeric checks cover the order code, the client and the salesperson.
    ''' </summary>
    Private Sub Gera_Nota_Devolucao_Outras_NF()

        ' The whole flow is one Try, so any exception lands in the catch below. That includes an
        ' ADODB error or a failed CType or CInt of a text box. The catch cancels the transaction
        ' and reports through Trata_Erros.
        Try

            Dim Sql As String

            ' Sql is refilled before each Abrir_RecordSet call and set back to String.Empty right
            ' after it.
            Sql = ""

            '------------------------------------------------------------------------------------------------------------------------------
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            '------------------------------------------------------------------------------------------------------------------------------

            If btn_Editar.Enabled = False Then
                ' When btn_Editar is disabled, Gravar(0) runs before any check. This makes the
                ' later SQL, which reads the order and its items from the database by lbl_Cod,
                ' work on what the screen shows.
                Gravar(0)
                ' Localizar receives the order code through the shared
                ' Variaveis.Codigo_Pesquisado, the same hand-off used again after the invoice is
                ' created.
                Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            End If

            ' Both checks run before the error summary, so a missing salesperson and a missing
            ' client are flagged together rather than one at a time. Both codes are later spliced
            ' unquoted into the header and item SQL.
            If Not IsNumeric(txt_Vendedor.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Para Gerar Nota Fiscal o Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Cliente.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Para Gerar Nota Fiscal o Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Verifica_ErrorProvider is given the whole form, not only these two controls. Any
            ' error still registered on the provider for this form also stops the invoice here.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                ' Seta_Foco_Erro is given the same provider and form, so focus goes to a flagged
                ' control the user has to correct.
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            '----------------------------------------------------------------------------------------------------------------------------------
            If X_Valida_Pendencia_Financeira_NF And X_Exibir_Pendecia_Financeira Then
                ' This runs only when both class-level receivable flags are on.
                ' Get_Pendencias_Cliente searches the receivables view with the filter CD_CLIENTE
                ' = client AND VL_SALDO > 0. A True result leads to the authorisation prompt, and
                ' the invoice can go on only after credit is authorised.
                If Funcoes.Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, txt_Status_Situacao.Text) Then
                    ' Answering No ends the routine before anything is written. So does returning
                    ' from the authorisation form without Variaveis.X_Autorizou_Credito set.
                    If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        ' frm_Chamou tells the authorisation form which form opened it. Its answer
                        ' is read back only from the shared X_Autorizou_Credito flag.
                        Variaveis.frm_Chamou = Me.Name
                        Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If Variaveis.X_Autorizou_Credito = False Then Exit Sub
                    Else
                        Exit Sub
                    End If
                End If
            End If
            '----------------------------------------------------------------------------------------------------------------------------
            Loading_Inicia(False)
            '----------------------------------------------------------------------------------------------------------------------------
            Dim F_Cod_CME As String
            ' F_Cod_CME holds the stock nature code (CD_CME) of the current item. F_Cod_CMP,
            ' despite its name, carries the matching DS_CME description text.
            Dim F_Cod_CMP As String
            '-----------------------------------------------
            Dim Grade_Tributavel As DataSet
            ' Lancamento first holds any invoice already linked to this order, then the CD_NOTA of
            ' the new header. Item_Lancamento remembers the last CD_IMPORTACAO already appended to
            ' the header observation.
            Dim Lancamento As String
            Dim Item_Lancamento As String
            ' Dt_NF and Hr_NF are filled only when the branch asks for exit date and time. An
            ' empty value becomes SQL NULL in the header insert.
            Dim Dt_NF As String
            Dim Hr_NF As String
            ' Carteira and FrPagto_Nota come from the document type when it defines numeric
            ' values, otherwise from the form's text boxes.
            Dim F_Cod_Carteira As String
            Dim F_Cod_FrPagto As String
            Dim Carteira As Long
            Dim FrPagto_Nota As Long
            ' Item_NF numbers invoice items from 1 and advances only for products. Services in the
            ' staging table get no invoice item number.
            Dim Item_NF As Integer
            '-----------------------------------------------
            Dim UF_Empresa As String
            ' Comparing UF_Empresa with UF_Nota decides which of the material's two nature column
            ' pairs is used.
            Dim UF_Nota As String
            '-----------------------------------------------
            Dim F_Al_ICMS As String
            ' These rates are kept as strings but later pass through CDbl in the item insert. So
            ' they must always hold numeric text, which is why each is reset at the top of every
            ' loop pass.
            Dim F_ICMS_ST As String
            Dim Al_Margem As String
            Dim PR_Reducao As String
            '-----------------------------------------------
            Dim Cod_Series_NFE As String
            '-----------------------------

            '-----------------------------
            F_Al_ICMS = 0
            ' Numbers are assigned to string variables here, so each holds the text "0" until a
            ' per-item value replaces it.
            F_Cod_CME = 0
            F_Cod_CMP = 0
            F_ICMS_ST = 0
            Al_Margem = 0
            PR_Reducao = 0
            '-----------------------------
            '-----------------------------------------------
            UF_Empresa = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_UF", "DBO.SEL_CLIENTES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")
            ' UF_Empresa is read from the client record (DS_UF of SEL_CLIENTES for txt_Cliente),
            ' while UF_Nota is the state shown in the main form's status bar. Example: client "SP"
            ' and status "SP" select the material's CD_CME_DUF/DS_CME_DUF pair; client "RJ" with
            ' status "SP" selects CD_CME_FUF/DS_CME_FUF.
            UF_Nota = frm_Principal.st_UF.Text
            '-----------------------------------------------
            F_Cod_CME = ""
            ' Both codes are emptied so that the IsNumeric tests below read "no nature yet"
            ' instead of finding the "0" assigned above.
            F_Cod_CMP = ""
            '----------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Verificando Vinculo da Ordem de Serviço com Outra Nota Fiscal."
            Application.DoEvents()
            '--------------------------------------------------------------
            Lancamento = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_NOTA", "TBL_NOTAS_EMITIDAS", "CD_ORDEM_SERVICO = " & lbl_Cod.Text, "", "")
            '--------------------------------------------------------------
            If IsNumeric(Lancamento) Then
                ' An order that already has a numeric CD_NOTA linked through CD_ORDEM_SERVICO is
                ' refused, so one order yields at most one such invoice.
                MsgBox("Ordem de Serviço já Lançada no Lançamento de Outras Notas Nr: " & Lancamento, vbExclamation + vbOKOnly, My.Application.Info.Title)
                Loading_Fim(False)
                Exit Sub
            End If
            '--------------------------------------------------------------
            If MsgBox("Confirma Gerar Nota Fiscal de Devolução da Ordem de Serviço Nr: " & lbl_Cod.Text & "?", vbYesNo + vbDefaultButton2 + vbQuestion, My.Application.Info.Title) = vbNo Then
                ' vbDefaultButton2 makes No the default answer, so pressing Enter cancels.
                Loading_Fim(False)
                Exit Sub
            End If
            '----------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' Staging rows are keyed by CD_USUARIO. Deleting only this user's rows keeps other
            ' users' imports intact, and the loop below never sees rows left over from an earlier
            ' run by the same user.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)
            '----------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
            Application.DoEvents()
            '--------------------------------------------------------------
            If Funcoes.Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                ' Copies every item of the order into staging. CD_LANCAMENTO and CD_IMPORTACAO
                ' both receive the order code, since the WHERE clause makes CD_ORDEM equal to
                ' lbl_Cod. The item's DS_OBS fills both DS_OBS and DS_INFO_ADICIONAL_NFE, and
                ' CD_ITEM, quantities and values are copied as stored.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                             "(CD_LANCAMENTO, " &
                                             "      CD_ITEM, " &
                                             "CD_MATERIAL, " &
                                             "    CD_USUARIO, " &
                                             "NR_QUANTIDADE, " &
                                             "   VL_UNITARIO, " &
                                             "     VL_TOTAL, " &
                                             "  DS_MATERIAL, " &
                                             "    DS_UNIDADE, " &
                                             "   VL_DESCONTO, " &
                                             "   PR_DESCONTO, " &
                                             "   PR_COMISSAO, " &
                                             "        AL_IPI, " &
                                             "CD_IMPORTACAO, " &
                                             "        DS_OBS, " &
                                             " DS_INFO_ADICIONAL_NFE)" &
                                             "SELECT                                " &
                                                     lbl_Cod.Text & ", " &
                                             "      CD_ITEM, " &
                                             "CD_MATERIAL, " &
                                             Variaveis.Codigo_Usuario & ", " &
                                             "NR_QUANTIDADE, " &
                                             "   VL_UNITARIO, " &
                                             "     VL_TOTAL, " &
                                             "  DS_MATERIAL, " &
                                             "    DS_UNIDADE, " &
                                             "   VL_DESCONTO, " &
                                             "   PR_DESCONTO, " &
                                             "   PR_COMISSAO, " &
                                             "        AL_IPI, " &
                                             "      CD_ORDEM, " &
                                             "        DS_OBS, " &
                                             "        DS_OBS  " &
                                             "FROM DBO.SEL_ORDEM_SERVICO_ITENS " &
                                             "WHERE CD_ORDEM = " & lbl_Cod.Text)
            Else
                ' Reached when TBL_ORDEM_SERVICO_ITENS has no rows for this order. At this point
                ' only the user's staging rows have been cleared, so leaving needs no cleanup.
                MsgBox("Nenhum Produto foi Informado na Ordem de Serviço Atual!" & vbNewLine &
                       "Impossível Gerar Nota Fiscal.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Loading_Fim(False)
                Exit Sub
            End If
            '----------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Verificando Produtos / Serviços da OS."
            ' A second count checks the staging table itself. The copy read the
            ' SEL_ORDEM_SERVICO_ITENS view, while the first count read TBL_ORDEM_SERVICO_ITENS, so
            ' the two are checked separately.
            Application.DoEvents()
            '--------------------------------------------------------------
            If Funcoes.Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "CD_USUARIO = " & Variaveis.Codigo_Usuario) <= 0 Then
                MsgBox("Nenhum Produto / Serviço Informado na Ordem de Serviço Atual!" & vbNewLine &
                       "Nota Fiscal não pode ser Gerada.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Loading_Fim(False)
                Exit Sub
            End If
            '----------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Buscando Série NF/NF-e."
            ' The NF series comes from the service-order configuration of the current company and
            ' branch. It is spliced unquoted into CD_SERIE_NF of the header, so anything
            ' non-numeric stops the invoice.
            Application.DoEvents()
            '--------------------------------------------------------------
            Cod_Series_NFE = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SERIE_PADRAO_NF", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")
            '--------------------------------------------------------------
            If Not IsNumeric(Cod_Series_NFE) Then
                MsgBox("Nota Fiscal não pode ser Gerada!" & vbNewLine &
                       "Não Existe Nenhuma Série para NF/NF-e Cadastrado. Verifique as Configurações de Ordem de Serviço." & vbNewLine &
                       "[Menu / Faturamento / Ordem de Serviço / Configurações]", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Loading_Fim(False)
                Exit Sub
            End If
            '--------------------------------------------------------------
            If Not IsNumeric(Cod_Tipo_Doc_Devolucao) Then
                ' Cod_Tipo_Doc_Devolucao is a class member. It sets the header's document type and
                ' is the source of the default portfolio, payment method and stock nature read
                ' below.
                MsgBox("Nota Fiscal não pode ser Gerada!" & vbNewLine &
                       "Tipo de Documento de Devolução não Configurado. Verifique as Configurações de Ordem de Serviço." & vbNewLine &
                       "[Menu / Faturamento / Ordem de Serviço / Configurações]", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Loading_Fim(False)
                Exit Sub
            End If
            '----------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Data Saída NF."
            ' When the branch flag X_DATA_HORA_SAIDA_NF is set, the exit date is the server date
            ' formatted yyMMdd (six digits, two each for year, month and day). The exit time comes
            ' from Busca_DataHora_Servidor(3). Both come from the server, not from the workstation
            ' clock.
            Application.DoEvents()
            '--------------------------------------------------------------
            If Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_DATA_HORA_SAIDA_NF", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "") Then
                '-------------------------------------------------------------------------------------------------------------------------------
                Dt_NF = Format(Funcoes.Busca_DataHora_Servidor(1), "yyMMdd")
                Hr_NF = Funcoes.Busca_DataHora_Servidor(3)
                '-------------------------------------------------------------------------------------------------------------------------------
            Else
                '-------------------------------------------------------------------------------------------------------------------------------
                Dt_NF = ""
                ' Empty strings here make the header insert write NULL into DT_SAIDA and HR_SAIDA.
                Hr_NF = ""
                '-------------------------------------------------------------------------------------------------------------------------------
            End If
            '----------------------------------------------------------------------------------------------------------------------------
            Ajusta_NrItens()
            '----------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
            ' Ajusta_NrItens runs before the transaction opens. The serial-number copy below
            ' matches CD_ITEM_ORDEM of the order against Item_NF. It therefore relies on the
            ' order's product items being numbered 1, 2, 3 in the same sequence in which the loop
            ' writes them.
            Application.DoEvents()
            '------------------------------------------------------------------------
            If Not Transacao_Iniciar(Me) Then Exit Sub
            '------------------------------------------------------------------------
            F_Cod_Carteira = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CARTEIRA", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & Cod_Tipo_Doc_Devolucao, "", "")
            ' Both defaults are read from TBL_TIPO_DOCUMENTOS after the transaction has started,
            ' so any failure from here on goes through Transacao_Cancelar in the catch.
            F_Cod_FrPagto = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & Cod_Tipo_Doc_Devolucao, "", "")
            '------------------------------------------------------------------------
            If Not IsNumeric(F_Cod_Carteira) Then
                ' Falls back to the form's portfolio. CType throws on non-numeric text, and the
                ' catch then cancels the transaction.
                Carteira = CType(txt_Carteira.Text, Long)
            Else
                Carteira = CType(F_Cod_Carteira, Long)
            End If
            '------------------------------------------------
            If Not IsNumeric(F_Cod_FrPagto) Then
                FrPagto_Nota = CType(txt_FrPagto.Text, Long)
            Else
                ' The header insert follows. Status 1 and freight 1 are fixed, and user and
                ' updating user are both the current user. Issue and posting dates use CONVERT
                ' style 112, eight digits yyyymmdd, which SUBSTRING 1..10 keeps whole. DS_OBS gets
                ' the form's observation with single quotes doubled, plus a trailing order label
                ' that the loop completes. Busca_Identity then reads back the new CD_NOTA, and
                ' GravarMD5 receives the filter CD_NOTA = that code.
                FrPagto_Nota = CType(F_Cod_FrPagto, Long)
            End If
            '------------------------------------------------------------------------
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS " &
                                            "(CD_EMPRESA, " &
                                            " CD_FILIAL, " &
                                            " CD_TIPODOCUMENTO, " &
                                            "   CD_ENTIDADE, " &
                                            "     CD_STATUS, " &
                                            "CD_ORDEM_SERVICO, " &
                                            "   CD_CARTEIRA, " &
                                            " CD_FORMA_PAGAMENTO, " &
                                            "      CD_FRETE, " &
                                            "  CD_VENDEDOR, " &
                                            "  CD_USUARIO, " &
                                            "CD_USUARIOAT, " &
                                            "     DT_SAIDA, " &
                                            "     HR_SAIDA, " &
                                            "  CD_SERIE_NF, " &
                                            "   DT_EMISSAO, " &
                                            "  DT_LANCAMENTO, " &
                                            " DT_CADASTRO, " &
                                            "DT_ATUALIZACAO, " &
                                            "       DS_OBS)" &
                                            "VALUES                             (" &
                                                                                  Variaveis.Codigo_Empresa & ", " &
                                                                                  Variaveis.Codigo_Filial & ", " &
                                                                                  Cod_Tipo_Doc_Devolucao & ", " &
                                                                                  txt_Cliente.Text & ",  1, " &
                                                                                          "       " & lbl_Cod.Text & ", " &
                                                                                  Carteira & ", " &
                                                                                  FrPagto_Nota & ", 1," &
                                                                                 "       " & txt_Vendedor.Text & ", " &
                                                                                                         Variaveis.Codigo_Usuario & ", " &
                                                                                                         Variaveis.Codigo_Usuario & ", " &
                                                                                  IIf(Trim(Dt_NF) <> "", "'" & Dt_NF & "'", "NULL") & ", " &
                                                                                  IIf(Trim(Hr_NF) <> "", "'" & Hr_NF & "'", "NULL") & ", " &
                                                                                                 Cod_Series_NFE & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " &
                                                                                                                    "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " &
                                                                                                                                                       "GETDATE(),   " &
                                                                                                                                                       "GETDATE(),      " &
                                                                                                                                                       "'" & Replace(txt_OBS.Text, "'", "''") & " - Ordem de Serviço Nr. ')")
            '------------------------------------------------------------------------
            Lancamento = Funcoes.Busca_Identity("TBL_NOTAS_EMITIDAS")
            '------------------------------------------------------------------------
            GravarMD5(String.Format("CD_NOTA = {0}", Lancamento), "TBL_NOTAS_EMITIDAS", "")
            '------------------------------------------------------------------------
            Item_Lancamento = ""
            '------------------------------------------------------------------------
            If IsNumeric(Lancamento) Then
                '------------------------------------------------------------------------
                Dim RS As New ADODB.Recordset
                ' Rst is a second reference to the same ADODB recordset as RS, so Rst.Close below
                ' closes RS as well.
                Dim Rst As Recordset = RS
                '------------------------------------------------------------------------
                frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Documento."
                Application.DoEvents()
                '-----------------------------------------------
                RS.ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount return the real number of rows, which the
                ' > 0 checks below depend on.
                RS.CursorLocation = CursorLocationEnum.adUseClient

                ' Reads the default stock nature of the return document type. It becomes the first
                ' choice for every product in the loop.
                Sql = "SELECT CD_CME, " &
                             "DS_CME " &
                      "FROM DBO.SEL_TIPO_DOCUMENTOS " &
                      "WHERE (CD_TIPODOCUMENTO = " & Cod_Tipo_Doc_Devolucao & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS, Sql)

                Sql = String.Empty
                '-----------------------------------------------
                If Rst.RecordCount > 0 Then
                    ' CD_CME is kept only when numeric, and DS_CME only when not NULL. Otherwise
                    ' both stay empty from the earlier reset, which sends products to the per-item
                    ' fallbacks.
                    If IsNumeric(Rst.Fields("CD_CME").Value) Then F_Cod_CME = Rst.Fields("CD_CME").Value
                    If Not IsDBNull(Rst.Fields("DS_CME").Value) Then F_Cod_CMP = Rst.Fields("DS_CME").Value
                End If
                Rst.Close()
                ' Dropping both references lets Rst be pointed at the staging recordset next.
                RS = Nothing
                Rst = Nothing

                '-----------------------------------------------
                Dim Doc_Cod_CME As String = F_Cod_CME
                ' Doc_Cod_CME and Doc_Cod_CMP keep the document type's values because F_Cod_CME
                ' and F_Cod_CMP are overwritten per item. Each loop pass restarts from these
                ' copies.
                Dim Doc_Cod_CMP As String = F_Cod_CMP
                Dim Rs_Tmp_Itens_Nota_Fiscal As New Recordset
                ' Rs_Mat_Item is reused across passes and opened only for products whose nature
                ' must come from the material record.
                Dim Rs_Mat_Item As New Recordset
                '-----------------------------------------------
                Rs_Mat_Item.ActiveConnection = ConexaoBd.CnBanco
                Rs_Mat_Item.CursorLocation = CursorLocationEnum.adUseClient

                ' Rst now points at the staging recordset. From here on, Rst and
                ' Rs_Tmp_Itens_Nota_Fiscal read the same current row.
                Rst = Rs_Tmp_Itens_Nota_Fiscal
                '-----------------------------------------------
                Rst.ActiveConnection = ConexaoBd.CnBanco
                Rst.CursorLocation = CursorLocationEnum.adUseClient

                ' Reads this user's staged rows ordered by CD_IMPORTACAO. X_SERVICO separates
                ' services from products, and CD_ITEM ties each row back to its staging record for
                ' the per-item INSERT ... SELECT statements.
                Sql = "SELECT CD_LANCAMENTO, " &
                             "CD_ITEM, " &
                             "CD_IMPORTACAO, " &
                             "CD_TIPO_DOCUMENTO, " &
                             "DS_MATERIAL, " &
                             "CD_MATERIAL, " &
                             "X_SERVICO " &
                        "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                        "WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ") " &
                        "ORDER BY CD_IMPORTACAO"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs_Tmp_Itens_Nota_Fiscal, Sql)

                Sql = String.Empty

                ' With no staged rows the loop is skipped. The header then has no items, and the
                ' transaction is still finalised below.
                If Rst.RecordCount > 0 Then

                    ' Invoice item numbers start at 1, independently of the staging CD_ITEM
                    ' values.
                    Item_NF = 1
                    Rst.MoveFirst()

                    Do While Not Rst.EOF
                        ' Each pass starts again from the document type's nature, so a code found
                        ' for one product does not leak into the next.
                        F_Cod_CME = Doc_Cod_CME
                        F_Cod_CMP = Doc_Cod_CMP
                        '--------------------------------------------------------------
                        If Rs_Tmp_Itens_Nota_Fiscal.Fields("X_SERVICO").Value = False Then
                            '--------------------------------------------------------------
                            If Not IsNumeric(F_Cod_CME) Then
                                ' Products only. When the document type gave no numeric nature,
                                ' the staging row's own CD_CME and DS_CME are tried, matched by
                                ' material, order code, item and user.
                                F_Cod_CME = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & Rs_Tmp_Itens_Nota_Fiscal.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & Rst.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rs_Tmp_Itens_Nota_Fiscal.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")
                                F_Cod_CMP = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & Rs_Tmp_Itens_Nota_Fiscal.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & Rst.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rs_Tmp_Itens_Nota_Fiscal.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")
                                '--------------------------------------------------------------
                                If Not IsNumeric(F_Cod_CME) Then
                                    '-------------------------------------------------------------------------------------------------------------------------------
                                    If Rs_Mat_Item.State = 1 Then
                                        ' State 1 is ADODB's open state. A recordset left open
                                        ' from an earlier pass is closed before it is reopened for
                                        ' this material.
                                        Rs_Mat_Item.Close()
                                    End If
                                    ' The material record holds two nature pairs. The *_DUF pair
                                    ' applies when the client's state equals UF_Nota, and the
                                    ' *_FUF pair applies otherwise.
                                    Sql = "SELECT CD_CME_DUF, " &
                                                 "CD_CME_FUF, " &
                                                 "DS_CME_DUF, " &
                                                 "DS_CME_FUF " &
                                          "FROM DBO.SEL_MATERIAIS " &
                                          "WHERE (CD_MATERIAL = " & Rs_Tmp_Itens_Nota_Fiscal.Fields("CD_MATERIAL").Value & ")"

                                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs_Mat_Item, Sql)

                                    Sql = String.Empty
                                    If Not IsNumeric(F_Cod_CME) Then
                                        ' A NULL column becomes an empty string, which the check
                                        ' below treats as a missing nature.
                                        If UF_Empresa = UF_Nota Then
                                            If Not IsDBNull(Rs_Mat_Item.Fields("CD_CME_DUF").Value) Then
                                                F_Cod_CME = Rs_Mat_Item.Fields("CD_CME_DUF").Value
                                            Else
                                                F_Cod_CME = ""
                                            End If
                                            If Not IsDBNull(Rs_Mat_Item.Fields("DS_CME_DUF").Value) Then
                                                F_Cod_CMP = Rs_Mat_Item.Fields("DS_CME_DUF").Value
                                            Else
                                                F_Cod_CMP = ""
                                            End If
                                        Else
                                            If Not IsDBNull(Rs_Mat_Item.Fields("CD_CME_FUF").Value) Then
                                                F_Cod_CME = Rs_Mat_Item.Fields("CD_CME_FUF").Value
                                            Else
                                                F_Cod_CME = ""
                                            End If
                                            If Not IsDBNull(Rs_Mat_Item.Fields("DS_CME_FUF").Value) Then
                                                F_Cod_CMP = Rs_Mat_Item.Fields("DS_CME_FUF").Value
                                            Else
                                                F_Cod_CMP = ""
                                            End If
                                        End If
                                    End If
                                    ' Closed right away so the next product can reopen it with its
                                    ' own material code.
                                    Rs_Mat_Item.Close()
                                    '-------------------------------------------------------------------------------------------------------------------------------
                                End If
                            End If
                            '--------------------------------------------------------------
                            If Not IsNumeric(F_Cod_CME) Then
                                ' A product still without a numeric nature after every fallback
                                ' cancels the whole invoice, header included. The message names
                                ' the product so its material record can be completed.
                                Call Transacao_Cancelar(Me)
                                MsgBox("Natureza do Estoque do Produto: " & Rst.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine &
                                       "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", vbExclamation + vbOKOnly, My.Application.Info.Title)
                                ' The staging recordset is closed before leaving. Rs_Mat_Item was
                                ' already closed after its lookup on this pass.
                                Rst.Close()
                                Rs_Tmp_Itens_Nota_Fiscal = Nothing
                                Loading_Fim(False)
                                Exit Sub
                            End If
                        End If
                        '--------------------------------------------------------------
                        If IsNumeric(Rst.Fields("CD_IMPORTACAO").Value) Then
                            ' Rows that carry an order code take AL_ICMS from their staging row.
                            ' The INSS, IRRF and CSLL rates, which are class members, are set to
                            ' "0,00" in both branches.
                            F_Al_ICMS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Rst.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rs_Tmp_Itens_Nota_Fiscal.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")
                            '--------------------------------------------------------------
                            Aliquota_INSS = "0,00"
                            Aliquota_IRRF = "0,00"
                            Aliquota_CSLL = "0,00"
                            '--------------------------------------------------------------
                        Else
                            ' Rows without an order code start with a zero ICMS rate, written with
                            ' a comma decimal like the other rates here.
                            F_Al_ICMS = "0,00"
                            '--------------------------------------------------------------
                            Aliquota_INSS = "0,00"
                            Aliquota_IRRF = "0,00"
                            Aliquota_CSLL = "0,00"
                            '--------------------------------------------------------------
                        End If
                        '----------------------------------------------------------------------------------------------------------------------------
                        Al_PIS = 0
                        ' Per-item reset so that rates from the previous product's tax grid do not
                        ' carry over. Services keep these zeros, since the grid is read only for
                        ' products.
                        Al_COFINS = 0
                        F_ICMS_ST = 0
                        Al_Margem = 0
                        PR_Reducao = 0
                        '--------------------------------------------------------------
                        If Rs_Tmp_Itens_Nota_Fiscal.Fields("X_SERVICO").Value = False Then
                            '---------------------------------------------------------------------
                            Grade_Tributavel = Funcoes.Get_Grade_Tributaria(Me, "", txt_Cliente.Text, Rs_Tmp_Itens_Nota_Fiscal.Fields("CD_MATERIAL").Value, UF_Empresa, False, 0, 0)
                            '--------------------------------------------------------------
                            If Grade_Tributavel.Tables.Count > 0 Then
                                '------
                                If Grade_Tributavel.Tables(0).Rows.Count > 0 Then
                                    '-------------------------------
                                    If IsNumeric(Grade_Tributavel.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString) Then
                                        ' The grid row comes from Get_Grade_Tributaria for client,
                                        ' material and UF_Empresa. Its output nature CD_CME_SAIDA
                                        ' is taken only when no numeric code was settled earlier
                                        ' in the pass.
                                        If Not IsNumeric(F_Cod_CME) Then
                                            F_Cod_CME = Grade_Tributavel.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString
                                            F_Cod_CMP = Grade_Tributavel.Tables(0).Rows(0).Item("DS_CME_SAIDA").ToString
                                        End If
                                    End If
                                    '-------------------------------
                                    If IsNumeric(Grade_Tributavel.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString) AndAlso Grade_Tributavel.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString > 0 Then
                                        '-------------------------------------------------------------------------------
                                        PR_Reducao = Grade_Tributavel.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString
                                        '-------------------------------------------------------------------------------
                                    Else
                                        '-------------------------------------------------------------------------------
                                        PR_Reducao = Funcoes.Validar_Reducao(Me, Rst.Fields("CD_MATERIAL").Value, PR_Reducao)
                                        '-------------------------------------------------------------------------------
                                    End If
                                    '-------------------------------
                                    Al_Margem = Grade_Tributavel.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                                    ' Margin, ICMS and ICMS-ST rates are copied straight from the
                                    ' first grid row and replace the staging AL_ICMS read above.
                                    ' The reduction was already taken from the grid when above
                                    ' zero, otherwise from Validar_Reducao.
                                    F_Al_ICMS = Grade_Tributavel.Tables(0).Rows(0).Item("AL_ICMS").ToString
                                    '-------------------------------
                                    F_ICMS_ST = Grade_Tributavel.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString
                                    '-------------------------------
                                    If Grade_Tributavel.Tables(0).Rows(0).Item("AL_PIS").ToString > 0 Then
                                        ' PIS and COFINS are copied only when the grid value is
                                        ' above zero. Otherwise the 0 set at the top of the pass
                                        ' remains.
                                        Al_PIS = Grade_Tributavel.Tables(0).Rows(0).Item("AL_PIS").ToString
                                    End If
                                    '-------------------------------
                                    If Grade_Tributavel.Tables(0).Rows(0).Item("AL_COFINS").ToString > 0 Then
                                        Al_COFINS = Grade_Tributavel.Tables(0).Rows(0).Item("AL_COFINS").ToString
                                    End If
                                    '-------------------------------
                                Else
                                    ' The grid came back with a table but no row. The ICMS rate
                                    ' then comes from Get_Aliquota_ICMS and the reduction from
                                    ' Validar_Reducao, each given the material and the current
                                    ' value.
                                    F_Al_ICMS = Get_Aliquota_ICMS(Rst.Fields("CD_MATERIAL").Value, F_Al_ICMS)
                                    PR_Reducao = Funcoes.Validar_Reducao(Me, Rst.Fields("CD_MATERIAL").Value, PR_Reducao)
                                End If
                            Else
                                ' Same fallback when the grid returned no table at all.
                                F_Al_ICMS = Get_Aliquota_ICMS(Rst.Fields("CD_MATERIAL").Value, F_Al_ICMS)
                                PR_Reducao = Funcoes.Validar_Reducao(Me, Rst.Fields("CD_MATERIAL").Value, PR_Reducao)
                            End If
                        End If
                        '----------------------------------------------------------------------------------------------------------------------------
                        If Rs_Tmp_Itens_Nota_Fiscal.Fields("X_SERVICO").Value = False Then
                            '-----------------------------------------------------------------------------------------
                            frm_Principal.st_Status.Text = "Aguarde... Buscando Configurações da Ordem de Serviço."
                            ' X_IMPORTAR_OBS_ITEM_OS_PARA_NF, read again on every product pass,
                            ' chooses the source of the item's DS_INFO_ADICIONAL_NFE. With the
                            ' flag on it is the staging DS_OBS; with it off it is the staging
                            ' DS_INFO_ADICIONAL_NFE. Both staging columns were filled from the
                            ' same order item DS_OBS by the copy above.
                            Application.DoEvents()
                            '--------------------------------------------------------------
                            If Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_IMPORTAR_OBS_ITEM_OS_PARA_NF", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "") Then
                                '--------------------------------------------------------------
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                                ' The INSERT ... SELECT takes quantity, packaging, lot, IPI,
                                ' prices, discount, unit and commission from this user's staging
                                ' row with the current CD_ITEM. Invoice code, item number,
                                ' salesperson, nature and the computed rates come from variables.
                                ' Each rate passes through CDbl, then its comma becomes a dot so
                                ' SQL Server reads a decimal: "12,5" becomes 12.5, printed as
                                ' "12,5" under a comma-decimal culture and sent as 12.5, while
                                ' "18,00" is sent as 18. The nature text has its quotes doubled.
                                Application.DoEvents()
                                '--------------------------------------------------------------
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS " &
                                                                   "(CD_NOTA, " &
                                                                   "     CD_ITEM, " &
                                                                   "CD_VENDEDOR, " &
                                                                   "CD_MATERIAL, " &
                                                                   "  CD_USUARIO, " &
                                                                   "CD_USUARIOAT, " &
                                                                   "    CD_CME, " &
                                                                   "     DS_CME, " &
                                                                   "CD_TIPO_EMBALAGEM, " &
                                                                   "     CD_LOTE, " &
                                                                   "NR_QUANTIDADE, " &
                                                                   "      AL_ICMS, " &
                                                                   "       AL_PIS, " &
                                                                   "    AL_COFINS, " &
                                                                   " Al_ICMS_SUBST, " &
                                                                   "AL_MARGEM_SUBST, " &
                                                                   "   PR_REDUCAO, " &
                                                                   "        AL_IPI, " &
                                                                   "  VL_UNITARIO, " &
                                                                   "     VL_TOTAL, " &
                                                                   "  DS_MATERIAL, " &
                                                                   " VL_DESCONTO_ITEM, " &
                                                                   " PR_DESCONTO, " &
                                                                   "    DS_UNIDADE, " &
                                                                   "   PR_COMISSAO, " &
                                                                   " DS_INFO_ADICIONAL_NFE, " &
                                                                   "  DT_ATUALIZACAO)" &
                                                                   "SELECT                                " &
                                                                           Lancamento & ", " &
                                                                           Item_NF & ", " &
                                                                           txt_Vendedor.Text & ", " &
                                                                   "CD_MATERIAL, " &
                                                                           Variaveis.Codigo_Usuario & ", " &
                                                                           Variaveis.Codigo_Usuario & ", " &
                                                                                F_Cod_CME & ", '" &
                                                                                 Replace(F_Cod_CMP, "'", "''") & "', " &
                                                                   "                      CD_TIPO_EMBALAGEM, " &
                                                                   "                      CD_LOTE, " &
                                                                   "                      NR_QUANTIDADE, " &
                                                                                  Replace(CDbl(F_Al_ICMS), ",", ".") & ", " &
                                                                                    Replace(CDbl(Al_PIS), ",", ".") & " , " &
                                                                                   Replace(CDbl(Al_COFINS), ",", ".") & " , " &
                                                                                   Replace(CDbl(F_ICMS_ST), ",", ".") & ", " &
                                                                                  Replace(CDbl(Al_Margem), ",", ".") & ", " &
                                                                                 Replace(CDbl(PR_Reducao), ",", ".") & ", " &
                                                                   "AL_IPI, " &
                                                                   "VL_UNITARIO, " &
                                                                   "VL_TOTAL, " &
                                                                   "DS_MATERIAL, " &
                                                                   "VL_DESCONTO,      " &
                                                                   "PR_DESCONTO, " &
                                                                   "DS_UNIDADE, " &
                                                                   "PR_COMISSAO, " &
                                                                   "DS_OBS,                " &
                                                                   "GETDATE() " &
                                                                   "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                                                   "WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " AND " &
                                                                   "CD_ITEM = " & Rs_Tmp_Itens_Nota_Fiscal.Fields("CD_ITEM").Value)
                            Else
                                '--------------------------------------------------------------
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                                ' Same columns and values as the branch above, except that
                                ' DS_INFO_ADICIONAL_NFE comes from the staging column of that
                                ' name.
                                Application.DoEvents()
                                '--------------------------------------------------------------
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS " &
                                                                   "(CD_NOTA, " &
                                                                   "     CD_ITEM, " &
                                                                   "CD_VENDEDOR, " &
                                                                   "CD_MATERIAL, " &
                                                                   "  CD_USUARIO, " &
                                                                   "CD_USUARIOAT, " &
                                                                   "    CD_CME, " &
                                                                   "     DS_CME, " &
                                                                   "CD_TIPO_EMBALAGEM, " &
                                                                   "     CD_LOTE, " &
                                                                   "NR_QUANTIDADE, " &
                                                                   "      AL_ICMS, " &
                                                                   "       AL_PIS, " &
                                                                   "    AL_COFINS, " &
                                                                   " Al_ICMS_SUBST, " &
                                                                   "AL_MARGEM_SUBST, " &
                                                                   "   PR_REDUCAO, " &
                                                                   "        AL_IPI, " &
                                                                   "  VL_UNITARIO, " &
                                                                   "     VL_TOTAL, " &
                                                                   "  DS_MATERIAL, " &
                                                                   " VL_DESCONTO_ITEM, " &
                                                                   " PR_DESCONTO, " &
                                                                   "    DS_UNIDADE, " &
                                                                   "   PR_COMISSAO, " &
                                                                   "  DT_ATUALIZACAO, " &
                                                                   "DS_INFO_ADICIONAL_NFE)" &
                                                                   "SELECT                                " &
                                                                              Lancamento & ", " &
                                                                              Item_NF & ", " &
                                                                              txt_Vendedor.Text & ", " &
                                                                   "CD_MATERIAL, " &
                                                                              Variaveis.Codigo_Usuario & ", " &
                                                                              Variaveis.Codigo_Usuario & ", " &
                                                                                   F_Cod_CME & ", '" &
                                                                                    Replace(F_Cod_CMP, "'", "''") & "', " &
                                                                   "                         CD_TIPO_EMBALAGEM, " &
                                                                   "                         CD_LOTE, " &
                                                                   "                         NR_QUANTIDADE, " &
                                                                                  Replace(CDbl(F_Al_ICMS), ",", ".") & ", " &
                                                                                    Replace(CDbl(Al_PIS), ",", ".") & " , " &
                                                                                   Replace(CDbl(Al_COFINS), ",", ".") & " , " &
                                                                                   Replace(CDbl(F_ICMS_ST), ",", ".") & ", " &
                                                                                  Replace(CDbl(Al_Margem), ",", ".") & ", " &
                                                                                 Replace(CDbl(PR_Reducao), ",", ".") & ", " &
                                                                   "AL_IPI, " &
                                                                   "VL_UNITARIO, " &
                                                                   "VL_TOTAL, " &
                                                                   "DS_MATERIAL, " &
                                                                   "VL_DESCONTO,      " &
                                                                   "PR_DESCONTO, " &
                                                                   "DS_UNIDADE, " &
                                                                   "PR_COMISSAO, " &
                                                                   "GETDATE(),      " &
                                                                   "DS_INFO_ADICIONAL_NFE " &
                                                                   "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                                                   "WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " AND " &
                                                                   "CD_ITEM = " & Rs_Tmp_Itens_Nota_Fiscal.Fields("CD_ITEM").Value)
                                '--------------------------------------------------------------
                            End If
                            ' GravarMD5 is called for each new item row right after its insert,
                            ' keyed by invoice code and item number.
                            GravarMD5(String.Format("CD_NOTA = {0} AND CD_ITEM = {1}", Lancamento, Item_NF), "TBL_NOTAS_EMITIDAS_ITENS", "")
                            '--------------------------------------------------------------
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Número de Série - Item " & Item_NF & "."
                            ' Serial numbers recorded on the order item whose CD_ITEM_ORDEM equals
                            ' the current Item_NF are copied to the invoice item, with
                            ' NR_QUANTIDADE_ORDEM as the serial's quantity. An item without
                            ' serials inserts nothing, and Item_NF then advances for the next
                            ' product.
                            Application.DoEvents()
                            '--------------------------------------------------------------
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE " &
                                                               "(CD_NOTA, " &
                                                               "     CD_ITEM, " &
                                                               " CD_ITEM_NF, " &
                                                               "  CD_USUARIO, " &
                                                               "CD_USUARIOAT, " &
                                                               "CD_MATERIAL, " &
                                                               "DS_MATERIAL, " &
                                                               " DS_UNIDADE, " &
                                                               " DS_NR_SERIE, " &
                                                               "      DS_OBS, " &
                                                               "NR_QUANTIDADE)" &
                                                               "SELECT                                              " &
                                                                           Lancamento & ", " &
                                                               "CD_ITEM, " &
                                                                           Item_NF & ", " &
                                                                           Variaveis.Codigo_Usuario & ", " &
                                                                           Variaveis.Codigo_Usuario & ", " &
                                                               "CD_MATERIAL, " &
                                                               "DS_MATERIAL, " &
                                                               "DS_UNIDADE, " &
                                                               "DS_NR_SERIE, " &
                                                               "DS_OBS, " &
                                                               "NR_QUANTIDADE_ORDEM " &
                                                               "FROM DBO.TBL_ORDEM_SERVICO_NUMEROS_SERIE " &
                                                               "WHERE CD_ORDEM = " & lbl_Cod.Text & " AND " &
                                                               "CD_ITEM_ORDEM = " & Item_NF)
                            '--------------------------------------------------------------
                            Item_NF = Item_NF + 1
                            '--------------------------------------------------------------
                        End If
                        '----------------------------------------------------------------------------------------------------------------------------
                        If IsNumeric(Rst.Fields("CD_IMPORTACAO").Value) Then
                            ' Item_Lancamento makes each distinct CD_IMPORTACAO get appended to
                            ' the header observation once. Every staging row here carries the same
                            ' order code, so the append happens on the first row only, services
                            ' included. For example, "text - Ordem de Serviço Nr. " becomes "text
                            ' - Ordem de Serviço Nr.  152" for order 152.
                            If Item_Lancamento <> Rst.Fields("CD_IMPORTACAO").Value.ToString Then
                                '--------------------------------------------------------------
                                Item_Lancamento = Rst.Fields("CD_IMPORTACAO").Value
                                '--------------------------------------------------------------
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                ' The append is done by SQL on the stored DS_OBS, so it builds on
                                ' the text written by the header insert.
                                Application.DoEvents()
                                '--------------------------------------------------------------
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS " &
                                                          "SET DS_OBS = DS_OBS + ' " & Item_Lancamento & "' " &
                                                          "WHERE CD_NOTA = " & Lancamento)
                            End If
                        End If
                        ' DoEvents runs on every row, products and services alike, keeping the
                        ' window responsive during long orders.
                        Application.DoEvents()
                        ' MoveNext is reached by every pass except one that left through the
                        ' missing-nature error.
                        Rst.MoveNext()
                    Loop
                End If
                ' Closing Rst closes the staging recordset; the remaining references are then
                ' released.
                Rst.Close()
                Rs_Tmp_Itens_Nota_Fiscal = Nothing
                Rs_Mat_Item = Nothing
                Rst = Nothing
            End If
            '----------------------------------------------------------------------------------------------------------------------------
            If Not Transacao_Finalizar(Me) Then Exit Sub
            '----------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."
            ' These run after Transacao_Finalizar, so cost apportionment and totals work on the
            ' committed invoice, outside the transaction that the catch cancels. The apportionment
            ' procedure receives the invoice code and -1.
            Application.DoEvents()
            '------------------------------------------------------------------------
            ConexaoBd.CnBanco.Execute("EXEC SP_RATEIO_CUSTO_NOTAS_EMITIDAS " & Lancamento & ", -1 ")
            ' Totals are computed only after all items exist. The header is then passed to
            ' GravarMD5 a second time, after both procedures have run.
            ConexaoBd.CnBanco.Execute("EXEC SP_TOTAL_NOTAS_EMITIDAS " & Lancamento)
            '------------------------------------------------------------------------
            GravarMD5(String.Format("CD_NOTA = {0}", Lancamento), "TBL_NOTAS_EMITIDAS", "")
            '------------------------------------------------------------------------
            Loading_Fim(False)
            '-----------------------------------------------------------------------------
            Dim osService As New Mivorio.Empresarial.Servico.OrdemServico(GetConnectionString())

            ' An order-service object is built with the application's connection string and loads
            ' the configuration for the current company and branch before the complement step.
            osService.BuscarConfiguracoes(CInt(Variaveis.Codigo_Empresa), CInt(Variaveis.Codigo_Filial))

            ' gerarComplementoNf receives the new invoice code, the form's txt_Codigo value and
            ' True. Both values go through CInt, and this runs after the invoice has already been
            ' committed.
            gerarComplementoNf(CInt(Lancamento), CInt(txt_Codigo.Text), True)

            '-----------------------------------------------------------------------------
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
            ' Localizar is run again for the order code, so the form shows the order as stored
            ' after the invoice was created.
            Localizar()
            '----------------------------------------------------------------------------------------------------------------------------
            MsgBox("LANÇAMENTO DE GERADO COM SUCESSO!" & vbNewLine &
                   "Código de Lançamento Número: " & Lancamento, vbInformation + vbOKOnly, My.Application.Info.Title)
            '----------------------------------------------------------------------------------------------------------------------------
            Variaveis.Codigo_Pesquisado = Lancamento
            ' Codigo_Pesquisado now carries the new invoice code to the other-notes form. The
            ' local copies are then emptied.
            Lancamento = String.Empty
            Item_Lancamento = String.Empty
            '----------------------------------------------------------------------------------------------------------------------------
            If Variaveis.Codigo_Pesquisado > 0 Then
                ' The > 0 test compares the shared code numerically. "CHAMOU_CADASTRO" is placed
                ' in frm_Nome before the other-notes form is shown.
                Variaveis.frm_Nome = "CHAMOU_CADASTRO"
                ' A live default instance is disposed first, so CentraMDIFilho shows a new
                ' instance of frm_Outras_Notas as an MDI child of frm_Principal, created after
                ' Codigo_Pesquisado was set.
                If Not frm_Outras_Notas.IsDisposed Then frm_Outras_Notas.Dispose()
                CentraMDIFilho(frm_Principal, frm_Outras_Notas, 0)
            End If
            '----------------------------------------------------------------------------------------------------------------------------
        Catch ex As Exception
            '--------------------
            Try
                ' The cancel has its own empty catch, so a failure of the cancel itself is
                ' swallowed and the original message still reaches Trata_Erros with the method
                ' name.
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            '--------------------
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '--------------------
        End Try
        '----------------------------------------------------------------------------------------------------------------------------
    End Sub

End Class
