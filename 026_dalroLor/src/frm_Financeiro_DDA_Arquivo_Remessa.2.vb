' Builds the current user's list of payable installments for a DDA remittance file, shows it in a
' grid, and records which installments were sent. Gerar_Parcelas_Remessa turns the screen filters
' into a WHERE clause. It then clears the user's rows from TMP_FINANCEIRO_DDA_REMESSA, copies the
' matching rows from SEL_FINANCEIRO_DDA_APAGAR into it, and calls Carrega_Grid. Carrega_Grid runs
' Habilita_Titulos_Gerados, then reads the temporary table back into Ds_Titulos and binds it to
' the grid and navigator. Atualiza_Titulos_Gerados copies the generated flag from the temporary
' table back to TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS. All database work uses the shared CnBanco
' connection and is scoped by Codigo_Usuario, and each method sends its failures to Trata_Erros
' with its own name instead of rethrowing.
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas

Partial Public Class frm_Financeiro_DDA_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ' Bank numbers (COMPE codes) returned by ObterNumeroBanco.
    Private Enum NumerosBancos
        BancoDoBrasil = 1
        ''' <summary>
        ''' Santander (33) and Itau (341) are the two banks that make Gerar_Parcelas_Remessa take
        ''' the CPF/CNPJ from the checking account instead of from the company.
        ''' </summary>
        Santander = 33
        Itau = 341
        Safra = 422
    End Enum

#Region "Funções"
    ''' <summary>
    ''' Picks each button's icon by its position in frm_Principal.img_Menus, so these indexes depend
    ''' on that list's order. An index past the end throws, and the catch then skips the assignments
    ''' that follow it.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Gerar_Arquivo.Image = frm_Principal.img_Menus.Images(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared TbPermissoes recordset on the permissions view for this form's name and the
    ''' logged-in user. It reads the flags from the first row only. If the query returns no row,
    ''' reading Fields at EOF raises an ADO error that lands in the catch, and the title stays as it
    ''' was.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim objString As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, TbPermissoes, objString)

            objString = String.Empty

            ' The title changes only when insert, delete and alter are all False; any one granted
            ' flag leaves the title unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Text = Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Enables the show-generated checkbox only when at least one installment in the whole table,
    ''' across all users, already has X_GEROU_DDA = 1. Carrega_Grid calls this first, so the
    ''' checkbox is re-evaluated on every reload.
    ''' </summary>
    Private Sub Habilita_Titulos_Gerados()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Títulos."
            Application.DoEvents()

            Dim ObjString As String = ""

            Call Loading_Inicia(False)

            Dim objRs As New ADODB.Recordset
            Dim objData As New DataSet

            With objRs
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ObjString = "SELECT * FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE X_GEROU_DDA = 1"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, objRs, ObjString)

                ObjString = String.Empty

                ' The client-side cursor set above makes RecordCount the real row count; a
                ' server-side forward-only cursor can report -1 and would leave the checkbox
                ' disabled.
                If .RecordCount > 0 Then
                    chb_Exibir_Titulos_Gerados.Enabled = True
                Else
                    chb_Exibir_Titulos_Gerados.Enabled = False
                End If

                .Close()
            End With

            ''Fecha os arquivos da memória.
            objRs = Nothing

            ObjString = ""

            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid from the rows that Gerar_Parcelas_Remessa left in
    ''' TMP_FINANCEIRO_DDA_REMESSA for this user. Nothing is filtered here beyond the user, a
    ''' positive balance and, optionally, authorization; the screen filters were already applied
    ''' when the temporary rows were inserted.
    ''' </summary>
    Private Sub Carrega_Grid()
        Dim objTexto = New Text.StringBuilder

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Títulos."
            Application.DoEvents()

            Habilita_Titulos_Gerados()

            Call Loading_Inicia(False)

            ' Clearing first keeps rows from an earlier search out of the new result, since
            ' Set_Data_Pesquisa fills this same DataSet.
            Ds_Titulos.Clear()

            objTexto.AppendLine("SELECT * ")
            objTexto.AppendLine("FROM TMP_FINANCEIRO_DDA_REMESSA ")
            ' Each temporary row is paired with its installment by CD_LANCAMENTO here and by
            ' NR_PARCELA in the WHERE clause two lines below. Only the current user's rows with
            ' VL_SALDO above zero are read.
            objTexto.AppendLine("LEFT JOIN TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS ON TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO = TMP_FINANCEIRO_DDA_REMESSA.CD_LANCAMENTO ")
            objTexto.AppendLine($"WHERE (TMP_FINANCEIRO_DDA_REMESSA.CD_USUARIO = {Codigo_Usuario} AND TMP_FINANCEIRO_DDA_REMESSA.VL_SALDO > 0) ")
            objTexto.AppendLine("AND TMP_FINANCEIRO_DDA_REMESSA.NR_PARCELA = TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.NR_PARCELA ")

            ' When payment-authorization control is switched on in _configuracoesFinanceiro, only
            ' installments with X_AUTORIZADO = 1 reach the grid.
            If (_configuracoesFinanceiro.AutorizacaoControlePagamentos) Then
                objTexto.AppendLine(" AND TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.X_AUTORIZADO = 1")
            End If

            ' The table name passed here must match the one the DataMember line looks up below.
            ' Otherwise Tables() finds nothing and the binding fails into the catch.
            Call Set_Data_Pesquisa(objTexto.ToString(), Ds_Titulos, "DBO.TMP_FINANCEIRO_DDA_REMESSA", 0)

            Bs_Titulos.DataSource = Ds_Titulos
            Bs_Titulos.DataMember = Ds_Titulos.Tables("DBO.TMP_FINANCEIRO_DDA_REMESSA").TableName

            nav_Bar.BindingSource = Bs_Titulos
            dgv_Titulos.DataSource = Bs_Titulos


            Call Loading_Fim(False)

            ' An empty result still leaves the grid bound, showing no rows, and warns the user to
            ' check the criteria.
            If (dgv_Titulos.RowCount <= 0) Then
                MsgBox("Nenhum foi encontrado." + vbNewLine + _
                       "Verifique os critérios de pesquisa.", _
                       MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Public entry point that regenerates the user's remittance candidates from the screen
    ''' filters. It then reloads the grid through Carrega_Grid, which also refreshes the
    ''' show-generated checkbox.
    ''' </summary>
    Public Sub Gerar_Parcelas_Remessa()
        Dim objString As String = ""

        Try
            ' Runs before any filter is built or any row is deleted.
            ValidarCampoCarteiraEContaCorrente()

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
            Application.DoEvents()

            ''Filtro Temporário.
            objString = "(CD_LANCAMENTO > 0)"

            ' Each date range is applied when its end date parses, and is open below when the start
            ' date is blank. Both ends are formatted as
            ' yyyy-MM-dd, so the SQL text does not depend on the machine's regional date settings.
            ' Style 102 reads that form back as year, month, day.
            If IsDate(txt_DtFinal.Text) Then
                If IsDate(txt_DtInicial.Text) Then objString = objString & " AND (DT_VENCIMENTO >= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102))"
                objString = objString & " AND (DT_VENCIMENTO <= CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            If IsDate(txt_DtFinal_Emissao.Text) Then
                If IsDate(txt_DtInicial_Emissao.Text) Then objString = objString & " AND (DT_EMISSAO >= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial_Emissao.Text), "yyyy-MM-dd") & "', 102))"
                objString = objString & " AND (DT_EMISSAO <= CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal_Emissao.Text), "yyyy-MM-dd") & "', 102))"
            End If

            If IsDate(txt_DtFinal_Pagamento.Text) Then
                If IsDate(txt_DtInicial_Pagamento.Text) Then objString = objString & " AND (DT_PAGAMENTO >= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial_Pagamento.Text), "yyyy-MM-dd") & "', 102))"
                objString = objString & " AND (DT_PAGAMENTO <= CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal_Pagamento.Text), "yyyy-MM-dd") & "', 102))"
            End If

            ' The document range is applied only when the final value is non-blank and both ends
            ' are numeric. Both ends are written with the invariant culture, so a decimal
            ' separator is always a dot in the SQL. For example, 100 and 250 give AND
            ' (NR_DOCUMENTO BETWEEN 100 AND 250).
            If Trim(txt_NrDocumento_Final.Text) <> "" And IsNumeric(txt_NrDocumento_Inicial.Text) And IsNumeric(txt_NrDocumento_Final.Text) Then objString = objString & " AND (NR_DOCUMENTO BETWEEN " & CDec(txt_NrDocumento_Inicial.Text).ToString(Globalization.CultureInfo.InvariantCulture) & " AND " & CDec(txt_NrDocumento_Final.Text).ToString(Globalization.CultureInfo.InvariantCulture) & ")"

            ' Branch and entity codes go into the SQL exactly as typed once IsNumeric accepts
            ' them.
            If IsNumeric(txt_Filial.Text) Then objString = objString & " AND (CD_FILIAL = " & txt_Filial.Text & ")"
            If IsNumeric(txt_Entidade.Text) Then objString = objString & " AND (CD_EMPRESA = " & txt_Entidade.Text & ")"

            ' Because the filter starts as (CD_LANCAMENTO > 0), every clause can begin with AND.
            ' For example, branch 2 and portfolio 5 with the box unchecked produce (CD_LANCAMENTO
            ' > 0) AND (CD_FILIAL = 2) AND (CD_CARTEIRA = 5) AND (X_GEROU_DDA = 0).
            If IsNumeric(txt_Carteira.Text) And txt_Carteira.Text <> "" Then objString &= $" AND (CD_CARTEIRA = {txt_Carteira.Text})"
            If IsNumeric(txtContaCorrente.Text) And txtContaCorrente.Text <> "" Then objString &= $" AND (CD_CONTA_CORRENTE = {txtContaCorrente.Text})"

            ' Unchecked lists only installments not yet sent to DDA; checked lists only those
            ' already sent. The two sets never mix.
            If chb_Exibir_Titulos_Gerados.Checked = False Then
                objString = objString & " AND (X_GEROU_DDA = 0)"
            ElseIf chb_Exibir_Titulos_Gerados.Checked = True Then
                objString = objString & " AND (X_GEROU_DDA = 1)"
            End If

            ' The PIX exclusion applies only when a checking account is filled in and
            ' ObterNumeroBanco returns 341 (Itau). Every other bank keeps PIX rows.
            If Not String.IsNullOrWhiteSpace(txtContaCorrente.Text) Then
                Select Case ServicosDda.ServicosDda.ObterNumeroBanco
                    Case NumerosBancos.Itau
                        objString &= " AND (DS_ABREVIACAO <> 'PIX')"
                End Select
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Only this user's previous rows are deleted, so other users' temporary rows survive.
            ' Deleting before the insert also keeps a repeated generation from duplicating rows.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_DDA_REMESSA WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Títulos."
            Application.DoEvents()

            ' objString starts with the CD_LANCAMENTO condition, so it is never empty at this
            ' point and the insert always runs.
            If objString <> "" Then

                ' For example, a bank number of 33 or 341 sets validCondition to True, while 1 or
                ' 422 leaves it False.
                Dim selectedBankNumber = CInt(ServicosDda.ServicosDda.ObterNumeroBanco)
                Dim validBanks() As Integer = {NumerosBancos.Santander, NumerosBancos.Itau}
                Dim validCondition = validBanks.Contains(selectedBankNumber)

                ' INSERT ... SELECT copies straight from SEL_FINANCEIRO_DDA_APAGAR. Both
                ' VL_PARCELA and VL_SALDO receive the view's VL_SALDO. X_GEROU_DDA starts at 0,
                ' and DT_GEROU_DDA and DT_GERACAO_REMESSA take the server time. Company and
                ' supplier addresses are cut to 60 characters and the email to 100. A null
                ' X_UTILIZA_DDA_FORNECEDOR becomes 0, and NR_ULTIMA_REMESSA_DDA takes the view's
                ' NR_REMESSA_DDA. When validCondition is True, both NR_CPFCNPJ_EMPRESA and
                ' NR_CNPJ_EMPRESA come from NR_CPFCNPJ_CONTA_CORRENTE.
                CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_DDA_REMESSA " & _
                                "(CD_EMPRESA, " & _
                                "CD_USUARIO, " & _
                                "CD_CIDADE, " & _
                                "NR_CPFCNPJ_EMPRESA, " & _
                                "DS_NOME_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "DS_FILIAL, " & _
                                "DS_CAIXAPOSTAL_EMPRESA, " & _
                                "DS_ENDERECO_EMPRESA, " & _
                                "NR_NUMERO_EMPRESA, " & _
                                "DS_COMPLEMENTO_EMPRESA, " & _
                                "DS_BAIRRO_EMPRESA, " & _
                                "DS_CIDADE_EMPRESA, " & _
                                "NR_CEP_EMPRESA, " & _
                                "DS_UF_EMPRESA, " & _
                                "CD_LANCAMENTO, " & _
                                "DT_EMISSAO, " & _
                                "DT_LANCAMENTO, " & _
                                "NR_DOCUMENTO, " & _
                                "NR_PARCELAS, " & _
                                "VL_TITULO, " & _
                                "X_GEROU_PARCELAS, " & _
                                "CD_HISTORICO, " & _
                                "CD_MOEDA, " & _
                                "NR_PARCELA, " & _
                                "DT_VENCIMENTO, " & _
                                "VL_PARCELA, " & _
                                "VL_SALDO, " & _
                                "CD_ID, " & _
                                "DS_CODIGO_BARRA, " & _
                                "VL_JUROS_CALCULADO, " & _
                                "VL_MULTA_CALCULADO, " & _
                                "VL_DESCONTO_CALCULADO, " & _
                                "X_GEROU_DDA, " & _
                                "DT_GEROU_DDA, " & _
                                "CD_CARTEIRA, " & _
                                "DS_CARTEIRA, " & _
                                "DS_ABREVIACAO, " & _
                                "X_GERA_DDA, " & _
                                "CD_CONTA_CORRENTE_DDA, " & _
                                "CD_CONTA_CORRENTE, " & _
                                "DS_CONTA_CORRENTE_EMPRESA, " & _
                                "DS_TEXTO_BOLETO, " & _
                                "CD_BACEN_EMPRESA, " & _
                                "NR_BANCO_EMPRESA, " & _
                                "NR_BANCO_DV_EMPRESA, " & _
                                "DS_BANCO_EMPRESA, " & _
                                "NR_AGENCIA_EMPRESA, " & _
                                "NR_AGENCIA_DV_EMPRESA, " & _
                                "NR_CONTACORRENTE_EMPRESA, " & _
                                "NR_CONTACORRENTE_DV_EMPRESA, " & _
                                "NR_CONVENIO_DDA, " & _
                                "X_CONTA_DDA, " & _
                                "CD_FORNECEDOR, " & _
                                "NR_CPFCNPJ_FORNECEDOR, " & _
                                "DS_FORNECEDOR, " & _
                                "NR_CAIXAPOSTAL_FORNECEDOR, " & _
                                "DS_ENDERECO_FORNECEDOR                  , " & _
                                "NR_NUMERO_FORNECEDOR, " & _
                                "DS_COMPLEMENTO_FORNECEDOR, " & _
                                "DS_BAIRRO_FORNECEDOR, " & _
                                "NR_CEP_FORNECEDOR, " & _
                                "EMAIL_FORNECEDOR                                       , " & _
                                "DS_CIDADE_FORNECEDOR, " & _
                                "DS_UF_FORNECEDOR, " & _
                                "CD_BACEN_FORNECEDOR, " & _
                                "NR_BANCO_FORNECEDOR, " & _
                                "NR_BANCO_DV_FORNECEDOR, " & _
                                "DS_BANCO_FORNECEDOR, " & _
                                "CD_CONTA_FORNECEDOR, " & _
                                "NR_AGENCIA_FORNECEDOR, " & _
                                "NR_CONTA_FORNECEDOR, " & _
                                "NR_DV, " & _
                                "NR_MODALIDADE_PAGAMENTO, " & _
                                "X_UTILIZA_DDA_FORNECEDOR," & _
                                "                                                           " & _
                                "DT_GERACAO_REMESSA, " & _
                                "DS_LINHA_DIGITAVEL, " & _
                                "CD_ID_CONTA_ANALISE_CREDITO_DDA, " & _
                                "X_UTILIZA_CC_ENTIDADE, " & _
                                "DS_FORMA_PAGAMENTO_DDA, " & _
                                "X_CONTA_POUPANCA, " & _
                                "NR_CNPJ_EMPRESA                                                     , " & _
                                "DS_NOME_ENTIDADE_EMPRESA, " & _
                                "DT_PAGAMENTO, " & _
                                "VL_VALOR_INSS, " & _
                                "VL_VALOR_OUTRAS_ENTIDADES, " & _
                                "NR_AGENCIA_DV, " & _
                                "CD_OPERACAO, " & _
                                "DS_CHAVE_PIX, " & _
                                "CD_TIPO_CHAVE, " & _
                                "DS_PARAM_MOVIMENTO, " & _
                                "NR_CODIGO_MOVIMENTO, " & _
                                "CD_ENTIDADE_FAVORECIDO, " & _
                                "NR_ULTIMA_REMESSA_DDA" & _
                                ")" & _
                                "SELECT " & _
                                "CD_EMPRESA, " & Codigo_Usuario &
                                $", CD_CIDADE,  {(If(validCondition, "NR_CPFCNPJ_CONTA_CORRENTE", "NR_CPFCNPJ_EMPRESA"))}, DS_NOME_EMPRESA, CD_FILIAL, DS_FILIAL, DS_CAIXAPOSTAL_EMPRESA, SUBSTRING(DS_ENDERECO_EMPRESA, 1, 60), NR_NUMERO_EMPRESA, DS_COMPLEMENTO_EMPRESA, DS_BAIRRO_EMPRESA, DS_CIDADE_EMPRESA, NR_CEP_EMPRESA, DS_UF_EMPRESA, CD_LANCAMENTO, DT_EMISSAO, DT_LANCAMENTO, NR_DOCUMENTO, NR_PARCELAS, VL_TITULO, X_GEROU_PARCELAS, CD_HISTORICO, CD_MOEDA, NR_PARCELA, DT_VENCIMENTO, VL_SALDO " &
                                $" , VL_SALDO, CD_ID, DS_CODIGO_BARRA, VL_JUROS_CALCULADO, VL_MULTA_CALCULADO, VL_DESCONTO_CALCULADO, 0 " &
                                $" , GETDATE()  , CD_CARTEIRA, DS_CARTEIRA, DS_ABREVIACAO, X_GERA_DDA, CD_CONTA_CORRENTE_DDA, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE_EMPRESA, DS_TEXTO_BOLETO, CD_BACEN_EMPRESA, NR_BANCO_EMPRESA, NR_BANCO_DV_EMPRESA, DS_BANCO_EMPRESA, NR_AGENCIA_EMPRESA, NR_AGENCIA_DV_EMPRESA, NR_CONTACORRENTE_EMPRESA, NR_CONTACORRENTE_DV_EMPRESA, NR_CONVENIO_DDA, X_CONTA_DDA, CD_FORNECEDOR, NR_CPFCNPJ_FORNECEDOR, DS_FORNECEDOR, NR_CAIXAPOSTAL_FORNECEDOR, SUBSTRING(DS_ENDERECO_FORNECEDOR, 1, 60), " &
                                "NR_NUMERO_FORNECEDOR, DS_COMPLEMENTO_FORNECEDOR, DS_BAIRRO_FORNECEDOR, NR_CEP_FORNECEDOR, Substring(EMAIL_FORNECEDOR, 1, 100) AS EMAIL_FORNECEDOR, DS_CIDADE_FORNECEDOR, DS_UF_FORNECEDOR, CD_BACEN_FORNECEDOR, NR_BANCO_FORNECEDOR, NR_BANCO_DV_FORNECEDOR, DS_BANCO_FORNECEDOR, CD_CONTA_FORNECEDOR, NR_AGENCIA_FORNECEDOR, NR_CONTA_FORNECEDOR, NR_DV, NR_MODALIDADE_PAGAMENTO, CASE WHEN X_UTILIZA_DDA_FORNECEDOR IS NULL THEN 0 ELSE X_UTILIZA_DDA_FORNECEDOR END, GETDATE(),          DS_LINHA_DIGITAVEL, CD_ID_CONTA_ANALISE_CREDITO_DDA, X_UTILIZA_CC_ENTIDADE, DS_FORMA_PAGAMENTO_DDA, X_CONTA_POUPANCA, " & _
                                $"{(If(validCondition, "NR_CPFCNPJ_CONTA_CORRENTE", "NR_CNPJ_EMPRESA"))}" & _
                                ", DS_NOME_ENTIDADE_EMPRESA, DT_PAGAMENTO, VL_VALOR_INSS, VL_VALOR_OUTRAS_ENTIDADES, NR_AGENCIA_DV, CD_OPERACAO, DS_CHAVE_PIX, CD_TIPO_CHAVE, DS_PARAM_MOVIMENTO, NR_CODIGO_MOVIMENTO, CD_ENTIDADE_FAVORECIDO, NR_REMESSA_DDA " &
                                "FROM DBO.SEL_FINANCEIRO_DDA_APAGAR " & _
                                "WHERE " & objString)
            End If

            ' Reloading here shows the freshly inserted rows. If any earlier step throws, the
            ' catch skips this call and the grid keeps its old contents.
            Call Carrega_Grid()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the generated state from this user's temporary rows to the real installments.
    ''' Gerar_Parcelas_Remessa inserts every row with X_GEROU_DDA = 0, so only rows whose flag has
    ''' since been set to 1 in TMP_FINANCEIRO_DDA_REMESSA are updated.
    ''' </summary>
    Private Sub Atualiza_Titulos_Gerados()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Titulos Gerados."
            Application.DoEvents()

            Dim objRs1 As New ADODB.Recordset
            Dim objString As String

            With objRs1
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                objString = "SELECT * FROM DBO.TMP_FINANCEIRO_DDA_REMESSA WHERE (CD_USUARIO = " & Codigo_Usuario & ") AND (X_GEROU_DDA = 1)"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, objRs1, objString)

                objString = String.Empty

                If .RecordCount > 0 Then
                    While .EOF = False
                        ' Runs one UPDATE per row, matched by CD_ID. It stamps the flag, the
                        ' current user and the server time, so re-running marks the same
                        ' installments again with a newer date.
                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS SET X_GEROU_DDA = 1, CD_USUARIO = " & _
                                        Codigo_Usuario & ", DT_GEROU_DDA = GETDATE() WHERE CD_ID = " & .Fields("CD_ID").Value)

                        .MoveNext()
                    End While

                End If

                .Close()

                ''Fecha os arquivos da memória.
                objRs1 = Nothing
            End With

            frm_Principal.st_Status.Text = "Pronto. Titulos Atualizados com Sucesso."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up columns by name, so every name listed must exist in the bound table. A missing
    ''' column throws, and the catch skips the remaining alignments and the AutoGenerateColumns
    ''' change.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Titulos.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("CD_CARTEIRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("NR_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' The value column is right-aligned and the supplier name left-aligned; every other
            ' header listed is centered.
            dgv_Titulos.Columns("VL_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Titulos.Columns("DS_BANCO_FORNECEDOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Titulos.Columns("NR_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("NR_NOSSO_NUMERO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("CD_ID").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("NR_CPFCNPJ_FORNECEDOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DS_FORNECEDOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            dgv_Titulos.Columns("X_GEROU_DDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DT_GERACAO_REMESSA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Set after the alignments, so columns that already exist keep their styles. From then
            ' on, a new DataSource no longer adds columns automatically.
            dgv_Titulos.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

End Class
