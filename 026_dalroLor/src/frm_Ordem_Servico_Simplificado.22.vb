' Event handlers for the simplified service-order form: vehicle plate, mileage, Renavam, seller
' and status-situation fields, plus the print, finalize, cancel, invoice and document-import
' buttons. Lookups open client-side ADODB recordsets on the shared CnBanco connection, fill labels
' and text boxes, and report field problems through frm_Principal.ErrorProvider. Finalizing saves
' the form with Gravar(0), sets CD_STATUS to 2 and calls Calcula_Estoque_OS; if that call returns
' False, the previous status is put back. Cancelling sets CD_STATUS to 4 and then calls
' Calcula_Estoque_OS with True. Both flows record GravarMD5 for the order row, then reload the
' order by setting Codigo_Pesquisado and calling Localizar.
Imports ADODB
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the typed plate in SEL_ENTIDADES_VEICULOS and copies the first matching row into
    ''' the vehicle and owner fields. e.Cancel is never set, so a plate with no match still lets
    ''' focus leave the field.
    ''' </summary>
    Private Sub txt_NrPlaca_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrPlaca.Validating

        Try
            ' Leaves before the status bar is touched when the text equals txt_DescCampo.
            If txt_NrPlaca.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_NrPlaca.Text) <> "" Then

                Dim Rst_Placa As New ADODB.Recordset
                Dim Ssql As String = ""

                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()
                With Rst_Placa

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Single quotes in the plate are doubled before being placed in the literal,
                    ' so a typed ABC'1 is sent as 'ABC''1'.
                    Ssql = "SELECT CD_VEICULO, " &
                           "       DS_VEICULO, " &
                           "       CD_PROPRIETARIO, " &
                           "       DS_PROPRIETARIO, " &
                           "       NR_QUILOMETRAGEM, " &
                           "       NR_SERIE, " &
                           "       NR_PLACA, " &
                           "       NR_RENAVAM, " &
                           "       NR_ANO_FABRICACAO, " &
                           "       NR_ANO_MODELO, " &
                           "       DS_MARCA_VEICULO, " &
                           "       DS_MODELO_VEICULO, " &
                           "       DS_MARCA_MODELO_VEICULO " &
                           "FROM DBO.SEL_ENTIDADES_VEICULOS " &
                           "WHERE (NR_PLACA = '" & Replace(txt_NrPlaca.Text, "'", "''") & "')"

                    ' Rst_Placa is opened with the query built above; the current method name and
                    ' the form name are passed along with it.
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                         Me.Name,
                                         0,
                                         Rst_Placa,
                                         Ssql)
                    Ssql = String.Empty

                    ' RecordCount is reliable here because the cursor is client-side
                    ' (adUseClient). Only the first row is read if more than one vehicle has this
                    ' plate.
                    If .RecordCount > 0 Then
                        ' CD_VEICULO and DS_VEICULO are copied without a DBNull check. The columns
                        ' below are guarded, so a null value there leaves whatever the field
                        ' already showed.
                        txt_Veiculo.Text = .Fields("CD_VEICULO").Value
                        lbl_Veiculo.Text = .Fields("DS_VEICULO").Value

                        ' Builds the label text. For example, DS_VEICULO "Car", brand "B", a null
                        ' model and a combined value "BM" give "Car Marca: B Modelo: BM".
                        ' DS_MODELO_VEICULO wins over DS_MARCA_MODELO_VEICULO when both are
                        ' present.
                        If Not IsDBNull(.Fields("DS_MARCA_VEICULO").Value) Then
                            lbl_Veiculo.Text = lbl_Veiculo.Text & " Marca: " & .Fields("DS_MARCA_VEICULO").Value
                        End If

                        If Not IsDBNull(.Fields("DS_MODELO_VEICULO").Value) Then
                            lbl_Veiculo.Text = lbl_Veiculo.Text & " Modelo: " & .Fields("DS_MODELO_VEICULO").Value
                        ElseIf Not IsDBNull(.Fields("DS_MARCA_MODELO_VEICULO").Value) Then
                            lbl_Veiculo.Text = lbl_Veiculo.Text & " Modelo: " & .Fields("DS_MARCA_MODELO_VEICULO").Value
                        End If

                        ' Null columns from here on skip the assignment, so a previous plate's
                        ' mileage, series, Renavam or years can remain on screen.
                        If Not IsDBNull(.Fields("NR_QUILOMETRAGEM").Value) Then
                            txt_Quilometragem.Text = .Fields("NR_QUILOMETRAGEM").Value
                        End If

                        If Not IsDBNull(.Fields("NR_SERIE").Value) Then
                            txt_NrSerie.Text = .Fields("NR_SERIE").Value
                        End If

                        If Not IsDBNull(.Fields("NR_RENAVAM").Value) Then
                            txt_NrRenavam.Text = .Fields("NR_RENAVAM").Value
                        End If

                        If Not IsDBNull(.Fields("NR_ANO_FABRICACAO").Value) Then
                            txt_Ano_Fabricacao.Text = .Fields("NR_ANO_FABRICACAO").Value
                        End If

                        If Not IsDBNull(.Fields("NR_ANO_MODELO").Value) Then
                            txt_Ano_Modelo.Text = .Fields("NR_ANO_MODELO").Value
                        End If

                        'Proprietário
                        If IsNumeric(.Fields("CD_PROPRIETARIO").Value) Then
                            ' Reached only when CD_PROPRIETARIO is numeric; a DBNull fails
                            ' IsNumeric, so an ownerless vehicle keeps the current client. The
                            ' owner name goes to both the label and txt_Cliente_Digitado.
                            txt_Cliente.Text = .Fields("CD_PROPRIETARIO").Value
                            lbl_Cliente.Text = .Fields("DS_PROPRIETARIO").Value
                            txt_Cliente_Digitado.Text = .Fields("DS_PROPRIETARIO").Value
                        End If

                        ' Both the found and not-found branches clear the error icon on the plate
                        ' field.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrPlaca, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrPlaca, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst_Placa = Nothing
            End If

            ' Also reached for a blank plate. When an exception occurs this line is skipped, and
            ' the "Aguarde..." text stays on the status bar.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Errors are reported through Trata_Erros with the handler's name appended to the
            ' message, rather than being propagated.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name,
                             Nothing)
        End Try
    End Sub

    Private Sub txt_NrRenavam_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrRenavam.GotFocus
        ' The hint text and the trailing flag are handed to ComFocus; the Renavam field passes 1,
        ' while the mileage and seller fields pass 0.
        Call ComFocus(Me, txt_NrRenavam, "Número do Renavam.", 1)
    End Sub

    Private Sub txt_NrRenavam_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrRenavam.LostFocus
        Call SemFocus(Me, txt_NrRenavam, 1)
    End Sub

    Private Sub txt_NrRenavam_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrRenavam.KeyPress
        ' The key is replaced with whatever Letras returns for it, called with False.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub btn_Imprimir_DAV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir_DAV.Click

        ' When X_PDV is True, either ECF check returning True stops the DAV print. When X_PDV is
        ' False, neither check runs and the report always prints.
        If X_PDV = True Then
            If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) = True Then Exit Sub

            If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) = True Then Exit Sub
        End If

        Relatorio_DAV()

    End Sub

    Private Sub btn_ImprimirOrdemDeServico_Click(sender As Object, e As EventArgs) Handles btn_ImprimirOrdemDeServico.Click
        ' Prints the service-order report through Relatorio with argument 0.
        Call Relatorio(0)
    End Sub

    Private Sub txt_Quilometragem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Quilometragem.GotFocus
        Call ComFocus(Me, txt_Quilometragem, "Quilometragem/KM do Veículo.", 0)
    End Sub

    Private Sub txt_Quilometragem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Quilometragem.KeyPress
        ' NumerosD receives the key code and the text of the active control, which is this box
        ' while it has focus. The returned code replaces the typed key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Quilometragem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Quilometragem.LostFocus
        Call SemFocus(Me, txt_Quilometragem, 1)
    End Sub

    Private Sub txt_Quilometragem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Quilometragem.Validating
        ' Formata_Campos runs on every real edit of the mileage, but not when the box holds the
        ' txt_DescCampo text.
        If txt_Quilometragem.Text <> txt_DescCampo Then Call Formata_Campos()
    End Sub

    ''' <summary>
    ''' Order of steps: saved-order check, already-finalized check, user permission, confirmation,
    ''' save, error check, status change, stock recalculation, then reload or rollback.
    ''' </summary>
    Private Sub btn_Finalizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Finalizar.Click

        Try

            ' A form without a numeric order code, meaning nothing is loaded yet, is ignored
            ' silently.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If ed_Status.Text = 2 Then
                MsgBox("Ordem de Serviço já Encontra-se Finalizada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Pemissão de Finalizar OS."
            System.Windows.Forms.Application.DoEvents()

            ' Reads the X_PERMITIR_FINALIZAR_ORDEM_SERVICO flag of the logged user
            ' (Codigo_Usuario) from TBL_USUARIOS. On refusal, the status bar keeps the
            ' "Verificando" message.
            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_PERMITIR_FINALIZAR_ORDEM_SERVICO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                MsgBox("Usuário sem Permissão de Finalizar Ordem de Serviço!" & vbNewLine &
                       "Verifique as Configurações do Usuário." & vbNewLine &
                       "[Menu / Gerenciador Empresa / Cadastro de Usuários].", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Exit Sub
            End If

            If MsgBox("Confirma Finalizar Ordem de Serviço?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' The form is saved first. If saving left any error on the ErrorProvider,
            ' Verifica_ErrorProvider returns True and the status is never changed.
            Call Gravar(0)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

            ' The status is captured after Gravar so it can be restored if stock processing fails.
            Dim X_Status As String = ed_Status.Text

            frm_Principal.st_Status.Text = "Aguarde... Finalizando Ordem de Serviço."
            System.Windows.Forms.Application.DoEvents()

            ' Status 2 is written before Calcula_Estoque_OS runs, and the call passes False; the
            ' cancel flow passes True for the same argument.
            CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & lbl_Cod.Text)

            If Not Calcula_Estoque_OS(lbl_Cod.Text, Me, False, X_Valida_Estoque_Materia_Prima) Then

                frm_Principal.st_Status.Text = "Aguarde... Finalizando Ordem de Serviço."
                System.Windows.Forms.Application.DoEvents()

                ' Rollback path, for example 1 → 2 → 1. No message is shown here and Localizar is
                ' not called; GravarMD5 still runs after the final status write.
                CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = " & X_Status & " WHERE CD_ORDEM = " & lbl_Cod.Text)

                'GRAVA - MD5
                GravarMD5(String.Format("CD_ORDEM = {0}", lbl_Cod.Text), "TBL_ORDEM_SERVICO", "")

            Else
                'GRAVA - MD5
                GravarMD5(String.Format("CD_ORDEM = {0}", lbl_Cod.Text), "TBL_ORDEM_SERVICO", "")

                ' Success path: after the message, Codigo_Pesquisado is set to this order and
                ' Localizar reloads it, so the form shows the new status.
                MsgBox("ORDEM DE SERVIÇO FINALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name,
                             Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike finalizing, cancelling does not call Gravar or check the ErrorProvider. The status is
    ''' changed first, and the stock call follows.
    ''' </summary>
    Private Sub btn_Cancelar_OS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar_OS.Click

        Try

            ' The numeric check also protects the UPDATE below, which concatenates lbl_Cod.Text
            ' directly into the SQL.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If ed_Status.Text = 4 Then
                MsgBox("Ordem de Serviço já Encontra-se Cancelada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Pemissão de Cancelar OS."
            System.Windows.Forms.Application.DoEvents()

            ' Same permission pattern as finalizing, but it reads
            ' X_PERMITIR_CANCELAR_ORDEM_SERVICO.
            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_PERMITIR_CANCELAR_ORDEM_SERVICO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                MsgBox("Usuário sem Permissão de Cancelar Ordem de Serviço!" & vbNewLine &
                       "Verifique as Configurações do Usuário." & vbNewLine &
                       "[Menu / Gerenciador Empresa / Cadastro de Usuários].", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Exit Sub
            End If

            If MsgBox("Confirma Cancelar Ordem de Serviço?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Cancelando Ordem de Serviço."
            System.Windows.Forms.Application.DoEvents()

            CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 4 WHERE CD_ORDEM = " & lbl_Cod.Text)

            'GRAVA - MD5
            GravarMD5(String.Format("CD_ORDEM = {0}", lbl_Cod.Text), "TBL_ORDEM_SERVICO", "")

            ' The Boolean result is discarded, so the order stays at status 4 and the success
            ' message appears whatever Calcula_Estoque_OS returns. The True argument is what
            ' distinguishes this call from the finalize call.
            Calcula_Estoque_OS(lbl_Cod.Text, Me, True, X_Valida_Estoque_Materia_Prima)

            MsgBox("ORDEM DE SERVIÇO CANCELADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name,
                             Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' The key code goes through Numeros, and the returned code replaces the typed key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown

        Try
            ' Pressing the Cd_Campo_Pesq key opens the seller search by calling the button handler
            ' directly.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Vendedor_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name,
                             Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' ConfigurarLabelToolTipSaldoFlex runs before the Try block. It runs even when the text equals
    ''' txt_DescCampo, and its exceptions are not handled by this Catch.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating

        ' Configuração inicial do LabelToolTip
        Call ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

        Try

            If txt_Vendedor.Text = txt_DescCampo Then Exit Sub

            ' A non-numeric value, including an empty box, clears the seller label and its error
            ' instead of searching.
            If IsNumeric(txt_Vendedor.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst_Vendedor As New ADODB.Recordset
                Dim Ssql As String

                With Rst_Vendedor

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Matches an entity flagged X_VENDEDOR = 1 whose DS_FILIAIS_ACESSO is null or
                    ' lists Codigo_Filial as a whole entry in a semicolon list. For branch 3, "3",
                    ' "1;3;5", "3;5" and "1;3" match, but "13;5" does not.
                    ' Get_Filtro_Entidade_Filial's text is appended after the closing parenthesis.
                    Ssql = "SELECT DS_ENTIDADE " &
                           "FROM DBO.TBL_ENTIDADES " &
                           "WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1 AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')" _
                                  & Get_Filtro_Entidade_Filial(Me)

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                         Me.Name,
                                         0,
                                         Rst_Vendedor,
                                         Ssql)
                    Ssql = String.Empty

                    ' When the code is not found, the error message is shown and e.Cancel keeps
                    ' focus in the box until a valid seller or a non-numeric value is entered.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst_Vendedor = Nothing

            Else
                lbl_Vendedor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name,
                             Nothing)
        End Try

    End Sub

    Private Sub btn_Vendedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Vendedor.Click

        Try
            ' frm_Nome is set to this form's name plus "_Vendedor" before the entity search opens.
            ' The status search uses a different suffix and a different search form.
            frm_Nome = Me.Name & "_Vendedor"

            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name,
                             Nothing)
        End Try

    End Sub

    Private Sub btn_Nota_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Nota.Click

        Call Gera_Nota_Venda()

    End Sub

    Private Sub btn_Importar_Doc_Click(sender As Object, e As EventArgs) Handles btn_Importar_Doc.Click

        ' Document import is offered only for an order that has a numeric code; frm_Chamou is set
        ' to this form's name before the import form is shown.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Me.Name
            Call Centra_Detalhamento(frm_Importar_Arquivos, 0)
        End If
    End Sub

    Private Sub txt_Status_Situacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Status_Situacao.GotFocus
        Call ComFocus(Me, txt_Status_Situacao, "Código da Situação.", 1)
    End Sub

    Private Sub txt_Status_Situacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Status_Situacao.LostFocus
        Call SemFocus(Me, txt_Status_Situacao, 1)
    End Sub

    Private Sub txt_Status_Situacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Status_Situacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Status_Situacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Status_Situacao.KeyDown
        Try
            ' Same shortcut as the seller field: the Cd_Campo_Pesq key runs the situation search
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Status_Situacao_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name,
                             Nothing)
        End Try
    End Sub

    Private Sub txt_Status_Situacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Status_Situacao.Validating

        Try

            If txt_Status_Situacao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Status_Situacao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                System.Windows.Forms.Application.DoEvents()

                ' The allowed-situations filter is written for CD_STATUS_SITUACAO and is renamed
                ' to this table's CD_STATUS. A filter such as "CD_STATUS_SITUACAO IN (1,2)"
                ' becomes " AND CD_STATUS IN (1,2)"; a blank filter adds nothing.
                Dim Ssql_Status As String = Carregar_Filtro_Situacoes_Permitidas_Ordem_Servico()
                If Trim(Ssql_Status) <> "" Then Ssql_Status = " AND " & Replace(Ssql_Status, "CD_STATUS_SITUACAO", "CD_STATUS")

                Dim Rst_Status_Situacao As New ADODB.Recordset
                Dim Ssql As String

                With Rst_Status_Situacao

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The typed code is concatenated unquoted, which relies on the IsNumeric check
                    ' above.
                    Ssql = "SELECT DS_STATUS " &
                           "FROM DBO.TBL_STATUS_ORDEM_SERVICO " &
                           "WHERE CD_STATUS = " & txt_Status_Situacao.Text & Ssql_Status

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                         Me.Name,
                                         0,
                                         Rst_Status_Situacao,
                                         Ssql)
                    Ssql = String.Empty

                    ' A code that is missing or outside the allowed filter shows the error, and
                    ' e.Cancel holds focus on the field.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Status_Situacao.Text = .Fields("DS_STATUS").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst_Status_Situacao = Nothing

            Else
                lbl_Status_Situacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name,
                             Nothing)
        End Try

    End Sub

    Private Sub btn_Status_Situacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Status_Situacao.Click
        Try
            ' This search goes through frm_PesqPadrao with the "_Status_Situacao_OS" suffix and,
            ' unlike the seller search, does not set a caption.
            frm_Nome = Me.Name & "_Status_Situacao_OS"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Status_Situacao", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name,
                             Nothing)
        End Try
    End Sub

End Class
