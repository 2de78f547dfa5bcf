' Drives the financial projection form's actions: generating an accounts-payable title from the
' current projection, validating and looking up the wallet (carteira) and department codes,
' filtering keystrokes, and authorizing the projection. The current projection's key is read from
' lbl_Cod.Text and its authorization status from lbl_St_Autorizacao, and both are put straight
' into SQL or numeric checks. Lookups hand their context to shared forms through globals set just
' before the call (frm_Nome, frm_Chamou, Codigo_Pesquisado). Gera_Contas_APagar can call
' AutorizarProjecao and then checks the status label again before continuing, so authorization
' must finish before any payable rows are written.
Imports System.ComponentModel
Imports System.Text
Imports Mivorio.Empresarial.BD.Models
Imports Mivorio.Empresarial.BD.Repositories
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.UI.Models
Imports VB = Microsoft.VisualBasic

Partial Public Class frm_Financeiro_Projecoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs a fixed chain of guards (permission, authorization, installments present, numeric
    ''' wallet, user confirmation, no prior title), then writes the header, its installments and the
    ''' cost breakdown, and marks the projection, all in one transaction. A failure after BeginTrans
    ''' undoes every insert.
    ''' </summary>
    Private Sub Gera_Contas_APagar()
        ' Tracks whether BeginTrans has run, so the Catch rolls back only an open transaction;
        ' errors in the earlier guard steps happen before any write.
        Dim emTransacao As Boolean = False
        Try
            If Not X_Permitir_Gerar_Contas_APagar_APartir_da_Projecao_Financeira Then
                VB.MsgBox("ATENÇÃO. " & vbNewLine & vbNewLine & "O USUÁRIO NÃO TEM PERMISSÃO PARA FAZER LANÇAMENTOS NO" & vbNewLine & " CONTAS APAGAR A PARTIR DA PROJEÇÃO FINANCEIRA!", VB.MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' With authorization control on, a status other than 1 lets the user authorize on the
            ' spot. The status is read again afterwards because the user may close the credit
            ' dialog without authorizing, and then the generation stops. CDbl throws on a
            ' non-numeric label, and Trata_Erros reports it.
            If autorizacaoControlePagamentos AndAlso CDbl(lbl_St_Autorizacao.Text) <> 1 Then
                If VB.MsgBox("Título Não Autorizado! Confirma Autorizar Projeção?", VB.MsgBoxStyle.Question + VB.MsgBoxStyle.YesNo, My.Application.Info.Title) = VB.MsgBoxResult.No Then Exit Sub

                AutorizarProjecao()

                If CDbl(lbl_St_Autorizacao.Text) <> 1 Then Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Parcelas da Projeção."
            System.Windows.Forms.Application.DoEvents()

            ' The condition is built by concatenation, so lbl_Cod.Text must hold the numeric
            ' projection code; zero installment rows stop the process before anything is written.
            If Busca_Count("TBL_FINANCEIRO_PROJECOES_PARCELAS", "CD_LANCAMENTO = " & lbl_Cod.Text) <= 0 Then
                VB.MsgBox("Parcelas Financeiras ainda não foram Detalhadas para a Projeção Atual!", VB.MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Only checks that the wallet code is numeric; whether that wallet exists and is
            ' active is checked by txt_Carteira_Validating when the field loses focus.
            If Not IsNumeric(txt_Carteira.Text) Then
                VB.MsgBox("Atenção! Para Gerar o Contas à Pagar da Projeção Atual é necessário informar a CARTEIRA!", VB.MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If VB.MsgBox("Confirma Gerar Contas a Pagar?", VB.MsgBoxStyle.Question + VB.MsgBoxStyle.YesNo, My.Application.Info.Title) = VB.MsgBoxResult.No Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Contas a Pagar já Existe."
            System.Windows.Forms.Application.DoEvents()

            'Verifica se Já Existe Contas a Pagar anteriomente para este Documento de Origem!
            Dim OK As New ADODB.Recordset
            Dim Contas_APagar As ADODB.Recordset
            Dim Parcelas As ADODB.Recordset

            Dim Cd_Titulo As Long
            Dim sql As String = ""

            With OK
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
                sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_LANCAMENTO_PROJECAO  = " & lbl_Cod.Text
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, OK, sql)
                sql = ""

                If .RecordCount > 0 Then
                    VB.MsgBox("CONTAS A PAGAR JÁ FOI GERADO ANTERIORMENTE!" & vbNewLine & "Código Título a Pagar: " & .Fields("CD_LANCAMENTO").Value, VB.MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    .Close()
                    OK = Nothing
                    Exit Sub
                End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Titulos a Pagar."
            System.Windows.Forms.Application.DoEvents()

            ' Everything from here to CommitTrans must succeed together; the header, installments,
            ' costs and status flag are never left partly written.
            CnBanco.BeginTrans()
            emTransacao = True

            ' Builds the header from the SEL_GERA_TITULOS_APAGAR_FINANCEIRO_PROJECOES view: the
            ' projection's CD_ENTIDADE becomes the supplier, its code goes into both
            ' CD_LANCAMENTO_PROJECAO and NR_DOCUMENTO, its DT_LANCAMENTO fills both emission and
            ' entry dates, and the species is 'PRJ'. The vbTab and space pieces only pad the
            ' SELECT text.
            CnBanco.Execute("INSERT INTO dbo.TBL_FINANCEIRO_TITULOS_APAGAR(CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_LANCAMENTO_PROJECAO,     CD_USUARIO,             CD_USUARIOAT,       DT_EMISSAO,    DT_LANCAMENTO, DS_OBS, NR_DOCUMENTO, VL_TITULO,      DS_ESPECIE, DS_REFERENTE) " & _
                        "SELECT " & vbTab & "    " & vbTab & vbTab & "       " & vbTab & vbTab & "           CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,   CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_LANCAMENTO,          " & Codigo_Usuario & ", " & Codigo_Usuario & ", DT_LANCAMENTO, DT_LANCAMENTO, DS_OBS, " & lbl_Cod.Text & ", VL_LANCAMENTO, 'PRJ',       DS_REFERENTE FROM DBO.SEL_GERA_TITULOS_APAGAR_FINANCEIRO_PROJECOES WHERE CD_LANCAMENTO = " & lbl_Cod.Text)
            ' OK is still open on the path where no duplicate was found, so it is closed only now.
            OK.Close()
            OK = Nothing

            ' Cabeçalho 
            ' Recupera o Código
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Gerado pelo Cabeçalho."
            System.Windows.Forms.Application.DoEvents()

            ' Reads the generated header code back through the projection link. The duplicate
            ' check above means this projection should have one header at most. If none is found,
            ' the view gave no row for this code, and the thrown exception rolls back the
            ' transaction.
            Contas_APagar = New ADODB.Recordset
            With Contas_APagar
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
                sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_LANCAMENTO_PROJECAO  = " & lbl_Cod.Text
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Contas_APagar, sql)
                sql = ""
                If .RecordCount = 0 Then
                    .Close()
                    Throw New Exception("Cabeçalho do Contas a Pagar não foi gerado para a Projeção " & lbl_Cod.Text & "!")
                Else
                    ' Cd_Titulo is the key that every installment and cost row inserted below is
                    ' attached to.
                    Cd_Titulo = .Fields("CD_LANCAMENTO").Value
                End If

                .Close()
                Contas_APagar = Nothing
            End With

            frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas da Projeção."
            System.Windows.Forms.Application.DoEvents()

            ' Copies each installment of the projection into the title's installment table, one
            ' INSERT per row, keeping NR_PARCELA, due date and amount.
            Parcelas = New ADODB.Recordset
            With Parcelas
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
                sql = "SELECT CD_LANCAMENTO, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA FROM DBO.TBL_FINANCEIRO_PROJECOES_PARCELAS WHERE CD_LANCAMENTO  = " & lbl_Cod.Text
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Parcelas, sql)
                sql = ""
                If .RecordCount > 0 Then
                    Do While Not .EOF
                        'Insere Parcelas do Título Parcelado
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas do Titulos a Pagar."
                        System.Windows.Forms.Application.DoEvents()

                        ' The due date is sent as yyyy-MM-dd with CONVERT style 102 so SQL Server
                        ' does not depend on the client's date format. CStr uses the current
                        ' culture, so a decimal comma is swapped for a point: a value shown as
                        ' 1234,5 is sent as 1234.5.
                        CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS(    CD_LANCAMENTO,            NR_PARCELA,                         CD_USUARIO,             CD_USUARIOAT,       DT_VENCIMENTO,                                                                                     VL_PARCELA) VALUES                                                (" & Cd_Titulo & " , " & .Fields("NR_PARCELA").Value & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " & Replace(CStr(.Fields("VL_PARCELA").Value), ",", ".") & ")")

                        .MoveNext()
                    Loop
                End If
                .Close()
                Parcelas = Nothing
            End With

            'Inserindo Custos de Projeção
            frm_Principal.st_Status.Text = "Aguarde... Gerando Desdobramento de Custos."
            System.Windows.Forms.Application.DoEvents()

            ' Copies the cost breakdown rows stored under origin 21 with the projection code into
            ' new rows under origin 3, keyed by the new title code, with the form name set to
            ' frm_Financeiro_Titulos_APagar. All other columns are taken unchanged.
            CnBanco.Execute("INSERT INTO DBO.TBL_CUSTOS_DESDOBRADOS(CD_LANCAMENTO,           CD_USUARIO,             CD_USUARIOAT,       CD_ORIGEM, CD_ITEM, DS_NOME_FORMULARIO,              CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, DT_ATUALIZACAO, DT_CADASTRO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_OBS, CD_VEICULO, CD_OBRA) SELECT                             " & Cd_Titulo & " , " & Codigo_Usuario & ", " & Codigo_Usuario & ", 3,         CD_ITEM, 'frm_Financeiro_Titulos_APagar', CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, DT_ATUALIZACAO, DT_CADASTRO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_OBS, CD_VEICULO, CD_OBRA FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE CD_ORIGEM = 21 AND CD_LANCAMENTO = " & lbl_Cod.Text)

            ' Sets X_GEROU_CP = 1 and CD_STATUS = 2 in the same transaction, so the projection
            ' never shows as generated unless its title was committed.
            CnBanco.Execute("UPDATE TBL_FINANCEIRO_PROJECOES SET X_GEROU_CP = 1, CD_STATUS = 2 WHERE CD_LANCAMENTO = " & lbl_Cod.Text)
            CnBanco.CommitTrans()
            emTransacao = False

            VB.MsgBox("CONTAS A PAGAR GERADO COM SUCESSO!" & vbNewLine & "Código Título a Pagar: " & Cd_Titulo, VB.MsgBoxStyle.Information, My.Application.Info.Title)

            frm_Principal.st_Status.Text = "Pronto. Titulos Gerados com Sucesso."
            Cd_Titulo = 0
        Catch ex As Exception
            ' Undoes the header, installments and cost copies if any step inside the transaction
            ' threw; guard failures reach here with the flag still False.
            If emTransacao Then CnBanco.RollbackTrans()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#Region "Carteira"
    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        '# ComFocus.
        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        '# SemFoco.
        SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Numeros takes the key's character code and returns the code to use, so the typed key is
        ' replaced rather than cancelled.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' The configured search key (Cd_Campo_Pesq) opens the same wallet search as the
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Carteira_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Skipped when the text equals txt_DescCampo. A numeric code is looked up and must return a
    ''' row, otherwise e.Cancel keeps focus in the field. Non-numeric or empty text clears the
    ''' description and error and passes, leaving Gera_Contas_APagar to demand a wallet.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating
        Try
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) Then
                '#Pede aguardar...
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                System.Windows.Forms.Application.DoEvents()

                ' Abre o Recordset
                Dim Carteira As New ADODB.Recordset

                With Carteira
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                    Dim sql As String = Nothing
                    ' With branch control on, the query text comes from ValidarFiliaisCarteira;
                    ' otherwise only an active wallet (X_ATIVO = 1) with this code matches. CInt
                    ' throws on a numeric text too large for Integer, and the Catch reports it.
                    If validarFiliaisCarteiraPagamento Then
                        sql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                    Else
                        sql = String.Concat("SELECT DS_CARTEIRA ",
                                            "FROM DBO.TBL_FINANCEIRO_CARTEIRA ",
                                            "WHERE CD_CARTEIRA = ", txt_Carteira.Text, " ",
                                            "AND X_ATIVO = 1")
                    End If

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Carteira, sql)
                    sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The returned DS_CARTEIRA is shown in lbl_Carteira, and the error marker
                        ' is cleared.
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Carteira = Nothing
                End With
            Else
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try
            '#Busca Pesquisas
            frm_Nome = Me.Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

    Private Sub cmb_Tipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Tipo.SelectedIndexChanged
        Try
            ' Only the first type in cmb_Tipo allows generating accounts payable; any other
            ' selection disables the button.
            If cmb_Tipo.SelectedIndex = 0 Then
                btn_Gerar_Contas_APagar.Enabled = True
            Else
                btn_Gerar_Contas_APagar.Enabled = False
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        Copiar_Registro()
    End Sub

    Private Sub btn_Custos_Click(sender As Object, e As EventArgs) Handles btn_Custos.Click
        ' The cost breakdown needs a saved projection, so nothing opens while lbl_Cod is not
        ' numeric.
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

        ' frm_Chamou names this form as the caller before the detail form opens.
        frm_Chamou = Me.Name
        Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
    End Sub

#Region "Departamento"
    Private Sub txt_Departamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Departamento.GotFocus
        '# ComFocus.
        ComFocus(Me, txt_Departamento, "Código do Departamento.", 0)
    End Sub

    Private Sub txt_Departamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Departamento.LostFocus
        '# SemFoco.
        SemFocus(Me, txt_Departamento, 1)
    End Sub

    Private Sub txt_Departamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Departamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Departamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Departamento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Departamento_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Departamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_Departamento.Validating
        Try
            ' Same flow as the wallet check, but the lookup and error marking are delegated to
            ' BuscaNomePesquisaSecundaria against TBL_DEPARTAMENTOS.
            If txt_Departamento.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Departamento.Text) Then
                '#Pede aguardar...
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Departamento."
                System.Windows.Forms.Application.DoEvents()

                FuncoesPraticagem.BuscaNomePesquisaSecundaria(txt_Departamento.Text,
                                        "TBL_DEPARTAMENTOS",
                                        lbl_Departamento,
                                        txt_Departamento,
                                        "DS_DEPARTAMENTO",
                                        "CD_DEPARTAMENTO",
                                        "",
                                        True,
                                        False)
            Else
                lbl_Departamento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Departamento_Click(sender As Object, e As EventArgs) Handles btn_Departamento.Click
        Try
            '#Busca Pesquisas
            frm_Nome = Me.Name & "_Departamentos"
            ' Reset before the dialog so that a value above zero afterwards can only come from a
            ' selection made in it.
            Codigo_Pesquisado = 0

            Dim pesquisa As ParametrosPesquisa = New ParametrosPesquisa()
            pesquisa.tituloFormulario = "Pesquisa de Departamento"
            pesquisa.AdicionarColunaGrid("Código", "CD_DEPARTAMENTO", True, 300, True, False, DataGridViewContentAlignment.NotSet)
            pesquisa.AdicionarColunaGrid("Descrição", "DS_DEPARTAMENTO", True, 1600, True, True, DataGridViewContentAlignment.NotSet)

            pesquisa.tabelaPesquisa = "SEL_DEPARTAMENTOS"
            ' A numeric code narrows the list to that department plus rows with a NULL code; for
            ' example "12" gives WHERE CD_DEPARTAMENTO = 12 OR CD_DEPARTAMENTO IS NULL. Otherwise
            ' all departments are listed, ordered by code.
            pesquisa.sqlPesquisa = $"SELECT CD_DEPARTAMENTO, DS_DEPARTAMENTO FROM {pesquisa.tabelaPesquisa} {If(IsNumeric(txt_Departamento.Text), $"WHERE CD_DEPARTAMENTO = {txt_Departamento.Text} OR CD_DEPARTAMENTO IS NULL", "")} ORDER BY CD_DEPARTAMENTO"

            Dim pesquisaSelecionarUI As frmPesquisaPadraoPraticagem = New frmPesquisaPadraoPraticagem(pesquisa, 0)
            pesquisaSelecionarUI.ShowDialog()

            ' The chosen code is looked up in SEL_DEPARTAMENTOS to fill the code box and
            ' description label.
            If Codigo_Pesquisado > 0 Then
                FuncoesPraticagem.BuscaNomePesquisaSecundaria(CStr(Codigo_Pesquisado),
                                        "SEL_DEPARTAMENTOS",
                                        lbl_Departamento,
                                        txt_Departamento,
                                        "DS_DEPARTAMENTO",
                                        "CD_DEPARTAMENTO",
                                        "",
                                        True,
                                        False)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Espécie"
    Private Sub txt_Especie_GotFocus(sender As Object, e As EventArgs) Handles txt_Especie.GotFocus
        '# ComFocus.
        ComFocus(Me, txt_Especie, "Código da Espécie.", 0)
    End Sub

    Private Sub txt_Especie_LostFocus(sender As Object, e As EventArgs) Handles txt_Especie.LostFocus
        '# SemFoco.
        SemFocus(Me, txt_Especie, 1)
    End Sub

    Private Sub txt_Especie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Especie.KeyPress
        ' Letras returns the character to keep for this key, and it replaces the typed one.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
#End Region

    Private Sub btn_Autorizar_Click(sender As Object, e As EventArgs) Handles btn_Autorizar.Click
        AutorizarProjecao()
    End Sub

    ''' <summary>
    ''' Needs a saved projection. A status other than 1 opens the credit authorization dialog, and
    ''' only when it sets X_Autorizou_Credito is the projection updated. The update records
    ''' _usuarioAutorizacao and the server time, sets status 1, and clears any earlier rejection
    ''' user, date and reason. Localizar is then called with Codigo_Pesquisado set to the current
    ''' code, and Gera_Contas_APagar reads lbl_St_Autorizacao only after this returns.
    ''' </summary>
    Private Sub AutorizarProjecao()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If CDbl(lbl_St_Autorizacao.Text) <> 1 Then
                frm_Chamou = Me.Name

                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                If X_Autorizou_Credito Then
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados de Autorização da Projeção Financeira."

                    Dim sql = New StringBuilder()
                    sql.AppendLine("UPDATE DBO.TBL_FINANCEIRO_PROJECOES SET")
                    sql.AppendLine($"   CD_USUARIO_AUTORIZACAO = {_usuarioAutorizacao},")
                    sql.AppendLine("    DT_AUTORIZACAO = GETDATE(),")
                    sql.AppendLine($"   CD_STATUS_AUTORIZACAO = {1},")
                    sql.AppendLine("    CD_USUARIO_REPROVACAO = NULL,")
                    sql.AppendLine("    DT_REPROVACAO = NULL,")
                    sql.AppendLine("    DS_MOTIVO_REPROVACAO = NULL")
                    sql.AppendLine($"WHERE CD_LANCAMENTO = {lbl_Cod.Text}")

                    _repositorioBase.Query(sql.ToString())

                    Codigo_Pesquisado = lbl_Cod.Text
                    Localizar()
                End If
            Else
                ' A projection already at status 1 is never re-authorized; the user is only told
                ' so.
                VB.MsgBox("Projeção já Autorizada!", VB.MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
End Class
