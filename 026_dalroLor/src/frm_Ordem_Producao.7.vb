' Handles the production-order form's events: focus hints, keystroke filtering, code lookups for
' branch, status and carrier, the search and detail buttons, finishing and cancelling the order,
' and generating a service order from it. The lookups share a pattern: run a query for the typed
' code, put the description in the matching label, and set or clear the icon on
' frm_Principal.ErrorProvider. lbl_Cod holds the saved order's code, and the detail, history and
' service-order actions need it to be numeric first. Variaveis.frm_Nome tells the search forms
' which caller opened them. Generating a service order inserts the header first, reads its
' identity, then inserts one item per produced product, all in one transaction.
Imports System.ComponentModel
Imports System.Windows.Forms

Partial Public Class frm_Ordem_Producao
    Inherits System.Windows.Forms.Form

    '>**********************************************************< TbRecordsets >********************************************************************
    '   Tipo            Nome do RecordSet                                   Breve descrição do que faz o RecordSet
    '>**********************************************************< TbRecordsets >********************************************************************

    '> ****************************************************< Eventos >*****************************************************
    Private Sub btn_Detalhamento_Producao_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Producao.Click
        ' The detail form needs a saved order. An unsaved record, shown by a non-numeric lbl_Cod,
        ' is saved with Gravar(0), and if lbl_Cod is still not numeric the save did not produce a
        ' code, so the handler leaves.
        Try
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(Me.lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                ' For a saved record, the user is offered a save only when they hold the X_ALTERAR
                ' permission and btn_Editar is disabled. Declining still opens the detail form.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            ' Reached after either branch, so the detail form opens over whatever is currently
            ' saved for lbl_Cod.
            Centra_Detalhamento(frm_Ordem_Producao_Produto_Produzido, 0)

        Catch ex As Exception
            ' Each handler in this file that catches errors sends them to Trata_Erros with the
            ' current method's name appended, so the report shows which event failed.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus
        ' ComFocus shows the hint text for the field while it has focus, and the LostFocus handler
        ' below reverses it through SemFocus.
        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        ' The typed character's code is passed through Numeros, and the code it returns replaces
        ' the keystroke, so the filtering rule lives entirely in Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty box gets the required-field icon but does not set e.Cancel, so focus can still
    ''' leave the field.
    ''' </summary>
    Private Sub ed_Filial_Validating(sender As Object, e As CancelEventArgs) Handles ed_Filial.Validating
        Try
            If ed_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                ' If the box holds the same text as Variaveis.txt_DescCampo, no lookup runs and
                ' the label and error icon stay as they are.
                If ed_Filial.Text = Variaveis.txt_DescCampo Then
                    Exit Sub
                Else
                    If IsNumeric(ed_Filial.Text) Then
                        ' DoEvents lets the status-bar text paint before the query blocks the UI
                        ' thread.
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."

                        '   Executar pesquisa nas tabelas auxiliares
                        Application.DoEvents()
                        '> Instancia recordsets
                        Dim Tb_Pesquisa_Filial As New ADODB.Recordset
                        ' Tb_Executa_Pesquisa is a second reference to the same recordset object,
                        ' so opening through one name and reading or closing through the other
                        ' acts on one object.
                        Dim Tb_Executa_Pesquisa As ADODB.Recordset
                        Dim Ln_Comando_SQL As String

                        '----> Parametros do Recordset
                        Tb_Executa_Pesquisa = Tb_Pesquisa_Filial
                        With Tb_Executa_Pesquisa
                            ' A client-side cursor makes ADO fetch all rows, so RecordCount below
                            ' holds the real count rather than -1.
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With
                        '----< Parametros do Recordset
                        Ln_Comando_SQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & CStr(Codigo_Empresa)

                        '> Chama funcao genérica de abertura de dados
                        Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Pesquisa_Filial, Ln_Comando_SQL)
                        ' The SQL text is cleared once the recordset is open, and the same pattern
                        ' follows every query in this file.
                        Ln_Comando_SQL = String.Empty

                        ' An unknown branch code keeps focus in the field by setting e.Cancel, and
                        ' the icon explains why.
                        If Tb_Executa_Pesquisa.RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' The branch description shown beside the code comes from the first
                            ' row returned.
                            Me.lbl_Filial.Text = Tb_Executa_Pesquisa.Fields("DS_FILIAL").Value
                            ' An empty message clears the error icon left by an earlier failed
                            ' validation.
                            Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        '> Liberar objetos de dados
                        Tb_Executa_Pesquisa.Close()
                        Tb_Pesquisa_Filial = Nothing
                        Tb_Executa_Pesquisa = Nothing

                    Else
                        ' Text that is not numeric clears the description and shows the required
                        ' icon, but leaves e.Cancel unset.
                        Me.lbl_Filial.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors in the lookup are reported, and e.Cancel keeps whatever value it had when the
            ' error occurred.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set to this form's name before the branch search opens, so the search form can
    ''' tell which form called it.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Status_GotFocus(sender As Object, e As EventArgs) Handles ed_Status.GotFocus
        Call ComFocus(Me, ed_Status, "Código do Status.", 1)
    End Sub

    Private Sub ed_Status_LostFocus(sender As Object, e As EventArgs) Handles ed_Status.LostFocus
        Call SemFocus(Me, ed_Status, 1)
    End Sub

    Private Sub ed_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Status.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Status validation has no empty-text branch. Empty or non-numeric text falls to the else
    ''' branch, which clears the label and the icon.
    ''' </summary>
    Private Sub ed_Status_Validating(sender As Object, e As CancelEventArgs) Handles ed_Status.Validating
        Try
            If IsNumeric(ed_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."

                '   Executar pesquisa nas tabelas auxiliares
                Application.DoEvents()
                '> Instancia recordsets
                Dim Tb_Pesquisa_Filial As New ADODB.Recordset
                Dim Tb_Executa_Pesquisa As ADODB.Recordset
                Dim Ln_Comando_SQL As String
                '----> Parametros do Recordset
                Tb_Executa_Pesquisa = Tb_Pesquisa_Filial
                With Tb_Executa_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                '----< Parametros do Recordset
                Ln_Comando_SQL = "SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & ed_Status.Text

                '> Chama funcao genérica de abertura de dados
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Pesquisa_Filial, Ln_Comando_SQL)
                Ln_Comando_SQL = String.Empty

                ' An unknown status shows the icon but does not cancel validation, so the user can
                ' move on with that code still typed.
                If Tb_Executa_Pesquisa.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Nenhum Status com este Código", ErrorIconAlignment.MiddleLeft)
                Else
                    Me.lbl_Status.Text = Tb_Executa_Pesquisa.Fields("DS_STATUS").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
                End If

                '> Liberar objetos de dados
                Tb_Executa_Pesquisa.Close()
                Tb_Pesquisa_Filial = Nothing
                Tb_Executa_Pesquisa = Nothing

            Else
                ' The error icon is cleared here rather than set, so a missing status is not
                ' flagged at this point.
                Me.lbl_Status.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Finalizar_Click(sender As Object, e As EventArgs) Handles btn_Finalizar.Click
        Dim Ln_Comando_SQL, Ln_Valida As String

        ' The configuration is read for the session's company and branch (Codigo_Empresa,
        ' Codigo_Filial), not for the branch typed in ed_Filial.
        Ln_Comando_SQL = String.Format("SELECT X_VALIDAR_PERIODO_CONTABIL_LANCAR_ORDENS_PRODUCAO FROM TBL_CONFIGURACOES_ORDEM_PRODUCAO WHERE CD_EMPRESA = {0} And CD_FILIAL = {1}", Codigo_Empresa, Codigo_Filial)
        Ln_Valida = Funcoes.retornarValorConsulta(Of String)(Ln_Comando_SQL, "", False)
        ' An empty or Nothing result means no configuration row was found. The checks are made in
        ' order: configuration first, then the branch code, then the accounting period.
        If Ln_Valida = "" Or Ln_Valida = Nothing Then
            MessageBox.Show("Não foi encontrada uma Configuração de Ordens de Produção." & vbCrLf & "Cadastre uma configuração antes de finalizar esta ordem!", "Mivorio Empresarial", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf Not IsNumeric(ed_Filial.Text) Then
            MessageBox.Show("Código da Filial é Obrigatório.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' Finalizing goes ahead only when Get_Situacao_Periodo_Contabil_Fiscal returns False
            ' for the typed branch and the entry date in txt_DtEntrada.
            If Not Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(CInt(Codigo_Empresa), CInt(ed_Filial.Text), txt_DtEntrada.Text) Then
                Call Finaliza_Ordem_Producao()
            End If
        End If
    End Sub

    Private Sub btn_CancelaOP_Click(sender As Object, e As EventArgs) Handles btn_CancelaOP.Click
        ' Cancellation runs with no confirmation or permission check in this handler.
        Call Cancela_Ordem_Producao()
    End Sub

    Private Sub txt_Comentarios_GotFocus(sender As Object, e As EventArgs) Handles txt_Comentarios.GotFocus
        ' The comments field passes 0 as ComFocus's last argument, where the code fields pass 1.
        Call ComFocus(Me, txt_Comentarios, "Comentários Interno para Produção.", 0)
    End Sub

    Private Sub txt_Comentarios_LostFocus(sender As Object, e As EventArgs) Handles txt_Comentarios.LostFocus
        Call SemFocus(Me, txt_Comentarios, 1)
    End Sub

    Private Sub txt_Transportador_GotFocus(sender As Object, e As EventArgs) Handles txt_Transportador.GotFocus
        Call ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)
    End Sub

    Private Sub txt_Transportador_LostFocus(sender As Object, e As EventArgs) Handles txt_Transportador.LostFocus
        Call SemFocus(Me, txt_Transportador, 1)
    End Sub

    Private Sub txt_Transportador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Transportador.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The carrier field may be left empty. Empty text is not numeric, so it only clears the label
    ''' and the icon.
    ''' </summary>
    Private Sub txt_Transportador_Validating(sender As Object, e As CancelEventArgs) Handles txt_Transportador.Validating
        Try
            If txt_Transportador.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Transportador.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."

                    '   Executar pesquisa nas tabelas auxiliares
                    Application.DoEvents()
                    '> Instancia recordsets
                    Dim Tb_Pesquisa_Entidade As New ADODB.Recordset
                    Dim Tb_Executa_Pesquisa As ADODB.Recordset
                    Dim Ln_Comando_SQL As String
                    '----> Parametros do Recordset
                    Tb_Executa_Pesquisa = Tb_Pesquisa_Entidade
                    With Tb_Executa_Pesquisa
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With
                    '----< Parametros do Recordset
                    Ln_Comando_SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Transportador.Text & " And X_TRANSPORTADOR = 1" & Funcoes.Get_Filtro_Entidade_Filial(Me)

                    '> Chama funcao genérica de abertura de dados
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Pesquisa_Entidade, Ln_Comando_SQL)
                    Ln_Comando_SQL = String.Empty

                    ' An unknown carrier code cancels validation and keeps focus, the same as for
                    ' the branch.
                    If Tb_Executa_Pesquisa.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Transportador com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Transportador.Text = Tb_Executa_Pesquisa.Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    '> Liberar objetos de dados
                    Tb_Executa_Pesquisa.Close()
                    Tb_Pesquisa_Entidade = Nothing
                    Tb_Executa_Pesquisa = Nothing

                Else
                    ' Non-numeric text clears the carrier description and the icon without
                    ' blocking focus.
                    Me.lbl_Transportador.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Transportador_Click(sender As Object, e As EventArgs) Handles btn_Transportador.Click
        Try
            ' The "_Transportador" suffix sets this caller apart from the branch search, which
            ' passes the plain form name.
            Variaveis.frm_Nome = Me.Name & "_Transportador"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Transportador_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Transportador.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same carrier search as the button.
            ' The KeyEventArgs is passed on as the click's EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Transportador_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Change history is shown only for an order that has a numeric code, that is, one that has
        ' been saved.
        If IsNumeric(Me.lbl_Cod.Text) Then
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_GerarOrdemDeServico_Click(sender As Object, e As EventArgs) Handles btn_GerarOrdemDeServico.Click
        Call Gerar_Ordem_Servico()
    End Sub

    ''' <summary>
    ''' Copies a saved production order into a new service order, made of a header plus one item per
    ''' produced product. It refuses if a service order already exists for this production order or
    ''' if the user declines the confirmation.
    ''' </summary>
    Private Sub Gerar_Ordem_Servico()
        Try
            ' Without a numeric lbl_Cod there is no saved order to copy, so the method leaves
            ' quietly.
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            '> Instancia recordsets
            Dim Tb_Pesquisa As New ADODB.Recordset
            Dim Tb_Executa_Pesquisa As ADODB.Recordset
            Dim Ln_Comando_SQL As String
            '   Iniciar declaração de recordsets e variáveis
            Dim Tb_Materiais_Transacao As ADODB.Recordset

            Dim lId_Transacao_Nova As Long

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            '----> Parametros do Recordset
            Tb_Executa_Pesquisa = Tb_Pesquisa
            With Tb_Executa_Pesquisa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            '----< Parametros do Recordset

            'Verificar se já existe uma ordem de serviço gerada para esta ordem de produção
            Ln_Comando_SQL = "SELECT CD_ORDEM FROM DBO.TBL_ORDEM_SERVICO WHERE CD_ORDEM_PRODUCAO = " & lbl_Cod.Text
            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Pesquisa, Ln_Comando_SQL)
            Ln_Comando_SQL = String.Empty

            ' If one exists, its code is shown and the method stops. The recordset is closed here
            ' because the usual release steps below are skipped.
            If Tb_Executa_Pesquisa.RecordCount > 0 Then
                MsgBox("Atenção! Ordem de Serviço já Gerada com essa Ordem de Produção!" & vbCrLf & "Código do Lançamento da Ordem de Serviço: " & Tb_Executa_Pesquisa.Fields("CD_ORDEM").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Tb_Executa_Pesquisa.Close()
                Exit Sub
            End If
            '> Liberar objetos de dados
            Tb_Executa_Pesquisa.Close()
            Tb_Pesquisa = Nothing
            Tb_Executa_Pesquisa = Nothing

            ' DefaultButton2 makes "No" the default button, so pressing Enter does not generate
            ' anything.
            If MsgBox("Confirma Geração da Ordem de Serviço?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            'Iniciar transação de geração de ordem de serviço de manutenção
            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde Gerando Cabecalho OS."

            Application.DoEvents()
            ' INSERT ... SELECT copies the header from view SEL_ORDEM_PRODUCAO_PRODUTO for
            ' CD_ENTRADA = lbl_Cod, with status fixed at 1, the current user as both creator and
            ' updater, GETDATE() for both dates, and a constant 1 for NR_TELEFONE.
            CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO(" &
                             "CD_EMPRESA, CD_FILIAL,    " &
                             "CD_USUARIO,               " &
                             "CD_USUARIOAT,       " &
                             "CD_STATUS, " &
                             "DT_CADASTRO, " &
                             "DT_ATUALIZACAO, " &
                             "CD_CLIENTE,  " &
                             "CD_CARTEIRA, " &
                             "CD_FORMA_PAGAMENTO, " &
                             "DT_EMISSAO, " &
                             "DS_CLIENTE,  " &
                             "DS_OBS, " &
                             "NR_TELEFONE,      " &
                             "VL_TOTAL, " &
                             "NR_ITENS, " &
                             "CD_ORDEM_PRODUCAO" &
                             ")SELECT" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab &
                             "   CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & " , " & Codigo_Usuario & ", 1,         GETDATE(),   GETDATE(),      CD_ENTIDADE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DT_EMISSAO, DS_ENTIDADE, DS_OBS, 1 AS NR_TELEFONE, VL_TOTAL, NR_ITENS, CD_ORDEM_PRODUCAO " &
                             "FROM DBO.SEL_ORDEM_PRODUCAO_PRODUTO WHERE CD_ENTRADA = " & lbl_Cod.Text)

            '>>>> Pega número da transacao, gerado pelo Identity do SQL.
            lId_Transacao_Nova = Busca_Identity("TBL_ORDEM_SERVICO")
            ' The header's MD5 record is written inside the transaction, and it is written again
            ' after the commit further down.
            Call GravarMD5($"CD_ORDEM = {lId_Transacao_Nova}", "TBL_ORDEM_SERVICO", "")

            frm_Principal.st_Status.Text = "Aguarde Gerando Itens da OS."
            Application.DoEvents()

            Tb_Materiais_Transacao = New ADODB.Recordset
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produtos Produzidos da Ordem de Produção."

            Application.DoEvents()
            With Tb_Materiais_Transacao
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            ' Items are built from the produced products: the produced quantity becomes
            ' NR_QUANTIDADE, and the consumption cost fields become the unit and total values.
            Ln_Comando_SQL = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE_PRODUZIDA AS NR_QUANTIDADE, VL_UNITARIO_CUSTO_CONSUMO AS VL_UNITARIO, VL_TOTAL_CUSTO_CONSUMO AS VL_TOTAL FROM DBO.SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " & lbl_Cod.Text
            ' Unlike the other queries in this file, this one is opened directly rather than
            ' through Abrir_RecordSet, using the connection set just above.
            Tb_Materiais_Transacao.Open(Ln_Comando_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            Ln_Comando_SQL = String.Empty

            If Tb_Materiais_Transacao.RecordCount > 0 Then
                ' Item numbers are reassigned from 1 in the order the rows are read, and the
                ' view's CD_ITEM is not used. For example, three produced products become items 1,
                ' 2 and 3.
                Dim lCD_ITEM As Long = 1
                Dim lCD_ENTIDADE As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código da Entidade da Filial."

                Application.DoEvents()
                '>> Pega Código da Entidade da Filial para Gravar no Técnico do OS
                lCD_ENTIDADE = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

                ' An order with no produced products still gets a header with no items, and the
                ' transaction is still committed.
                Do While Not Tb_Materiais_Transacao.EOF
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Itens da OS"

                    Application.DoEvents()
                    ' Single quotes in text are doubled, so a description such as TUBO 1/2' goes
                    ' in as 'TUBO 1/2'''. Each number is turned into text in the current culture
                    ' and its comma swapped for a dot, so 12,5 becomes 12.5 in the SQL.
                    CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_ITENS(" &
                                    "    CD_ENTRADA,           CD_USUARIO,             CD_USUARIOAT,           CD_ITEM,           CD_MATERIAL,                           DS_MATERIAL,                            DS_UNIDADE,                      DT_CADASTRO, DT_ATUALIZACAO,     NR_QUANTIDADE,                                                   VL_UNITARIO,                                                   VL_TOTAL,                                                   CD_TECNICO" &
                                    ")VALUES " & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "        (" & lId_Transacao_Nova & ",  " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & lCD_ITEM & ", " & Tb_Materiais_Transacao.Fields("CD_MATERIAL").Value & ", '" & Replace(Convert.ToString(Tb_Materiais_Transacao.Fields("DS_MATERIAL").Value), "'", "''") & "', '" & Replace(Convert.ToString(Tb_Materiais_Transacao.Fields("DS_UNIDADE").Value), "'", "''") & "', GETDATE(),   GETDATE(),      " & Replace(CDbl(Tb_Materiais_Transacao.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & Replace(CDbl(Tb_Materiais_Transacao.Fields("VL_UNITARIO").Value), ",", ".") & ", " & Replace(CDbl(Tb_Materiais_Transacao.Fields("VL_TOTAL").Value), ",", ".") & ", " & lCD_ENTIDADE & ")")
                    ' The item counter goes up only after a successful insert. A failed insert
                    ' raises an error, and the Catch block rolls the transaction back.
                    lCD_ITEM = lCD_ITEM + 1
                    Tb_Materiais_Transacao.MoveNext()
                Loop
            End If

            Tb_Materiais_Transacao.Close()
            Tb_Materiais_Transacao = Nothing

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' If the commit fails, the method leaves without the success message or opening the
            ' new order.
            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            Call MsgBox("ORDEM DE SERVIÇO GERADA COM SUCESSO, CÓDIGO DE LANÇAMENTO: " & lId_Transacao_Nova, MsgBoxStyle.Information, My.Application.Info.Title)

            ' Codigo_Pesquisado and frm_Nome = "CHAMOU_CADASTRO" are set before frm_Ordem_Servico
            ' is opened, so that form can pick up the newly generated order.
            Codigo_Pesquisado = lId_Transacao_Nova

            If Codigo_Pesquisado > 0 Then
                frm_Nome = "CHAMOU_CADASTRO"

                ' Any existing instance is disposed first, so CentraMDIFilho works with a freshly
                ' created default instance rather than one already open with other data.
                If Not frm_Ordem_Servico.IsDisposed Then
                    frm_Ordem_Servico.Dispose()
                End If

                Call CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 0)

                '> Gravar LOG dos Regsitros para o MD5
                Call GravarMD5($"CD_ORDEM = {Codigo_Pesquisado}", "TBL_ORDEM_SERVICO", "")
                Call GravarMD5($"CD_ORDEM = {Codigo_Pesquisado}", "TBL_ORDEM_SERVICO_ITENS", "")
            End If
            lId_Transacao_Nova = 0

        Catch ex As Exception
            ' Any error rolls back the transaction. A failure of the rollback itself is swallowed
            ' so that Trata_Erros reports the original error.
            Try
                Call Transacao_Cancelar(Me)
            Catch excp As Exception

            End Try
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        ' The copy logic lives in Copiar_Registro, and this button only triggers it.
        Call Copiar_Registro()
    End Sub

    Private Sub txt_Obra_GotFocus(sender As Object, e As EventArgs) Handles txt_Obra.GotFocus
        ' The work-site field uses the same focus-hint pairing as the other code fields.
        Call ComFocus(Me, txt_Obra, "Código do Obra.", 1)
    End Sub

    Private Sub txt_Obra_LostFocus(sender As Object, e As EventArgs) Handles txt_Obra.LostFocus
        Call SemFocus(Me, txt_Obra, 1)
    End Sub

    Private Sub txtTabelaContabil_GotFocus(sender As Object, e As EventArgs) Handles txtTabelaContabil.GotFocus
        Call ComFocus(Me, txtTabelaContabil, "Código da Tabela Contábil.", 1)
    End Sub

    Private Sub txtTabelaContabil_LostFocus(sender As Object, e As EventArgs) Handles txtTabelaContabil.LostFocus
        Call SemFocus(Me, txtTabelaContabil, 1)
    End Sub

    Private Sub txt_Obra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Obra.KeyPress
        ' The work-site code applies the same Numeros keystroke filter as the branch, status and
        ' carrier fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    '> ****************************************************< Eventos >*****************************************************
End Class
