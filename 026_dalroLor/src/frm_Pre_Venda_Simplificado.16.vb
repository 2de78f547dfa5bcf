' Turns a saved pre-sale into a sales invoice in the database. Gera_Nota_Venda first runs a chain
' of checks, any of which ends the run: linked coupon, blocked entity, field validation, an
' existing invoice, credit limit and user confirmation. It then copies the pre-sale's goods and
' service rows into a temporary table keyed by the user and inserts the invoice header. Next it
' walks the copied rows, writing goods to the item table and services to the service table, and
' updates the pre-sale status and the header's discount and notes. Stored procedures then compute
' cost apportionment and totals, and taxes are recalculated before the invoice form opens. Tax
' rates and nature codes (Cod_CME, Ds_CME, Aliquota_*) and Codigo_Pesquisado are shared variables
' outside this method, written and read across the calls it makes. Codigo_Sql turns typed codes
' into invariant integer text before they are placed in SQL.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entities.Faturamento.DTO
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI

Partial Public Class frm_Pre_Venda_Simplificado
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Each early Exit Sub leaves the database as it was at that point, so only checks placed before
  ''' the header insert avoid leaving partial rows behind.
  ''' </summary>
  Private Sub Gera_Nota_Venda()
    ' Cod_Nota receives the identity of the new header row and is used as the key for every item,
    ' service, hash and procedure call that follows.
    Dim Cod_Nota, Query_Selecao As String : Cod_Nota = "" : Query_Selecao = ""

    Try

      ' The query yields a row only when a TBL_PDV record points at this pre-sale, and that is
      ' read as True; no row gives the False default.
      If Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT 1 FROM TBL_PDV WHERE CD_PRE_VENDA = {0}", lbl_Cod.Text), False, False) Then
        MsgBox("Não permitida geração de Nota Fiscal quando já existe um cupom vinculado.", MsgBoxStyle.Exclamation)
        Exit Sub
      End If

      ' Codigo_Sql throws FormatException when the client field is not an integer, so a blank or
      ' text client ends in the Catch block instead of in this message.
      If Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT X_BLOQUEAR_NF_VENDA FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {0}", Codigo_Sql(txt_Cliente.Text)), False, False) Then
        MsgBox("Não permitida geração de Nota Fiscal para a entidade selecionada! Verifique a configuração ou altere a entidade.", MsgBoxStyle.Exclamation)
        Exit Sub
      End If

      ' A non-numeric pre-sale code ends the run silently, without a message.
      If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

      ' The ErrorProvider belongs to the main form, so validation errors set on this form's
      ' controls are checked there, and focus is moved to the first failing control.
      If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
        MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
        Exit Sub
      End If

      ' These are Strings assigned numbers, so each starts as the text "0". The Vl_ values are
      ' later passed through CDbl when the service rows are built.
      Dim Cod_Entida_Nota, Vl_IRRF, Vl_CSLL, Vl_INSS As String : Cod_Entida_Nota = 0 : Vl_IRRF = 0 : Vl_CSLL = 0 : Vl_INSS = 0
      ' The company's UF is taken from the main form's status bar. It is compared with
      ' Ds_UF_Entidade to choose between the DUF and FUF nature columns for services.
      Dim str_UF As String = frm_Principal.st_UF.Text
      Dim Tem_Serv As Boolean : Tem_Serv = False

      frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Data Saída NF."
      Application.DoEvents()

      ' The branch flag is read into a Boolean. When it is off, both strings below stay empty and
      ' the header gets NULL for DT_SAIDA and HR_SAIDA.
      Dim X_Atualiza_Dt_Hr_Saida_NF As Boolean : X_Atualiza_Dt_Hr_Saida_NF = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_DATA_HORA_SAIDA_NF", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
      Dim Str_Dt_Saida_NF, Str_Hr_Saida_NF As String : Str_Dt_Saida_NF = "" : Str_Hr_Saida_NF = ""

      If X_Atualiza_Dt_Hr_Saida_NF Then
        ' The server date is formatted as six-digit year-month-day text. The time comes from a
        ' separate Busca_DataHora_Servidor call with argument 3.
        Str_Dt_Saida_NF = Format(Funcoes.Busca_DataHora_Servidor(1), "yyMMdd")
        Str_Hr_Saida_NF = Funcoes.Busca_DataHora_Servidor(3)
      End If

      frm_Principal.st_Status.Text = "Aguarde... Buscando Código Lançamento da Pré-Venda NF."
      Application.DoEvents()

      Dim CD_Lancamento_NF_Existe As String : CD_Lancamento_NF_Existe = ""
      ' A numeric CD_LANCAMENTO means an invoice already carries this pre-sale, so the run stops
      ' to avoid billing it twice.
      CD_Lancamento_NF_Existe = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", "CD_PRE_VENDA = " & lbl_Cod.Text, "", "")

      If IsNumeric(CD_Lancamento_NF_Existe) Then
        MsgBox("Pré-Venda já Faturada no Lançamento de Venda Nr: " & CD_Lancamento_NF_Existe, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        Exit Sub
      End If

      '--- VERIFICA LIMITE DE CREDITO DO CLIENTE ---
      Dim X_AverbarCliente As Boolean : X_AverbarCliente = Funcoes.Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Cliente.Text, ed_VlTotalNF.Text, "TBL_PDV_PRE_VENDA", Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.PreVenda, lbl_Cod.Text, "")

      ' When the credit check fails, the user can open the authorization form. frm_Chamou tells
      ' that form which form called it, and X_Autorizou_Credito is read right after the call
      ' returns.
      If Not X_AverbarCliente Then
        If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
          frm_Chamou = Me.Name
          Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
          If Not X_Autorizou_Credito Then
            Exit Sub
          End If
        Else
          Exit Sub
        End If
      End If

      ' DefaultButton2 makes No the default, so pressing Enter does not generate the invoice.
      If MsgBox("Confirma Gerar Nota Fiscal da Pré-Venda Nr: " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
        Exit Sub
      End If

      'LIMPA TABELAS TEMPORARIAS.
      frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
      Application.DoEvents()

      ' Staged rows are keyed by CD_USUARIO. Deleting only this user's rows keeps earlier runs out
      ' of this one and leaves other users' staging alone.
      ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)

      'VERIFICA SE EXISTEM ALGUM ITEM.
      frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Itens."
      Application.DoEvents()

      ' Only goods (X_SERVICO = 0) are counted here. The insert below maps CD_PRODUTO to
      ' CD_MATERIAL, DS_PRODUTO to DS_MATERIAL, and stores the pre-sale code in both CD_LANCAMENTO
      ' and CD_IMPORTACAO.
      Dim Qtos_Param_Iten As Long = Funcoes.Busca_Count("SEL_PDV_PRE_VENDA_ITENS", "CD_PRE_VENDA = " & lbl_Cod.Text & " AND X_SERVICO = 0")

      If Qtos_Param_Iten > 0 Then
        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
        Application.DoEvents()
        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                      "(CD_LANCAMENTO,       CD_ITEM, CD_MATERIAL,    CD_USUARIO,         CD_VENDEDOR, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, AL_IPI, VL_DESCONTO, PR_DESCONTO, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO)" &
                                      "SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_PRODUTO, " & Codigo_Usuario & ", CD_VENDEDOR, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_PRODUTO,  DS_UNIDADE, AL_IPI, VL_DESCONTO, PR_DESCONTO, CD_PRE_VENDA,  X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO FROM DBO.SEL_PDV_PRE_VENDA_ITENS WHERE CD_PRE_VENDA = " & lbl_Cod.Text & " AND X_SERVICO = 0")
      End If

      frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Serviços."
      Application.DoEvents()

      ' Services are staged in a separate insert. It omits AL_IPI and writes a literal 1 into
      ' X_SERVICO, which the loop below uses to route each row.
      Dim Qtos_Parc_Serv = Funcoes.Busca_Count("SEL_PDV_PRE_VENDA_ITENS", "CD_PRE_VENDA = " & lbl_Cod.Text & " AND X_SERVICO = 1")

      If Qtos_Parc_Serv > 0 Then
        frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
        Application.DoEvents()
        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                      "(CD_LANCAMENTO,       CD_ITEM, CD_MATERIAL,    CD_USUARIO,         CD_VENDEDOR, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, X_SERVICO)" &
                                      "SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_PRODUTO, " & Codigo_Usuario & ", CD_VENDEDOR, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_PRODUTO,  DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, CD_PRE_VENDA,  X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO,1  FROM DBO.SEL_PDV_PRE_VENDA_ITENS WHERE CD_PRE_VENDA = " & lbl_Cod.Text & " AND X_SERVICO = 1")
      End If

      frm_Principal.st_Status.Text = "Aguarde... Buscando Série NF/NF-e."
      Application.DoEvents()

      Dim Cod_Serie_PDV As String : Cod_Serie_PDV = ""
      ' The default series for the current company and branch is required. When it is missing, the
      ' run stops before the header is inserted, but the staged rows stay until the next run
      ' clears them.
      Cod_Serie_PDV = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SERIE_PADRAO_NF", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
      If Not IsNumeric(Cod_Serie_PDV) Then
        MsgBox("Nota Fiscal não pode ser Gerada!" & vbNewLine &
               "Não Existe Nenhuma Série para NF/NF-e Cadastrado. Verifique as Configurações de Faturamento." & vbNewLine &
               "[Menu / Faturamento / Configurações]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Loading_Fim(False)
        Exit Sub
      End If

      'VERIFICA SE IMPORTA OBSERVACAO DO ITEM. SERVICO...
      Procedures.Verifica_Importa_Obs_Item(Me, 2)
      Ajusta_NrItens()

      frm_Principal.st_Status.Text = "Aguarde... Buscando Data Atual do Servidor."
      Application.DoEvents()
      Dim Data_Servidor As String
      Data_Servidor = Funcoes.Busca_DataHora_Servidor(1)

      frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
      Application.DoEvents()
      ' IE_ST_Entidades may come back as DBNull. The header insert writes NULL in that case and a
      ' quoted value otherwise.
      Dim IE_ST_Entidades = Funcoes.Get_IE_ST_Entidade(txt_Cliente.Text, CInt(Codigo_Empresa), CInt(Codigo_Filial), Me)
      ' The value is assigned straight to an Integer, so a result that cannot convert raises an
      ' exception that the Catch block handles.
      Dim nrPres As Integer = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IND_PRES", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

      ' Optional values (exit date and time, price table, IE ST, redispatch carrier) become SQL
      ' NULL when empty or non-numeric. Quotes in the observation are doubled, and the pre-sale
      ' number is appended to it. CONVERT style 112 gives yyyymmdd, so the SUBSTRING of 1 to 10
      ' keeps all eight characters.
      ConexaoBd.CnBanco.Execute(
          "INSERT INTO DBO.TBL_NOTAS_FATURAMENTO " +
          "(    CD_EMPRESA," +
          "             CD_FILIAL," +
          "             CD_CLIENTE," +
          "               CD_ORIGEM_DADOS, CD_STATUS," +
          "    CD_PRE_VENDA," +
          "             CD_CARTEIRA," +
          "                  CD_FORMA_PAGAMENTO," +
          "         CD_FRETE," +
          "  CD_VENDEDOR," +
          "                  DT_SAIDA," +
          "                                                        HR_SAIDA," +
          "                                                        CD_USUARIO," +
          "             CD_USUARIOAT," +
          "           CD_SERIE_NF," +
          "      DT_EMISSAO," +
          "                                         DT_CADASTRO, DT_ATUALIZACAO, CD_TABELA_PRECO," +
          "                                                                    NR_IE_ST," +
          "                                                        DS_OBS, CD_TRANSPORTADOR_REDESPACHO, NR_IND_PRES)" +
          "VALUES                                (" & Codigo_Empresa & ", " & Codigo_Filial & ", " & Codigo_Sql(txt_Cliente.Text) & ",  45," &
                                                  "              1,        " & lbl_Cod.Text & ", " & Codigo_Sql(txt_Carteira.Text) & ", " & Codigo_Sql(txt_FrPagto.Text) & ", " & 1 & ", " & Codigo_Sql(txt_Vendedor.Text) & ", " &
                                                  IIf(Trim(Str_Dt_Saida_NF) <> "", "'" & Str_Dt_Saida_NF & "'", "NULL") & ", " &
                                                  IIf(Trim(Str_Hr_Saida_NF) <> "", "'" & Str_Hr_Saida_NF & "'", "NULL") & ", " &
                                                  Codigo_Usuario & ", " &
                                                  Codigo_Usuario & ", " &
                                                  Cod_Serie_PDV & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(),   GETDATE(),  " &
                                                  IIf(IsNumeric(txt_Tabela_Preco.Text), txt_Tabela_Preco.Text, "NULL") & ", " &
                                                  IIf(IsDBNull(IE_ST_Entidades), "NULL", "'" & IE_ST_Entidades & "'") & " , '" & Replace(txt_OBS.Text, "'", "''") & " - Pre Venda Nr. " & lbl_Cod.Text & "', " &
                                                  IIf(IsNumeric(Cd_Transportador_Redespacho), Cd_Transportador_Redespacho, "NULL") & ", " & nrPres & ")")

      ' The new header key is read back right after the insert, and a hash of the header row is
      ' recorded under that key.
      Cod_Nota = Funcoes.Busca_Identity("TBL_NOTAS_FATURAMENTO")
      GravarMD5($"CD_LANCAMENTO = {Cod_Nota}", "TBL_NOTAS_FATURAMENTO", "")

      Dim CD_Importacao_Agrupa As String : CD_Importacao_Agrupa = ""
      ' The recordsets use client-side cursors, so RecordCount below is filled in after the open.
      If IsNumeric(Cod_Nota) Then
        Dim Rst_Itens_Pre_Venda, Rst_Materiais As New ADODB.Recordset
        With Rst_Materiais
          .ActiveConnection = ConexaoBd.CnBanco
          .CursorLocation = ADODB.CursorLocationEnum.adUseClient
        End With
        ' RcSet_Itens and Rst_Itens_Pre_Venda point at the same recordset, so reading fields or
        ' moving through either affects both names.
        Dim RcSet_Itens As ADODB.Recordset = Rst_Itens_Pre_Venda
        With RcSet_Itens
          .ActiveConnection = ConexaoBd.CnBanco
          .CursorLocation = ADODB.CursorLocationEnum.adUseClient
        End With

        ' Ordering by CD_IMPORTACAO keeps rows of the same pre-sale together, which the status and
        ' discount block at the end of the loop relies on. Null DS_OBS is replaced with 0.
        Query_Selecao = "SELECT CD_LANCAMENTO, CD_ITEM, CD_ITEM_CADASTRO, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO, ISNULL(DS_OBS,0) AS DS_OBS " +
                        "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " +
                        "WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"

        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Itens_Pre_Venda, Query_Selecao) : Query_Selecao = String.Empty

        If RcSet_Itens.RecordCount > 0 Then
          ' Goods and services are numbered separately. For example, rows goods, service, goods
          ' become items 1 and 2 and service 1.
          Dim Sq_Item, Sq_Itens_Desc As Integer : Sq_Item = 1 : Sq_Itens_Desc = 1
          RcSet_Itens.MoveFirst()
          Do While Not RcSet_Itens.EOF

            ' For goods, the rates are reset to zero text before Get_Impostos handles this
            ' material, so the insert works from values set for this row. Cod_CME is checked after
            ' that call.
            If Rst_Itens_Pre_Venda.Fields("X_SERVICO").Value = False Then

              'BUSCA AS ALIQUOTAS.
              Aliquota_ICMS = "0,00"
              Aliquota_ICMS_ST = "0,00"
              Aliquota_Margem_ST = "0,00"
              Vl_IRRF = "0,00"
              Vl_INSS = "0,00"
              Vl_CSLL = "0,00"
              Pr_Reducao_ICMS = "0,00"
              Get_Impostos(False, RcSet_Itens.Fields("CD_MATERIAL").Value)
              ' A missing nature code stops the run. The header and any items already written stay
              ' in the tables.
              If Not IsNumeric(Cod_CME) Then
                MsgBox("Natureza do Estoque do Produto: " & RcSet_Itens.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine &
                       "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                RcSet_Itens.Close()
                Rst_Itens_Pre_Venda = Nothing
                Exit Sub
              End If
            End If

            'BUSCA OS CFOPs DO SERVIÇO.
            If Not Tem_Serv Then
              ' Nature codes for services are read from SEL_MATERIAIS. The DUF columns are used
              ' when the entity UF equals the company UF, and the FUF columns otherwise. A NULL
              ' column becomes an empty string.
              If Rst_Itens_Pre_Venda.Fields("X_SERVICO").Value = True Then

                Dim Rst_CME As ADODB.Recordset = Rst_Materiais
                With Rst_CME
                  ' In ADO, State 1 means open. The shared recordset is closed before it is
                  ' reopened for this service.
                  If .State = 1 Then .Close()
                End With

                Query_Selecao = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Rst_Itens_Pre_Venda.Fields("CD_MATERIAL").Value & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Materiais, Query_Selecao) : Query_Selecao = String.Empty

                If Ds_UF_Entidade = str_UF Then
                  If Not IsDBNull(Rst_CME.Fields("CD_CME_DUF").Value) Then
                    Cod_CME = Rst_CME.Fields("CD_CME_DUF").Value
                  Else
                    Cod_CME = ""
                  End If
                  If Not IsDBNull(Rst_CME.Fields("DS_CME_DUF").Value) Then
                    Ds_CME = Rst_CME.Fields("DS_CME_DUF").Value
                  Else
                    Ds_CME = ""
                  End If
                Else
                  If Not IsDBNull(Rst_CME.Fields("CD_CME_FUF").Value) Then
                    Cod_CME = Rst_CME.Fields("CD_CME_FUF").Value
                  Else
                    Cod_CME = ""
                  End If
                  If Not IsDBNull(Rst_CME.Fields("DS_CME_FUF").Value) Then
                    Ds_CME = Rst_CME.Fields("DS_CME_FUF").Value
                  Else
                    Ds_CME = ""
                  End If
                End If

                ' Setting Rst_CME to Nothing clears only this alias. Rst_Materiais still holds the
                ' now-closed recordset and is reopened by the next service row.
                Rst_CME.Close() : Rst_CME = Nothing

                If Not IsNumeric(Cod_CME) Then
                  MsgBox("Natureza do Estoque do Serviço: " & RcSet_Itens.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbNewLine &
                         "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                  RcSet_Itens.Close()
                  Rst_Itens_Pre_Venda = Nothing
                  Loading_Fim(False)
                  Exit Sub
                End If

              End If
            End If

            'INSERINDO ITENS...
            If Rst_Itens_Pre_Venda.Fields("X_SERVICO").Value = False Then

              frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
              Application.DoEvents()

              ' The tax classification depends on the nature code. The ?. operators below pass
              ' Nothing to FormatarTexto when no classification is found.
              Dim CodigoClassificacao = ObterClassificacaoTributaria(Cod_CME)

              ' NGM-190 ATUALIZA O ALMOXARIFADO COM VALOR VIA TELA.
              Dim Almox = If(IsNumeric(Cd_Almoxarifado),
                             FormatarTexto(Cd_Almoxarifado, Nothing),
                             "CD_ALMOXARIFADO")

              ' Almox is either the screen's warehouse code or the text CD_ALMOXARIFADO, which
              ' makes the SELECT copy the staged row's own column. Rates are converted with CDbl
              ' and commas are replaced with dots, so "12,5" becomes 12.5. NR_QUANTIDADE fills
              ' both ordered and delivered quantity, and the NF-e extra info adds MODELO and
              ' COMANDO when present.
              ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS (" +
                                        "CD_LANCAMENTO, " +
                                        "         CD_ITEM, " +
                                        "         CD_VENDEDOR, " +
                                        "                 CD_MATERIAL, " +
                                        "CD_USUARIO, " +
                                        "            CD_USUARIOAT, " +
                                        "          CD_CME, " +
                                        "          DS_CME, " +
                                        "           CD_ENTIDADE_VENDA_ORDEM, " +
                                        "CD_TIPO_EMBALAGEM, " +
                                        "CD_TABELA_PRECO, " +
                                        "PR_COMISSAO, " +
                                        "CD_LOTE, " +
                                        "CD_ALMOXARIFADO, " +
                                        "           NR_QUANTIDADE, " +
                                        "NR_QUANTIDADE_ENTREGUE, " +
                                        "AL_ICMS, " +
                                        "                                        AL_PIS, " +
                                        "                                   AL_COFINS, " +
                                        "                                    Al_ICMS_SUBST, " +
                                        "                                     AL_MARGEM_SUBST, " +
                                        "                                     AL_ICMS_ANTIGA, PR_REDUCAO, " +
                                        "                                      PR_REDUCAO_ST, " +
                                        "                                      AL_IPI, VL_UNITARIO, VL_TOTAL, VL_DESCONTO_ITEM, PR_DESCONTO, " +
                                        "DS_MATERIAL, " +
                                        "DS_UNIDADE, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_INFO_ADICIONAL_NFE," +
                                        "                                                                                                                                                        DT_ATUALIZACAO, NR_FICHA_IMPORTACAO, CD_CST_IBS_CBS, " +
                                        "                                                 CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS)" +
                                        "SELECT                                       " & Cod_Nota & ", " & Sq_Item & ", " & Codigo_Sql(txt_Vendedor.Text) & ", CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cod_CME & ", '" & Ds_CME & "', CD_ENTIDADE_VENDA_ORDEM, CD_TIPO_EMBALAGEM, CD_TABELA_PRECO, PR_COMISSAO, CD_LOTE, " & Almox & ", NR_QUANTIDADE,          NR_QUANTIDADE, " & Replace(CDbl(Aliquota_ICMS), ",", ".") & ", " & Replace(CDbl(Al_PIS), ",", ".") & " , " & Replace(CDbl(Al_COFINS), ",", ".") & " ,  " & Replace(CDbl(Aliquota_ICMS_ST), ",", ".") & ", " & Replace(CDbl(Aliquota_Margem_ST), ",", ".") & ", AL_ICMS_ANTIGA, " & Replace(CDbl(Pr_Reducao_ICMS), ",", ".") & ", " & Replace(CDbl(Pr_Reducao_ICMSST), ",", ".") & ", AL_IPI, VL_UNITARIO, VL_TOTAL, VL_DESCONTO,      PR_DESCONTO, DS_MATERIAL, DS_UNIDADE, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS + CASE WHEN DS_MODELO IS NULL THEN '' ELSE ' MODELO: ' + ISNULL(DS_MODELO,'')  END + CASE WHEN DS_COMANDO IS NULL THEN '' ELSE ' COMANDO: ' + ISNULL(DS_COMANDO,'') END, GETDATE(),      NR_FCI,              " & FormatarTexto(CodigoClassificacao?.CodigoCstIbsCbs, Nothing) & ", " & FormatarTexto(CodigoClassificacao?.CodigoClassificacaoTributaria, Nothing) & " FROM DBO.TMP_IMPORTAR_LANCAMENTOS " +
                                        "WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & Rst_Itens_Pre_Venda.Fields("CD_ITEM").Value)

              ' The item hash is recorded right after the insert, before tax rules and
              ' transparency values run for this item.
              GravarMD5($"CD_LANCAMENTO = {Cod_Nota} AND CD_ITEM = {Sq_Item}", "TBL_NOTAS_FATURAMENTO_ITENS", "")

              ' Both calls take the note and item number just written, so they must follow the
              ' insert.
              Regra_Calculo_Impostos(Me, Cod_Nota, Sq_Item, 1, False)
              Procedures.Lei_Transparencia_Itens(Me, "", Cod_Nota, Sq_Item)

              ' Sq_Item advances only when a goods row is inserted, so goods items stay numbered
              ' without gaps.
              Sq_Item = Sq_Item + 1

              'INSERINDO SERVIÇOS...
            ElseIf Tem_Serv = False Then

              frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
              Application.DoEvents()

              ' Services go to their own table numbered by Sq_Itens_Desc, with VL_TOTAL also used
              ' as the ISS base. The nature code is the one just read for the service.
              ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS (" +
                                        "CD_LANCAMENTO, " +
                                        "         CD_ITEM, " +
                                        "                CD_VENDEDOR, " +
                                        "             CD_SERVICO, " +
                                        "     CD_USUARIO, " +
                                        "            CD_USUARIOAT, " +
                                        "          CD_CME, " +
                                        "           DS_CME, " +
                                        "     NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, " +
                                        "VL_BASE_ISS, AL_ISS, " +
                                        "    AL_IRRF, " +
                                        "                                       AL_INSS, " +
                                        "                                       AL_CSLL, " +
                                        "                                   DS_SERVICO, " +
                                        " DS_UNIDADE, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO)" +
                                        "SELECT                                     " & Cod_Nota & ", " & Sq_Itens_Desc & ", " & Codigo_Sql(txt_Vendedor.Text) & ", CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cod_CME & ", '" & Ds_CME & "', NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_TOTAL,    AL_ISS, " & Replace(CDbl(Vl_INSS), ",", ".") & ", " & Replace(CDbl(Vl_IRRF), ",", ".") & ", " & Replace(CDbl(Vl_CSLL), ",", ".") & ", DS_MATERIAL, DS_UNIDADE, DS_OBS,                GETDATE() FROM DBO.TMP_IMPORTAR_LANCAMENTOS " +
                                        "WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & Rst_Itens_Pre_Venda.Fields("CD_ITEM").Value & "")

              ' Transparency values for the service are computed after its row exists, using the
              ' service sequence number.
              Lei_Transparencia_Servicos(Me, "", Cod_Nota, Sq_Itens_Desc)

              ' Sq_Itens_Desc advances only when a service row is inserted.
              Sq_Itens_Desc = Sq_Itens_Desc + 1

            End If

            ' The block runs once for each distinct CD_IMPORTACAO in order. For example, rows with
            ' 7, 7, 7 run it once, on the first row. It marks the pre-sale with status 2, adds the
            ' form's discount to the header, and appends carrier, payment and seller labels to its
            ' notes.
            If IsNumeric(RcSet_Itens.Fields("CD_IMPORTACAO").Value) Then
              If CD_Importacao_Agrupa <> RcSet_Itens.Fields("CD_IMPORTACAO").Value.ToString Then
                CD_Importacao_Agrupa = RcSet_Itens.Fields("CD_IMPORTACAO").Value
                'ATUALIZA O STATUS DA PRE-VENDA.
                frm_Principal.st_Status.Text = "Atualizando Status da Pré-Venda."
                Application.DoEvents()
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_PRE_VENDA SET CD_STATUS = 2 WHERE CD_PRE_VENDA = " & CD_Importacao_Agrupa)

                'VALOR DESCONTO COMERCIAL
                If txt_VlDesconto.Text > 0 Then
                  frm_Principal.st_Status.Text = "Atualizando Valor do Desconto."
                  Application.DoEvents()
                  ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_DESCONTO = VL_DESCONTO + " & Replace(CDbl(txt_VlDesconto.Text), ",", ".") & " WHERE CD_LANCAMENTO = " & Cod_Nota)
                End If

                Dim DS_Obs_NF As String = ""
                DS_Obs_NF = DS_Obs_NF & "Carteira: " & lbl_Carteira.Text & " "
                DS_Obs_NF = DS_Obs_NF & "Forma de Pagamento: " & lbl_FrPagto.Text & " "
                DS_Obs_NF = DS_Obs_NF & "Vendedor: " & lbl_Vendedor.Text & " "

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                Application.DoEvents()

                If Trim(DS_Obs_NF) <> "" Then
                  ' The notes are appended with a leading and trailing space, and any quote in the
                  ' labels is doubled.
                  ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + ' " & Replace(DS_Obs_NF, "'", "''") & " ' WHERE CD_LANCAMENTO = " & Cod_Nota)
                End If

              End If
            End If

            ' DoEvents on every row keeps the form repainting and the status text visible during
            ' long runs.
            Application.DoEvents()
            RcSet_Itens.MoveNext()
          Loop
        End If
        ' The shared materials recordset is released here together with the item recordset, after
        ' all rows are processed.
        RcSet_Itens.Close() : Rst_Itens_Pre_Venda = Nothing : Rst_Materiais = Nothing : RcSet_Itens = Nothing
      End If

      Dim strLANCAMENTO_GERADO_NOTAS = "LANÇAMENTO DE VENDA GERADO COM SUCESSO!"

      ' When Tem_Serv is set, Gera_Nota_Venda_Servicos must succeed. If the goods header then has
      ' no items, it is deleted and Codigo_Pesquisado is reported and used as the code. Otherwise
      ' both codes are listed.
      If Tem_Serv Then

        If Not Gera_Nota_Venda_Servicos() Then
          Loading_Fim(False)
          Exit Sub
        End If

        frm_Principal.st_Status.Text = "Aguarde... Verificando Itens Lançamento NF Nr.: " & Cod_Nota & "."
        Application.DoEvents()

        Dim Qtos_Itens_NF As Long = Funcoes.Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & Cod_Nota)

        If Qtos_Itens_NF <= 0 Then
          frm_Principal.st_Status.Text = "Aguarde... Excluindo Pré-Venda Nr.: " & Cod_Nota & "."
          Application.DoEvents()

          ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & Cod_Nota)

          If Codigo_Pesquisado > 0 Then
            strLANCAMENTO_GERADO_NOTAS = strLANCAMENTO_GERADO_NOTAS & vbNewLine & "Código de Lançamento Número: " & Codigo_Pesquisado
            Cod_Nota = Codigo_Pesquisado
          End If
        Else
          If Codigo_Pesquisado > 0 Then
            strLANCAMENTO_GERADO_NOTAS = strLANCAMENTO_GERADO_NOTAS & vbNewLine & "Códigos de Lançamento Números: " & Cod_Nota & " e " & Codigo_Pesquisado
          Else
            strLANCAMENTO_GERADO_NOTAS = strLANCAMENTO_GERADO_NOTAS & vbNewLine & "Código de Lançamento Número: " & Cod_Nota
          End If
        End If
      Else
        strLANCAMENTO_GERADO_NOTAS = strLANCAMENTO_GERADO_NOTAS & vbNewLine & "Código de Lançamento Número: " & Cod_Nota
      End If

      'ATUALIZA RATEIOS.
      frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."
      Application.DoEvents()
      ' Cost apportionment and totals run only after all lines and the discount are written,
      ' because both procedures read those rows.
      ConexaoBd.CnBanco.Execute("EXEC SP_RATEIO_CUSTO_NOTAS_FATURAMENTO " & Cod_Nota)
      ConexaoBd.CnBanco.Execute("EXEC SP_TOTAL_NOTAS_FATURAMENTO " & Cod_Nota)

      If Tem_Serv Then
        ' In the services case, the second launch held in Codigo_Pesquisado gets the same two
        ' procedures.
        ConexaoBd.CnBanco.Execute("EXEC SP_RATEIO_CUSTO_NOTAS_FATURAMENTO " & Codigo_Pesquisado)
        ConexaoBd.CnBanco.Execute("EXEC SP_TOTAL_NOTAS_FATURAMENTO " & Codigo_Pesquisado)
      End If

      'RECALCULA OS IMPOSTOS.
      Verifica_Regra_Impostos(Me, Cod_Nota, 1)
      '21/08/2020 BUG-210
      _reformaTributariaServico.CalcularTotaisCabecalho("TBL_NOTAS_FATURAMENTO", Cod_Nota, txt_Cliente.Text)

      MsgBox(strLANCAMENTO_GERADO_NOTAS, MsgBoxStyle.Information, My.Application.Info.Title)

      ' Localizar runs while Codigo_Pesquisado holds the pre-sale code. The variable is then
      ' switched to the invoice code for the invoice form opened below.
      Codigo_Pesquisado = lbl_Cod.Text : Localizar() : Codigo_Pesquisado = Cod_Nota

      Cod_Nota = String.Empty : CD_Importacao_Agrupa = String.Empty
      ' Any existing invoice form is disposed so CentraMDIFilho opens a fresh one. frm_Nome marks
      ' that the form was opened from this flow.
      If Codigo_Pesquisado > 0 Then
        frm_Nome = "CHAMOU_CADASTRO"
        If Not frm_Notas_Faturamento.IsDisposed Then
          frm_Notas_Faturamento.Dispose()
        End If
        CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 0)
      End If

      ' The header hash is recorded again because the procedures and recalculation above changed
      ' the header after its first hash.
      GravarMD5($"CD_LANCAMENTO = {Codigo_Pesquisado}", "TBL_NOTAS_FATURAMENTO", "")


    Catch ex As Exception
      ' Any exception ends here, including FormatException from Codigo_Sql. Statements already
      ' executed are not undone in this block.
      Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try


  End Sub

  ''' <summary>
  ''' Trims the input and parses it as a whole number in the invariant culture, allowing surrounding
  ''' whitespace and a leading sign. For example, " 0042 " returns "42" and "-5" returns "-5", while
  ''' "", "12,5" or "ab" throw FormatException. The result holds only digits and an optional minus
  ''' sign.
  ''' </summary>
  Private Shared Function Codigo_Sql(valor As String) As String
    Dim numero As Long
    If Not Long.TryParse(Trim(valor), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, numero) Then
      Throw New FormatException("Código informado não é numérico.")
    End If
    Return numero.ToString(System.Globalization.CultureInfo.InvariantCulture)
  End Function

End Class
