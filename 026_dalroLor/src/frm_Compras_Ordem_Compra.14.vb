' Generates a financial projection from the open purchase order, and handles input for the
' transporter, vehicle and discount fields. The projection button runs a fixed sequence of checks,
' then works inside one transaction: it inserts the projection header from the order row, reads
' back the new key, and copies each order installment under that key. After the commit it reloads
' the order and opens the projection form. The vehicle and discount handlers follow a shared
' pattern: focus hint, key filtering, a search key that mirrors the lookup button, and Validating
' checks that report through frm_Principal.ErrorProvider. State shared with other code includes
' frm_Nome, Codigo_Pesquisado, X_Alterou_Valores and the open connection CnBanco.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Compras_Ordem_Compra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The guards run in a fixed order before anything is written: a numeric order code, no pending
    ''' field errors, no existing projection for the order, then user confirmation. Each one leaves
    ''' the handler with no database change.
    ''' </summary>
    Private Sub btn_Gerar_Previsao_Financeira_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Previsao_Financeira.Click
        Try
            If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CALCULAR_PARCELAS_DE_ACORDO_COM_DT_ENTREGA", "TBL_CONFIGURACOES_COMPRAS", "CD_FILIAL = " & CLng(Val(txt_Filial.Text)) & " AND CD_EMPRESA  = " & Codigo_Empresa, "", "")) = True Then

            End If

            ' Every later query filters on lbl_Cod.Text, so without a numeric order code in it
            ' there is nothing to project.
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            ' While the main form's ErrorProvider still reports a field error, focus is moved to
            ' that field and generation is refused.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' An order gets at most one projection. A numeric CD_LANCAMENTO found for this order
            ' means one already exists. For example, a lookup returning 57 shows launch 57 in the
            ' message and stops.
            Dim Projecao_Gerada As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_FINANCEIRO_PROJECOES", "CD_ORDEM_COMPRA = " & lbl_Cod.Text, "", "")
            If IsNumeric(Projecao_Gerada) Then
                MsgBox("Projeção já Gerada no Lançamento Nr: " & Projecao_Gerada, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' DefaultButton2 makes No the default answer, so pressing Enter does not create
            ' entries.
            If MsgBox(CorrigirMensagemConformeRamoAtividade("Confirma Gerar Projeção Financeira da Ordem de Compra Nr: ") & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            '  +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            '  +++++++++++++++++ INSERIR CABEÇALHO PRINCIPAL +++++++++++++++
            '  +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            frm_Principal.st_Status.Text = "Aguarde... Gerando Projeção Financeira - Cabeçalho."
            ' DoEvents lets the status bar repaint before the blocking database work starts.
            Application.DoEvents()

            ' Every insert below belongs to this transaction; if it cannot be started, nothing is
            ' written.
            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            ' The header is copied from the order row in a single INSERT...SELECT. It takes
            ' entity, payment form and company/branch, uses the emission date as launch date and
            ' the order total as launch value, and fixes CD_TIPO at 1. Single quotes in the
            ' observation are doubled so they stay inside the SQL literal, e.g. it's becomes
            ' it''s.
            CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_PROJECOES (CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_TIPO, CD_FORMA_PAGAMENTO, " &
                            "    CD_USUARIO,             CD_USUARIOAT,       DT_LANCAMENTO, DT_CADASTRO, DT_ATUALIZACAO, CD_ORDEM_COMPRA        , " &
                            " DS_REFERENTE                                 ,     DS_OBS               , VL_LANCAMENTO)" &
                            "SELECT                                    CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, 1,       CD_FORMA_PAGAMENTO, " &
                            Codigo_Usuario & ", " & Codigo_Usuario & ", DT_EMISSAO,    GETDATE(),   GETDATE()     , " & lbl_Cod.Text & ", " &
                            " 'Ordem de Compra Nr. " & lbl_Cod.Text & "', '" & Replace(txt_OBS.Text, "'", "''") & "', VL_TOTAL " &
                            "FROM DBO.TBL_COMPRAS_ORDEM_COMPRA WHERE CD_ORDEM_COMPRA = " & lbl_Cod.Text)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Código Projeção Financeira."
            Application.DoEvents()

            ' The key is read right after the header insert so that the installments below link to
            ' that header row.
            Dim CD_PROJECAO As String = Busca_Identity("TBL_FINANCEIRO_PROJECOES")
            ' Installments are copied only when a numeric key came back for the new header.
            If IsNumeric(CD_PROJECAO) Then
                '  +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                '  +++++++++++++++++INSERIR PARCELAS PROJEÇÂO +++++++++++++++++++++++++++++
                '  +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                frm_Principal.st_Status.Text = CorrigirMensagemConformeRamoAtividade("Aguarde... Buscando Parcelas Financeiras Ordem de Compra.")
                Application.DoEvents()

                ' A client-side cursor is used so that ADO fills RecordCount, which the empty
                ' check below relies on.
                Dim Rst_Parcelas As New ADODB.Recordset
                Dim Rst As New ADODB.RecordsetClass
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                With Rst_Parcelas
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' Ordering by NR_PARCELA makes the installments get inserted in sequence.
                Dim SQL As String = "SELECT * " &
                       "FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_PARCELAS WHERE " &
                       "(CD_ORDEM_COMPRA = " & lbl_Cod.Text & ") ORDER BY NR_PARCELA"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Parcelas, SQL)
                SQL = String.Empty
                With Rst_Parcelas
                    ' Each order installment gets its own INSERT...SELECT keyed by CD_ID, keeping
                    ' its number, due date and value under CD_PROJECAO. For example, an order with
                    ' three installment rows produces three projection installments.
                    If .RecordCount > 0 Then
                        While Not .EOF
                            frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas Projeção."
                            Application.DoEvents()
                            CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_PROJECOES_PARCELAS " &
                                            "(CD_LANCAMENTO,    NR_PARCELA, DT_VENCIMENTO, VL_PARCELA, " &
                                            "    CD_USUARIO,             CD_USUARIOAT,       DT_CADASTRO, DT_ATUALIZACAO)" &
                                            "SELECT                                         " & CD_PROJECAO & ", NR_PARCELA, DT_VENCIMENTO, VL_PARCELA, " &
                                            Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                                            "GETDATE(),   GETDATE() FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_PARCELAS WHERE CD_ORDEM_COMPRA = " & lbl_Cod.Text &
                                            " AND CD_ID = " & .Fields("CD_ID").Value)
                            .MoveNext()
                        End While
                    Else
                        ' With no installments, rolling back also discards the header inserted
                        ' above, so a projection is never saved without installments.
                        Transacao_Cancelar(Me)
                        MsgBox(CorrigirMensagemConformeRamoAtividade("Parcelas Financeiras não Informadas na Ordem de Compra Atual!") & vbNewLine & "Projeção Financeira não Gerada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        .Close()
                        Exit Sub
                    End If
                    .Close()
                End With
                Rst_Parcelas = Nothing
                Rst = Nothing
            End If

            ' Commit; if it fails, the handler ends without the success message or the reload.
            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            MsgBox("Projeção Financeira Gerada Com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Codigo_Pesquisado is set to the order code so Localizar reloads this order. It is
            ' then reassigned to the new projection key, and it still holds that key when the
            ' projection form is opened.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()
            Codigo_Pesquisado = CLng(CD_PROJECAO)
            CD_PROJECAO = String.Empty
            Projecao_Gerada = String.Empty

            If Codigo_Pesquisado > 0 Then
                frm_Nome = "CHAMOU_CADASTRO"
                ' Disposing an existing instance makes the VB default-instance property create a
                ' new form when CentraMDIFilho accesses it.
                If Not frm_Financeiro_Projecoes.IsDisposed Then
                    frm_Financeiro_Projecoes.Dispose()
                End If
                CentraMDIFilho(frm_Principal, frm_Financeiro_Projecoes, 2)
            End If
        Catch ex As Exception
            ' The rollback is wrapped in its own Try so a failure there, such as no open
            ' transaction, does not hide the original error reported next.
            Try
                Transacao_Cancelar(Me)
            Catch ex2 As Exception
            End Try
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The hint text is passed on focus, and SemFocus on LostFocus reverses it; the last argument
    ''' differs between fields (1 here, 0 for the typed-description fields).
    ''' </summary>
    Private Sub txt_Veiculo_GotFocus(sender As Object, e As EventArgs) Handles txt_Veiculo.GotFocus
        ComFocus(Me, txt_Veiculo, "Código do Veículo.", 1)
    End Sub
    Private Sub txt_Veiculo_LostFocus(sender As Object, e As EventArgs) Handles txt_Veiculo.LostFocus
        SemFocus(Me, txt_Veiculo, 1)
    End Sub
    Private Sub txt_Veiculo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Veiculo.KeyPress
        ' The typed character is replaced by whatever Numeros returns for its code, so this field
        ' accepts only what Numeros lets through.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Veiculo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Veiculo.KeyDown
        Try
            ' The configured search key opens the same vehicle lookup as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Veiculo_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Veiculo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Veiculo.Validating
        Try
            ' When the text equals txt_DescCampo, validation is skipped entirely.
            If txt_Veiculo.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' A vehicle only makes sense for a transporter. Without a numeric transporter code,
            ' both vehicle fields are cleared and validation ends without cancelling, so focus can
            ' still leave.
            If Not IsNumeric(txt_Transportador.Text) Then
                MsgBox("O Transportador deve ser Informado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_Veiculo.Text = ""
                txt_Veciulo_Digitado.Text = ""
                Exit Sub
            End If
            If IsNumeric(txt_Veiculo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Veículo."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The vehicle must belong to the chosen transporter: both codes filter the query,
                ' so a valid vehicle of another transporter counts as not found.
                Dim SQL As String = "SELECT DS_VEICULO FROM DBO.TBL_ENTIDADES_VEICULOS " &
                           "WHERE CD_VEICULO = " & txt_Veiculo.Text & " AND (CD_TRANSPORTADOR = " & txt_Transportador.Text & ") "
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
                SQL = String.Empty

                With Rst
                    ' With no match, the error is shown and e.Cancel keeps focus in the field.
                    ' With a match, the description fills the typed-vehicle field and the error is
                    ' cleared.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        txt_Veciulo_Digitado.Text = .Fields("DS_VEICULO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                ' Non-numeric input, including an empty field, clears the description and any
                ' earlier error instead of failing.
                txt_Veciulo_Digitado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Veiculo_Click(sender As Object, e As EventArgs) Handles btn_Veiculo.Click
        Try
            ' Same precondition as the Validating handler: the lookup needs a transporter code
            ' first.
            If Not IsNumeric(txt_Transportador.Text) Then
                MsgBox("O Transportador deve ser Informado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' frm_Nome is set before the search opens. This button uses the plain form name, while
            ' btn_Veiculo_Dois appends _Veiculo_Dois, so the two vehicle slots are told apart
            ' through this value.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Transportador_Digitado_GotFocus(sender As Object, e As EventArgs) Handles txt_Transportador_Digitado.GotFocus
        ComFocus(Me, txt_Transportador_Digitado, "Transportador Digitado.", 0)
    End Sub
    Private Sub txt_Transportador_Digitado_LostFocus(sender As Object, e As EventArgs) Handles txt_Transportador_Digitado.LostFocus
        SemFocus(Me, txt_Transportador_Digitado, 1)
    End Sub
    ''' <summary>
    ''' The typed transporter text is required only while a numeric transporter code is present;
    ''' otherwise any error is cleared. Validation is never cancelled here, so the error stays on
    ''' the provider and blocks projection generation through the ErrorProvider check.
    ''' </summary>
    Private Sub txt_Transportador_Digitado_Validating(sender As Object, e As CancelEventArgs) Handles txt_Transportador_Digitado.Validating
        Try
            If txt_Transportador_Digitado.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Transportador.Text) Then
                If Trim(txt_Transportador_Digitado.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Digitado, "Transportador Digitado é Obrigatório", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Digitado, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Digitado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Veciulo_Digitado_GotFocus(sender As Object, e As EventArgs) Handles txt_Veciulo_Digitado.GotFocus
        ComFocus(Me, txt_Veciulo_Digitado, "Veículo Digitado.", 0)
    End Sub
    Private Sub txt_Veciulo_Digitado_LostFocus(sender As Object, e As EventArgs) Handles txt_Veciulo_Digitado.LostFocus
        SemFocus(Me, txt_Veciulo_Digitado, 1)
    End Sub
    ''' <summary>
    ''' Same rule as the typed transporter: the typed vehicle text is required only while the
    ''' vehicle code is numeric.
    ''' </summary>
    Private Sub txt_Veciulo_Digitado_Validating(sender As Object, e As CancelEventArgs) Handles txt_Veciulo_Digitado.Validating
        Try
            If txt_Veciulo_Digitado.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Veiculo.Text) Then
                If Trim(txt_Veciulo_Digitado.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Veciulo_Digitado, "Veículo Digitado é Obrigatório", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Veciulo_Digitado, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Veciulo_Digitado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.GotFocus
        ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub
    Private Sub txt_VlDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        ' When Verifica_Itens returns True, the keystroke is discarded. Otherwise NumerosD filters
        ' the character against the current text of the active control, which is this field while
        ' typing.
        e.Handled = Verifica_Itens()
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.LostFocus
        SemFocus(Me, txt_VlDesconto, 1)
    End Sub
    Private Sub txt_VlDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlDesconto.Validating
        Try
            If txt_VlDesconto.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Leaving the discount field reformats the form's values through Formata_Campos.
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlDesconto_TextChanged(sender As Object, e As EventArgs) Handles txt_VlDesconto.TextChanged
        ' The flag is raised by any text change, including ones made by code, not only by typing.
        X_Alterou_Valores = True
    End Sub
    Private Sub txt_Veiculo_Dois_GotFocus(sender As Object, e As EventArgs) Handles txt_Veiculo_Dois.GotFocus
        ComFocus(Me, txt_Veiculo_Dois, "Código do Veículo - Dois.", 1)
    End Sub
    Private Sub txt_Veiculo_Dois_LostFocus(sender As Object, e As EventArgs) Handles txt_Veiculo_Dois.LostFocus
        SemFocus(Me, txt_Veiculo_Dois, 1)
    End Sub
    Private Sub txt_Veiculo_Dois_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Veiculo_Dois.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Veiculo_Dois_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Veiculo_Dois.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Veiculo_Dois_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the first vehicle, this slot needs no transporter and looks the vehicle up by
    ''' CD_VEICULO alone.
    ''' </summary>
    Private Sub txt_Veiculo_Dois_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Veiculo_Dois.Validating
        Try
            If txt_Veiculo_Dois.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Veiculo_Dois.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Veículo."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim SQL As String = "SELECT DS_VEICULO FROM DBO.TBL_ENTIDADES_VEICULOS " &
                           "WHERE CD_VEICULO = " & txt_Veiculo_Dois.Text
                ' A client-side cursor makes RecordCount available for the not-found check below.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
                SQL = String.Empty

                With Rst
                    ' Not found keeps focus through e.Cancel. Found fills
                    ' txt_Veiculo_Dois_Digitado and clears the error.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo_Dois, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        txt_Veiculo_Dois_Digitado.Text = .Fields("DS_VEICULO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo_Dois, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                txt_Veiculo_Dois_Digitado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo_Dois, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Veiculo_Dois_Click(sender As Object, e As EventArgs) Handles btn_Veiculo_Dois.Click
        Try
            ' No transporter check here: the suffixed frm_Nome routes the selection to the second
            ' vehicle slot.
            frm_Nome = Me.Name & "_Veiculo_Dois"
            Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The third vehicle slot repeats the wiring of the others: focus hint, numeric key filter, and
    ''' the search key calling btn_Veiculo_Tres_Click.
    ''' </summary>
    Private Sub txt_Veiculo_Tres_GotFocus(sender As Object, e As EventArgs) Handles txt_Veiculo_Tres.GotFocus
        ComFocus(Me, txt_Veiculo_Tres, "Código do Veículo - Três.", 1)
    End Sub
    Private Sub txt_Veiculo_Tres_LostFocus(sender As Object, e As EventArgs) Handles txt_Veiculo_Tres.LostFocus
        SemFocus(Me, txt_Veiculo_Tres, 1)
    End Sub
    Private Sub txt_Veiculo_Tres_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Veiculo_Tres.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Veiculo_Tres_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Veiculo_Tres.KeyDown
        Try
            ' The search key opens the third slot's lookup, matching the pattern of the other
            ' vehicle fields.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Veiculo_Tres_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
