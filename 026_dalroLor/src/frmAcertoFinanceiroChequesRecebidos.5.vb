' A settlement form for received cheques loads one saved cheque into its controls and looks up the
' descriptions of a wallet, a write-off account and a transfer account. Localizar runs one join
' query keyed on the searched code and on the form's _codigoAcertoFinanceiro. It copies the row
' into text boxes and labels, then calls ControlarBotoes(4) and FormatarCampos. Novo can call
' Gravar first, then calls Type_Cast(Me) and ControlarBotoes(1). The lookup functions pick a SQL
' string from the user, group and branch settings, and get an empty string back from
' retornarValorConsulta when no row matches.
Imports nMivorio.Componentes
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.ControlChars
Imports System.Data.SqlClient
Imports System.Text

Imports ADODB
Imports Crystal_Report
Imports dalroLor.Dados
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Bibliotecas.Caches
Imports Mivorio.Empresarial.Negocios

Partial Public Class frmAcertoFinanceiroChequesRecebidos
    Inherits Form

#Region "Métodos"

#Region "Procurar"

    ''' <summary>
    ''' Loads the cheque whose CD_ID is Variaveis.Codigo_Pesquisado and fills the form from it. When
    ''' no row matches, the controls keep whatever they held before.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Comparing with Nothing also matches the type's default value, so a numeric code of 0
            ' or an empty string code also ends the method here.
            If Variaveis.Codigo_Pesquisado = Nothing Then Exit Sub

            Dim RsBuscar As New ADODB.Recordset
            Dim Sql As New StringBuilder

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()
            Loading_Inicia(False)

            ' Filial, cliente, bacen, write-off account and both users are inner joins, so a
            ' record missing any of them returns no row. The transfer account, seller, wallet,
            ' praça and operation are left joins, so their columns can be DBNull, which the guards
            ' below allow for.
            Sql.Append("SELECT ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS.*, ")
            Sql.Append("       BACEN.NR_BANCO, BACEN.DS_BANCO AS DS_BACEN, CARTEIRA.DS_CARTEIRA, ")
            Sql.Append("       ENTIDADES.DS_ENTIDADE AS DS_CLIENTE, CONTA_CORRENTE_BAIXA.DS_CONTA_CORRENTE AS DS_CONTA_CORRENTE_BAIXA, ")
            Sql.Append("       CONTA_CORRENTE_TRANSFERENCIA.DS_CONTA_CORRENTE AS DS_CONTA_CORRENTE_TRANSFERENCIA, FILIAIS.DS_FILIAL, ")
            Sql.Append("       USUARIO_CADASTRO.DS_LOGIN, USUARIO_ATUALIZACAO.DS_USUARIO AS DS_LOGINAT, ")
            Sql.Append("       PRACA.DS_CIDADE AS DS_PRACA, VENDEDOR.DS_ENTIDADE AS DS_VENDEDOR , ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS.CD_OPERACAO, TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.DS_DESCRICAO as DS_OPERACAO ")
            Sql.Append("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS ")
            Sql.Append("JOIN dbo.TBL_EMPRESAS_FILIAIS FILIAIS ON ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS.CD_FILIAL = FILIAIS.CD_FILIAL ")
            Sql.Append("JOIN dbo.TBL_ENTIDADES ENTIDADES ON ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS.CD_CLIENTE = ENTIDADES.CD_ENTIDADE ")
            Sql.Append("JOIN dbo.TBL_FINANCEIRO_CONTA_CORRENTE_BACEN BACEN ON ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS.CD_BACEN = BACEN.CD_BACEN ")
            Sql.Append("JOIN dbo.TBL_FINANCEIRO_CONTA_CORRENTE CONTA_CORRENTE_BAIXA ON ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS.CD_CONTA_CORRENTE_BAIXA = CONTA_CORRENTE_BAIXA.CD_CONTA_CORRENTE ")
            Sql.Append("JOIN TBL_USUARIOS USUARIO_ATUALIZACAO ON ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS.CD_USUARIOAT = USUARIO_ATUALIZACAO.CD_CODUSUARIO ")
            Sql.Append("JOIN TBL_USUARIOS USUARIO_CADASTRO ON ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS.CD_USUARIO = USUARIO_CADASTRO.CD_CODUSUARIO ")
            Sql.Append("LEFT JOIN dbo.TBL_FINANCEIRO_CONTA_CORRENTE CONTA_CORRENTE_TRANSFERENCIA ON ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS.CD_CONTA_CORRENTE_TRANSFERENCIA = CONTA_CORRENTE_TRANSFERENCIA.CD_CONTA_CORRENTE ")
            Sql.Append("LEFT JOIN dbo.TBL_ENTIDADES AS VENDEDOR ON ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS.CD_VENDEDOR = VENDEDOR.CD_ENTIDADE ")
            Sql.Append("LEFT JOIN dbo.TBL_FINANCEIRO_CARTEIRA CARTEIRA ON ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS.CD_CARTEIRA = CARTEIRA.CD_CARTEIRA ")
            Sql.Append("LEFT JOIN dbo.TBL_ENDERECO_CIDADES PRACA ON ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS.CD_PRACA = PRACA.CD_CIDADE ")
            Sql.Append("LEFT JOIN TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO ON TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO = ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS.CD_OPERACAO ")
            ' The record must also belong to the current settlement, so the same CD_ID under
            ' another _codigoAcertoFinanceiro is not found. The trailing AND needs the leading
            ' spaces on the next fragment to keep the SQL valid.
            Sql.Append($"WHERE ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS.CD_ID = {Codigo_Pesquisado} AND")
            Sql.Append($"      ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS.CD_ACERTO_FINANCEIRO = {_codigoAcertoFinanceiro}")

            Try
                With RsBuscar
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' A client-side cursor makes ADO return the real RecordCount. A server-side
                    ' cursor may report -1, and the > 0 test below would then skip loading.
                    .Open(Sql.ToString, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    If .RecordCount > 0 Then

                        ' These columns are assigned with no DBNull check, unlike the guarded ones
                        ' further down.
                        txt_Codigo.Text = .Fields("CD_ID").Value
                        lbl_Cod.Text = .Fields("CD_ID").Value
                        txt_Bacen.Text = .Fields("CD_BACEN").Value
                        txt_Documento.Text = .Fields("NR_DOCUMENTO").Value
                        txt_VlCheque.Text = .Fields("VL_CHEQUE").Value
                        txtContaCorrenteBaixa.Text = .Fields("CD_CONTA_CORRENTE_BAIXA").Value

                        ' IsNumeric returns False for DBNull, so a cheque with no praça or seller
                        ' leaves those boxes unchanged.
                        If IsNumeric(.Fields("CD_PRACA").Value) Then txt_Praca.Text = .Fields("CD_PRACA").Value
                        If IsNumeric(.Fields("CD_VENDEDOR").Value) Then txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value

                        If Not IsDBNull(.Fields("DS_EMISSOR_CHEQUE").Value) Then
                            txt_Emissor.Text = .Fields("DS_EMISSOR_CHEQUE").Value
                        End If

                        If Not IsDBNull(.Fields("DS_OBS").Value) Then
                            txt_OBS.Text = .Fields("DS_OBS").Value
                        End If

                        If Not IsDBNull(.Fields("NR_AGENCIA").Value) Then
                            txt_NrAgencia.Text = .Fields("NR_AGENCIA").Value
                        End If

                        If Not IsDBNull(.Fields("NR_AGENCIA_DV").Value) Then
                            txt_NrAgencia_DV.Text = .Fields("NR_AGENCIA_DV").Value
                        End If

                        If Not IsDBNull(.Fields("NR_CPFCNPJ_EMISSOR").Value) Then
                            txt_NrCNPJ.Text = .Fields("NR_CPFCNPJ_EMISSOR").Value
                        End If

                        If Not IsDBNull(.Fields("NR_CONTACORRENTE").Value) Then
                            txt_NrConta.Text = .Fields("NR_CONTACORRENTE").Value
                        End If

                        If Not IsDBNull(.Fields("NR_CONTACORRENTE_DV").Value) Then
                            txt_NrConta_DV.Text = .Fields("NR_CONTACORRENTE_DV").Value
                        End If

                        ' IsDate returns False for DBNull, so a missing date leaves the label or
                        ' box as it was.
                        If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                            lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                        End If

                        If IsDate(.Fields("DT_BOMPARA").Value) Then
                            txt_DtBomPara.Text = .Fields("DT_BOMPARA").Value
                        End If

                        If IsDate(.Fields("DT_CADASTRO").Value) Then
                            lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                        End If
                        ' The flag's numeric value is used directly as the combo index. A value of
                        ' 0 selects the first entry, and 1 or True selects the second.
                        cmb_Movimenta_Credito.SelectedIndex = Convert.ToInt32(.Fields("X_LIMITE_CREDITO").Value)
                        ' The amount in words is built from the text just placed in txt_VlCheque,
                        ' which CType converts back to Decimal.
                        lbl_ValorExtenso.Text = NumeroToExtenso(CType(txt_VlCheque.Text, Decimal))

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                        Application.DoEvents()


                        If Not IsDBNull(.Fields("DS_BACEN").Value) Then
                            ' Shows the bank number and name joined by a dash. For example,
                            ' NR_BANCO 1 and DS_BACEN "A" give "1 - A".
                            lbl_Bacen.Text = $"{ .Fields("NR_BANCO").Value} - { .Fields("DS_BACEN").Value}"
                        End If

                        If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then
                            lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        End If

                        If Not IsDBNull(.Fields("DS_CLIENTE").Value) Then
                            lbl_Entidade.Text = .Fields("DS_CLIENTE").Value
                        End If

                        If Not IsDBNull(.Fields("DS_CONTA_CORRENTE_BAIXA").Value) Then
                            lblContaCorrenteBaixa.Text = .Fields("DS_CONTA_CORRENTE_BAIXA").Value
                        End If

                        If Not IsDBNull(.Fields("DS_FILIAL").Value) Then
                            lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        End If

                        If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                            lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                        End If

                        If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                            lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                        End If

                        If Not IsDBNull(.Fields("DS_PRACA").Value) Then
                            lbl_Praca.Text = .Fields("DS_PRACA").Value
                        End If

                        If Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then
                            lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value
                        End If

                        ' A null operation code clears the box, and the description is shown only
                        ' when the code text is numeric. Otherwise the label is cleared.
                        txtOperacao.Text = If(IsDBNull(.Fields("CD_OPERACAO").Value), "", .Fields("CD_OPERACAO").Value)
                        lblOperacao.Text = If(IsNumeric(txtOperacao.Text), .Fields("DS_OPERACAO").Value, "")

                        ' ControlarBotoes(4) and FormatarCampos run only after a row has been
                        ' loaded.
                        ControlarBotoes(4)

                        FormatarCampos()

                    End If

                    Loading_Fim(False)

                End With

            Catch ex As Exception
                Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
                frm_Principal.st_Status.Text = "Pronto."
            Finally
                ' The recordset is closed whether the load succeeded or failed, as long as Open
                ' got as far as opening it.
                If RsBuscar.State = ObjectStateEnum.adStateOpen Then RsBuscar.Close()
                RsBuscar = Nothing
            End Try

            ' Reached after both a successful load and an error handled inside, so the status bar
            ' always ends on "Pronto." unless the outer handler runs.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form for a new record. When ValidarSalvarRegistro is True, it first checks that
    ''' the Novo button is enabled and may offer to save.
    ''' </summary>
    Private Sub Novo(ValidarSalvarRegistro As Boolean)

        frm_Principal.st_Status.Text = ("Aguarde... Adicionando Novo Registro.")
        Application.DoEvents()

        If ValidarSalvarRegistro Then

            ' With validation on, a disabled Novo button cancels the whole operation, and
            ' Type_Cast and ControlarBotoes are not called.
            If Not btn_Novo.Enabled Then Exit Sub

            ' The save prompt appears only while btn_Editar is disabled. Answering No moves on
            ' without calling Gravar, and the result of Gravar is not checked before the next
            ' steps.
            If Not btn_Editar.Enabled AndAlso
               MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                Gravar()

            End If

        End If

        Type_Cast(Me)
        ControlarBotoes(1)

        frm_Principal.st_Status.Text = "Pronto."

    End Sub

#End Region

    ''' <summary>
    ''' Returns the wallet description, or an empty string when the query finds nothing. With
    ''' _validarFiliaisCarteira set and a positive code, the SQL comes from ValidarFiliaisCarteira.
    ''' Otherwise only active wallets are searched.
    ''' </summary>
    Private Function ObterDescricaoCarteira(CodigoCarteira As Long) As String
        Dim Consulta = String.Empty

        If _validarFiliaisCarteira AndAlso CodigoCarteira > 0 Then
            ' CInt raises OverflowException for codes beyond the Integer range, even though the
            ' parameter is a Long.
            Consulta = ValidarFiliaisCarteira(CInt(CodigoCarteira), False, False)
        Else
            Consulta = $"SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = {CodigoCarteira} AND (X_ATIVO = 1)"
        End If

        Return retornarValorConsulta(Of String)(Consulta, "", False)

    End Function

    ''' <summary>
    ''' Returns the write-off account description, with its accounting account appended when one
    ''' exists. The query is chosen in this order: no logged user, then _controlarContaCorrente,
    ''' then a numeric user group, then individual access rows, then a plain lookup.
    ''' </summary>
    Private Function ObterDescricaoContaCorrenteBaixa(CodigoContaCorrente As Long) As String
        Dim Consulta, Descricao As String

        If Codigo_Usuario = Nothing Then
            ' With no user, only active accounts of the form's _codigoFilial and Codigo_Empresa
            ' qualify.
            Consulta = $"SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = {CodigoContaCorrente}) AND (CD_FILIAL = {_codigoFilial}) AND (CD_EMPRESA = {Codigo_Empresa})"
        Else
            If _controlarContaCorrente Then
                ' Accounts flagged X_EXIBIR_TODAS_FILIAIS qualify from any branch in this mode.
                Consulta = $"SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = {CodigoContaCorrente}) AND (CD_FILIAL = {_codigoFilial} OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = {Codigo_Empresa})"
            Else
                If IsNumeric(Variaveis.Cod_Grupo_Usuario) Then
                    Consulta = $"SELECT dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = {Cod_Grupo_Usuario}) AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = {CodigoContaCorrente}) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = {_codigoFilial}) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = {Codigo_Empresa})"
                Else
                    ' Busca_Count's result is used as a Boolean, so any user with at least one
                    ' individual access row gets the joined query limited to their own accounts.
                    If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", $"CD_CODUSUARIO = {Codigo_Usuario}") Then
                        Consulta = $"SELECT dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = {Codigo_Usuario}) AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = {CodigoContaCorrente}) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = {_codigoFilial}) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = {Codigo_Empresa})"
                    Else
                        ' This fallback uses Codigo_Filial rather than _codigoFilial and has no
                        ' X_ATIVO filter, so inactive accounts of that branch can match.
                        Consulta = $"SELECT DS_CONTA_CORRENTE FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_FILIAL = {Codigo_Filial} AND CD_EMPRESA = {Codigo_Empresa} AND CD_CONTA_CORRENTE = {CodigoContaCorrente}"
                    End If

                End If
            End If
        End If

        ' Unless Variaveis.X_Permitir_Baixar_Adto is set, accounts marked as customer advance
        ' accounts are excluded. The clause is unqualified, so it relies on the column being
        ' unambiguous in every branch's FROM.
        Consulta = $"{Consulta}{IIf(Variaveis.X_Permitir_Baixar_Adto, "", " AND (X_CONTA_ADIANTAMENTO_CLIENTE = 0)")}"

        Descricao = retornarValorConsulta(Of String)(Consulta, "", False)

        If Not String.IsNullOrEmpty(Descricao) Then
            ' The accounting part is looked up by account code alone, without the branch and
            ' company filters above. For example, description "A" with CD_CONTA_CTB 110 and
            ' DS_CONTA "B" returns "A - 110: B".
            Dim ContaContabil = retornarValorConsulta(Of String)($"SELECT CONVERT(VARCHAR(12), CD_CONTA_CTB) + ': ' + DS_CONTA FROM SEL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = {CodigoContaCorrente}", "", False)
            If Not String.IsNullOrEmpty(ContaContabil) Then
                Return $"{Descricao} - {ContaContabil}"
            End If
        End If

        ' Returned without a suffix when the account is not found (an empty string) or has no
        ' accounting account.
        Return Descricao
    End Function

    ''' <summary>
    ''' Returns the transfer account description. Only accounts flagged X_TRANSITORIA qualify, and
    ''' the branches mirror the write-off lookup without its individual-access count check.
    ''' </summary>
    Private Function ObterDescricaoContaCorrenteTransferencia(CodigoContaCorrente As Long) As String
        Dim Consulta As String
        Dim Prefixo As String = ""

        ' The appended clause below still compares CD_CODUSUARIO with Codigo_Usuario on this path.
        If Codigo_Usuario = Nothing Then
            Consulta = $"SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_TRANSITORIA = 1) AND (CD_CONTA_CORRENTE = {CodigoContaCorrente}) AND (CD_FILIAL = {_codigoFilial}) AND (CD_EMPRESA = {Codigo_Empresa})"
        Else
            If _controlarContaCorrente Then
                Consulta = $"SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_TRANSITORIA = 1) AND (CD_CONTA_CORRENTE = {CodigoContaCorrente}) AND (CD_FILIAL = {_codigoFilial} OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = {Codigo_Empresa})"
            Else
                ' Prefixo qualifies the appended clause's columns only on the table-join paths.
                ' The two view-based queries above leave it empty, so their columns are
                ' unqualified.
                Prefixo = "dbo.TBL_FINANCEIRO_CONTA_CORRENTE."
                If IsNumeric(Cod_Grupo_Usuario) Then
                    Consulta = $"SELECT dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_TRANSITORIA = 1) AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = {Cod_Grupo_Usuario}) AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = {CodigoContaCorrente}) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = {_codigoFilial}) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = {Codigo_Empresa})"
                Else
                    Consulta = $"SELECT dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_TRANSITORIA = 1) AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = {Codigo_Usuario}) AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = {CodigoContaCorrente}) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = {_codigoFilial}) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = {Codigo_Empresa})"
                End If
            End If
        End If
        ' This is appended to every branch. An account passes if it is in the user's own access
        ' list for Codigo_Empresa and for Codigo_Filial, or for any branch if it is flagged
        ' X_EXIBIR_TODAS_FILIAIS. Group access above is narrowed by this same individual
        ' list.
        Consulta += $" AND ({Prefixo}CD_CONTA_CORRENTE IN (SELECT CD_CONTA_CORRENTE FROM DBO.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE WHERE CD_CODUSUARIO = {Codigo_Usuario}) AND {Prefixo}CD_EMPRESA = {Codigo_Empresa} AND ({Prefixo}CD_FILIAL = {Codigo_Filial} OR X_EXIBIR_TODAS_FILIAIS = 1))"
        ' Yields an empty string when no account passes every filter.
        Return retornarValorConsulta(Of String)(Consulta, "", False)
    End Function

#End Region

End Class
