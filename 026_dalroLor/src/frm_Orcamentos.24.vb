' Builds the service orders for a quote and handles its status, value and finalize controls on the
' quote form. The order flow checks that the quote exists, is not merged and has no order yet,
' then asks the user to confirm. Inside one transaction it writes one order header and one service
' line for each unit of each service on the quote, and records MD5 after each insert. Any failure
' cancels the transaction. Field handlers check a chosen status against the statuses the user may
' use, and finalizing moves the quote to status 2 and reloads it.
Imports System.ComponentModel
Imports System.Text
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

#Region "Contexto de Dados AutoMapper"

#End Region

    'Repository Pattern

#Region "Funcoes"

    ''' <summary>
    ''' Returns the attendance type linked to the quote type typed in txt_Tipo_Orcamento, or 0 when
    ''' the box is empty; the join keeps quote types whose attendance type has no matching row from
    ''' returning a value.
    ''' </summary>
    Private Function BuscarTipoAtendimento() As Integer
        If txt_Tipo_Orcamento.Text = String.Empty Then Return 0

        Dim sql As New StringBuilder
        Try
            sql.AppendLine("SELECT TOP 1 TBL_TIPO_ORCAMENTO.CD_TIPO_ATENDIMENTO AS CD_TIPO_ATENDIMENTO ")
            sql.AppendLine("FROM TBL_TIPO_ORCAMENTO")
            sql.AppendLine("JOIN TBL_TIPO_ATENDIMENTO")
            sql.AppendLine("	ON TBL_TIPO_ATENDIMENTO.CD_TIPO_ATENDIMENTO = TBL_TIPO_ORCAMENTO.CD_TIPO_ATENDIMENTO")
            ' CLng throws on text that is not a number (for example "12a"); the Catch below
            ' rethrows it to the caller unchanged.
            sql.AppendLine($"WHERE TBL_TIPO_ORCAMENTO.CD_TIPO_ORCAMENTO = {CLng(txt_Tipo_Orcamento.Text)}")

            Return Repositorio.BuscarPorQuery(Of Integer)(sql.ToString())
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub Gerar_Ordem_Servico_Individual_Servico()
        Try

            Dim Qtde_ItensOrc As Integer
            Dim Qtde_ServOrc As Integer
            Dim Msg_Final As String

            ' Nothing happens until a quote is loaded; merged quotes are rejected before any
            ' database work.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If IsLancamentoMesclado() Then
                MsgBox("Orçamento Mesclado. Impossível Gerar Ordem de Serviço.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            Dim rst_Consulta As New ADODB.Recordset
            Dim StSql As String = ""
            Msg_Final = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            With rst_Consulta
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                'SELECT VERIFICANDO SE A ORDEM JÁ FOI GERADA PARA O EVENTO QUE ESTÁ SENDO ABERTO
                StSql = "SELECT CD_ORDEM FROM DBO.TBL_ORDEM_SERVICO WHERE CD_ORCAMENTO = " & CLng(txt_Codigo.Text)
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Consulta, StSql)

                StSql = String.Empty

                If .RecordCount > 0 Then
                    'SE ESTIVER GERADO, VARRE O ORCAMENTO PARA VER QUAIS FORAM GERADOS
                    Msg_Final = "IMPOSSÍVEL GERAR ORDEM DE SERVIÇO!" & vbNewLine & vbNewLine

                    Do While Not .EOF
                        Msg_Final = Msg_Final & "Ordem de Serviço já Gerada no Lançamento Número: " & .Fields("CD_ORDEM").Value & vbNewLine
                        .MoveNext()
                    Loop

                End If

                .Close()

            End With

            rst_Consulta = Nothing

            ' Any existing order stops the process here, before the confirmation prompt and before
            ' a transaction is opened.
            If Trim(Msg_Final) <> "" Then
                MsgBox(Msg_Final, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            Msg_Final = ""


            ' DefaultButton2 makes "No" the default button, so pressing Enter cancels.
            If MsgBox("Confirma Geração da Ordem de Serviço?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' If the transaction cannot start, the loading indicator is closed again before
            ' leaving, so the form is not left waiting.
            Call Loading_Inicia(False)
            If Not Transacao_Iniciar(Me) Then
                Call Loading_Fim(False)
                Exit Sub
            End If

            Dim Proxima_Ordem As Long
            Dim Ultimo_Item_Ordem As Long
            Dim Status_Ordem As String

            Status_Ordem = ""
            Dim Ds_Status As DataSet = New DataSet
            ' The status for new orders comes from CD_STATUS_PADRAO in the quote settings; a
            ' missing table, an empty table or a non-numeric value falls back to "1".
            Ds_Status = Get_Configuracoes_Orcamentos()

            If Ds_Status.Tables.Count > 0 Then
                If Ds_Status.Tables(0).Rows.Count > 0 Then
                    Status_Ordem = Ds_Status.Tables(0).Rows(0)("CD_STATUS_PADRAO").ToString
                End If
            End If

            If Not IsNumeric(Status_Ordem) Then
                Status_Ordem = "1" 'ABERTO
            End If

            Dim rst_Insert As New ADODB.Recordset
            Proxima_Ordem = 0
            ' Every generated order gets a single service line numbered 1, so this value never
            ' changes inside the loop.
            Ultimo_Item_Ordem = 1

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código da Entidade da Filial."
            Application.DoEvents()

            Dim Cd_Entidade As String
            ' The branch's CD_ENTIDADE, found by the current company and branch, is written later
            ' as CD_TECNICO on each service line.
            Cd_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE",
                                              "TBL_EMPRESAS_FILIAIS",
                                              "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            Dim RstServicoOrc As New ADODB.Recordset

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviços Orçamento."
            Application.DoEvents()

            With RstServicoOrc
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                StSql = "SELECT CD_ITEM, CD_SERVICO, DS_SERVICO, DS_UNIDADE, DS_OBS, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL FROM DBO.SEL_ORCAMENTOS_SERVICOS WHERE CD_ORCAMENTO = " & lbl_Cod.Text
                ' A client-side cursor is used so RecordCount holds the real row count. The
                ' Try/Finally below closes the recordset even when an insert throws, and the outer
                ' Catch then cancels the transaction.
                .Open(StSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Try

                StSql = String.Empty

                If .RecordCount > 0 Then
                    Do While Not .EOF
                        ' NR_QUANTIDADE is turned into one order per unit. For example, a quantity
                        ' of 3 gives Qtde_ItensOrc = 2, and the loop runs for 0, 1 and 2, making
                        ' three orders. A quantity of 0 gives -1, so the For loop does not run.
                        Qtde_ItensOrc = .Fields("NR_QUANTIDADE").Value - 1

                        For Qtde_ServOrc = 0 To Qtde_ItensOrc

                            frm_Principal.st_Status.Text = "Aguarde Gerando Cabecalho OS."
                            Application.DoEvents()

                            Dim Cmd_Cabecalho As New ADODB.Command
                            Cmd_Cabecalho.ActiveConnection = ConexaoBd.CnBanco
                            ' Copies the quote header from SEL_ORCAMENTOS into a new order. It
                            ' takes the current user as creator and updater, uses the chosen
                            ' status and origin 18, writes 1 as NR_TELEFONE, and uses 1 as
                            ' VL_COTACAO when the quote has none. The "?" placeholder is filled by
                            ' the parameter appended next.
                            Cmd_Cabecalho.CommandText = "INSERT INTO DBO.TBL_ORDEM_SERVICO(" & _
                                                    "CD_EMPRESA, CD_FILIAL, " & _
                                                    "    CD_USUARIO,              " & _
                                                    "CD_USUARIOAT,           " & _
                                                    "CD_STATUS,             " & _
                                                    "CD_ORIGEM_DADOS, " & _
                                                    "CD_STATUS_SITUACAO, " & _
                                                    "DT_CADASTRO, " & _
                                                    "DT_ATUALIZACAO, " & _
                                                    "CD_CLIENTE,  " & _
                                                    "CD_CARTEIRA, " & _
                                                    "CD_FORMA_PAGAMENTO, " & _
                                                    "DT_EMISSAO, " & _
                                                    "DS_CLIENTE,  " & _
                                                    "DS_OBS,              " & _
                                                    "NR_TELEFONE,      " & _
                                                    "VL_TOTAL, " & _
                                                    "CD_ORCAMENTO, " & _
                                                    "VL_COTACAO)" & _
                                                    "SELECT" & _
                                                    "							   CD_EMPRESA, CD_FILIAL, " & _
                                                    Codigo_Usuario & " , " & Codigo_Usuario & ", " & Status_Ordem & ", 18, " & _
                                                    "             CD_STATUS_SITUACAO, " & _
                                                    "GETDATE(),   GETDATE(),      " & _
                                                    "CD_ENTIDADE, " & _
                                                    "CD_CARTEIRA, " & _
                                                    "CD_FORMA_PAGAMENTO, " & _
                                                    "DT_EMISSAO, " & _
                                                    "DS_ENTIDADE, " & _
                                                    "DS_OBS, " & _
                                                    "1 AS NR_TELEFONE, " & _
                                                    "? AS VL_TOTAL, " & _
                                                    "CD_ORCAMENTO, " & _
                                                    "ISNULL(VL_COTACAO, 1) " & _
                                                    "FROM DBO.SEL_ORCAMENTOS WHERE CD_ORCAMENTO = " & lbl_Cod.Text
                            ' The order total is the service's unit price, because each order
                            ' carries exactly one unit of the service.
                            Cmd_Cabecalho.Parameters.Append(Cmd_Cabecalho.CreateParameter("VL_TOTAL", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, , CDbl(RstServicoOrc.Fields("VL_UNITARIO").Value)))
                            Cmd_Cabecalho.Execute()

                            ' The new order's identity is read right after the header insert and
                            ' is used as the key for MD5 and for the service line.
                            Proxima_Ordem = Busca_Identity("TBL_ORDEM_SERVICO")

                            Call GravarMD5($"CD_ORDEM = {Proxima_Ordem}", "TBL_ORDEM_SERVICO", "")

                            ' The success heading is added only once; each order number generated
                            ' is then appended below it.
                            If Trim(Msg_Final) = "" Then Msg_Final = "Ordem de Serviço Gerada com Sucesso!" & vbNewLine & vbNewLine

                            Msg_Final = Msg_Final & "Ordem de Serviço Número: " & Proxima_Ordem & vbNewLine

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens da OS"
                            Application.DoEvents()

                            ' Inserts the single service line for the new order with quantity 1,
                            ' and uses the unit price as both unit value and total. Quotes in the
                            ' text are doubled, so O'Neil becomes O''Neil. A null DS_OBS is
                            ' written as SQL NULL.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_SERVICOS(" & _
                                                             "    CD_ORDEM, " & _
                                                             "            CD_USUARIO, " & _
                                                             "            CD_USUARIOAT, " & _
                                                             "          CD_ITEM, " & _
                                                             "          CD_SERVICO, " & _
                                                             "                          DS_SERVICO, " & _
                                                             "                         DS_OBS, " & _
                                                             "                                                                                 DT_CADASTRO, " & _
                                                             "DT_ATUALIZACAO, " & _
                                                             "NR_QUANTIDADE, " & _
                                                             "VL_UNITARIO, " & _
                                                             "                                                  VL_TOTAL, " & _
                                                             "                                                     CD_TECNICO" & _
                                                             ")VALUES " & _
                                                             "						           (" & Proxima_Ordem & ",  " & _
                                                                    Codigo_Usuario & ", " & _
                                                                    Codigo_Usuario & ", " & _
                                                                    Ultimo_Item_Ordem & ", " & _
                                                                    RstServicoOrc.Fields("CD_SERVICO").Value & ", " & _
                                                                    "'" & Replace(RstServicoOrc.Fields("DS_SERVICO").Value & "", "'", "''") & "', " & _
                                                                    "" & IIf(IsDBNull(RstServicoOrc.Fields("DS_OBS").Value), "NULL", "'" & Replace(RstServicoOrc.Fields("DS_OBS").Value & "", "'", "''") & "'") & ", " & _
                                                                    "GETDATE(),   GETDATE(),      " & _
                                                                    "1,         " & _
                                                                    "" & Replace(CDbl(RstServicoOrc.Fields("VL_UNITARIO").Value), ",", ".") & ", " & _
                                                                    "" & Replace(CDbl(RstServicoOrc.Fields("VL_UNITARIO").Value), ",", ".") & ", " & _
                                                                    Cd_Entidade & _
                                                               ")")


                            Call GravarMD5($"CD_ORDEM = {Proxima_Ordem}", "TBL_ORDEM_SERVICO_SERVICOS", "")

                        Next Qtde_ServOrc
                        .MoveNext()
                    Loop
                End If
                Finally
                .Close()
                End Try
            End With

            ' These calls use the last order number left by the loop; if the quote had no service
            ' rows, Proxima_Ordem is still 0 here.
            Call GravarMD5($"CD_ORDEM = {Proxima_Ordem}", "TBL_ORDEM_SERVICO", "")
            Call GravarMD5($"CD_ORDEM = {Proxima_Ordem}", "TBL_ORDEM_SERVICO_SERVICOS", "")

            RstServicoOrc = Nothing

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' The loading indicator is closed and the summary shown only after the commit
            ' succeeds.
            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            Call Loading_Fim(False)

            If Trim(Msg_Final) <> "" Then
                MsgBox(Msg_Final, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            End If

            Proxima_Ordem = 0

        Catch ex As Exception
            ' A failure while cancelling is swallowed, so the original error still reaches
            ' Trata_Erros.
            Try
                Call Transacao_Cancelar(Me)
            Catch ex_IO As Exception
                Exit Try
            End Try
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub

#End Region

#Region "Botões"

    ''' <summary>
    ''' Prints the quote using report model 1.
    ''' </summary>
    Private Sub btn_ImprimirOrcamento_Modelo2_Click(sender As Object, e As EventArgs) Handles btn_ImprimirOrcamento_Modelo2.Click
        Relatorio(1)
    End Sub

#End Region

#Region "Campos"

    Private Sub txt_Status_Situacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Status_Situacao.GotFocus
        ' Shows the help text for the field while it has focus; SemFocus undoes this when focus
        ' leaves.
        Call ComFocus(Me, txt_Status_Situacao, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Status_Situacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Status_Situacao.LostFocus
        Call SemFocus(Me, txt_Status_Situacao, 1)
    End Sub

    Private Sub txt_Status_Situacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Status_Situacao.KeyPress
        ' Numeros is given each typed character's code, and the character it returns replaces the
        ' key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Status_Situacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Status_Situacao.KeyDown
        Try
            ' The search key configured in Cd_Campo_Pesq opens the same status search as the
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Status_Situacao_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Status_Situacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Status_Situacao.Validating
        Try
            ' Validation is skipped while the box holds the text in txt_DescCampo.
            If txt_Status_Situacao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Status_Situacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                Application.DoEvents()

                Dim RstSituacao As New ADODB.Recordset
                Dim StSql As String
                With RstSituacao
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The status code typed by the user is looked up; an unknown code sets an
                    ' error and e.Cancel keeps focus in the field.
                    StSql = "SELECT DS_STATUS FROM DBO.TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = " & txt_Status_Situacao.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RstSituacao, StSql)

                    StSql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' A user with no rows in TBL_USUARIOS_STATUS_SITUACOES may use any
                        ' existing status. A user with rows may use only the statuses listed
                        ' there, and any other status is cleared with an error.
                        If Busca_Count("TBL_USUARIOS_STATUS_SITUACOES", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                            If Busca_Count("TBL_USUARIOS_STATUS_SITUACOES", "CD_STATUS = " & txt_Status_Situacao.Text & " AND CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                                lbl_Status_Situacao.Text = .Fields("DS_STATUS").Value
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "", ErrorIconAlignment.MiddleLeft)
                            Else
                                txt_Status_Situacao.Text = ""
                                lbl_Status_Situacao.Text = ""
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Usuário sem Permissão para Utilizar a Situação Informada.", ErrorIconAlignment.MiddleLeft)
                            End If
                        Else
                            lbl_Status_Situacao.Text = .Fields("DS_STATUS").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If
                    .Close()
                End With
                RstSituacao = Nothing
            Else
                ' Non-numeric text clears the description and the error icon, and is not looked
                ' up.
                lbl_Status_Situacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Status_Situacao_Click(sender As Object, e As EventArgs) Handles btn_Status_Situacao.Click
        Try
            ' frm_Nome tells the search form which field to fill; afterwards the returned code
            ' goes through the same user permission check as in validation.
            frm_Nome = Me.Name & "_Status_Situacao_Orcamento"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Status_Situacao", False, False)

            If txt_Status_Situacao.Text <> "" Then
                If Busca_Count("TBL_USUARIOS_STATUS_SITUACOES", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                    ' CLng throws on a non-numeric code; the error goes to Trata_Erros.
                    If Busca_Count("TBL_USUARIOS_STATUS_SITUACOES", "CD_STATUS = " & CLng(txt_Status_Situacao.Text) & " AND CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_Status_Situacao.Text = ""
                        lbl_Status_Situacao.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Usuário sem Permissão para Utilizar a Situação Informada.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ImprimirOrcamento_Modelo3_Click(sender As Object, e As EventArgs) Handles btn_ImprimirOrcamento_Modelo3.Click
        ' Prints the quote using report model 2.
        Relatorio(2)
    End Sub

    Private Sub btn_Gerar_Ordem_Servico_Menu_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Ordem_Servico_Menu.Click
        ' Generates service orders using Gerar_Ordem_Servico rather than the one-order-per-unit
        ' flow above.
        Gerar_Ordem_Servico()
    End Sub

    Private Sub btn_Gerar_Ordem_Servico_Individual_Servico_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Ordem_Servico_Individual_Servico.Click
        Gerar_Ordem_Servico_Individual_Servico()
    End Sub

    Private Sub btn_Importar_Dados_Click(sender As Object, e As EventArgs) Handles btn_Importar_Dados.Click
        ' frm_Chamou records this form as the caller before the import form opens; Localizar
        ' reloads the quote once the import form returns.
        frm_Chamou = Me.Name
        Call Centra_Detalhamento(frm_Importar_Lancamentos, 0)
        Localizar()
    End Sub

#End Region

#Region "Campos Controle"

    Private Sub txt_VlOutras_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlOutras.KeyPress
        ' Verifica_Itens decides whether the key is discarded. NumerosD filters the key against
        ' the text already in the box, which allows decimal input.
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlOutras_LostFocus(sender As Object, e As EventArgs) Handles txt_VlOutras.LostFocus
        Call SemFocus(Me, txt_VlOutras, 1)
    End Sub

    Private Sub txt_VlOutras_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlOutras.Validating
        Try
            If txt_VlOutras.Text = txt_DescCampo Then Exit Sub

            ' Formata_Campos runs each time a value is validated, unless the box holds the text in
            ' txt_DescCampo.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Finalizes a loaded quote by setting CD_STATUS to 2. It checks these conditions in order: the
    ''' quote is not already finalized, it is not merged, the user has the
    ''' X_PERMITIR_FINALIZAR_ORCAMENTO flag, and the user confirms.
    ''' </summary>
    Private Sub btn_Finalizar_Click(sender As Object, e As EventArgs) Handles btn_Finalizar.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If ed_Status.Text = 2 Then 'FINALIZADO
                MsgBox("ORÇAMENTO ATUAL JÁ ENCONTRA-SE FINALIZADO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If IsLancamentoMesclado() Then
                MsgBox("Orçamento Mesclado. Impossível Finalizar.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Pemissão de Finalizar Orçamento."
            Application.DoEvents()

            'Verificando permissão de finalizar orçamentos
            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_PERMITIR_FINALIZAR_ORCAMENTO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                MsgBox("Usuário sem Permissão de Finalizar Orçamentos!" & vbNewLine &
                       "Verifique as Configurações do Usuário." & vbNewLine &
                       "[Menu / Gerenciador Empresa / Cadastro de Usuários].", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If


            If MsgBox("Confirma Finalizar Orçamento Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Finalizando Orçamento."
            Application.DoEvents()

            ' The status update and its MD5 record happen inside the same transaction, so a
            ' failure rolls back both.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & lbl_Cod.Text)

            Call GravarMD5($"CD_ORCAMENTO = {lbl_Cod.Text}", "TBL_ORCAMENTOS", "")

            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            ' The quote is searched again by its code, so the form shows the finalized status
            ' after the commit.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()

        Catch ex As Exception
            Try
                Call Transacao_Cancelar(Me)
            Catch ex_IO As Exception
                Exit Try
            End Try
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
