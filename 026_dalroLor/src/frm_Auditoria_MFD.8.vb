' Reads and writes sale, receivable, fee and cost data through the shared ADODB connection
' cnBanco, building each SQL statement by concatenating the caller's codes into the text.
' Carregar_Contas_Tarifas_Empresa loads a company's TEF fee account codes into form-level fields.
' Gera_Financeiro_Tarifa_TEF exits early unless those fields are numeric, so the loader has to run
' first for the right company. The other methods regenerate receivable installments from a DAV's
' budget installments and write cost breakdown rows for a PDV sale. Errors are caught and passed
' to Trata_Erros, so callers get no exception.
Imports ADODB

Partial Public Class frm_Auditoria_MFD
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the entity's NR_MELHOR_DIA_DA_VIRADA, or 0 when the column is null, the entity has
    ''' no row, or the query fails, since the unassigned Long result defaults to 0.
    ''' </summary>
    Public Function Calcula_Melhor_Dia_da_Virada(Cd_Entidade As Long) As Long

        Try

            Dim dtvir As New Recordset()
            Dim strsql As String = ""
            Dim dtret As Long = 0

            With dtvir
                .ActiveConnection = cnBanco
                ' A client-side cursor makes RecordCount an actual row count, which the check
                ' below relies on.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            strsql = "SELECT" _
                & " ISNULL(NR_MELHOR_DIA_DA_VIRADA,0) AS NR_MELHOR_DIA_DA_VIRADA " _
                & "FROM" _
                & " DBO.TBL_ENTIDADES" _
                & " WHERE (CD_ENTIDADE = " & Cd_Entidade & ")"
            dtvir.Open(strsql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            ' Side effect: the shared Codigo_Pesquisado field is reset to 0 once the query has
            ' opened.
            Codigo_Pesquisado = 0
            strsql = String.Empty
            If dtvir.RecordCount > 0 Then
                dtret = dtvir.Fields("NR_MELHOR_DIA_DA_VIRADA").Value
            Else
                dtret = 0
            End If
            dtvir.Close()
            dtvir = Nothing
            Calcula_Melhor_Dia_da_Virada = dtret

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Overwrites Nr_Melhor_Dia only when the given day is a positive number, padded to two digits:
    ''' "5" gives "05", while "abc" or "0" leave the caller's value unchanged.
    ''' </summary>
    Public Sub Calcula_Melhor_Dia_Forma_Pagamento_Com_Valor(ByVal Cd_Forma_Pagamento As Long, ByVal Nr_Melhor_Dia_Forma_Pagamento As String, ByRef Nr_Melhor_Dia As String)

        Try

            ' Non-numeric input becomes 0 so the numeric comparison below cannot throw on text.
            If IsNumeric(Nr_Melhor_Dia_Forma_Pagamento) = False Then Nr_Melhor_Dia_Forma_Pagamento = 0

            If Nr_Melhor_Dia_Forma_Pagamento > 0 Then
                Nr_Melhor_Dia = Format(CDbl(Nr_Melhor_Dia_Forma_Pagamento), "00")
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' A non-numeric Cd_Empresa returns without touching the fee fields.
    ''' </summary>
    Private Sub Carregar_Contas_Tarifas_Empresa(Cd_Empresa As String)

        Try

            If IsNumeric(Cd_Empresa) = False Then Exit Sub

            Atualizar_Menu_Status("Aguarde... Buscando Contas Tarifas Empresa.")

            Dim db As New Recordset
            Dim strSql As String = String.Empty

            With db
                .ActiveConnection = cnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' State 1 is adStateOpen; closing first lets the recordset be reopened.
                If .State = 1 Then .Close()
            End With

            strSql = "SELECT " &
                "NR_PADRAO_LEI_TRANSPARENCIA, " &
                "CD_CONTA_CORRENTE_TARIFA_TEF, " &
                "CD_CONTA_CTB_TARIFA_TEF, " &
                "CD_HISTORICO_TARIFA_TEF " &
                "FROM " &
                "DBO.TBL_EMPRESAS " &
                "WHERE " &
                "CD_EMPRESA = " & Cd_Empresa

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, db, strSql)
            strSql = String.Empty

            ' Each field is assigned only when its column is numeric, so a null column keeps
            ' whatever value the field already held, possibly from an earlier company.
            If db.RecordCount > 0 Then
                If IsNumeric(db.Fields("NR_PADRAO_LEI_TRANSPARENCIA").Value) = True Then Nr_Padrao_Lei_Transparencia = db.Fields("NR_PADRAO_LEI_TRANSPARENCIA").Value
                If IsNumeric(db.Fields("CD_CONTA_CORRENTE_TARIFA_TEF").Value) = True Then Cod_Conta_Corrente_Tarifa_TEF = db.Fields("CD_CONTA_CORRENTE_TARIFA_TEF").Value
                If IsNumeric(db.Fields("CD_CONTA_CTB_TARIFA_TEF").Value) = True Then Cod_Conta_Contabil_Tarifa_TEF = db.Fields("CD_CONTA_CTB_TARIFA_TEF").Value
                If IsNumeric(db.Fields("CD_HISTORICO_TARIFA_TEF").Value) = True Then Cod_Historico_Tarifa_TEF = db.Fields("CD_HISTORICO_TARIFA_TEF").Value
            End If

            Fechar_Recordset(db)
            db = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Charges the administrator percentage of list("VL_TOTAL") as a fee: 2.5 on 400 gives 10. The
    ''' list must hold VL_TOTAL, CD_CLIENTE, CD_EMPRESA and CD_FILIAL. A missing key throws and ends
    ''' in Trata_Erros.
    ''' </summary>
    Private Sub Gera_Financeiro_Tarifa_TEF(Pr_Administrador As String, list As Dictionary(Of String, String), Cd_Pdv As String)

        Try

            '------------------------------------------------------------------------------------------
            'Identificar TEF
            '------------------------------------------------------------------------------------------
            If IsNumeric(Pr_Administrador) = False Then Pr_Administrador = 0

            ' These fields come from Carregar_Contas_Tarifas_Empresa; without a numeric account
            ' and history code no entry is written.
            If IsNumeric(Cod_Conta_Corrente_Tarifa_TEF) = False Then Exit Sub
            If IsNumeric(Cod_Historico_Tarifa_TEF) = False Then Exit Sub
            If IsNumeric(Cd_Pdv) = False Then Exit Sub

            Dim Vl_TEF As String

            ' A zero or non-numeric percentage (set to 0 above) writes nothing but still sets the
            ' status to "Pronto.".
            If Pr_Administrador > 0 Then

                ' Vl_TEF is a String, so the product carries the culture's decimal separator. The
                ' Replace in the INSERT turns a comma into a point for the SQL literal: "10,5"
                ' becomes 10.5.
                Vl_TEF = Pr_Administrador * list("VL_TOTAL") / 100

                If Vl_TEF > 0 Then

                    If IsNumeric(list("CD_CLIENTE")) = False Or IsNumeric(list("CD_EMPRESA")) = False Or IsNumeric(list("CD_FILIAL")) = False Then Exit Sub

                    Atualizar_Menu_Status("Aguarde... Gerando Dados Tarifa TEF")

                    Dim Cd_Controle As Long

                    ' INSERT ... SELECT writes one diary entry per row of the PDV view for this
                    ' Cd_Pdv, tagged 'TARIFA TEF' with origin 17. All four dates take the view's
                    ' DT_LANCAMENTO, and CD_ENTIDADE comes from the list's client code.
                    cnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS " &
                       "(CD_ENTIDADE," &
                        "     CD_PDV," &
                        "     CD_USUARIO," &
                        "     CD_USUARIOAT," &
                        "     CD_EMPRESA," &
                        "     CD_FILIAL," &
                        "     CD_CONTA_CORRENTE," &
                        "     CD_HISTORICO," &
                        "     CD_CONTA_ENTRADA," &
                        "     DT_LANCAMENTO," &
                        " DT_CONTABIL," &
                        "   DT_CADASTRO," &
                        "   DT_ATUALIZACAO," &
                        " DS_REFERENTE," &
                        "  NR_DOCUMENTO," &
                        "     VL_ENTRADA," &
                        "                       CD_ORIGEM_DADOS)" &
                        "SELECT " &
                        "                                                        " & list("CD_CLIENTE") & ", " &
                        "CD_PDV, " &
                        "" & Codigo_Usuario & ", " &
                        "" & Codigo_Usuario & ", " &
                        "" & list("CD_EMPRESA") & ", " &
                        "" & list("CD_FILIAL") & ", " &
                        "" & Cod_Conta_Corrente_Tarifa_TEF & ", " &
                        "" & IIf(IsNumeric(Cod_Historico_Tarifa_TEF) = True, Cod_Historico_Tarifa_TEF, "NULL") & ", " &
                        "" & IIf(IsNumeric(Cod_Conta_Contabil_Tarifa_TEF) = True, Cod_Conta_Contabil_Tarifa_TEF, "NULL") & ", " &
                        "DT_LANCAMENTO, " &
                        "DT_LANCAMENTO, " &
                        "DT_LANCAMENTO, " &
                        "DT_LANCAMENTO, " &
                        "'TARIFA TEF', " &
                        "  NR_DOCUMENTO, " &
                        "" & Replace(Vl_TEF, ",", ".") & ", " &
                        "17 " &
                        "FROM " &
                        "DBO.SEL_GERA_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS_PDV " &
                        "WHERE CD_PDV = " & Cd_Pdv)

                    ' Cd_Controle, obtained by Busca_Identity for the table just written, is the
                    ' key the accounting procedure receives together with the branch.
                    Cd_Controle = Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")

                    cnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & Cd_Controle & ", 3, " & list("CD_FILIAL") & ", 1, 1")

                End If

            End If

            ' Reached only when no Exit Sub fired above.
            Atualizar_Menu_Status("Pronto.")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the installments of the PDV's receivable title with copies of the DAV budget
    ''' installments. It does nothing when the DAV code is not positive, the PDV code is not
    ''' numeric, or the budget has no installments.
    ''' </summary>
    Private Sub Gerar_Financeiro_DAV(Cd_Pdv As String, Cd_DAV As Integer)
        Try

            If Cd_DAV <= 0 Then Exit Sub
            If IsNumeric(Cd_Pdv) = False Then Exit Sub

            Atualizar_Menu_Status("Aguarde... Buscando Financeiro DAV.")
            If Busca_Count("TBL_ORCAMENTOS_PARCELAS", "CD_ORCAMENTO = " & Cd_DAV) <= 0 Then Exit Sub

            Dim Cd_Financeiro As Long
            Dim X_TEF As Boolean

            Dim dbDav As New ADODB.Recordset
            Dim strSql As String = ""

            Atualizar_Menu_Status("Aguarde... Buscando Financeiro Contas a Receber.")
            With dbDav
                .ActiveConnection = cnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            strSql = "SELECT CD_LANCAMENTO, X_TEF FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_PDV = " & Cd_Pdv & ")"
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, dbDav, strSql)
            strSql = String.Empty

            ' Values are taken only when exactly one title matches; zero or several matches leave
            ' Cd_Financeiro at 0, which skips all changes below.
            If dbDav.RecordCount = 1 Then
                Cd_Financeiro = dbDav.Fields("CD_LANCAMENTO").Value
                X_TEF = dbDav.Fields("X_TEF").Value
            End If

            dbDav.Close()
            dbDav = Nothing

            ' Titles flagged X_TEF keep their existing installments untouched.
            If X_TEF = False And Cd_Financeiro > 0 Then

                Atualizar_Menu_Status("Aguarde... Excluindo Financeiro CR Anterior.")
                ' Old installments are deleted before copying, so the new set replaces them
                ' instead of being added alongside.
                Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO", Cd_Financeiro)

                Dim dtDav As New ADODB.Recordset

                With dtDav
                    .ActiveConnection = cnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                strSql = "SELECT CD_ID FROM DBO.TBL_ORCAMENTOS_PARCELAS WHERE (CD_ORCAMENTO = " & Cd_DAV & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, dtDav, strSql)
                strSql = String.Empty

                If dtDav.RecordCount > 0 Then

                    ' Each budget installment row is copied by its CD_ID in a separate INSERT ...
                    ' SELECT, stamped with the current user as creator and updater.
                    Do While dtDav.EOF = False

                        Atualizar_Menu_Status("Aguarde... Gerando Parcelas.")
                        cnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " &
                        "(    CD_LANCAMENTO, " &
                        "        CD_USUARIO, " &
                        "            CD_USUARIOAT, " &
                        "      NR_PARCELA, " &
                        "DT_VENCIMENTO, " &
                        "VL_PARCELA) " &
                        "SELECT " &
                        "                                               " & Cd_Financeiro & ", " &
                        "" & Codigo_Usuario & ", " &
                        "" & Codigo_Usuario & ", " &
                        "NR_PARCELA, " &
                        "DT_VENCIMENTO, " &
                        "VL_PARCELA " &
                        "FROM DBO.TBL_ORCAMENTOS_PARCELAS WHERE CD_ID = " & dtDav.Fields("CD_ID").Value)

                        dtDav.MoveNext()
                    Loop

                End If

                dtDav.Close()
                dtDav = Nothing

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Writes cost breakdown rows for a PDV sale only when the branch's NR_REGIME_APURACAO_CUSTOS
    ''' equals 1. Cod_Lancamento is used as the PDV code in the item query.
    ''' </summary>
    Public Sub Gera_Desdobramento_Custos_Automatico(Cod_Lancamento As String, Cd_Empresa As String, ByRef Cd_Filial As String)

        Try

            If IsNumeric(Cod_Lancamento) = False Then Exit Sub
            If IsNumeric(Cd_Empresa) = False Or IsNumeric(Cd_Filial) = False Then Exit Sub

            Atualizar_Menu_Status("Aguarde... Verificando se Empresa utiliza Desdobramento de Custos.")

            If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, "NR_REGIME_APURACAO_CUSTOS", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Cd_Filial & " AND CD_EMPRESA = " & Cd_Empresa, "", "") = 1 Then

                'Abrir Recordset.

                Dim dbPdvItens As New ADODB.Recordset
                Dim dbCustos As New ADODB.Recordset

                Dim strSql As String = ""
                Dim Cd_Item As Long = 0

                ' Item numbers start from the value Busca_MaxItem returns for this entry with
                ' origin 12 and rise by one per row written.
                Cd_Item = Busca_MaxItem("CD_ITEM", "DBO.TBL_CUSTOS_DESDOBRADOS", "CD_LANCAMENTO = " & Cod_Lancamento & " AND CD_ORIGEM = 12")

                Atualizar_Menu_Status("Aguarde... Buscando Dados para Desdobramento Automático.")

                With dbPdvItens
                    .ActiveConnection = cnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    If .State = 1 Then .Close()
                End With

                ' Groups the sale's items by management account, cost center, date and coupon
                ' total, summing VL_TOTAL. Items without a cost center are left out.
                strSql = "SELECT CD_CONTA_GERENCIAL_SAIDA, CD_CENTRO_CUSTO_VENDA, DT_LANCAMENTO AS DT_EMISSAO, VL_TOTAL_CUPOM AS VL_TOTAL_NF" &
                    ", SUM(VL_TOTAL) AS VL_TOTAL FROM DBO.SEL_PDV_ITENS WITH (NOLOCK) WHERE CD_PDV = " & Cod_Lancamento & " AND CD_CENTRO_CUSTO_VENDA " &
                    "IS NOT NULL GROUP BY CD_CONTA_GERENCIAL_SAIDA, CD_CENTRO_CUSTO_VENDA, DT_LANCAMENTO, VL_TOTAL_CUPOM"

                dbPdvItens.Open(strSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                strSql = String.Empty

                If dbPdvItens.RecordCount > 0 Then

                    With dbCustos
                        .ActiveConnection = cnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    Dim Dt_Atualizacao As String

                    ' One server timestamp is taken before the loop, so every row written gets the
                    ' same DT_ATUALIZACAO.
                    Dt_Atualizacao = Busca_DataHora_Servidor(4)

                    Do While dbPdvItens.EOF = False

                        Atualizar_Menu_Status("Aguarde... Gravando Desdobramento de Custo Automático - Produtos.")

                        ' The recordset is reopened on each pass, and an open recordset has to be
                        ' closed before Open is called again.
                        If dbCustos.State = 1 Then dbCustos.Close()
                        strSql = "SELECT CD_USUARIO, CD_EMPRESA, CD_LANCAMENTO, DT_LANCAMENTO, DT_COMPETENCIA, CD_ITEM, " &
                            "CD_ORIGEM, CD_USUARIOAT, DS_NOME_FORMULARIO, VL_CUSTO, NR_PERCENTUAL, CD_CENTRO_CUSTO, CD_CONTA_GERENCIAL" &
                            ", DT_ATUALIZACAO FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = 0)"
                        ' The CD_LANCAMENTO = 0 filter gives an updatable recordset with the
                        ' table's columns for AddNew. The pessimistic lock allows the Update.
                        dbCustos.Open(strSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        strSql = String.Empty

                        dbCustos.AddNew()

                        dbCustos.Fields("CD_USUARIO").Value = Codigo_Usuario
                        dbCustos.Fields("CD_EMPRESA").Value = Cd_Empresa
                        dbCustos.Fields("CD_LANCAMENTO").Value = Cod_Lancamento
                        dbCustos.Fields("DT_LANCAMENTO").Value = dbPdvItens.Fields("DT_EMISSAO").Value
                        ' The competence is the emission date's month and year as two-digit month,
                        ' slash and four-digit year.
                        dbCustos.Fields("DT_COMPETENCIA").Value = Format(CDate(dbPdvItens.Fields("DT_EMISSAO").Value), "MM/yyyy")
                        dbCustos.Fields("CD_ITEM").Value = Cd_Item
                        dbCustos.Fields("CD_ORIGEM").Value = 12
                        dbCustos.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                        dbCustos.Fields("DS_NOME_FORMULARIO").Value = "frm_PDV"
                        dbCustos.Fields("VL_CUSTO").Value = CDbl(dbPdvItens.Fields("VL_TOTAL").Value)
                        ' Share of the coupon total as a percentage, rounded to two decimals by
                        ' the "Standard" format: a group of 30 on a coupon of 120 gives 25, and 40
                        ' on 120 gives 33.33.
                        dbCustos.Fields("NR_PERCENTUAL").Value = CDbl(Format((CDbl(dbPdvItens.Fields("VL_TOTAL").Value / dbPdvItens.Fields("VL_TOTAL_NF").Value) * 100), "Standard"))
                        dbCustos.Fields("CD_CENTRO_CUSTO").Value = dbPdvItens.Fields("CD_CENTRO_CUSTO_VENDA").Value

                        ' A non-numeric management account is stored as NULL rather than copied.
                        If IsNumeric(dbPdvItens.Fields("CD_CONTA_GERENCIAL_SAIDA").Value) = True Then
                            dbCustos.Fields("CD_CONTA_GERENCIAL").Value = dbPdvItens.Fields("CD_CONTA_GERENCIAL_SAIDA").Value
                        Else
                            dbCustos.Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
                        End If

                        dbCustos.Fields("DT_ATUALIZACAO").Value = Dt_Atualizacao
                        dbCustos.Update()

                        Cd_Item += 1

                        dbPdvItens.MoveNext()
                    Loop

                    If dbCustos.State = 1 Then dbCustos.Close()
                    dbCustos = Nothing

                End If
                If dbPdvItens.State = 1 Then dbPdvItens.Close()
                dbPdvItens = Nothing
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try

    End Sub

End Class
