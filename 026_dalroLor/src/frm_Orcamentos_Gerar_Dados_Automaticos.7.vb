' Builds a transfer invoice from a purchase solicitation and then hands it on to create the
' matching entry invoice. Gera_Nota_Outras first reads the source entity, the transfer document
' type and the branch settings, and checks that the products have been conferred. It then copies
' the solicitation items into the per-user staging table TMP_IMPORTAR_LANCAMENTOS. Inside a
' transaction it writes the header to TBL_NOTAS_EMITIDAS and one row per product to
' TBL_NOTAS_EMITIDAS_ITENS, with tax rates from the product, the tax grid or the document type.
' After the commit it runs the apportionment and total procedures, numbers the invoice and calls
' Gera_Nota_Entrada only when the grid row's status is no longer "PENDENTE".
Imports System.Data.SqlClient
Imports Mivorio.Framework.Controles.Disposable
Imports dalroLor.Telas.Servicos

Partial Public Class frm_Orcamentos_Gerar_Dados_Automaticos
    Inherits System.Windows.Forms.Form

#Region "Faturar"

    ''' <summary>
    ''' Gerar NF Operação Transferencia
    ''' </summary>
    Private Sub Gera_Nota_Outras(ByVal Cod_Solicitacao As String, ByVal Filial_Origem As String)

        ' Every code here is held as a String and pasted straight into SQL text, so a code that is
        ' not numeric would break the statements; the IsNumeric checks further down are what stop
        ' that.
        Dim Cod_Nota As String = ""
        Dim Cod_Tipo_Documento As String = ""
        ' Set from X_UTILIZA_GRADE_TRIBUTARIA of the transfer document type. It decides whether
        ' each product's rates are read from Get_Grade_Tributaria or left as the staging row gives
        ' them.
        Dim X_Grade_Tributaria As Boolean = False
        Dim Cod_Carteira As String = ""
        Dim Cod_Forma_Pagto As String = ""
        ' Starts as the document type's CME. Inside the item loop it is overwritten on every
        ' product row, so a value set by one item does not carry over to the next.
        Dim Cod_CME As String = ""
        Dim Ds_CME As String = ""
        Dim Cod_Entidade As String = ""
        Dim Cod_Transportadora As String = ""
        Dim Sql As String = ""

        ' Every exit before Transacao_Iniciar leaves the database untouched apart from the staging
        ' table. Exits after that point must either cancel or finalize the transaction; the Catch
        ' at the end cancels it on any exception.
        Try

            ' Verifica_Origem runs first, with an empty argument, before any lookup.
            Verifica_Origem("")

            'Posiciona Primeiro Item Grid de Pesquisa
            dgv_Pesquisa.Rows(1).Selected = True

            'Codigo Entidade
            frm_Principal.st_Status.Text = "Aguarde... Buscando Código Entidade da Filial Origem."
            ' DoEvents repaints the status bar text before each blocking database call. The same
            ' pattern is repeated at every status message below.
            Application.DoEvents()
            ' The source entity is found through Codigo_Filial and Codigo_Empresa, not through the
            ' Filial_Origem parameter. This code is later written as both CD_ENTIDADE and
            ' CD_VENDEDOR of the invoice and its items.
            Cod_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE",
                                              "TBL_EMPRESAS_FILIAIS",
                                              "CD_FILIAL = " & Codigo_Filial &
                                              " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            'Dados Entidade
            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Entidade da Filial Origem."
            Application.DoEvents()

            'Transportadora Padrão Filial Origem
            Dim rst_Entidade As New ADODB.Recordset
            ' A client-side cursor is used so that RecordCount returns the real row count; the
            ' check on RecordCount below relies on it.
            With rst_Entidade
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            ' Cod_Entidade is concatenated as a bare number. If the lookup returned an empty
            ' value, the WHERE clause would be incomplete and the error would fall into the Catch.
            Sql = "SELECT " &
                    "DS_ENTIDADE, " &
                    "CD_FRETE " &
                "FROM DBO.TBL_ENTIDADES " &
                "WHERE " &
                "CD_ENTIDADE = " & Cod_Entidade
            ' Sql is cleared after each open, so no later statement can reuse a stale query by
            ' mistake.
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Entidade, Sql)
            Sql = String.Empty

            If rst_Entidade.RecordCount > 0 Then
                ' CD_FRETE becomes the invoice's CD_FRETE. A null or non-numeric value falls back
                ' to 0, so the header INSERT always gets a number there.
                If IsNumeric(rst_Entidade.Fields("CD_FRETE").Value) Then
                    Cod_Transportadora = rst_Entidade.Fields("CD_FRETE").Value
                Else
                    ' The Integer 0 is converted to the String "0" on assignment.
                    Cod_Transportadora = 0
                End If
                Dim DS_ENTIDADE As String = rst_Entidade.Fields("DS_ENTIDADE").Value
            End If
            ' The recordset is closed whether or not a row was found, and Cod_Transportadora stays
            ' "" when there was none.
            rst_Entidade.Close()
            rst_Entidade = Nothing

            'Comprova Dados Tipo Documento Selecionado
            frm_Principal.st_Status.Text = "Aguarde... Buscando Código Entidade da Filial Origem."
            Application.DoEvents()

            'Tipo Documento Transferencia
            Dim rst_Docs As New ADODB.Recordset
            ' Reads the transfer document type: the first row with X_TRANSFERENCIA = 1 for the
            ' company. Its code, wallet, payment form and CME all go into the invoice header and
            ' the staging rows.
            With rst_Docs
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Sql = "SELECT " &
                    "CD_TIPODOCUMENTO, " &
                    "CD_CARTEIRA, " &
                    "CD_FORMA_PAGAMENTO, " &
                    "CD_CME, " &
                    "DS_CME, " &
                    "X_UTILIZA_GRADE_TRIBUTARIA " &
                    "FROM DBO.SEL_TIPO_DOCUMENTOS " &
                    "WHERE " &
                    "X_TRANSFERENCIA = 1 AND " &
                    "CD_EMPRESA = " & Codigo_Empresa
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Docs, Sql)
            Sql = String.Empty

            ' Only the first matching row is read. When several document types are marked as
            ' transfer, the one the view returns first wins.
            If rst_Docs.RecordCount > 0 Then
                Cod_Tipo_Documento = rst_Docs.Fields("CD_TIPODOCUMENTO").Value
                X_Grade_Tributaria = rst_Docs.Fields("X_UTILIZA_GRADE_TRIBUTARIA").Value
                ' Wallet, payment form and CME are kept only when numeric, so a null leaves the ""
                ' that the checks below reject.
                If IsNumeric(rst_Docs.Fields("CD_CARTEIRA").Value) Then Cod_Carteira = rst_Docs.Fields("CD_CARTEIRA").Value
                If IsNumeric(rst_Docs.Fields("CD_FORMA_PAGAMENTO").Value) Then Cod_Forma_Pagto = rst_Docs.Fields("CD_FORMA_PAGAMENTO").Value
                If IsNumeric(rst_Docs.Fields("CD_CME").Value) Then Cod_CME = rst_Docs.Fields("CD_CME").Value
                ' DS_CME defaults to "" and is written later with single quotes doubled.
                If Not IsDBNull(rst_Docs.Fields("DS_CME").Value) Then Ds_CME = rst_Docs.Fields("DS_CME").Value
            End If
            rst_Docs.Close()
            rst_Docs = Nothing

            'Verifica Documento Selecionado
            If Not IsNumeric(Cod_Tipo_Documento) Then
                ' The three checks run in order and stop at the first missing setting. A document
                ' type with no wallet is reported as such even if its payment form is also
                ' missing.
                MsgBox("Nenhum Tipo de Documento de Transferência Localizado!" & vbNewLine &
                       "Verifique as Configurações!" & vbNewLine &
                       "[Menu / Faturamento / Cadastros / Tipo de Documento]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            ElseIf Not IsNumeric(Cod_Carteira) Then
                MsgBox("Carteira não Configurada para o Tipo de Documento de Transferência!" & vbNewLine &
                       "Verifique as Configurações!" & vbNewLine &
                       "Tipo de Documento: " & Cod_Tipo_Documento & vbNewLine &
                       "[Menu / Faturamento / Cadastros / Tipo de Documento]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            ElseIf Not IsNumeric(Cod_Forma_Pagto) Then
                MsgBox("Forma de Pagamento não Configurada para Tipo de Documento de Transferência!" & vbNewLine &
                       "Verifique as Configurações!" & vbNewLine &
                       "Tipo de Documento: " & Cod_Tipo_Documento & vbNewLine &
                       "[Menu / Faturamento / Cadastros / Tipo de Documento]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            'Comprova Solicitação Vinculada a Origem Dados
            If Not IsNumeric(Cod_Solicitacao) Then
                ' A non-numeric solicitation code ends the method without any message.
                Exit Sub
            End If

            'Verifica Conferencia de Produtos
            If X_Conferencia Then

                'Grava Dados para Log
                Variaveis.frm_Nome = Me.Name

                'Verifica Conferencia
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Solicitação está Autorizada."
                Application.DoEvents()
                ' CBool of the returned X_CONFERIDO value. If the user answers No, the method
                ' stops; if Yes, the conference form is opened and the flag is read again below.
                If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CONFERIDO",
                                          "TBL_COMPRAS_SOLICITACAO",
                                          "CD_SOLICITACAO = " & Cod_Solicitacao, "", "")) Then
                    'Se Desejar Confirmar Conferencia de Produtos
                    If MsgBox("Produtos da Solicitação de Transferência não Conferidos!" & vbNewLine &
                              "Confirma Conferência dos Produtos Agora?", MsgBoxStyle.Question +
                                                                          MsgBoxStyle.DefaultButton2 +
                                                                          MsgBoxStyle.Critical +
                                                                          MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    Else 'Abre Conferencia de Produtos
                        ' Centra_Pesquisa_Sem_Maximizar opens frm_Conferencias_Produtos. The
                        ' second read of X_CONFERIDO after it is what decides whether the process
                        ' can go on.
                        Call Centra_Pesquisa_Sem_Maximizar(frm_Conferencias_Produtos)
                    End If
                End If

                'verifica Novamente Conferencia
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Solicitação está Autorizada."
                Application.DoEvents()
                ' This second check also runs when the first one passed, so a solicitation reaches
                ' the next steps only while X_CONFERIDO is true.
                If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CONFERIDO",
                                          "TBL_COMPRAS_SOLICITACAO",
                                          "CD_SOLICITACAO = " & Cod_Solicitacao, "", "")) Then
                    MsgBox("Não foi Realizada a Conferência de Produtos da Solicitação Atual!" & vbNewLine &
                           "Processo não pode Continuar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                'Limpo Variavel de Log
                Variaveis.frm_Nome = ""
            End If

            ' The rate variables are Strings because they carry values such as "0,00" with a comma
            ' decimal. They are turned into numbers only by CDbl when the item INSERT is built.
            Dim Aliquota_ICMS As String = 0
            ' Never filled in this method, so the header always receives NULL for NR_ORDEM_COMPRA.
            Dim Cod_Ordem_Compra As String = ""
            Dim Aliquota_ICMS_ST As String = 0
            Dim Aliquota_MargemST As String = 0
            Dim Percentual_Reducao_Icms As String = 0

            ' UF_Origem is the state of the source entity and UF_Destino the state shown in the
            ' main form's status bar. Comparing the two picks the in-state (DUF) or out-of-state
            ' (FUF) CME fallback in the item loop. UF_Origem is also passed to
            ' Get_Grade_Tributaria.
            Dim UF_Origem As String = Busca_UF_Entidades(Me, CLng(Cod_Entidade))
            Dim UF_Destino As String = frm_Principal.st_UF.Text

            'Serie NF
            frm_Principal.st_Status.Text = "Buscando Série NF da Filial."
            Application.DoEvents()
            ' The output series is read for Filial_Origem. A missing series stops the process
            ' before anything is written.
            Dim Serie_NF As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SERIE_PADRAO_NF",
                                          "TBL_CONFIGURACOES_ORCAMENTOS",
                                          "CD_FILIAL = " & Filial_Origem & " AND " &
                                          "CD_EMPRESA = " & Codigo_Empresa & "  ", "", "")
            If Not IsNumeric(Serie_NF) Then
                MsgBox("Série NF para Gerar Nota Fiscal de Transferência não Localizada!" & vbNewLine &
                       "Processo não pode Continuar." & vbNewLine &
                       "Favor configurar pelo menu:" & " Faturamento \ Orçamentos - DAV \ Configurações ", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' NR_SERIE_DANFE of the same series is kept for the entry invoice (NR_SERIE_DANFE of
            ' Outras_Notas). It is not checked for being empty.
            Dim Serie_NF_Entrada As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_SERIE_DANFE",
                                                  "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS",
                                                  "CD_SERIE = " & Serie_NF, "", "")

            'Verifica se Grava Data Saida
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Data Saída NF."
            Application.DoEvents()
            ' The branch flag X_DATA_HORA_SAIDA_NF, converted to Boolean, decides whether the
            ' invoice records an exit date and time. When it is false, DT_SAIDA and HR_SAIDA are
            ' written as NULL.
            Dim X_AtualizaDatasNF As Boolean = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_DATA_HORA_SAIDA_NF",
                                                                  "TBL_EMPRESAS_FILIAIS",
                                                                  "CD_FILIAL = " & Filial_Origem & " AND " &
                                                                  "CD_EMPRESA = " & Codigo_Empresa, "", "")

            Dim Dt_Lanc As String = ""
            Dim Hr_Lanc As String = ""
            Dim Dt_Lanc_NF As String = ""

            If X_AtualizaDatasNF Then
                ' Exit date as six digits, two each for year, month and day, from the server
                ' clock. Hr_Lanc is whatever Busca_DataHora_Servidor(3) returns.
                Dt_Lanc = Format(Busca_DataHora_Servidor(1), "yyMMdd")
                Hr_Lanc = Busca_DataHora_Servidor(3)
            End If
            ' Always computed, whatever the flag. It is later parsed with CDate as the emission
            ' date of the entry invoice.
            Dt_Lanc_NF = Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd")

            'Nota Fiscal Solicitacao
            frm_Principal.st_Status.Text = "Aguarde... Buscando Código Lançamento ds Solicitação NF."
            Application.DoEvents()
            ' Any numeric CD_NOTA already linked to this solicitation means it was invoiced. The
            ' check comes after the warehouse lookup and stops the process before the staging
            ' table is touched.
            Dim CodNota As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_NOTA",
                                                       "TBL_NOTAS_EMITIDAS",
                                                       "CD_SOLICITACAO = " & Cod_Solicitacao, "", "")

            'Almoxarifado Padrão Entrada
            Dim AlmoxarifadoPadrao As String = ""
            frm_Principal.st_Status.Text = "Aguarde... Buscando Almoxarifado Padrão Filial NF Entrada."
            Application.DoEvents()
            ' The default warehouse of Filial_Origem is written into every staging row, or NULL
            ' when it is blank.
            AlmoxarifadoPadrao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ALMOXARIFADO_PADRAO",
                                                    "TBL_EMPRESAS_FILIAIS",
                                                    "CD_EMPRESA = " & Codigo_Empresa & " AND " &
                                                    "CD_FILIAL = " & Filial_Origem, "", "")

            If IsNumeric(CodNota) Then
                MsgBox("Solicitação já Faturada no Lançamento Nr: " & CodNota, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            'Apaga Tabela Temporaria Importa Lancamentos do Usuario
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' Staging rows are kept per user. Deleting this user's rows first ensures that only
            ' the current solicitation's items are read back below. This runs outside the
            ' transaction.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                       "WHERE CD_USUARIO = " & Codigo_Usuario)

            'Itens Solicitacao 
            'Já inclui todos os itens, por que no sistema existente não faz sentido ter um item com qtd igual a zero, 
            'pois, a conferência de serviços e produtos já zeram os itens que não foram conferidos, daí deve ter como zerado o item não encontrado ou não conferido e assim inclui todos os itens sem verificar a qtd.
            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
            Application.DoEvents()
            ' Items are copied only when the solicitation has at least one. With none, the staging
            ' table stays empty, a header with no items is still created, and the loop below does
            ' nothing.
            If Busca_Count("TBL_COMPRAS_SOLICITACAO_ITENS", "CD_SOLICITACAO = " & Cod_Solicitacao) > 0 Then
                ' Each item row gets the solicitation as both CD_LANCAMENTO and CD_IMPORTACAO,
                ' plus the document type's CME, and VL_TOTAL = VL_VENDA * NR_QUANTIDADE is
                ' computed in SQL. For example, VL_VENDA 12.50 and NR_QUANTIDADE 4 store 50.00.
                ' Quotes in DS_CME are doubled.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " _
                         & "(CD_LANCAMENTO, " _
                         & "      CD_ITEM, " _
                         & "CD_MATERIAL, " _
                         & "DS_MATERIAL, " _
                         & "CD_CME, " _
                         & "DS_CME, " _
                         & "DS_UNIDADE, " _
                         & "CD_USUARIO, " _
                         & "CD_ALMOXARIFADO, " _
                         & "NR_QUANTIDADE, " _
                         & "VL_UNITARIO, " _
                         & "VL_TOTAL, " _
                         & "CD_IMPORTACAO)" _
                         & "SELECT " _
                         & Cod_Solicitacao & ", " _
                         & "CD_ITEM, CD_MATERIAL, DS_MATERIAL_CADASTRO, " & Cod_CME & ", '" & Replace(Ds_CME, "'", "''") & "', DS_UNIDADE, " & Codigo_Usuario & ", " _
                         & IIf(Trim(AlmoxarifadoPadrao) <> "", AlmoxarifadoPadrao, "NULL") _
                         & ", NR_QUANTIDADE, VL_VENDA, " _
                         & "VL_VENDA" & " * NR_QUANTIDADE" & ", " _
                         & "CD_SOLICITACAO " _
                         & "FROM DBO.SEL_COMPRAS_SOLICITACAO_ITENS " _
                         & "WHERE CD_SOLICITACAO = " & Cod_Solicitacao)
            End If

            'Acerta Ordem NR_ITEM
            Ajusta_NrItens()

            'Inicio Transacao
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
            Application.DoEvents()

            ' From here on, the header, items, status updates and observation are written as one
            ' unit. Transacao_Iniciar returning false ends the method before any of them.
            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            ' NR_IND_PRES is read with the session's company and branch (Variaveis), not with
            ' Filial_Origem. The header INSERT that follows stores the fixed values 46 and 1 for
            ' CD_ORIGEM_DADOS and CD_STATUS. GETDATE in style 112 gives an eight-character
            ' yyyymmdd string for DT_EMISSAO and DT_LANCAMENTO.
            Dim Nr_Ind_Pres As Integer = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IND_PRES", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES",
                                                  "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND " & "CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")

            'Nota
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS " _
                                    & "(    CD_EMPRESA, " _
                                    & "CD_FILIAL, " _
                                    & "CD_ENTIDADE, " _
                                    & "CD_SERIE_NF, " _
                                    & "CD_ORIGEM_DADOS, " _
                                    & "CD_STATUS, " _
                                    & "CD_TIPODOCUMENTO, " _
                                    & "CD_CARTEIRA, " _
                                    & "CD_FORMA_PAGAMENTO, " _
                                    & "CD_FRETE, " _
                                    & "CD_VENDEDOR, " _
                                    & "CD_SOLICITACAO, " _
                                    & "DT_SAIDA, " _
                                    & "HR_SAIDA, " _
                                    & "CD_USUARIO, " _
                                    & "CD_USUARIOAT, " _
                                    & "DT_EMISSAO, " _
                                    & "DT_LANCAMENTO, " _
                                    & "DT_CADASTRO, DT_ATUALIZACAO, NR_ORDEM_COMPRA, NR_IND_PRES)" _
                                    & "VALUES " _
                                    & "(" & Codigo_Empresa & ", " & Filial_Origem & ", " & Cod_Entidade & ", " _
                                    & " " & Serie_NF & ", " _
                                    & "46, " _
                                    & "1, " _
                                    & "" & Cod_Tipo_Documento & ", " _
                                    & Cod_Carteira & ", " _
                                    & Cod_Forma_Pagto & ", " _
                                    & Cod_Transportadora & ", " _
                                    & Cod_Entidade & ", " _
                                    & Cod_Solicitacao & ", " _
                                    & IIf(Trim(Dt_Lanc) <> "", "'" & Dt_Lanc & "'", "NULL") & ", " _
                                    & IIf(Trim(Hr_Lanc) <> "", "'" & Hr_Lanc & "'", "NULL") & ", " _
                                    & Codigo_Usuario & ", " _
                                    & Codigo_Usuario & ", " _
                                    & "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " _
                                    & "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " _
                                    & "GETDATE(),   GETDATE(),      " _
                                    & IIf(Trim(Cod_Ordem_Compra) = "", "NULL", "'" & Cod_Ordem_Compra & "'") &
                                    "," & Nr_Ind_Pres & ")")

            'Carrega Item  
            Cod_Nota = Busca_Identity("TBL_NOTAS_EMITIDAS")

            'Incluindo o MD5
            Call GravarMD5(String.Format("CD_NOTA = {0}", Cod_Nota), "TBL_NOTAS_EMITIDAS", "")

            ' Remembers the last CD_IMPORTACAO handled. The loop reads rows ordered by
            ' CD_IMPORTACAO, so the observation update runs once for each run of equal values.
            Dim id_Importacao_Anterior As String = ""
            ' Cod_Nota comes from Busca_Identity right after the header INSERT. Items are written
            ' only when it is numeric.
            If IsNumeric(Cod_Nota) Then

                ' rst walks the staging rows. rst_Itens_Tipo_Doc is reopened per product only when
                ' that product needs the CME fallback from the material register.
                Dim rst As New ADODB.Recordset
                Dim rst_Itens_Tipo_Doc As New ADODB.Recordset

                With rst_Itens_Tipo_Doc
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                With rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Per-row tax columns such as AL_ICMS and PR_REDUCAO are read from the staging
                ' table. They are used only when CD_IMPORTACAO is numeric.
                Sql = "SELECT " &
                        "CD_LANCAMENTO, " &
                        "CD_ITEM, " &
                        "CD_IMPORTACAO, " &
                        "CD_TIPO_DOCUMENTO, " &
                        "CD_MATERIAL, " &
                        "DS_MATERIAL, " &
                        "VL_UNITARIO, " &
                        "CD_CME, " &
                        "DS_CME, " &
                        "AL_ICMS, " &
                        "Al_ICMS_SUBST, " &
                        "AL_MARGEM_SUBST, " &
                        "PR_REDUCAO, " &
                        "X_SERVICO " &
                        "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                        "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " &
                        "ORDER BY CD_IMPORTACAO"
                ' The cursor is scoped to the current user's rows, matching the delete and insert
                ' above.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, Sql)
                Sql = String.Empty

                If rst.RecordCount > 0 Then

                    ' Cont_Item numbers invoice items from 1 and grows only for non-service rows.
                    ' For example, rows product, service, product get items 1 and 2, with no gap.
                    ' The source row is still found by its own CD_ITEM.
                    Dim Cont_Item As Integer = 1
                    Dim Valor_Unitario_TD As String = ""

                    ' Each row goes through four steps in order: resolve the CME (products only),
                    ' take the rates, write the item (products only), and update the solicitation.
                    While Not rst.EOF

                        'Pega Natureza do Estoque do Produto
                        If rst.Fields("X_SERVICO").Value = False Then
                            frm_Principal.st_Status.Text = "Aguarde... Verificando Natureza de Estoque."
                            Application.DoEvents()
                            ' The row's own CME replaces the value left by the previous row. Only
                            ' when it is not numeric is the material register consulted.
                            Cod_CME = rst.Fields("CD_CME").Value
                            Ds_CME = rst.Fields("DS_CME").Value
                            'Pega Dados Natureza de Estoque
                            If Not IsNumeric(Cod_CME) Then

                                ' Closes a recordset still open from an earlier use before
                                ' reopening it with another query.
                                If rst_Itens_Tipo_Doc.State = 1 Then rst_Itens_Tipo_Doc.Close()

                                ' CD_CME_DUF and DS_CME_DUF apply when origin and destination
                                ' states are equal, otherwise the FUF pair applies; a null field
                                ' gives "". For example, origin and destination in the same state
                                ' with CD_CME_DUF null leaves Cod_CME = "", which the check below
                                ' rejects.
                                Sql = "SELECT " _
                                    & "CD_CME_DUF, " _
                                    & "CD_CME_FUF, " _
                                    & "DS_CME_DUF, " _
                                    & "DS_CME_FUF " _
                                    & "FROM DBO.SEL_MATERIAIS " _
                                    & "WHERE (CD_MATERIAL = " & rst.Fields("CD_MATERIAL").Value & ")"
                                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Itens_Tipo_Doc, Sql)
                                Sql = String.Empty

                                If UF_Origem = UF_Destino Then
                                    If Not IsDBNull(rst_Itens_Tipo_Doc.Fields("CD_CME_DUF").Value) Then
                                        Cod_CME = rst_Itens_Tipo_Doc.Fields("CD_CME_DUF").Value
                                    Else
                                        Cod_CME = ""
                                    End If
                                    If Not IsDBNull(rst_Itens_Tipo_Doc.Fields("DS_CME_DUF").Value) Then
                                        Ds_CME = rst_Itens_Tipo_Doc.Fields("DS_CME_DUF").Value
                                    Else
                                        Ds_CME = ""
                                    End If
                                Else
                                    If Not IsDBNull(rst_Itens_Tipo_Doc.Fields("CD_CME_FUF").Value) Then
                                        Cod_CME = rst_Itens_Tipo_Doc.Fields("CD_CME_FUF").Value
                                    Else
                                        Cod_CME = ""
                                    End If
                                    If Not IsDBNull(rst_Itens_Tipo_Doc.Fields("DS_CME_FUF").Value) Then
                                        Ds_CME = rst_Itens_Tipo_Doc.Fields("DS_CME_FUF").Value
                                    Else
                                        Ds_CME = ""
                                    End If

                                End If

                                ' Closed right after use, so the next product that needs the
                                ' fallback starts from a closed recordset.
                                rst_Itens_Tipo_Doc.Close()

                            End If
                            ' A product with no usable CME undoes everything written in this
                            ' transaction, closes the main cursor, ends the loading indicator and
                            ' stops. The staging rows stay in place.
                            If Not IsNumeric(Cod_CME) Then
                                Transacao_Cancelar(Me)
                                MsgBox("Natureza do Estoque do Produto: " & rst.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine &
                                       "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                rst.Close()
                                rst = Nothing
                                Call Loading_Fim(False)
                                Exit Sub
                            End If
                        End If

                        ' Rows carrying a numeric CD_IMPORTACAO supply their own rates. Other rows
                        ' start from "0,00", which CDbl reads with a comma decimal.
                        If IsNumeric(rst.Fields("CD_IMPORTACAO").Value) Then
                            Aliquota_ICMS = rst.Fields("AL_ICMS").Value
                            Aliquota_ICMS_ST = rst.Fields("Al_ICMS_SUBST").Value
                            Aliquota_MargemST = rst.Fields("AL_MARGEM_SUBST").Value
                            Percentual_Reducao_Icms = rst.Fields("PR_REDUCAO").Value
                        Else
                            Aliquota_ICMS = "0,00"
                            Aliquota_ICMS_ST = "0,00"
                            Aliquota_MargemST = "0,00"
                            Percentual_Reducao_Icms = "0,00"
                        End If

                        ' PIS and COFINS are reset on every row, so a rate taken from one
                        ' product's tax grid is not reused for the next.
                        Al_PIS = "0"
                        Al_COFINS = "0"

                        'Leitura Grade Tributaria
                        'Pega Aliquotas de Impostos do Produto E Tipo de Doc
                        If rst.Fields("X_SERVICO").Value = False Then
                            ' Only products whose document type uses the tax grid are looked up.
                            ' Services and non-grid types keep the rates from the staging row.
                            If X_Grade_Tributaria Then
                                ' Only the first row of the first returned table is used.
                                Dim ds_Grade As DataSet = Get_Grade_Tributaria(Me, "", Cod_Entidade, rst.Fields("CD_MATERIAL").Value, UF_Origem, False, Cod_Tipo_Documento, 0)

                                ' With the grid flag on but no grid row found, only the ICMS
                                ' reduction is recomputed by Validar_Reducao; the other rates keep
                                ' their staging values.
                                If ds_Grade.Tables.Count > 0 Then
                                    If ds_Grade.Tables(0).Rows.Count > 0 Then

                                        'Sempre Esta Utilizando o Lançamento da Grade e o Lançamento do Cadastro Padrão do Produto, 
                                        'Setando o CME Vindo da Grade e Não Setando o Vindo do Cadastro do Produto, 
                                        'Então Caso o CME Tenha Vindo do Cadastro do Produto, Não Replicando Caso Veja na Grade.
                                        If IsNumeric(ds_Grade.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString) Then
                                            ' A numeric output CME from the grid overrides both
                                            ' the row's CME and the material-register fallback.
                                            Cod_CME = ds_Grade.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString
                                            Ds_CME = ds_Grade.Tables(0).Rows(0).Item("DS_CME_SAIDA").ToString
                                        End If

                                        'Verifica se Deve Zerar ou Desonerar Aliquotas ICMS
                                        If CDbl(ds_Grade.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString) > 0 Then
                                            ' A positive grid reduction is taken as is. Zero or
                                            ' less hands the current value to Validar_Reducao for
                                            ' the material.
                                            Percentual_Reducao_Icms = ds_Grade.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString
                                        Else
                                            Percentual_Reducao_Icms = Validar_Reducao(Me, rst.Fields("CD_MATERIAL").Value, Percentual_Reducao_Icms)
                                        End If

                                        ' Margin, ICMS and ICMS-ST are always replaced from the
                                        ' grid row, even when it holds zero.
                                        Aliquota_MargemST = ds_Grade.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                                        Aliquota_ICMS = ds_Grade.Tables(0).Rows(0).Item("AL_ICMS").ToString
                                        Aliquota_ICMS_ST = ds_Grade.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString
                                        ' PIS and COFINS are replaced only when the grid rate is
                                        ' positive; otherwise they stay "0" from the reset above.
                                        If CDbl(ds_Grade.Tables(0).Rows(0).Item("AL_PIS").ToString) > 0 Then
                                            Al_PIS = ds_Grade.Tables(0).Rows(0).Item("AL_PIS").ToString
                                        End If
                                        If CDbl(ds_Grade.Tables(0).Rows(0).Item("AL_COFINS").ToString) > 0 Then
                                            Al_COFINS = ds_Grade.Tables(0).Rows(0).Item("AL_COFINS").ToString
                                        End If

                                    Else

                                        'Verifica se Deve Zerar ou Desonerar Aliquotas ICMS
                                        Percentual_Reducao_Icms = Validar_Reducao(Me, rst.Fields("CD_MATERIAL").Value, Percentual_Reducao_Icms)

                                    End If
                                Else

                                    'Verifica se Deve Zerar ou Desonerar Aliquotas ICMS
                                    Percentual_Reducao_Icms = Validar_Reducao(Me, rst.Fields("CD_MATERIAL").Value, Percentual_Reducao_Icms)

                                End If

                            End If


                        End If


                        'Verifica Preço Unitario Atualizado Desoneração Aliquota Tipo de Doc
                        If rst.Fields("X_SERVICO").Value = False Then
                            ' Prefers a unit price set for this document type, material and
                            ' branch. An empty, non-numeric, zero or negative result falls back to
                            ' the staging row's VL_UNITARIO. For example, "" becomes 0, which is
                            ' not above 0, so VL_UNITARIO is used.
                            Valor_Unitario_TD = Get_Valor_Unitario_Tipo_Documento(Cod_Tipo_Documento, rst.Fields("CD_MATERIAL").Value, Filial_Origem, "")
                            'Carrega Caso Nao Tenha Atualizado
                            If Not IsNumeric(Valor_Unitario_TD) Then Valor_Unitario_TD = 0
                            ' VL_UNITARIO came from VL_VENDA when the row was staged.
                            If CDbl(Valor_Unitario_TD) <= 0 Then Valor_Unitario_TD = rst.Fields("VL_UNITARIO").Value
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                            Application.DoEvents()
                            ' Each number goes through CDbl and then has its comma replaced by a
                            ' dot, so SQL gets a dot decimal: "17,5" becomes 17.5, is written as
                            ' "17,5" under a comma culture, and is sent as 17.5. VL_TOTAL is
                            ' NR_QUANTIDADE times that price, computed in SQL. The item number is
                            ' Cont_Item, and the single source row is chosen by user and CD_ITEM.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA, " _
                               & "CD_ITEM, " _
                               & "CD_VENDEDOR, " _
                               & "CD_MATERIAL, " _
                               & "CD_USUARIO, " _
                               & "CD_USUARIOAT, " _
                               & "CD_CME, " _
                               & "DS_CME, " _
                               & "PR_COMISSAO, " _
                               & "CD_TIPO_EMBALAGEM, " _
                               & "CD_LOTE, " _
                               & "NR_QUANTIDADE, " _
                               & "AL_ICMS, " _
                               & "AL_PIS, " _
                               & "AL_COFINS, " _
                               & "Al_ICMS_SUBST, " _
                               & "AL_MARGEM_SUBST, " _
                               & "PR_REDUCAO, " _
                               & "AL_IPI, " _
                               & "VL_UNITARIO, " _
                               & "VL_TOTAL, " _
                               & "VL_DESCONTO_ITEM, " _
                               & "PR_DESCONTO, " _
                               & "DS_MATERIAL, " _
                               & "DS_UNIDADE, " _
                               & "CD_ALMOXARIFADO, " _
                               & "DS_INFO_ADICIONAL_NFE, " _
                               & "DT_ATUALIZACAO)" _
                               & "SELECT " _
                               & Cod_Nota & ", " _
                               & Cont_Item & ", " _
                               & Cod_Entidade & ", " _
                               & "CD_MATERIAL, " _
                               & Codigo_Usuario & ", " _
                               & Codigo_Usuario & ", " _
                               & Cod_CME & ", " _
                               & "'" & Replace(Ds_CME, "'", "''") & "', " _
                               & "PR_COMISSAO, " _
                               & "CD_TIPO_EMBALAGEM, " _
                               & "CD_LOTE, " _
                               & "NR_QUANTIDADE, " _
                               & Replace(CDbl(Aliquota_ICMS), ",", ".") & ", " _
                               & Replace(CDbl(Al_PIS), ",", ".") & ", " _
                               & Replace(CDbl(Al_COFINS), ",", ".") & ", " _
                               & Replace(CDbl(Aliquota_ICMS_ST), ",", ".") & ", " _
                               & Replace(CDbl(Aliquota_MargemST), ",", ".") & ", " _
                               & Replace(CDbl(Percentual_Reducao_Icms), ",", ".") & ", " _
                               & "AL_IPI, " _
                               & Replace(CDbl(Valor_Unitario_TD), ",", ".") & ", " _
                               & "NR_QUANTIDADE" & " * " & Replace(CDbl(Valor_Unitario_TD), ",", ".") & ", " _
                               & "VL_DESCONTO, " _
                               & "PR_DESCONTO, " _
                               & "DS_MATERIAL, " _
                               & "DS_UNIDADE, " _
                               & "CD_ALMOXARIFADO, " _
                               & "DS_OBSNF, " _
                               & "GETDATE() " _
                               & "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " _
                               & "WHERE CD_USUARIO = " & Codigo_Usuario & " AND " _
                               & "CD_ITEM = " & rst.Fields("CD_ITEM").Value)
                            'Carrega Item  
                            Call GravarMD5(String.Format("CD_NOTA = {0} AND CD_ITEM = {1}", Cod_Nota, Cont_Item), "TBL_NOTAS_EMITIDAS_ITENS", "")

                            ' Incremented only after a product item is written and its hash
                            ' recorded.
                            Cont_Item += 1

                        End If

                        ' For every row with a numeric CD_IMPORTACAO, that solicitation's status
                        ' is set to 2, once here for each row. The block below repeats the same
                        ' update when the value changes from the previous row.
                        If IsNumeric(rst.Fields("CD_IMPORTACAO").Value) Then
                            frm_Principal.st_Status.Text = "Atualizando Status da Solicitação."
                            Application.DoEvents()
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_SOLICITACAO " _
                                       & "SET CD_STATUS = 2 " _
                                       & "WHERE CD_SOLICITACAO = " & rst.Fields("CD_IMPORTACAO").Value)


                            ' The comparison is done on strings, so the first row always differs
                            ' from the initial "".
                            If id_Importacao_Anterior <> rst.Fields("CD_IMPORTACAO").Value.ToString Then

                                ' Stored before the updates, so the rows that follow with the same
                                ' solicitation skip this block.
                                id_Importacao_Anterior = rst.Fields("CD_IMPORTACAO").Value

                                'Atualiza Status da Solicitação
                                frm_Principal.st_Status.Text = "Atualizando Status da Solicitação."
                                Application.DoEvents()
                                ' Sets the solicitation status to 2 and then rewrites the invoice
                                ' observation, all inside the open transaction.
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_SOLICITACAO " _
                                       & "SET CD_STATUS = 2 " _
                                       & "WHERE CD_SOLICITACAO = " & id_Importacao_Anterior)

                                'Atualiza Observação
                                Dim Ds_Obs As String = ""

                                ' Typed text from txt_OBS, trimmed, comes first. The reference to
                                ' the budget (lbl_Cod) and the transfer solicitation is always
                                ' appended.
                                If Trim(txt_OBS.Text) <> "" Then
                                    Ds_Obs = Trim(txt_OBS.Text)
                                End If
                                If Trim(Ds_Obs) <> "" Then
                                    ' For example, "Urgente" with budget 123 and solicitation 45
                                    ' gives "Urgente Solicitação Referente Orçamento Nr.: 123
                                    ' Solicitação Transferência Nr. 45".
                                    Ds_Obs = Ds_Obs & " Solicitação Referente Orçamento Nr.: " & lbl_Cod.Text & " Solicitação Transferência Nr. " & Cod_Solicitacao
                                Else
                                    Ds_Obs = "Solicitação Referente Orçamento Nr.: " &
                                             lbl_Cod.Text & " Solicitação Transferência Nr. " & Cod_Solicitacao
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                Application.DoEvents()
                                ' Overwrites DS_OBS each time the block runs. With several
                                ' solicitations in the staging rows, the last one processed
                                ' decides the text.
                                ConexaoBd.CnBanco.Execute("UPDATE " &
                                           "DBO.TBL_NOTAS_EMITIDAS SET " &
                                           "DS_OBS = '" & Replace(Ds_Obs, "'", "''") & "' " &
                                           "WHERE CD_NOTA = " & Cod_Nota)
                            End If
                        End If

                        ' Lets the UI process messages between rows during a long loop.
                        System.Windows.Forms.Application.DoEvents()

                        ' Moving on at the end of each row keeps the ordering by CD_IMPORTACAO
                        ' that the observation logic relies on.
                        rst.MoveNext()
                    End While

                    'Incluindo o MD5 Notas 
                    Call GravarMD5(String.Format("CD_NOTA = {0}", Cod_Nota), "TBL_NOTAS_EMITIDAS", "")

                End If

                'Fecha Recordset
                rst.Close()
                ' The header hash is recorded again after all items are written, inside the
                ' transaction.
                rst = Nothing
                ' Released without Close because each use of it is already closed right after it
                ' runs.
                rst_Itens_Tipo_Doc = Nothing
            End If

            'Fim Transacao
            If Not Transacao_Finalizar(Me) Then
                ' Commit point. If finalizing fails, the method ends here and the steps below
                ' never run.
                Exit Sub
            End If

            'Atualiza Rateios
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."
            Application.DoEvents()
            ' Cost apportionment and then invoice totals run after the commit, in this order,
            ' outside the transaction.
            ConexaoBd.CnBanco.Execute(String.Format("EXEC SP_RATEIO_CUSTO_NOTAS_EMITIDAS {0}, -1 ", Cod_Nota))
            ' SP_TOTAL_NOTAS_EMITIDAS runs after the apportionment procedure for the same
            ' Cod_Nota.
            ConexaoBd.CnBanco.Execute("EXEC SP_TOTAL_NOTAS_EMITIDAS " & Cod_Nota)

            'Verifica Regras Impostos
            Call Verifica_Regra_Impostos(Me, Cod_Nota, 1)

            'Grava Cod Nota Grid Dados
            dgv_Pesquisa.Rows(1).Cells("CD_LANCAMENTO").Value = Cod_Nota
            ' Rows(1) is the grid's second row under zero-based indexing. It is the same row that
            ' Get_Dados_NF_Outras and the status check below read.
            dgv_Pesquisa.Rows(1).Cells("CD_SERIE_NF").Value = Serie_NF

            'Ativa Flag
            X_Gerar_NF_Outras = True

            'Gerar Numero Nota Fiscal
            Dim Cod_Documento As String = ""
            ' Cod_Documento starts empty and is the value later sent to the entry invoice as
            ' NR_DOCUMENTO.
            Call Documento_NotaFiscal(False, False, Cod_Nota, Cod_Documento)

            'Dados Notas
            Call Get_Dados_NF_Outras(dgv_Pesquisa.Rows(1).Cells("CD_LANCAMENTO").Value)

            'Verifica Geração NF Entrada
            If dgv_Pesquisa.Rows(1).Cells("DS_STATUS").Value <> "PENDENTE" Then
                'Gera Nota Entrada
                Dim Nota_Transf As New Outras_Notas
                ' Reached only when the grid row's DS_STATUS, read after Get_Dados_NF_Outras, is
                ' not "PENDENTE". The codes are converted with CInt, so a non-numeric value would
                ' raise an error caught by the Catch.
                With Nota_Transf
                    .CD_NOTA = CInt(Cod_Nota)
                    .CD_FILIAL = CInt(Filial_Origem)
                    .CD_ENTIDADE = CInt(Cod_Entidade)
                    .CD_TIPO_DOCUMENTO = CInt(Cod_Tipo_Documento)
                    .NR_DOCUMENTO = Cod_Documento
                    ' Dt_Lanc_NF is in yyyy-MM-dd form, which CDate parses into a date.
                    .DT_EMISSAO = CDate(Dt_Lanc_NF)
                    ' The DANFE series read from the output series record at the start.
                    .NR_SERIE_DANFE = Serie_NF_Entrada
                End With
                'Gera NF Entrada
                Call Gera_Nota_Entrada(Nota_Transf)
            Else
                ' The output invoice is already committed at this point. Only the entry invoice is
                ' left undone, and the message gives the user the launch code to finish it by
                ' hand.
                MsgBox("ATENÇÃO!" & vbNewLine & vbNewLine &
                       "Ocorreram PROBLEMAS ao FATURAR o Lançamento da NOTA DE TRANSFERÊNCIA." & vbNewLine &
                       "Por favor, EXECUTE o processo de FORMA MANUAL." & vbNewLine & vbNewLine &
                       "LANÇAMENTO: " & dgv_Pesquisa.Rows(1).Cells("CD_LANCAMENTO").Value, MsgBoxStyle.Information, My.Application.Info.Title)
                ' Ends the loading indicator before leaving, as in the item loop exit.
                Call Loading_Fim(False)
                Exit Sub
            End If


        Catch ex As Exception
            ' Cancelling is wrapped in its own Try because the exception may have been raised with
            ' no transaction open; any failure while cancelling is ignored so that Trata_Erros
            ' still runs.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try
            ' Logs the exception message with this method's name and the form name.
            Call Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
