' Searches service orders of the current company and branch, then writes one chosen field to a
' typed value on every order the user ticks in the grid. Load sets up permissions, button images,
' the branch-validation flag and the grid headers. Each search field's Validating handler looks up
' the typed code and shows its description, or keeps focus on an unknown code. Carrega_Grid turns
' the fields into a WHERE clause over DBO.SEL_ORDEM_SERVICO and fills Ds_Pesquisa through a new
' Dt_Adapter, which Bs_Pesquisa binds to dgv_Pesquisa. Picking a caption in cmb_Campos stores that
' column's database type in Tipo_Dados, which drives key filtering and formatting of txt_Para.
' btn_Executar then runs Atualiza_Ordem_Servico, which needs a prior search and sends one UPDATE
' per ticked row through CnBanco.
Imports ADODB

''' <summary>
''' The grid data lives in Ds_Pesquisa, but every write goes straight to the database through
''' CnBanco and nothing reloads the grid afterwards, so the grid keeps showing the old values until
''' the next search.
''' </summary>
Public Class frm_Ordem_Servico_Manutencao

    '* Dados do RecordSet
    Private TbPermissoes As New ADODB.Recordset

    '* Data_Grid
    Private Ds_Pesquisa As DataSet = New DataSet

    ''' <summary>
    ''' Binds dgv_Pesquisa to the "SEL_ORDEM_SERVICO" table of Ds_Pesquisa; the same DataSet and
    ''' BindingSource serve every search, which clears the rows before refilling them.
    ''' </summary>
    Private Bs_Pesquisa As BindingSource = New BindingSource

    ''' <summary>
    ''' Nothing until the first search, then replaced by a new adapter on each Carrega_Grid call;
    ''' Atualiza_Ordem_Servico builds an OleDbCommandBuilder on whatever adapter the last search
    ''' left here.
    ''' </summary>
    Private Dt_Adapter As System.Data.OleDb.OleDbDataAdapter

    '* DataBase
    Private Tipo_Dados As String

    ''' <summary>
    ''' Read once in Load from TBL_CONFIGURACOES_PADRAO_SISTEMA; when True, the carteira and forma
    ''' de pagamento lookups take their SQL from ValidarFiliaisCarteira and
    ''' ValidarFiliaisFormaPagamento instead of the plain table queries.
    ''' </summary>
    Private validarFiliaisCarteiraPagamento As Boolean = False

#Region "Funcoes e Rotinas"

#Region "Funcoes e Rotinas - Gerais"

    ''' <summary>
    ''' Opens the permission row for this form's Name and the logged user; when insert, delete and
    ''' alter are all False, it appends " - SOMENTE LEITURA" to the caption. Text is appended, not
    ''' set, so each call adds the suffix again.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        ' Nothing converted to Byte is 0 and no other assignment follows, so the function always
        ' returns 0; its only effect is the caption change.
        Get_Permissao_User_OLD = Nothing
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."

            ' DoEvents lets the status bar repaint before the blocking query below.
            System.Windows.Forms.Application.DoEvents()

            '* Carrega RecordSet com dados dos Usuário
            With TbPermissoes

                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor loads the whole result when the recordset opens, so its
                ' fields can be read right after Abrir_RecordSet returns.
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            Dim Sql As String

            Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " & _
                  "(DS_NOMEFORM = '" & Name & "') AND " & _
                  "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Sql)

            Sql = String.Empty

            ' Only the current row is read, which is the first row returned. When no row exists
            ' for this form and user, reading Fields at EOF raises an error, the caption stays as
            ' it was and Trata_Erros reports the error.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Text += " - SOMENTE LEITURA"

            End If

        Catch Ex As Exception

            ' Every handler in this form reports errors the same way: it passes the exception
            ' message, the running method's name and the form Name to Trata_Erros instead of
            ' rethrowing.
            Call Trata_Erros(Ex.Message + vbNewLine +
                             "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name,
                             Name)

        End Try

    End Function

    ''' <summary>
    ''' Copies icons from frm_Principal.img_Menus by position, so each index must match that list's
    ''' order; an index out of range throws, the buttons after it get no image and the error goes to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            '* Carrega ImageList
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)            'img_Info
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)            'img_Executar
            btn_Todos.Image = frm_Principal.img_Menus.Images.Item(58)          'img_Check
            btn_Nenhum.Image = frm_Principal.img_Menus.Images.Item(17)
            btn_Limpar.Image = frm_Principal.img_Menus.Images.Item(23)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine +
                             "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name,
                             Name)

        End Try

    End Sub

    '* Monta filtro "(Campo = x OR Campo = y)" aceitando somente códigos numéricos separados por ";"
    Private Function Monta_Filtro_Codigos(Campo As String, Codigos As String) As String

        ' Split keeps empty pieces, so a trailing or doubled ";" produces an empty part that CDbl
        ' below rejects.
        Dim Partes() As String = Split(Codigos, ";")

        For J As Integer = 0 To Partes.Length - 1

            ' CDbl throws on any non-numeric part, and the InvalidCastException ends Carrega_Grid
            ' in its Catch, so no search runs; numeric parts are normalised, e.g. "007" becomes
            ' "7".
            Partes(J) = CStr(CDbl(Partes(J)))

        Next

        ' Join puts the repeated " OR Campo = " between the parts: Campo "CD_CLIENTE" with "12;7"
        ' gives "(CD_CLIENTE = 12 OR CD_CLIENTE = 7)", and a single "5" gives "(CD_CLIENTE = 5)".
        Return "(" & Campo & " = " & Join(Partes, " OR " & Campo & " = ") & ")"

    End Function

    '* Converte texto numérico em literal numérico SQL (separador decimal ".")
    Private Function Valor_Numerico_Sql(Texto As String) As String

        ' CDbl reads the text in the current culture and ToString writes it back in the invariant
        ' culture, so under a comma-decimal culture "1.234,5" becomes 1234.5 in the SQL.
        ' Non-numeric text throws InvalidCastException, which each caller leaves to its Catch.
        Return CDbl(Texto).ToString(Globalization.CultureInfo.InvariantCulture)

    End Function

    ''' <summary>
    ''' Builds the WHERE clause from every search field, runs it into Ds_Pesquisa and rebinds the
    ''' grid; the form's KeyDown calls it for the search key, which btn_Pesquisar sends.
    ''' </summary>
    Public Sub Carrega_Grid()

        Try

            Dim Filtro As String = ""

            Dim Sql As String = "" 'Declara SQL

            ' Fetched before the filter is built; a blank result adds no restriction, and anything
            ' else is ANDed in as the last condition.
            Dim Filtro_Situacoes As String = Carregar_Filtro_Situacoes_Permitidas_Ordem_Servico()

            ' A condition that every numbered order meets starts the clause, so each later part
            ' can simply be prefixed with " AND ".
            Filtro = "(CD_ORDEM > 0)"

            If IsNumeric(txt_CodProduto_Inicial.Text) Then

                ' Only the initial field is tested, but the final one also goes through CDbl, so a
                ' blank or non-numeric final makes the search fail into Trata_Erros. For example,
                ' initial 100 and final 250 give "(CD_ORDEM BETWEEN 100 AND 250)", and 100 typed
                ' alone gives BETWEEN 100 AND 100 once the initial's Validating has copied it into
                ' the final.
                Filtro += " AND (CD_ORDEM BETWEEN " & CDbl(txt_CodProduto_Inicial.Text) & " AND " & CDbl(txt_CodProduto_Final.Text) & ")"

            End If

            ' The range is applied only when both dates are valid dates: the Validating handlers
            ' copy the initial into the final, but a final typed alone leaves the initial blank.
            If IsDate(txt_DtEmissao_Inicial.Text) And IsDate(txt_DtEmissao_Final.Text) Then

                ' Both dates are sent as yyyy-MM-dd text, so the database reads them the same
                ' whatever date format the client uses; BETWEEN includes both ends.
                Filtro += " AND " & "(DT_EMISSAO " & "BETWEEN CONVERT(DATETIME, '" + Format(CDate(txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") +
                                                        "', 102) AND CONVERT(DATETIME, '" +
                                                        Format(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") + "', 102)" +
                                                        ")"

            End If

            ' Company and branch come from the session and are ANDed in on every search, so a
            ' search never returns another company's or branch's orders.
            Filtro += " AND " & "(CD_EMPRESA = " & Codigo_Empresa & ")"
            Filtro += " AND " & "(CD_FILIAL = " & Codigo_Filial & ")"

            '* Cliente
            If Trim(txt_Cliente.Text) <> "" Then

                ' Each code field accepts a ";" list, which Monta_Filtro_Codigos turns into an OR
                ' group; the code fields below follow the same pattern, each with its own column.
                Filtro += " AND " & Monta_Filtro_Codigos("CD_CLIENTE", txt_Cliente.Text)

            End If

            '* Forma_Pagamento
            If Trim(txt_FrPagto.Text) <> "" Then

                Filtro += " AND " & Monta_Filtro_Codigos("CD_FORMA_PAGAMENTO", txt_FrPagto.Text)

            End If

            '* Carteira
            If Trim(txt_Carteira.Text) <> "" Then

                Filtro += " AND " & Monta_Filtro_Codigos("CD_CARTEIRA", txt_Carteira.Text)

            End If

            '* Status Situação
            If Trim(txt_Status_Situacao.Text) <> "" Then

                Filtro += " AND " & Monta_Filtro_Codigos("CD_STATUS_SITUACAO", txt_Status_Situacao.Text)

            End If

            '* Status
            If Trim(txt_Status.Text) <> "" Then

                Filtro += " AND " & Monta_Filtro_Codigos("CD_STATUS", txt_Status.Text)

            End If

            '* Filtro Permitir Usuário Visualizar Somente Situações Permitidas
            If Trim(Filtro_Situacoes) <> "" Then

                Filtro += " AND " + Filtro_Situacoes

            End If

            ' With no field filled, company 1 and branch 2, the statement is SELECT * FROM
            ' DBO.SEL_ORDEM_SERVICO WHERE ((CD_ORDEM > 0) AND (CD_EMPRESA = 1) AND (CD_FILIAL =
            ' 2)) ORDER BY CD_ORDEM, with the situation filter added when there is one.
            Sql = "SELECT * FROM DBO.SEL_ORDEM_SERVICO " & "WHERE " + "(" + Filtro + ")" + " ORDER BY CD_ORDEM"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            '* Dispara Loading World
            Loading_Inicia()

            '* Limpa DataSet
            Ds_Pesquisa.Clear()

            '* Carrega Data Grid
            Dt_Adapter = New System.Data.OleDb.OleDbDataAdapter(Sql, ConexaoBd.CnBanco.ConnectionString)

            ' The adapter opens its own OleDb connection from CnBanco's connection string rather
            ' than using the ADODB connection; Clear above emptied the rows but kept the table, so
            ' Fill loads into that same table each time.
            Dt_Adapter.Fill(Ds_Pesquisa, "SEL_ORDEM_SERVICO")

            Bs_Pesquisa.DataSource = Ds_Pesquisa

            ' DataMember names the filled table, so the BindingSource exposes that table's rows
            ' rather than the DataSet's list of tables.
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("SEL_ORDEM_SERVICO").TableName

            dgv_Pesquisa.DataSource = Bs_Pesquisa

            '* Fecha Loading_World
            Loading_Fim()

            ' An empty result only shows a message; the grid is still rebound and left empty.
            If dgv_Pesquisa.RowCount = 0 Then

                MsgBox("Nenhum Registro Localizado." + vbCr + _
                       "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, _
                       My.Application.Info.Title)

            Else

                dgv_Pesquisa.Focus()

            End If

            ' Moves the current position to the first row; with no rows there is nothing to move
            ' to.
            Bs_Pesquisa.MoveFirst()

            Filtro = String.Empty
            Sql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine +
                             "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name,
                             Name)

        End Try

    End Sub

    ''' <summary>
    ''' Checks the form, asks for confirmation, then writes txt_Para into the column picked in
    ''' cmb_Campos for every grid row whose X_ATUALIZAR is True, one UPDATE per row. No transaction
    ''' spans the rows, so an error or an Exit Sub partway through leaves the rows already processed
    ''' changed.
    ''' </summary>
    Private Sub Atualiza_Ordem_Servico()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Produtos à Atualizar."

            System.Windows.Forms.Application.DoEvents()

            ' Formata_Campos may set or clear the error on txt_Para, so it has to run before
            ' Verifica_ErrorProvider checks the form for pending errors.
            Formata_Campos()

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

                '* Existem Campos que deviram ser Validados
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                '* Seta primeiro Campo com erro como Foco
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                ' Nothing has been written when this returns; Seta_Foco_Erro has already moved
                ' focus to the first field in error.
                Exit Sub

            End If

            ' Captions map to TBL_ORDEM_SERVICO column names, and a caption not listed is used as
            ' the column name unchanged. cmb_Campos_SelectedIndexChanged holds the same mapping,
            ' and the two must stay in step.
            Dim Campo As String = cmb_Campos.Text

            Select Case cmb_Campos.Text

                Case "FORMA DE PAGAMENTO"

                    Campo = "CD_FORMA_PAGAMENTO"

                Case "CARTEIRA"

                    Campo = "CD_CARTEIRA"

                Case "TÉCNICO"

                    Campo = "CD_TECNICO"

                Case "SITUAÇÃO"

                    Campo = "CD_STATUS_SITUACAO"

                Case "STATUS"

                    Campo = "CD_STATUS"

                Case "DATA DE ENTREGA"

                    Campo = "DT_ENTREGA"

            End Select

            ' "Nenhum" or a blank caption means no column was chosen, so nothing is written.
            If Campo = "Nenhum" OrElse Trim(Campo) = "" Then

                MsgBox("Nenhum Campo a Atualizar.", MsgBoxStyle.Information, My.Application.Info.Title)

                Exit Sub

            End If

            ' EndEdit commits a checkbox the user has just clicked, so the X_ATUALIZAR values read
            ' in the loop include that last click.
            dgv_Pesquisa.EndEdit()

            Dim Cb As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter)

            ' Ds_Pesquisa.Tables(0) exists only after Carrega_Grid has filled it; before any
            ' search this lookup throws and the method ends in Trata_Erros.
            Dim Ds_Dataset As DataTable = Ds_Pesquisa.Tables(0).GetChanges

            ' Confirmation comes after all form checks and before any write, so answering No
            ' leaves the database unchanged.
            If MsgBox("CONFIRMA ATUALIZAR DADOS DAS ORDENS DE SERVIÇOS SELECIONADAS?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                       My.Application.Info.Title) = MsgBoxResult.No Then

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Tipo de Dados do Campo."

            System.Windows.Forms.Application.DoEvents()

            Dim Tipo As String = ""

            ' The type is read again from INFORMATION_SCHEMA.COLUMNS for TBL_ORDEM_SERVICO instead
            ' of being taken from Tipo_Dados. The branch below follows this type, not the caption,
            ' so a code column typed decimal or numeric is written without the existence checks,
            ' which only the Case Else branch runs.
            Tipo = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name,
                                      Name,
                                      "DATA_TYPE",
                                      "INFORMATION_SCHEMA.COLUMNS",
                                      "TABLE_NAME = 'TBL_ORDEM_SERVICO' AND COLUMN_NAME = '" + Campo + "'")

            Dim I As Long

            ' Walks the grid rows, not the DataTable, so rows are processed in the order the grid
            ' shows them.
            For I = 0 To dgv_Pesquisa.RowCount - 1

                ' Only a True cell is written; btn_Nenhum stores 0, which compares unequal to
                ' True.
                If dgv_Pesquisa.Rows(I).Cells("X_ATUALIZAR").Value = True Then

                    '* Atualiza Status
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Ordem de Serviço: " &
                        dgv_Pesquisa.Rows(I).Cells("CD_ORDEM").Value &
                        "."

                    System.Windows.Forms.Application.DoEvents()

                    Select Case Tipo
                        Case "varchar"

                            ' Single quotes are doubled so the text stays one SQL literal, e.g.
                            ' D'AGUA is sent as 'D''AGUA'. This write, like the decimal and date
                            ' ones, sets CD_USUARIOAT but not DT_ATUALIZACAO.
                            CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET " & Campo & " = '" & Replace(txt_Para.Text, "'", "''") & "', " & _
                                            "CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_ORDEM = " & _
                                            dgv_Pesquisa.Rows(I).Cells("CD_ORDEM").Value)

                        Case "decimal", "numeric"

                            ' The check sits inside the loop, so it runs before each ticked row is
                            ' written and stops the loop at the first failure.
                            If IsNumeric(txt_Para.Text) = False Then

                                MsgBox("Valor de Atualização deve ser Numérico! Atualização não pode Continuar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                Exit Sub

                            End If

                            ' Valor_Numerico_Sql turns the formatted text into an invariant
                            ' literal, so a value shown as 1.234,50 under a comma-decimal culture
                            ' is written as 1234.5.
                            CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET " & Campo & " = " & _
                                            Valor_Numerico_Sql(txt_Para.Text) & ", " & _
                                            "CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_ORDEM = " & _
                                            dgv_Pesquisa.Rows(I).Cells("CD_ORDEM").Value)

                        Case "datetime", "date"

                            ' CDate on blank or invalid text throws and ends the loop in
                            ' Trata_Erros; a valid date is sent as yyyy-MM-dd text, so any time
                            ' part typed is dropped.
                            CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET " & Campo & " = CONVERT(DATETIME, '" & _
                                            Format(CDate(txt_Para.Text), "yyyy-MM-dd") & "', 102)" & ", " & _
                                            "CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_ORDEM = " & _
                                            dgv_Pesquisa.Rows(I).Cells("CD_ORDEM").Value)


                        Case Else

                            ' Here a non-numeric value ends the method with no message, unlike the
                            ' decimal branch.
                            If IsNumeric(txt_Para.Text) = False Then

                                Exit Sub

                            End If

                            Dim Valor_Para As String = Valor_Numerico_Sql(txt_Para.Text)

                            ' Before writing, the code must exist in the table behind the caption,
                            ' and TÉCNICO also requires the entity to have X_FUNCIONARIO = 1. A
                            ' missing code stops the loop at this row and leaves earlier rows
                            ' written. Captions not listed here pass without a check.
                            Select Case cmb_Campos.Text

                                Case "FORMA DE PAGAMENTO"

                                    If Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Valor_Para) <= 0 Then

                                        MsgBox("Nenhuma Forma de Pagamento Localizada com o Código Informado para Atualização.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                        Exit Sub

                                    End If

                                Case "CARTEIRA"

                                    If Busca_Count("TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & Valor_Para) <= 0 Then

                                        MsgBox("Nenhuma Carteira Localizadacom o Código Informado para Atualização.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                        Exit Sub

                                    End If

                                Case "TÉCNICO"

                                    If Busca_Count("TBL_ENTIDADES", "CD_ENTIDADE = " & Valor_Para & "  AND X_FUNCIONARIO = 1") <= 0 Then

                                        MsgBox("Nenhum Técnico Localizado com o Código Informado para Atualização.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                        Exit Sub

                                    End If

                                Case "SITUAÇÃO"

                                    If Busca_Count("TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & Valor_Para) <= 0 Then

                                        MsgBox("Nenhuma Situação Localizada com o Código Informado para Atualização.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                        Exit Sub

                                    End If

                                Case "STATUS"

                                    If Busca_Count("TBL_STATUS", "CD_STATUS = " & Valor_Para) <= 0 Then

                                        MsgBox("Nenhum Status Localizado com o Código Informado para Atualização.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                        Exit Sub

                                    End If

                            End Select

                            ' TÉCNICO is written to the order's items and services tables, not to
                            ' TBL_ORDEM_SERVICO itself; every other caption that reaches this
                            ' point updates TBL_ORDEM_SERVICO.
                            Select Case cmb_Campos.Text

                                Case "TÉCNICO"

                                    '* Atualiza na Tabela de Peças e Produtos
                                    CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO_ITENS    SET " & Campo & " = " & Valor_Para & ", " & _
                                                    "CD_USUARIOAT = " & Codigo_Usuario & ", " & _
                                                    "DT_ATUALIZACAO = GETDATE() " & _
                                                    "WHERE CD_ORDEM = " & dgv_Pesquisa.Rows(I).Cells("CD_ORDEM").Value)

                                    '* Atualiza na Tabela de Serviços
                                    CnBanco.BeginTrans()
                                    ' The items UPDATE above runs before BeginTrans, so it stays
                                    ' even when this block rolls back. The trigger is disabled
                                    ' only around the services UPDATE, so it does not fire for
                                    ' that statement. On any error, RollbackTrans undoes what ran
                                    ' on CnBanco since BeginTrans, and Throw passes the error to
                                    ' the outer Catch, which ends the loop.
                                    Try
                                    CnBanco.Execute("ALTER TABLE TBL_ORDEM_SERVICO_SERVICOS DISABLE TRIGGER TRG_TBL_ORDEM_SERVICO_SERVICOS_REGATUALIZAR")
                                    CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO_SERVICOS SET " & Campo & " = " & Valor_Para & ", " & _
                                                    "CD_USUARIOAT = " & Codigo_Usuario & ", " & _
                                                    "DT_ATUALIZACAO = GETDATE() " & _
                                                    "WHERE CD_ORDEM = " & dgv_Pesquisa.Rows(I).Cells("CD_ORDEM").Value)
                                    CnBanco.Execute("ALTER TABLE TBL_ORDEM_SERVICO_SERVICOS ENABLE TRIGGER TRG_TBL_ORDEM_SERVICO_SERVICOS_REGATUALIZAR")
                                    ' CommitTrans comes only after the ENABLE statement has
                                    ' succeeded, so a committed run leaves the trigger enabled
                                    ' again.
                                    CnBanco.CommitTrans()
                                    Catch
                                    CnBanco.RollbackTrans()
                                    Throw
                                    End Try

                                Case Else

                                    ' Sets DT_ATUALIZACAO to the database's current time, as the
                                    ' TÉCNICO writes do.
                                    CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET " & Campo & " = " & Valor_Para & ", " & _
                                                    "CD_USUARIOAT = " & Codigo_Usuario & ", " & _
                                                    "DT_ATUALIZACAO = GETDATE() " & _
                                                    "WHERE CD_ORDEM = " & dgv_Pesquisa.Rows(I).Cells("CD_ORDEM").Value)

                            End Select

                    End Select

                    '* Gera Log de Alterações
                    Call GravarMD5(($"CD_ORDEM = {dgv_Pesquisa.Rows(I).Cells("CD_ORDEM").Value}"), "TBL_ORDEM_SERVICO")
                    ' Together with the call above, GravarMD5 runs for the header, items and
                    ' services tables of each ticked row with the same condition string, e.g.
                    ' "CD_ORDEM = 1520", whichever column was written.
                    Call GravarMD5(($"CD_ORDEM = {dgv_Pesquisa.Rows(I).Cells("CD_ORDEM").Value}"), "TBL_ORDEM_SERVICO_ITENS")
                    Call GravarMD5(($"CD_ORDEM = {dgv_Pesquisa.Rows(I).Cells("CD_ORDEM").Value}"), "TBL_ORDEM_SERVICO_SERVICOS")

                End If

            Next

            ' Shown after the loop even when no row was ticked and nothing was written.
            MsgBox("DADOS ATUALIZADOS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            dgv_Pesquisa.Focus()

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                             "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                             Name)

        End Try

    End Sub

    ''' <summary>
    ''' A column name missing from the designer makes the lookup return Nothing and throw, which
    ''' skips the remaining lines, including the one that turns off AutoGenerateColumns. With that
    ''' flag False, binding in Carrega_Grid fills only the designer columns, so view columns without
    ''' one are not shown.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Pesquisa.Columns("CD_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_STATUS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_STATUS_SITUACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("X_ATUALIZAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            '* Não Gera Colunas Automáticas no Grid
            dgv_Pesquisa.AutoGenerateColumns = False

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                             "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                             Name)

        End Try

    End Sub

    ''' <summary>
    ''' Reformats txt_Para to suit Tipo_Dados, the type stored by cmb_Campos_SelectedIndexChanged;
    ''' it runs from txt_Para's Validating and at the start of Atualiza_Ordem_Servico. Types not
    ''' listed leave the text as typed.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."

            System.Windows.Forms.Application.DoEvents()

            '* Inserção de Registros
            Select Case Tipo_Dados

                Case "decimal", "numeric"

                    If Not IsNumeric(txt_Para.Text) Then

                        ' Non-numeric text becomes "0" first, so the Format call below always gets
                        ' numeric text.
                        txt_Para.Text = 0

                    End If

                    txt_Para.Text = Format(txt_Para.Text, "Standard")

                Case "datetime", "date"

                    If Trim(txt_Para.Text) <> "" Then

                        ' Format_Data signals a rejected date by returning False; the method then
                        ' exits without clearing the error provider or resetting the status text,
                        ' and the clearing call below runs only for a date it accepted.
                        If Not Format_Data(txt_Para, txt_Para.Text) Then

                            Exit Sub

                        End If

                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Para)

                    End If

            End Select

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                       "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                       Name)

        End Try

    End Sub

#End Region

#Region "Funcoes e Rotinas - Menu Padrão"

    Private Sub frm_Ordem_Servico_Manutencao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            Call Libera_Form(Me)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                        Name)

        End Try

    End Sub

    ''' <summary>
    ''' Form-level shortcuts, each acting only without Shift; Handled stays False, so the key still
    ''' reaches the focused control. btn_Pesquisar, btn_Informacao and btn_Sair send these same
    ''' keys.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Manutencao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            '* Pesquisar Dados
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then

                e.Handled = False

                Call Carrega_Grid()

            End If

            '* Informações sobre Tabela de Banco de Dados
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then

                e.Handled = False

                ' Shows table information for TMP_MATERIAIS_MANUTENCAO, the same table Load
                ' empties for this user.
                Call Informacao_Tabelas(Me, "TMP_MATERIAIS_MANUTENCAO", "")

                Exit Sub

            End If

            '* Sair do Form
            If e.KeyCode = Cd_Sair And e.Shift = False Then

                e.Handled = False

                Me.Close()

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                        Name)

        End Try

    End Sub

    Private Sub frm_Ordem_Servico_Manutencao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Enter_Tab(Me, e)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                        Name)

        End Try

    End Sub

#Region "Funcoes e Rotinas - Botões Menu Padrão"

    ''' <summary>
    ''' Busca_Descricao_Tecla supplies the key's name and the braces make SendKeys send it as a
    ''' named key, so the click runs the same KeyDown branch as the shortcut; the other menu buttons
    ''' work the same way.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click

        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                        Name)

        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click

        Try

            ' This form's KeyDown has no branch for Cd_Ajuda.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                        Name)

        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                        Name)

        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                        Name)

        End Try

    End Sub

#End Region

#End Region

#Region "Funcoes e Rotinas - Dados"

#Region "Dados - Principal"

    ''' <summary>
    ''' Runs its setup calls in sequence, then reads the config flag, aligns the headers and deletes
    ''' this user's rows from TMP_MATERIAIS_MANUTENCAO, leaving other users' rows in place. An error
    ''' in any step skips the steps after it.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Manutencao_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' Runs before any search can happen, so AutoGenerateColumns is already False when
            ' Carrega_Grid first binds the grid.
            Alinha_Header()

            '* Exclui arquivo temporário de dados
            CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                        Name)

        End Try

    End Sub

    ''' <summary>
    ''' The only path to the update; it needs no Try of its own because Atualiza_Ordem_Servico
    ''' catches its own errors.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Executar.Click

        Call Atualiza_Ordem_Servico()

    End Sub

#End Region

#Region "Dados Form - Ordem de Serviço - Número do Documento Inicial"

    Private Sub txt_NrDocumento_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_CodProduto_Inicial.GotFocus

        Call ComFocus(Me, txt_CodProduto_Inicial, "Número Ordem de Serviço Inicial.")

    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodProduto_Inicial.KeyPress

        ' NumerosP decides which keys pass into the order number, and the character it returns
        ' replaces the one typed.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_CodProduto_Inicial.LostFocus

        Call SemFocus(Me, txt_CodProduto_Inicial)

    End Sub

    Private Sub txt_NrDocumento_Inicial_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CodProduto_Inicial.Validating

        ' Copying the initial number into the final makes a single typed number search just that
        ' order, e.g. 350 gives BETWEEN 350 AND 350, and the final can still be edited afterwards;
        ' nothing is copied while the text equals txt_DescCampo.
        If txt_CodProduto_Inicial.Text <> txt_DescCampo Then

            txt_CodProduto_Final.Text = txt_CodProduto_Inicial.Text

        End If

    End Sub

#End Region

#Region "Dados Form - Ordem de Serviço - Número do Documento Final"

    Private Sub txt_NrDocumento_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_CodProduto_Final.GotFocus

        Call ComFocus(Me, txt_CodProduto_Final, "Número Ordem de Serviço Final.")

    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodProduto_Final.KeyPress

        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_CodProduto_Final.LostFocus

        Call SemFocus(Me, txt_CodProduto_Final)

    End Sub

#End Region

#Region "Dados - Selecionar / Excluir Todos"

    ''' <summary>
    ''' Ticks every grid row for Atualiza_Ordem_Servico; an empty grid returns at once.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Todos.Click

        Try

            If dgv_Pesquisa.RowCount <= 0 Then

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."

            System.Windows.Forms.Application.DoEvents()

            Dim I As Integer

            For I = 0 To dgv_Pesquisa.RowCount - 1

                dgv_Pesquisa.Rows(I).Cells("X_ATUALIZAR").Value = True

            Next

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                    "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                    Name)

        End Try

    End Sub

    ''' <summary>
    ''' Stores 0 rather than False; the update loop compares with True, so 0 counts as unticked.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As System.Object, e As System.EventArgs) Handles btn_Nenhum.Click

        Try

            If dgv_Pesquisa.RowCount <= 0 Then

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."

            System.Windows.Forms.Application.DoEvents()

            Dim I As Integer

            For I = 0 To dgv_Pesquisa.RowCount - 1

                dgv_Pesquisa.Rows(I).Cells("X_ATUALIZAR").Value = 0

            Next

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                    "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                    Name)

        End Try

    End Sub

#End Region

    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click

        Try

            Type_Cast(Me)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                   "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                   Name)

        End Try

    End Sub

#End Region

#Region "Dados Form - Atualizar"

    Private Sub txt_Para_GotFocus(sender As Object, e As EventArgs) Handles txt_Para.GotFocus

        Call ComFocus(Me, txt_Para, "Dados para Atualizar Campo do Produto.")

    End Sub

    ''' <summary>
    ''' Filters keys by the type of the column picked in cmb_Campos: varchar and any unlisted type
    ''' go through Letras, decimal and numeric through NumerosD with the control's current text, and
    ''' int and date types through Numeros. Before any pick Tipo_Dados is Nothing, which falls to
    ''' Case Else, so Letras applies.
    ''' </summary>
    Private Sub txt_Para_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Para.KeyPress

        Try

            '* Ordem_Servico
            Select Case Tipo_Dados

                Case "varchar"

                    e.KeyChar = Letras(e.KeyChar)

                Case "decimal", "numeric"

                    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

                Case "int"

                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

                Case "datetime", "date"

                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

                Case Else

                    e.KeyChar = Letras(e.KeyChar)

            End Select

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                   "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                    Name)

        End Try

    End Sub

    Private Sub txt_Para_LostFocus(sender As Object, e As EventArgs) Handles txt_Para.LostFocus

        Call SemFocus(Me, txt_Para)

    End Sub

    ''' <summary>
    ''' e.Cancel is never set, so focus leaves txt_Para even when Formata_Campos flags an error;
    ''' Atualiza_Ordem_Servico checks those errors later.
    ''' </summary>
    Private Sub txt_Para_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Para.Validating

        Call Formata_Campos()
    End Sub

    ''' <summary>
    ''' Clears txt_Para and its error first, so a value typed for the previous column is never
    ''' applied to the new one.
    ''' </summary>
    Private Sub cmb_Campos_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmb_Campos.SelectedIndexChanged

        Dim Campo As String

        '* Limpa campo
        txt_Para.Text = ""

        Call Provider_Erro(frm_Principal.ErrorProvider,
                               txt_Para)

        Campo = cmb_Campos.Text

        Select Case cmb_Campos.Text

            Case "FORMA DE PAGAMENTO"

                Campo = "CD_FORMA_PAGAMENTO"

            Case "CARTEIRA"

                Campo = "CD_CARTEIRA"

            Case "TÉCNICO"

                Campo = "CD_TECNICO"

            Case "SITUAÇÃO"

                Campo = "CD_STATUS_SITUACAO"

            Case "STATUS"

                Campo = "CD_STATUS"

            Case "DATA DE ENTREGA"

                Campo = "DT_ENTREGA"

        End Select

        ' Stores the column's DATA_TYPE from INFORMATION_SCHEMA, which later drives the keys and
        ' formatting of txt_Para; the value is a type name such as "varchar" or "int", compared as
        ' text in the Select Case blocks.
        Tipo_Dados = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name,
                                        Name,
                                        "DATA_TYPE",
                                        "INFORMATION_SCHEMA.COLUMNS",
                                        "TABLE_NAME = 'TBL_ORDEM_SERVICO' AND COLUMN_NAME = '" + Campo + "'")

    End Sub

#End Region

#Region "Funcoes e Rotinas - Campos de Pesquisa"

#Region "Campos Pesquisa - Cliente"

    Private Sub txt_Cliente_GotFocus(sender As Object, e As EventArgs) Handles txt_Cliente.GotFocus

        Call ComFocus(Me, txt_Cliente, "Código do Cliente.", 1)

    End Sub

    Private Sub txt_Cliente_LostFocus(sender As Object, e As EventArgs) Handles txt_Cliente.LostFocus

        Call SemFocus(Me, txt_Cliente)

    End Sub

    Private Sub txt_Cliente_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cliente.KeyPress

        e.KeyChar = Letras(e.KeyChar, True)   'True para Permitir ";"

    End Sub

    ''' <summary>
    ''' The search key opens the same client search as btn_Cliente.
    ''' </summary>
    Private Sub txt_Cliente_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente.KeyDown

        Try

            '* Tecla de Pesquisa
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Cliente_Click(sender, e)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                    "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                     Name)

        End Try

    End Sub

    ''' <summary>
    ''' A numeric entry is checked against active clients. A list of codes separated by ";" is kept
    ''' as typed. Any other non-blank, non-numeric entry opens the client search instead and is
    ''' cleared if the search does not leave a number behind. e.Cancel
    ''' keeps focus here while the code is unknown.
    ''' </summary>
    Private Sub txt_Cliente_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente.Validating

        Try

            '* Evita que código de verificação selecionado pela Pesquisa seja Pesquisado Novamente.
            If txt_Cliente.Text <> txt_DescCampo Then

                ' Only a fully numeric entry is looked up here; a ";" list fails IsNumeric and
                ' goes to the next branch.
                If IsNumeric(txt_Cliente.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."

                    System.Windows.Forms.Application.DoEvents()

                    Dim Tb As Recordset = New ADODB.Recordset     'Monta o objeto de RecordSet

                    Dim Sql As String = ""

                    With Tb

                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                    End With

                    Dim F As String
                    ' The number matches either the client code or NR_CPFCNPJ after
                    ' DBO.LIMPAR_CNPJ_ALFANUMERICO, and only active rows flagged as clients count;
                    ' e.g. 123 finds client code 123 or a document whose cleaned text is "123".
                    F = "(X_CLIENTE = 1) AND (X_ATIVO = 1) AND " & _
                         "(CD_ENTIDADE = " & Valor_Numerico_Sql(txt_Cliente.Text) & " OR " & _
                         "DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & Replace(txt_Cliente.Text, "'", "''") & "')"

                    Sql = "SELECT DS_ENTIDADE FROM DBO.SEL_CLIENTES WHERE " & F

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb, Sql)

                    Sql = String.Empty

                    ' RecordCount is populated because of the client-side cursor; zero rows shows
                    ' the error and keeps focus here.
                    If Tb.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Cliente, "Nenhum Registro com este Código.")

                        e.Cancel = True

                    Else

                        ' When both a code and a document match, the name from the first row
                        ' returned is shown.
                        lbl_Cliente.Text = CStr(Tb.Fields("DS_ENTIDADE").Value)

                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Cliente)

                    End If

                    Tb.Close()

                    '* Atualiza recordSet
                    Tb = Nothing

                ElseIf InStr(txt_Cliente.Text, ";") > 0 Then

                    ' The list is not checked here; each part is only tested as a number when
                    ' Carrega_Grid builds the filter.
                    lbl_Cliente.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Cliente)

                Else

                    '* Significa nenhum dado foi informado
                    If txt_Cliente.Text <> "" Then

                        ' Sets the key Name + "_Cliente" before the search form opens, the same
                        ' key btn_Cliente_Click sets.
                        Variaveis.frm_Nome = Name + "_Cliente"

                        Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

                        ' After the search form closes, the text is tested again, and anything
                        ' still not numeric is cleared along with its label.
                        If Not IsNumeric(txt_Cliente.Text) Then

                            txt_Cliente.Text = ""
                            lbl_Cliente.Text = ""

                            Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Cliente)

                        End If

                    Else

                        ' A blank entry only clears the error; lbl_Cliente keeps its last text.
                        txt_Cliente.Text = ""

                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Cliente)

                    End If

                End If

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                    "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                     Name)

        End Try

    End Sub

    Private Sub btn_Cliente_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cliente.Click

        Try

            Variaveis.frm_Nome = Name + "_Cliente"

            Call Centra_Pesquisa(frm_PesqEntidades)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                        Name)

        End Try

    End Sub

#End Region

#Region "Campos Pesquisa - Carteira"

    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus

        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)

    End Sub
    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus

        Call SemFocus(Me, txt_Carteira)

    End Sub

    Private Sub txt_Carteira_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown

        Try

            '* Tecla de Pesquisa
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Carteira_Click(sender, e)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                    "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                     Name)

        End Try

    End Sub

    Private Sub txt_Carteira_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating

        Try

            '* Evita que código de verificação selecionado pela Pesquisa seja Pesquisado Novamente.
            If txt_Carteira.Text <> txt_DescCampo Then

                ' Blank or non-numeric text skips the lookup; a non-blank list is still passed to
                ' Monta_Filtro_Codigos by Carrega_Grid.
                If IsNumeric(txt_Carteira.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."

                    System.Windows.Forms.Application.DoEvents()

                    Dim Tb As Recordset = New ADODB.Recordset     'Monta o objeto de RecordSet

                    Dim Sql As String

                    With Tb

                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                    End With

                    If validarFiliaisCarteiraPagamento Then
                        ' With the flag set, ValidarFiliaisCarteira builds the SQL from the code,
                        ' and its result must still return a DS_CARTEIRA column, read below. CInt
                        ' throws OverflowException for numbers outside the Integer range, which
                        ' sends the error to Trata_Erros.
                        Sql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                    Else
                        ' Without the flag, only an active carteira with this code counts.
                        Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & Valor_Numerico_Sql(txt_Carteira.Text) & " AND (X_ATIVO = 1)"
                    End If


                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb, Sql)

                    Sql = String.Empty

                    If Tb.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Carteira, "Nenhuma Carteira com este Código.")

                        e.Cancel = True

                    Else

                        lbl_Carteira.Text = CStr(Tb.Fields("DS_CARTEIRA").Value)

                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Carteira)

                    End If

                    Tb.Close()

                    '* Atualiza recordSet
                    Tb = Nothing

                Else

                    ' Clears the label and the error without keeping focus.
                    lbl_Carteira.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Carteira)

                End If

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                    "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                     Name)

        End Try

    End Sub

    Private Sub btn_Carteira_Click(sender As System.Object, e As System.EventArgs) Handles btn_Carteira.Click

        Try

            Variaveis.frm_Nome = Name + "_Carteira"

            Call Centra_Pesquisa(frm_PesqPadrao, _
                                 "frm_Carteira")

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                        Name)

        End Try

    End Sub

#End Region

#Region "Campos Pesquisa - Forma de Pagamento"

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus

        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)

    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus

        Call SemFocus(Me, txt_FrPagto)

    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown

        Try

            '* Tecla de Pesquisa
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_FrPagto_Click(sender, e)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                    "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                     Name)

        End Try

    End Sub

    Private Sub txt_FrPagto_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating

        Try

            '* Evita que código de verificação selecionado pela Pesquisa seja Pesquisado Novamente.
            If txt_FrPagto.Text <> txt_DescCampo Then

                If IsNumeric(txt_FrPagto.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."

                    System.Windows.Forms.Application.DoEvents()

                    Dim Tb As Recordset = New ADODB.Recordset     'Monta o objeto de RecordSet

                    Dim Sql As String

                    With Tb

                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                    End With

                    If validarFiliaisCarteiraPagamento Then

                        ' With the flag set, ValidarFiliaisFormaPagamento builds the SQL, and its
                        ' result must return a DS_FORMA_PAGAMENTO column, read below.
                        Sql = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), True, False)

                    Else

                        ' Without the flag, the forma de pagamento must be active and have
                        ' X_SOMENTE_VENDA = 1.
                        Sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " & _
                              "WHERE CD_FORMA_PAGAMENTO = " & Valor_Numerico_Sql(txt_FrPagto.Text) & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"

                    End If

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb, Sql)

                    Sql = String.Empty

                    If Tb.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_FrPagto, "Nenhuma Forma de Pagamento com este Código")

                        e.Cancel = True

                    Else

                        lbl_FrPagto.Text = CStr(Tb.Fields("DS_FORMA_PAGAMENTO").Value)

                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_FrPagto)

                    End If

                    Tb.Close()

                    '* Atualiza recordSet
                    Tb = Nothing

                Else

                    lbl_FrPagto.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_FrPagto)

                End If

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                    "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                     Name)

        End Try

    End Sub

    Private Sub btn_FrPagto_Click(sender As System.Object, e As System.EventArgs) Handles btn_FrPagto.Click

        Try

            Variaveis.frm_Nome = Name + "_FrPagto"

            Call Centra_Pesquisa(frm_PesqPadrao, _
                                 "frm_Forma_Pagamento")

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                        Name)

        End Try

    End Sub

#End Region

#Region "Campo Pesquisa - Data de Emissão"

    Private Sub txt_DtEmissao_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Inicial.GotFocus

        Call ComFocus(Me, txt_DtEmissao_Inicial, "Data de Emissão Inicial.")

    End Sub

    Private Sub txt_DtEmissao_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Inicial.LostFocus

        Call SemFocus(Me, txt_DtEmissao_Inicial)

    End Sub

    Private Sub txt_DtEmissao_Inicial_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Inicial.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DtEmissao_Inicial_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Inicial.Validating

        Try

            If Trim(txt_DtEmissao_Inicial.Text) <> "" Then

                If Not Format_Data(txt_DtEmissao_Inicial,
                                   txt_DtEmissao_Inicial.Text) Then

                    ' Format_Data rejected the text, so focus stays here and the final date is
                    ' left untouched.
                    e.Cancel = True

                    Exit Sub

                End If

                ' A valid initial date is copied into the final, so one date searches a single
                ' day.
                txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text

            Else

                ' Blanking the initial date also blanks the final, which removes the date filter
                ' from Carrega_Grid.
                txt_DtEmissao_Final.Text = ""

            End If

            Call Provider_Erro(frm_Principal.ErrorProvider,
                               txt_DtEmissao_Inicial)

            ' Both errors are cleared, since an earlier order error on the final date may refer to
            ' the old initial value.
            Call Provider_Erro(frm_Principal.ErrorProvider,
                               txt_DtEmissao_Final)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                         Name)

        End Try

    End Sub

    Private Sub txt_DtEmissao_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Final.GotFocus

        Call ComFocus(Me, txt_DtEmissao_Final, "Data de Emissão Final.")

    End Sub

    Private Sub txt_DtEmissao_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Final.LostFocus

        Call SemFocus(Me, txt_DtEmissao_Final)

    End Sub

    Private Sub txt_DtEmissao_Final_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Final.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DtEmissao_Final_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Final.Validating

        Try

            If Trim(txt_DtEmissao_Final.Text) <> "" Then

                If Not Format_Data(txt_DtEmissao_Final,
                                   txt_DtEmissao_Final.Text) Then

                    e.Cancel = True

                    Exit Sub

                End If


                ' An earlier final date only flags the field; e.Cancel is not set, so focus can
                ' still move on. A blank initial date leaves nothing to compare with.
                If IsDate(txt_DtEmissao_Inicial.Text) AndAlso CDate(txt_DtEmissao_Final.Text) < CDate(txt_DtEmissao_Inicial.Text) Then

                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_DtEmissao_Final, "A Data de Emissão Final deve ser Maior que a Data de Emissão Inicial.")

                Else

                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_DtEmissao_Inicial)

                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_DtEmissao_Final)

                End If

            Else

                ' Within this branch the final text is always blank, so it takes the initial date,
                ' giving a one-day range, or no date filter when the initial is blank too.
                If Not IsDate(txt_DtEmissao_Final.Text) Then

                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text

                End If

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                         Name)

        End Try

    End Sub

#End Region

#Region "Campos Pesquisa - Status"

    Private Sub txt_Status_GotFocus(sender As Object, e As EventArgs) Handles txt_Status.GotFocus

        Call ComFocus(Me, txt_Status, "Código do Status.")

    End Sub

    Private Sub txt_Status_LostFocus(sender As Object, e As EventArgs) Handles txt_Status.LostFocus

        Call SemFocus(Me, txt_Status)

    End Sub

    Private Sub txt_Status_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Status.KeyDown

        Try

            '* Tecla de Pesquisa
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Status_Click(sender, e)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                    "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                     Name)

        End Try

    End Sub

    Private Sub txt_Status_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Status.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Status_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Status.Validating

        Try

            '* Evita que código de verificação selecionado pela Pesquisa seja Pesquisado Novamente.
            If txt_Status.Text <> txt_DescCampo Then

                If IsNumeric(txt_Status.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."

                    System.Windows.Forms.Application.DoEvents()

                    Dim Tb As Recordset = New ADODB.Recordset     'Monta o objeto de RecordSet

                    Dim Sql As String = ""

                    With Tb

                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                    End With

                    ' Looks up TBL_STATUS, the same table Atualiza_Ordem_Servico checks for the
                    ' STATUS caption.
                    Sql = "SELECT DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & Valor_Numerico_Sql(txt_Status.Text)

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb, Sql)

                    Sql = String.Empty

                    If Tb.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Status, "Nenhum Registro com este Código.")

                        e.Cancel = True

                    Else

                        lbl_Status.Text = CStr(Tb.Fields("DS_STATUS").Value)

                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Status)

                    End If

                    Tb.Close()

                    '* Atualiza recordSet
                    Tb = Nothing

                Else

                    lbl_Status.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Status)

                End If

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                    "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                     Name)

        End Try

    End Sub

    Private Sub btn_Status_Click(sender As System.Object, e As System.EventArgs) Handles btn_Status.Click

        Try

            Variaveis.frm_Nome = Name + "_Status"

            ' Opens frm_PesqPadrao without a form name, unlike the carteira, forma de pagamento
            ' and situação buttons; only the key Name + "_Status" is set.
            Call Centra_Pesquisa(frm_PesqPadrao)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                        Name)

        End Try

    End Sub

#End Region

#Region "Campos Pesquisa - Status Situação"

    Private Sub txt_Status_Situacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Status_Situacao.GotFocus

        Call ComFocus(Me, txt_Status_Situacao, "Código da Situação.", 1)

    End Sub

    Private Sub txt_Status_Situacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Status_Situacao.LostFocus

        Call SemFocus(Me, txt_Status_Situacao)

    End Sub

    Private Sub txt_Status_Situacao_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Status_Situacao.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Status_Situacao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Status_Situacao.KeyDown

        Try

            '* Tecla de Pesquisa
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Status_Situacao_Click(sender, e)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                    "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                     Name)

        End Try

    End Sub

    Private Sub txt_Status_Situacao_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Status_Situacao.Validating

        Try

            '* Evita que código de verificação selecionado pela Pesquisa seja Pesquisado Novamente.
            If txt_Status_Situacao.Text <> txt_DescCampo Then

                If IsNumeric(txt_Status_Situacao.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."

                    System.Windows.Forms.Application.DoEvents()

                    Dim Tb As Recordset = New ADODB.Recordset     'Monta o objeto de RecordSet

                    Dim Sql As String

                    With Tb

                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                    End With

                    ' Looks up TBL_STATUS_ORDEM_SERVICO, the same table Atualiza_Ordem_Servico
                    ' checks for the SITUAÇÃO caption; it reads the DS_STATUS column, like the
                    ' status lookup.
                    Sql = "SELECT DS_STATUS FROM DBO.TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = " & Valor_Numerico_Sql(txt_Status_Situacao.Text)

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb, Sql)

                    Sql = String.Empty

                    If Tb.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Status_Situacao, "Nenhum Registro com este Código.")

                        e.Cancel = True

                    Else

                        lbl_Status_Situacao.Text = CStr(Tb.Fields("DS_STATUS").Value)

                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Status_Situacao)

                    End If

                    Tb.Close()

                    '* Atualiza recordSet
                    Tb = Nothing

                Else

                    lbl_Status_Situacao.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Status_Situacao)

                End If

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                    "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                     Name)

        End Try

    End Sub

    Private Sub btn_Status_Situacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Status_Situacao.Click

        Try

            ' The key here is Name + "_Situacao", and the search opens with "frm_Status_Situacao".
            Variaveis.frm_Nome = Name + "_Situacao"

            Call Centra_Pesquisa(frm_PesqPadrao, _
                                 "frm_Status_Situacao")

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + _
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, _
                        Name)

        End Try

    End Sub

#End Region

#End Region
#End Region
End Class
